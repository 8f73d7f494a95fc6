Imports AVI5
Imports Xunit

''' <summary>
''' Cancelar facturas (una, la global, varias de una vez) en el sustituto del PAC, notas de credito, y
''' los archivos de las facturas que se suben y se bajan.
''' </summary>
Public Class CancelacionesTests

    ''' <summary>
    ''' The main window as prepared by Facturacion, shared by every test of the class.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5 = Facturacion()

    ' Factura al cliente 2 la primera venta que ofrece Facturar Ticket, las veces dadas, y regresa las
    ' operaciones que quedan por facturar.
    Private Function Facturar(Veces As Integer) As String()
        ' Ventas is the first grid of the form, the sales still offered for invoicing.
        Dim f = Abre(Ventana.VtasFacFacturar), Ventas = Controles(Of DataGridView)(f)(0)
        For i = 1 To Veces
            ' Each pass invoices the first row still offered, so repeated passes take the sales in
            ' grid order.
            Ventas.CurrentCell = Ventas.Rows(0).Cells(0)
            Controles(Of ComboBox)(f)(0).SelectedValue = 2
            Clic(f, "Facturar")
            Mostrada()
        Next
        ' Column 1 of what remains is the operations still pending. Passing 0 only reads that
        ' list.
        Facturar = Columna(Ventas, 1)
        f.Close()
    End Function

    Private Function Fila(Sql As String) As DataRow
        ' Binds @a to the global Almacen and returns the first row. Rows(0) throws when the query
        ' finds nothing.
        Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql, "@a", Almacen).Rows(0)
    End Function

    <Fact>
    Public Sub UnaFacturaSeCancelaConSuMotivoOtraVezSeRechazaYSuVentaSeFacturaDeNuevo()
        Tienda(91)
        ' Read as product, quantity, price and rate: 3 × 10.50 = 31.50, plus 16% gives the 36.54
        ' of the confirmation.
        Venta(1, 1, Today, "EFECTIVO", {1D, 3D, 10.5D, 0.16D})
        Assert.Empty(Facturar(1))
        Dim f = Abre(Ventana.VtasFacCFactura)
        Campo(f, "Serie").Text = "F"
        CType(Campo(f, "Folio"), NumericUpDown).Value = 1
        Dim Vistas = Responder(Paso("CANCELAR FACTURA", Sub(d) Clic(d, "Yes")), Paso("CANCELAR FACTURA"), Paso("CANCELAR FACTURA"))
        ' The first click is answered Yes and cancels F-1. The second finds F-1 already cancelled,
        ' and its message starts with today's date.
        Clic(f, "Cancelar factura")
        Clic(f, "Cancelar factura")
        Assert.Equal({"CANCELAR FACTURA: ¿Desea cancelar la factura F-1 de CLIENTE UNO por 36.54?", "CANCELAR FACTURA: La factura F-1 quedó cancelada."}, Vistas.Take(2))
        Assert.StartsWith("CANCELAR FACTURA: La factura F-1 no se canceló. Ya fue cancelada el " & Format(Today, "dd/MM/yyyy"), Vistas(2))
        Dim Cancelada = Fila("SELECT [Motivo de cancelacion], [Acuse] FROM AVI036FAC WHERE Almacen = @a AND Cancelada = 1")
        ' No motive was chosen, so 02 is stored and also appears in the acknowledgement.
        Assert.Equal("02", Cancelada(0))
        Assert.Contains("Motivo=""02""", Cancelada(1))

        ' The cancelled invoice's sale is offered again and is invoiced as F-2.
        Assert.Empty(Facturar(1))
        CType(Campo(f, "Folio"), NumericUpDown).Value = 2
        ' Index 0 is motive 01, which needs the UUID of a replacing document. None is given, so
        ' the cancellation is refused.
        CType(Campo(f, "Motivo"), ComboBox).SelectedIndex = 0
        Vistas = Responder(Paso("CANCELAR FACTURA", Sub(d) Clic(d, "Yes")), Paso("CANCELAR FACTURA"))
        Clic(f, "Cancelar factura")
        Assert.Equal("CANCELAR FACTURA: La factura F-2 no se canceló. El motivo 01 requiere el UUID del comprobante que la sustituye.", Vistas.Last)
    End Sub

    <Fact>
    Public Sub LaGlobalSoloSeCancelaComoGlobalYSusVentasSeOfrecenOtraVez()
        Tienda(92)
        Venta(1, 1, Today, "EFECTIVO", {1D, 1D, 10D, 0.16D})
        Venta(1, 2, Today, "EFECTIVO", {2D, 1D, 40D, 0D})
        ' The global invoice takes both sales, so none is left pending.
        Clic(Abre(Ventana.VtasFacFGlobal), "Facturar")
        Mostrada()
        Assert.Empty(Facturar(0))
        Dim Vistas = Responder(Paso("CANCELAR FACTURA"), Paso("CANCELAR FACTURA GLOBAL", Sub(d) Clic(d, "Yes")), Paso("CANCELAR FACTURA GLOBAL"))
        ' The same UUID goes first to the single-invoice option, which does not find it, then to
        ' the global option, which confirms and cancels.
        For Each Opcion In {Ventana.VtasFacCFactura, Ventana.VtasFacCFacturaGlobal}
            Dim f = Abre(Opcion)
            Campo(f, "UUID").Text = Fila("SELECT UUID FROM AVI036FAC WHERE Almacen = @a")(0)
            Clic(f, "Cancelar factura")
        Next
        Assert.Equal({"CANCELAR FACTURA: No se encontró la factura.", "CANCELAR FACTURA GLOBAL: La factura F-1 quedó cancelada."}, {Vistas(0), Vistas(2)})
        ' Cancelling the global invoice makes both sales pending again.
        Assert.Equal({"1", "2"}, Facturar(0))
    End Sub

    <Fact>
    Public Sub LaCancelacionMultipleCancelaLasMarcadasCadaUnaConSuResultado()
        Tienda(93)
        For Operacion = 1 To 3
            Venta(1, Operacion, Today, "EFECTIVO", {1D, 1D, 10D, 0.16D})
        Next
        Facturar(3)
        ' F-4 is written directly with a UUID the service never stamped, so its cancellation is
        ' rejected.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI036FAC (Almacen, Serie, Folio, UUID, Fecha, XML) VALUES (93, 'F', 4, 'NO-TIMBRADA', @f, '')", "@f", Now)
        Dim f = Abre(Ventana.VtasFacCMFactura)
        Dim Facturas = CType(Controles(Of DataGridView)(f)(0).DataSource, DataTable)
        ' Rows 0, 2 and 3 are F-1, F-3 and F-4. F-2 stays unmarked, and its result is left empty.
        For Each i In {0, 2, 3}
            Facturas.Rows(i)("Cancelar") = True
        Next
        Responder(Paso("CANCELACION MULTIPLE", Sub(d) Clic(d, "Yes")))
        Clic(f, "Cancelar marcadas")
        Assert.Equal({"La factura F-1 quedó cancelada.", "", "La factura F-3 quedó cancelada.", "La factura F-4 no se canceló. El UUID NO-TIMBRADA no fue timbrado por este servicio."},
                     Facturas.Rows.Cast(Of DataRow).Select(Function(r) r("Resultado").ToString))
        ' Sales 1 and 3 are pending again; sale 2 is still covered by F-2.
        Assert.Equal({"1", "3"}, Facturar(0))
    End Sub

    <Fact>
    Public Sub UnaNotaDeCreditoPorLoDevueltoOPorUnImporteSeTimbraYMayorQueLaFacturaSeRechaza()
        Tienda(94)
        ' 789.75: cada parte de una nota por importe y su impuesto se redondean por separado.
        Venta(1, 1, Today, "EFECTIVO", {1D, 3D, 10.5D, 0.16D}, {2D, 1D, 100D, 0D}, {1D, 1D, 563.11D, 0.16D})
        ' Invoice total: 31.50 × 1.16 = 36.54, plus 100 exempt, plus 563.11 × 1.16 = 653.2076
        ' rounded to 653.21, gives 789.75.
        Facturar(1)
        Dim f = Abre(Ventana.VtasNDCGNota)
        Campo(f, "Serie").Text = "F"
        CType(Campo(f, "Folio"), NumericUpDown).Value = 1
        Clic(f, "Buscar")
        ' Returning 1 unit of the first line gives 10.50 × 1.16 = 12.18, stamped as note F-2 of
        ' type E.
        CType(Controles(Of DataGridView)(f)(0).DataSource, DataTable).Rows(0)("Devolver") = 1
        Clic(f, "Generar nota")
        Assert.Equal("NOTA DE CREDITO F-2: Nota de credito CFDI 4.0 (egreso)", Mostrada("NOTA DE CREDITO "))
        ' A note for 400 fits within the invoice. The following 800 is over 789.75 and is refused.
        Campo(f, "Importe de la nota").Text = "400.00"
        Clic(f, "Generar nota")
        Mostrada("NOTA DE CREDITO ")
        Campo(f, "Importe de la nota").Text = "800"
        Dim Vistas = Responder(Paso("NOTA DE CREDITO"))
        Clic(f, "Generar nota")
        Assert.Equal("NOTA DE CREDITO: El importe de la nota (800.00) es mayor que el de la factura (789.75).", Vistas.Single)
        ' The notes are joined to invoice F-1 of warehouse 94 through the related UUID and ordered
        ' by folio.
        Dim Notas = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT n.[Tipo de comprobante], n.[Total], n.[XML] FROM AVI036FAC n JOIN AVI036FAC f ON f.[UUID] = n.[UUID relacionado] WHERE f.[Almacen] = 94 AND f.[Folio] = 1 ORDER BY n.[Folio]")
        Assert.Equal({"E 12.18", "E 400.00"}, Notas.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & Format(r(1), "0.00")))
        ' The first note is linked to the invoice with relation type 01.
        Assert.Contains("<cfdi:CfdiRelacionados TipoRelacion=""01"">", Notas.Rows(0)("XML"))
    End Sub

    <Fact>
    Public Sub LosArchivosDeUnaVentaYDeUnAbonoSeBajanComoSeSubieronYSinArchivosSeAvisa()
        Dim Origen = IO.Directory.CreateDirectory(IO.Path.Combine(Carpeta, "subidos")).FullName, Destino = IO.Directory.CreateDirectory(IO.Path.Combine(Carpeta, "bajados")).FullName
        Ejecuta(BaseDeDatos, "DELETE FROM AVI037ARV WHERE Almacen = 95")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI038ARA WHERE Credito = 5")
        For Each Nombre In {"F-1.pdf", "F-1.xml", "P-1.pdf", "P-1.xml"}
            ' Each file holds the bytes 0 to 255 followed by its own name, so every byte value
            ' must survive the round trip and no two files are equal.
            IO.File.WriteAllBytes(IO.Path.Combine(Origen, Nombre), Enumerable.Range(0, 256).Select(Function(b) CByte(b)).Concat(Text.Encoding.UTF8.GetBytes(Nombre)).ToArray)
        Next
        ' Elige gives the two steps that pick the PDF and the XML with the given base name.
        Dim Elige = Function(Nombre As String) {Paso("Seleccionar archivo PDF", EligeArchivo(IO.Path.Combine(Origen, Nombre & ".pdf"))), Paso("Seleccionar archivo XML", EligeArchivo(IO.Path.Combine(Origen, Nombre & ".xml")))}
        Dim DeLaVenta = {Escribe("ALMACEN", "95"), Escribe("CAJA", "1"), Escribe("OPERACION", "7")}, DelAbono = {Escribe("CREDITO", "5"), Escribe("NUMERO DE ABONO", "1")}
        ' The answers are queued in order of appearance. The PUE upload asks for warehouse 95,
        ' register 1 and operation 7, then the files. The PPD upload asks for credit 5, payment 1,
        ' then its files.
        Responder(DeLaVenta.Concat(Elige("F-1")).Concat(DelAbono).Concat(Elige("P-1")).ToArray)
        Abre(Ventana.SubirFacurasPUE)
        Abre(Ventana.SubirFacturasPPD)
        ' The downloads ask for the same keys and then the destination folder.
        Responder(DeLaVenta.Concat({Paso("Browse For Folder", EligeCarpeta(Destino))}).Concat(DelAbono).Concat({Paso("Browse For Folder", EligeCarpeta(Destino))}).ToArray)
        Abre(Ventana.DescargarFacturasPUEyPPD)
        Abre(Ventana.DescargarFacturasP)
        ' Every uploaded file must come back byte for byte under the same name.
        Assert.All(IO.Directory.GetFiles(Origen), Sub(a) Assert.Equal(IO.File.ReadAllBytes(a), IO.File.ReadAllBytes(IO.Path.Combine(Destino, IO.Path.GetFileName(a)))))

        ' Operation 8 has no files, and credit 0 is not valid. Entries 3 and 5 of Vistas are their
        ' messages; the entries before each are the prompts.
        Dim Vistas = Responder(Escribe("ALMACEN", "95"), Escribe("CAJA", "1"), Escribe("OPERACION", "8"), Paso("SIN ARCHIVOS"), Escribe("CREDITO", "0"), Paso("ACCESO DENEGADO"))
        Abre(Ventana.DescargarFacturasPUEyPPD)
        Abre(Ventana.DescargarFacturasP)
        Assert.Equal({"SIN ARCHIVOS: No hay archivos de la factura de esa venta.", "ACCESO DENEGADO: No ha especificado un credito valido."}, {Vistas(3), Vistas(5)})
    End Sub
End Class
