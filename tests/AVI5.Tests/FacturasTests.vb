Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports AVI5
Imports Xunit

''' <summary>
''' Facturas (CFDI): el pfx del almacen, facturar una venta, la factura global, revisar ventas y
''' reimprimir, timbradas por el sustituto del PAC con un CSD de prueba hecho con openssl.
''' </summary>
Public Class FacturasTests

    Private ReadOnly Ventana As mdiAVI5 = Facturacion()

    ' La caja 1 abierta hoy con su cajero, el IVA y los precios de la lista 1, y el cliente 2 con
    ' credito: para vender por la caja.
    Private Sub CajaAbierta()
        ClienteGenerico = 1
        CajaAbiertaHoy(1)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI025IMP")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI025IMP (Impuesto, Descripcion, Tasa) VALUES (1, 'IVA', 0.16), (2, 'EXENTO', 0)")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI042PLP WHERE Almacen = @a", "@a", Almacen)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI042PLP (Almacen, Producto, [Lista de precios], Precio) VALUES (@a, 1, 1, 10.5), (@a, 2, 1, 100)", "@a", Almacen)
        Ejecuta(BaseDeDatos, "UPDATE AVI017CLI SET [Limite de credito] = 1000 WHERE Cliente = 2")
    End Sub


    Private Function Comprobantes() As DataTable
        Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT f.[Folio], f.[UUID], f.[XML], v.[Caja], v.[Operacion], v.[UUID] AS [De la venta], v.[Factura global] FROM AVI036FAC f " &
                                           "JOIN AVI028VTA v ON v.[Almacen] = f.[Almacen] AND v.[Serie] = f.[Serie] AND v.[Folio] = f.[Folio] WHERE f.[Almacen] = @a ORDER BY f.[Folio], v.[Caja], v.[Operacion]", "@a", Almacen)
    End Function

    Private Shared Function Comprobante(Xml As Object) As XmlElement
        Dim Doc As New XmlDocument
        Doc.LoadXml(Xml)
        Return Doc.DocumentElement
    End Function

    Private Shared Function Atributos(e As XmlElement, ParamArray Nombres() As String) As String()
        Return Nombres.Select(Function(n) e.GetAttribute(n)).ToArray
    End Function

    <Fact>
    Public Sub ElPfxSeCreaConLaContraseñaDeLaLlaveYNoConOtraContraseñaNiConOtraLlave()
        CreaAlmacen(81, "TIENDA 81")
        Almacen = 81
        Dim Pfx = clsAVI5.clsCFDI.ArchivoPFX(NoCertificado)
        ' The pfx is deleted first so that its presence after each attempt shows whether that
        ' attempt alone created it. The first two attempts use a key from another certificate and
        ' a wrong password, and neither may leave a file.
        IO.File.Delete(Pfx)
        ' Each tuple holds the key file name, the password typed, and the text expected in the
        ' closing ARCHIVO PFX message.
        For Each Intento In {("ajena", Clave, "No se creó el archivo pfx. La llave privada no corresponde al certificado."),
                             ("csd", "otra", "No se creó el archivo pfx. La contraseña no abre la llave privada."),
                             ("csd", Clave, "Se creó el archivo " & Pfx)}
            ' The steps answer the dialogs in their order: certificate file, key file, password
            ' dialog with OK, and the result message, whose text ends up last in Vistas.
            Dim Vistas = Responder(Paso("Seleccionar certificado (.cer)", EligeArchivo(Carpeta & "/csd.cer")),
                                   Paso("Seleccionar llave privada (.key)", EligeArchivo(Carpeta & "/" & Intento.Item1 & ".key")),
                                   Paso("CONTRASEÑA", Sub(d)
                                                          Controles(Of TextBox)(d)(0).Text = Intento.Item2
                                                          Clic(d, "OK")
                                                      End Sub),
                                   Paso("ARCHIVO PFX"))
            Abre(Ventana.CrearArchivoPFX)
            Assert.Equal("ARCHIVO PFX: " & Intento.Item3, Vistas.Last)
            Assert.Equal(Intento.Item3.StartsWith("Se creó"), IO.File.Exists(Pfx))
        Next
        ' After the successful attempt, store 81's row keeps the certificate number and the
        ' password that opened the key.
        Dim Datos = clsAVI5.clsAccesarBdD.ConsultaRegistro(Servidor, BaseDeDatos, "AVI002ALM", "Almacen", 81, "", Nothing)
        Assert.Equal({NoCertificado, Clave}, {Datos("noCertificado"), Datos("Password del certificado")})
    End Sub

    <Fact>
    Public Sub UnaVentaSeFacturaSelladaYTimbradaNoSeOfreceOtraVezYSeReimprime()
        Tienda(82)
        CajaAbierta()
        Vende(2, "EFECTIVO", 1, 3, 2, 1)
        Vende(2, "CREDITO", 1, 2)
        Dim f = Abre(Ventana.VtasFacFacturar)
        Dim Ventas = Controles(Of DataGridView)(f)(0), Clientes = Controles(Of ComboBox)(f)(0)
        ' It always selects the first row of the pending sales grid, so the cash sale is invoiced
        ' first as F-1 and the credit sale second as F-2.
        Dim Factura = Sub(Cliente As Integer)
                          Ventas.CurrentCell = Ventas.Rows(0).Cells(0)
                          Clientes.SelectedValue = Cliente
                          Clic(f, "Facturar")
                      End Sub
        Dim Vistas = Responder(Paso("FACTURAR VENTA"))
        ' ClienteGenerico was set to 1, so this attempt is refused with a message and nothing is
        ' invoiced.
        Factura(1)
        Assert.Equal("FACTURAR VENTA: Al cliente genérico no se le factura una venta: sus ventas van en la factura global.", Vistas.Single)
        Factura(2)
        Assert.Equal("FACTURA F-1: Factura CFDI 4.0 (pago en una exhibicion)", Mostrada())
        ' Afterwards column 1 of the grid holds only 2, so the sale just invoiced is no longer
        ' offered.
        Assert.Equal({"2"}, Columna(Ventas, 1))
        Factura(2)
        Assert.Equal("FACTURA F-2: Factura CFDI 4.0 (pago en parcialidades o diferido)", Mostrada())
        Assert.Empty(Columna(Ventas, 1))

        Dim Filas = Comprobantes()
        ' GetElementsByTagName matches the qualified name anywhere below the root, so the stamp is
        ' found inside its parent element.
        Dim C = Comprobante(Filas.Rows(0)("XML")), Timbre = CType(C.GetElementsByTagName("tfd:TimbreFiscalDigital")(0), XmlElement)
        ' The subtotal 131.50 fits three units at 10.50 (31.50) plus one at 100. The total 136.54
        ' adds 16 percent of only the 31.50 (5.04), so the 100 is taxed at rate 0.
        Assert.Equal({"4.0", "F", "1", NoCertificado, "131.50", "136.54", "PUE", "01", "44100"}, Atributos(C, "Version", "Serie", "Folio", "NoCertificado", "SubTotal", "Total", "MetodoPago", "FormaPago", "LugarExpedicion"))
        Assert.Equal({"XIA190128J61", "CLIENTE UNO", "26015", "601", "G03"}, Atributos(CType(C.GetElementsByTagName("cfdi:Receptor")(0), XmlElement), "Rfc", "Nombre", "DomicilioFiscalReceptor", "RegimenFiscalReceptor", "UsoCFDI"))
        Assert.Equal({"31161500", "55101500"}, C.GetElementsByTagName("cfdi:Concepto").Cast(Of XmlElement).Select(Function(e) e.GetAttribute("ClaveProdServ")))
        ' Every cfdi:Traslado in the document is listed in document order, so the taxed rate and
        ' the zero rate each appear twice.
        Assert.Equal({"0.160000", "0.000000", "0.000000", "0.160000"}, C.GetElementsByTagName("cfdi:Traslado").Cast(Of XmlElement).Select(Function(e) e.GetAttribute("TasaOCuota")))
        ' The certificate is decoded from the Certificado attribute. Its RSA public key checks the
        ' Sello against the string from CadenaOriginal with SHA256, so a seal made with another
        ' key, or over other data, fails.
        Dim Certificado As New X509Certificate2(Convert.FromBase64String(C.GetAttribute("Certificado")))
        Assert.True(CType(Certificado.PublicKey.Key, RSACryptoServiceProvider).VerifyData(Text.Encoding.UTF8.GetBytes(clsAVI5.clsCFDI.CadenaOriginal(C)), "SHA256", Convert.FromBase64String(C.GetAttribute("Sello"))))
        ' The stamp's UUID is stored both on the invoice row and on the sale it covers.
        Assert.Equal({Timbre.GetAttribute("UUID"), Timbre.GetAttribute("UUID")}, {Filas.Rows(0)("UUID"), Filas.Rows(0)("De la venta")})
        Assert.Equal(C.GetAttribute("Sello"), Timbre.GetAttribute("SelloCFD"))
        ' The credit sale's invoice carries PPD and 99 instead of the PUE and 01 of the cash sale.
        Assert.Equal({"PPD", "99"}, Atributos(Comprobante(Filas.Rows(1)("XML")), "MetodoPago", "FormaPago"))

        ' Alterado, el comprobante ya no corresponde a su sello y el servicio de timbrado lo rechaza.
        C.RemoveChild(Timbre.ParentNode)
        C.SetAttribute("Total", "1.00")
        ' The stamping service is called directly with the altered XML. The expected message shows
        ' that it recomputes the original string and checks the seal against it.
        Assert.Equal("El sello del comprobante no corresponde a su cadena original y a su certificado.", Assert.Throws(Of ApplicationException)(Function() clsAVI5.clsCFDI.Servicio("timbrar", C.OuterXml)).Message)

        Dim r = Abre(Ventana.VtasFacCReimpFactura)
        ' The UUID is typed in lower case and F-2 is still found, so the lookup does not depend on
        ' case.
        Campo(r, "UUID").Text = Filas.Rows(1)("UUID").ToString.ToLower
        Clic(r, "Reimprimir")
        Assert.Equal("FACTURA F-2: Factura CFDI 4.0 (pago en parcialidades o diferido)", Mostrada())
        ' With the UUID cleared, the search goes by series and folio instead.
        Campo(r, "UUID").Text = ""
        Campo(r, "Serie").Text = "F"
        CType(Campo(r, "Folio"), NumericUpDown).Value = 1
        Dim Destino = IO.Path.Combine(Carpeta, "F-1.xml")
        Responder(Paso("Guardar XML de la factura", EligeArchivo(Destino)))
        Clic(r, "Guardar XML")
        ' The saved file must match the stored XML text character for character.
        Assert.Equal(Filas.Rows(0)("XML"), IO.File.ReadAllText(Destino))
        ' Only folios 1 and 2 exist in this store, so folio 3 gives the not-found message.
        CType(Campo(r, "Folio"), NumericUpDown).Value = 3
        Vistas = Responder(Paso("REIMPRIMIR FACTURA"))
        Clic(r, "Reimprimir")
        Assert.Equal("REIMPRIMIR FACTURA: No se encontró la factura.", Vistas.Single)
    End Sub

    <Fact>
    Public Sub LaGlobalTomaLasVentasDeContadoSinFacturaDelPeriodoYRevisarVentasMuestraCadaEstado()
        Tienda(83)
        ' Operation 1 gets series F, folio 7 and a UUID, so it counts as already invoiced on its
        ' own.
        Venta(1, 1, #3/10/2026#, "EFECTIVO", {1D, 1D, 10D, 0.16D})
        Ejecuta(BaseDeDatos, "UPDATE AVI028VTA SET Serie = 'F', Folio = 7, UUID = 'DE SU FACTURA' WHERE Almacen = 83 AND Operacion = 1")
        Venta(1, 2, #3/10/2026#, "EFECTIVO", {1D, 2D, 25D, 0.16D})
        Venta(1, 3, #3/10/2026#, "CREDITO", {1D, 1D, 30D, 0.16D})
        Venta(1, 4, #3/10/2026#, "EFECTIVO", {1D, 1D, 30D, 0.16D})
        Ejecuta(BaseDeDatos, "UPDATE AVI028VTA SET Cancelada = 1 WHERE Almacen = 83 AND Operacion = 4")
        Venta(2, 1, #3/15/2026#, "EFECTIVO", {1D, 1D, 100D, 0.16D}, {2D, 1D, 40D, 0D})
        Venta(1, 5, #4/1/2026#, "EFECTIVO", {1D, 1D, 30D, 0.16D})
        Dim f = Abre(Ventana.VtasFacFGlobal)
        Dim Fechas = Controles(Of DateTimePicker)(f)
        ' No sale falls in February, so the first attempt finds nothing to invoice.
        Fechas(0).Value = #2/1/2026#
        Fechas(1).Value = #2/28/2026#
        Dim Vistas = Responder(Paso("FACTURA GLOBAL"))
        Clic(f, "Facturar")
        Assert.Equal("FACTURA GLOBAL: No hay ventas de contado sin factura en el periodo.", Vistas.Single)
        Fechas(0).Value = #3/1/2026#
        Fechas(1).Value = #3/31/2026#
        ' The fourth entry of the combo is chosen, and the invoice later carries Periodicidad 04.
        Controles(Of ComboBox)(f)(0).SelectedIndex = 3
        Clic(f, "Facturar")
        Assert.Equal("FACTURA F-1: Factura CFDI 4.0 (pago en una exhibicion)", Mostrada())

        Dim Filas = Comprobantes()
        ' Only sale 2 of cash register 1 and sale 1 of cash register 2 qualify. Operation 1 has
        ' its own invoice, 3 is on credit, 4 is cancelled and 5 falls in April.
        Assert.Equal({"1-2", "2-1"}, Filas.Rows.Cast(Of DataRow).Select(Function(v) v("Caja") & "-" & v("Operacion")))
        ' Each sale in the global invoice gets that invoice's UUID and is flagged as part of a
        ' global invoice.
        Assert.All(Filas.Rows.Cast(Of DataRow), Sub(v) Assert.Equal({v("UUID"), True}, {v("De la venta"), v("Factura global")}))
        Dim C = Comprobante(Filas.Rows(0)("XML"))
        ' The subtotal 190.00 is 2 × 25 = 50 plus 100 + 40 = 140. The total 214.00 adds 16 percent
        ' of 150 (24), because the 40 is at rate 0.
        Assert.Equal({"190.00", "214.00"}, Atributos(C, "SubTotal", "Total"))
        Assert.Equal({"04", "03", "2026"}, Atributos(CType(C.GetElementsByTagName("cfdi:InformacionGlobal")(0), XmlElement), "Periodicidad", "Meses", "Año"))
        Assert.Equal({"XAXX010101000", "616", "S01"}, Atributos(CType(C.GetElementsByTagName("cfdi:Receptor")(0), XmlElement), "Rfc", "RegimenFiscalReceptor", "UsoCFDI"))
        ' There is one concept per sale, identified as cash register and operation, and its
        ' Importe is the sale's amount.
        Assert.Equal({"1-2 50.00", "2-1 140.00"}, C.GetElementsByTagName("cfdi:Concepto").Cast(Of XmlElement).Select(Function(e) e.GetAttribute("NoIdentificacion") & " " & e.GetAttribute("Importe")))

        Dim r = Abre(Ventana.VtasFacRevisarVentas)
        Fechas = Controles(Of DateTimePicker)(r)
        Fechas(0).Value = #3/1/2026#
        Fechas(1).Value = #3/31/2026#
        Clic(r, "Mostrar")
        Dim Revision = Controles(Of DataGridView)(r)
        ' There is one state per March sale in grid order: its own invoice, the global invoice,
        ' credit not invoiced, cancelled, and cash register 2's sale in the global invoice.
        Assert.Equal({"FACTURADA", "EN FACTURA GLOBAL", "NO FACTURADA", "CANCELADA", "EN FACTURA GLOBAL"}, Columna(Revision(0), 6))
        ' Selecting the fifth row, the sale of cash register 2, makes the second grid list its
        ' lines, products 1 and 2.
        Revision(0).CurrentCell = Revision(0).Rows(4).Cells(0)
        Assert.Equal({"1", "2"}, Columna(Revision(1), 0))
    End Sub
End Class
