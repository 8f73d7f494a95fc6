Imports AVI5
Imports Xunit

''' <summary>
''' Cotizar (grabar, mostrar en hoja o ticket, cargar en la caja mientras este vigente), cancelar
''' ventas y reimprimir el ticket, con ventas hechas por la caja.
''' </summary>
Public Class CotizacionesTests

    ''' <summary>
    ''' Drives the quote, sale-cancellation and ticket-reprint screens of the main window against
    ''' store 83 and checks what they print and what they store. The constructor logs in a cashier,
    ''' wipes store 83's sales, quote, product and price rows and the client, credit, payment and
    ''' tax tables, then seeds two clients, a 16% tax, two products and two price lists, so every
    ''' test starts from the same figures. Each test opens forms from the shared Ventana, answers
    ''' the expected dialogs through Responder and reads printed lines back through Impreso.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    Public Sub New()
        DetrasDeLaLicencia()
        Ventana = Principal()
        gUsuario = "cajero" : gPassword = "secreto" : gNombre = "Cajero Uno"
        Almacen = 83 : Caja = 1 : ClienteGenerico = 1
        CreaAlmacen(83, "FERRETERIA NORTE")
        CreaUsuario("cajero", "secreto", 5)
        ' These tables are cleared only for store 83; the ones in the next loop hold no store
        ' column here and are emptied whole.
        For Each Tabla In {"AVI027APE", "AVI028VTA", "AVI029DVT", "AVI034COT", "AVI035DCO", "AVI015PRO", "AVI042PLP"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE Almacen = 83")
        Next
        For Each Tabla In {"AVI011CXC", "AVI031ABO", "AVI017CLI", "AVI025IMP"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla)
        Next
        ' Client 1 is the generic client with list 0; client 2 is assigned price list 2 and a
        ' credit limit of 1000, which the credit sales below rely on.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre, [Limite de credito], [Lista de precios asignada], [Puntos acumulados]) VALUES (1, 'PUBLICO EN GENERAL', 0, 0, 0), (2, 'CONSTRUCTORA', 1000, 2, 0)")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI025IMP (Impuesto, Descripcion, Tasa) VALUES (1, 'IVA', 0.16)")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO (Almacen, Producto, Descripcion, Impuesto, Existencia) VALUES (83, 1, 'MARTILLO', 1, 10), (83, 2, 'CLAVOS', 1, 100)")
        ' List 1 sells the hammer at 100 and nails at 2; list 2 at 90 and 1.5, so client 2's
        ' quotes and sales price from list 2.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI042PLP (Almacen, Producto, [Lista de precios], Precio) VALUES (83, 1, 1, 100), (83, 2, 1, 2), (83, 1, 2, 90), (83, 2, 2, 1.5)")
    End Sub

    Private Function Consulta(Sql As String) As Object()
        ' Returns the first column of every row, turning DBNull into Nothing so the arrays compare
        ' directly against expected values.
        Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql).Rows.Cast(Of DataRow).Select(Function(r) If(r(0) Is DBNull.Value, Nothing, r(0))).ToArray
    End Function

    <Fact>
    Public Sub UnaCotizacionSeGrabaSeMuestraEnHojaOTicketYSeCargaEnLaCajaMientrasEsteVigente()
        ' With a 5-day validity the printed and stored expiry is today plus 5.
        VigenciaDeCotizacionesEnDias = 5
        CotizacionesEnHojaOTicket = "H"
        Dim q = Abre(Ventana.VtasCotCotizar)
        EligeCliente(q, "2")
        Agrega(q, "1", "2")
        Agrega(q, "2", "10")
        Clic(q, "Grabar")
        Assert.Equal("1", Campo(q, "Cotizacion").Text)
        Dim Hoja = Impreso("Cotizacion 1")
        Assert.Equal("Cotizacion", Hoja.Titulo)
        ' Client 2 uses list 2: 2 × 90 = 180, 10 × 1.5 = 15, subtotal 195, tax 195 × 0.16 = 31.20,
        ' total 226.20.
        Assert.Equal({"MARTILLO 180.00", "CLAVOS 15.00", "SUBTOTAL 195.00", "IMPUESTO 16% 31.20", "TOTAL 226.20", "VIGENCIA " & Format(Today.AddDays(5), "dd/MM/yyyy")}, Hoja.Renglones.SkipWhile(Function(r) Not r.StartsWith("MARTILLO")).Take(6))
        Assert.Equal({2, 2, 226.2D, Today.AddDays(5)}, clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT Cliente, [Lista de precios], Total, Vigencia FROM AVI034COT WHERE Almacen = 83").Rows(0).ItemArray)
        q.Close()

        CotizacionesEnHojaOTicket = "T"
        q = Abre(Ventana.VtasCotCotizar)
        Agrega(q, "1", "1")
        Clic(q, "Grabar")
        Assert.Equal("Cotizacion (ticket)", Impreso("Cotizacion 2").Titulo)
        q.Close()
        ' Moving quote 2's expiry to yesterday makes loading it hit the expired-quote dialog.
        Ejecuta(BaseDeDatos, "UPDATE AVI034COT SET Vigencia = @f WHERE Cotizacion = 2", "@f", Today.AddDays(-1))

        AbreCajaHoy(0)
        Dim f = Abre(Ventana.VtasVtasOCaja)
        Dim Vistas = Responder(Paso("COTIZACION NO ENCONTRADA"), Paso("COTIZACION VENCIDA"))
        ' The numbers go in the same order as the steps given to Responder: 9 is missing, 2 is
        ' expired, and 1 is left loaded in the register.
        For Each Numero In {"9", "2", "1"}
            Campo(f, "Cotizacion").Text = Numero
            Clic(f, "Cargar cotizacion")
        Next
        Assert.Equal({"COTIZACION NO ENCONTRADA: La cotizacion 9 no existe.", "COTIZACION VENCIDA: La cotizacion 2 vencio el " & Format(Today.AddDays(-1), "dd/MM/yyyy") & "."}, Vistas)
        Assert.Equal({"CONSTRUCTORA", "2", "226.20"}, {Campo(f, "Nombre").Text, Campo(f, "Lista de precios").Text, Campo(f, "Total").Text})
        Campo(f, "Importe recibido").Text = "226.20"
        Clic(f, "Cobrar")
        Impreso("Ticket 001-1")
        ' The sale keeps the quote number it came from, along with the quote's client and total.
        Assert.Equal({1, 2, 226.2D}, clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT Cotizacion, Cliente, Total FROM AVI028VTA WHERE Almacen = 83").Rows(0).ItemArray)
        f.Close()
    End Sub

    <Fact>
    Public Sub UnaVentaSeCancelaUnaSolaVezRegresandoSuExistenciaYBorrandoSuCredito()
        AbreCajaHoy(0)
        ' Stock after both sales: hammer 10 − 2 = 8, nails 100 − 10 − 5 = 85.
        Dim Credito = Vende(2, "CREDITO", 1, "2", 2, "10")
        Dim Abonada = Vende(2, "CREDITO", 2, "5")
        ' A payment on the second sale's credit is what makes its cancellation refused further
        ' down.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI031ABO (Credito, [Numero de abono], Fecha, Importe) SELECT Credito, 1, @f, 1 FROM AVI011CXC WHERE Operacion = @o", "@f", Today, "@o", Abonada)
        ' Turning this flag on is what makes the cancellation ticket print as 58 mm.
        Ticket5880 = True
        Dim f = Abre(Ventana.VtasVtasCancelarVentas)
        Dim Vistas = Responder(Paso("VENTA NO ENCONTRADA"), Paso("CANCELAR VENTA", Sub(d) Clic(d, "Yes")), Paso("VENTA CANCELADA"), Paso("VENTA CON ABONOS"))
        Campo(f, "Caja").Text = "1"
        Campo(f, "Operacion").Text = "9"
        Clic(f, "Buscar")
        Campo(f, "Operacion").Text = CStr(Credito)
        Clic(f, "Buscar")
        Assert.Equal({"2 CONSTRUCTORA", "CREDITO", "VIGENTE", "226.20"}, {"Cliente", "Forma de pago", "Estado", "Total"}.Select(Function(c) Campo(f, c).Text))
        Assert.Equal(2, Controles(Of DataGridView)(f).Single.Rows.Count)
        Clic(f, "Cancelar venta")
        Dim t = Impreso("Ticket 001-" & Credito)
        Assert.Equal("Cancelacion de venta (58 mm)", t.Titulo)
        Assert.Contains(t.Renglones, Function(r) r.StartsWith("VENTA CANCELADA "))
        Assert.StartsWith("CANCELADA ", Campo(f, "Estado").Text)
        ' Skips the ten characters of "CANCELADA " so the remaining cancellation date can be
        ' matched in the later message.
        Dim Fecha = Campo(f, "Estado").Text.Substring(10)
        Assert.Equal({True, False}, Consulta("SELECT Cancelada FROM AVI028VTA WHERE Almacen = 83 ORDER BY Operacion").Cast(Of Boolean))
        ' Cancelling the first sale returns its stock: hammer 8 + 2 = 10, nails 85 + 10 = 95.
        Assert.Equal({10D, 95D}, Consulta("SELECT Existencia FROM AVI015PRO WHERE Almacen = 83 ORDER BY Producto").Cast(Of Decimal))
        ' Only the credit of the sale with a payment remains; the cancelled sale's credit was
        ' deleted.
        Assert.Equal({CObj(Abonada)}, Consulta("SELECT Operacion FROM AVI011CXC"))
        ' A second cancel of the same sale only raises the already-cancelled dialog.
        Clic(f, "Cancelar venta")
        Campo(f, "Operacion").Text = CStr(Abonada)
        Clic(f, "Cancelar venta")
        Assert.Equal({"VENTA NO ENCONTRADA: La venta 1-9 no existe.", "CANCELAR VENTA: ¿Desea cancelar la venta 001-1 por 226.20? Su existencia regresa y su credito se borra.",
                      "VENTA CANCELADA: La venta 001-1 ya fue cancelada el " & Fecha & ".", "VENTA CON ABONOS: El credito de la venta 001-2 ya tiene abonos; no se puede cancelar."}, Vistas)
        ' Neither refused attempt changed the cancelled flags.
        Assert.Equal({True, False}, Consulta("SELECT Cancelada FROM AVI028VTA WHERE Almacen = 83 ORDER BY Operacion").Cast(Of Boolean))
        f.Close()
    End Sub

    <Fact>
    Public Sub ReimprimirTicketMuestraOtraVezElTicketDeLaVenta()
        AbreCajaHoy(0)
        Dim Operacion = Vende(1, "EFECTIVO", 1, "1")
        Dim c = Abre(Ventana.VtasVtasOCaja)
        Clic(c, "Reimprimir ticket")
        Dim f = Application.OpenForms.OfType(Of frmReimprimirTicket).Single
        Assert.Equal("1", Campo(f, "Caja").Text)
        Campo(f, "Operacion").Text = CStr(Operacion)
        Clic(f, "Reimprimir")
        Dim t = Impreso("Ticket 001-" & Operacion)
        ' The ticket is 80 mm here because DetrasDeLaLicencia resets Ticket5880 to False.
        Assert.Equal("Ticket de venta (80 mm)", t.Titulo)
        ' Client 1 uses list 1: one hammer at 100, tax 16.00, total 116.00.
        Assert.Equal({"MARTILLO 100.00", "SUBTOTAL 100.00", "IMPUESTO 16% 16.00", "TOTAL 116.00", "EFECTIVO 116.00"}, t.Renglones.SkipWhile(Function(r) Not r.StartsWith("MARTILLO")).Take(5))
        f.Close()
        c.Close()
    End Sub
End Class
