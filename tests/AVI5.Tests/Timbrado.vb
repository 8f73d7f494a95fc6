Imports AVI5
Imports CrystalDecisions.Windows.Forms

''' <summary>
''' Lo que necesitan las pruebas de comprobantes (CFDI): un CSD de prueba hecho con openssl, el
''' almacen con su pfx, ventas con sus renglones y el comprobante que se acaba de mostrar.
''' </summary>
Module Timbrado

    Public Const Clave As String = "12345678a"
    Public Const NoCertificado As String = "30001000000300023708"
    Public ReadOnly Carpeta As String = CSD()

    ' Detras de la licencia, con el usuario y la version de factura del almacen: la ventana principal.
    Function Facturacion() As mdiAVI5
        DetrasDeLaLicencia()
        gNombre = "Administrador"
        VersionFactura = "4.0"
        Return Global.AVI5.My.MyProject.Forms.mdiAVI5
    End Function

    ' Un CSD como los del SAT (certificado DER cuyo numero de serie son los caracteres de su
    ' noCertificado y su llave PKCS#8 cifrada en DER) y la llave de otro certificado.
    Private Function CSD() As String
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "csd-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        For Each Nombre In {"csd", "ajena"}
            Dim Orden = $"openssl req -x509 -newkey rsa:2048 -nodes -keyout {Nombre}.pem -outform DER -out {Nombre}.cer -days 30 -subj /CN=PRUEBA -set_serial 0x{String.Concat(NoCertificado.Select(Function(c) Hex(AscW(c))))} 2>/dev/null && " &
                        $"openssl pkcs8 -topk8 -v2 des3 -in {Nombre}.pem -outform DER -out {Nombre}.key -passout pass:{Clave}"
            Process.Start(New ProcessStartInfo("bash", "-c """ & Orden & """") With {.WorkingDirectory = Dir, .UseShellExecute = False}).WaitForExit()
        Next
        Return Dir
    End Function

    ' El almacen con sus datos fiscales y su pfx, el cliente generico y otro con sus datos del SAT,
    ' dos productos con sus claves del SAT, y sin ventas ni facturas.
    Sub Tienda(Numero As Integer)
        Almacen = Numero
        CreaAlmacen(Numero, "TIENDA " & Numero)
        Ejecuta(BaseDeDatos, "UPDATE AVI002ALM SET RFC = 'EKU9003173C9', CodigoPostal = '44100', Prefijo = 'F', ClienteGenerico = 1 WHERE Almacen = @a", "@a", Numero)
        clsAVI5.clsCFDI.CreaPFX(Servidor, BaseDeDatos, Numero, Carpeta & "/csd.cer", Carpeta & "/csd.key", Clave)
        For Each Tabla In {"AVI028VTA", "AVI029DVT", "AVI036FAC", "AVI015PRO"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE Almacen = @a", "@a", Numero)
        Next
        Ejecuta(BaseDeDatos, "DELETE FROM AVI017CLI")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre, RFC, CodigoPostal, ClaveRegimenFiscal, UsoCFDI) VALUES (1, 'PUBLICO EN GENERAL', NULL, NULL, NULL, NULL), (2, 'CLIENTE UNO', 'XIA190128J61', '26015', '601', 'G03')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO (Almacen, Producto, Descripcion, ClaveProdServ, ClaveUnidad, Impuesto) VALUES (@a, 1, 'TORNILLO', '31161500', 'H87', 1), (@a, 2, 'LIBRO', '55101500', 'H87', 2)", "@a", Numero)
    End Sub

    ' Una venta con sus renglones {producto, cantidad, precio sin impuesto, tasa}.
    Sub Venta(Caja As Integer, Operacion As Integer, Fecha As Date, Forma As String, ParamArray Renglones()() As Decimal)
        Dim Subtotal, Impuesto As Decimal
        For i = 0 To Renglones.Length - 1
            Dim r = Renglones(i), Importe = r(1) * r(2), Iva = Math.Round(r(1) * r(2) * r(3), 2)
            Ejecuta(BaseDeDatos, "INSERT INTO AVI029DVT (Almacen, Caja, Operacion, Renglon, Producto, Descripcion, Cantidad, Precio, Tasa, Importe, Impuesto) VALUES (@a, @c, @o, @r, @p, 'ARTICULO', @q, @pr, @t, @i, @iv)",
                    "@a", Almacen, "@c", Caja, "@o", Operacion, "@r", i + 1, "@p", r(0), "@q", r(1), "@pr", r(2), "@t", r(3), "@i", Importe, "@iv", Iva)
            Subtotal += Importe
            Impuesto += Iva
        Next
        Ejecuta(BaseDeDatos, "INSERT INTO AVI028VTA (Almacen, Caja, Operacion, Fecha, Cliente, Subtotal, Impuesto, Total, [Forma de pago]) VALUES (@a, @c, @o, @f, 2, @s, @i, @t, @fp)",
                "@a", Almacen, "@c", Caja, "@o", Operacion, "@f", Fecha, "@s", Subtotal, "@i", Impuesto, "@t", Subtotal + Impuesto, "@fp", Forma)
    End Sub

    ' El titulo de la ventana del comprobante que se acaba de mostrar (factura, o el que empieza asi) y
    ' el de su reporte; la cierra.
    Function Mostrada(Optional Inicio As String = "FACTURA ") As String
        Dim v = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Text.StartsWith(Inicio))
        Mostrada = v.Text & ": " & Controles(Of CrystalReportViewer)(v).Single.TitleLabel.Text
        v.Close()
    End Function
End Module
