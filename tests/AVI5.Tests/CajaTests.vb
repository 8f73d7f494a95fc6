Imports AVI5
Imports CrystalDecisions.Windows.Forms
Imports Xunit

''' <summary>
''' La caja: abrir, operar (la venta y su ticket), vales, corte y cerrar. Operar Caja pasa por el
''' sustituto del servicio web AVI5m que arranca tests/run.
''' </summary>
Public Class CajaTests

    ''' <summary>
    ''' The MDI main window whose ribbon buttons the tests open through Abre.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    ''' <summary>
    ''' Runs before every test. It sets the global user and password, warehouse 81, register 2 and
    ''' generic customer 1, and rebuilds the fixture so that no opening, sale, voucher or credit
    ''' from another test remains.
    ''' </summary>
    Public Sub New()
        DetrasDeLaLicencia()
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        gUsuario = "cajero" : gPassword = "secreto" : gNombre = "Cajero Uno"
        Almacen = 81 : Caja = 2 : ClienteGenerico = 1
        CreaAlmacen(81, "PAPELERIA CENTRO")
        CreaUsuario("cajero", "secreto", 5)
        ' These tables lose only the rows of warehouse 81. The tables in the next loop are emptied
        ' completely.
        For Each Tabla In {"AVI027APE", "AVI028VTA", "AVI029DVT", "AVI030VAL", "AVI015PRO", "AVI042PLP"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE Almacen = 81")
        Next
        For Each Tabla In {"AVI011CXC", "AVI017CLI", "AVI025IMP", "AVI020MEM", "AVI021LEY"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla)
        Next
        ' Customer 1 has a credit limit of 0 and price list 0. Customer 2 has a limit of 100, list
        ' 2 and 12.5 points; the credit test depends on these values.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre, [Limite de credito], [Lista de precios asignada], [Puntos acumulados]) VALUES (1, 'PUBLICO EN GENERAL', 0, 0, 0), (2, 'ESCUELA PRIMARIA', 100, 2, 12.5)")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI025IMP (Impuesto, Descripcion, Tasa) VALUES (1, 'IVA', 0.16), (2, 'EXENTO', 0)")
        ' Products 1 and 3 use tax 1 (16%), product 2 uses tax 2 (exempt). Starting stock is 100,
        ' 50 and 20.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO (Almacen, Producto, Descripcion, Impuesto, Existencia) VALUES (81, 1, 'LAPIZ', 1, 100), (81, 2, 'CUADERNO', 2, 50), (81, 3, 'GOMA', 1, 20)")
        ' List 1 prices are 10, 25.50 and 4.25; list 2 prices are 9, 24 and 4 for the same
        ' products.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI042PLP (Almacen, Producto, [Lista de precios], Precio) VALUES (81, 1, 1, 10), (81, 2, 1, 25.5), (81, 3, 1, 4.25), (81, 1, 2, 9), (81, 2, 2, 24), (81, 3, 2, 4)")
    End Sub

    ' El ticket que abrio el cobro: su titulo y sus renglones (descripcion e importe).
    Private Function Ticket() As (Titulo As String, Renglones As String())
        ' The prefix "Ticket 002-" carries register 2 with three digits, as the window title shows
        ' it ("CAJA 002").
        Return Impreso("Ticket 002-")
    End Function

    Private Function Existencias() As Decimal()
        ' Ordered by product, so index 0, 1 and 2 of the result are products 1, 2 and 3 in the
        ' assertions.
        Return Consulta("SELECT Existencia FROM AVI015PRO WHERE Almacen = 81 ORDER BY Producto").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray
    End Function

    Private Function Consulta(Sql As String) As DataTable
        Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql)
    End Function

    <Fact>
    Public Sub LaCajaSeAbreSeOperaConElUsuarioDelServicioYSeCierra()
        ' Before the register is opened today, Operar gives CAJA CERRADA and Cerrar gives CAJA NO
        ' ABIERTA. The closing window is still returned, so it is closed here.
        Dim Vistas = Responder(Paso("CAJA CERRADA"), Paso("CAJA NO ABIERTA"))
        Abre(Ventana.VtasVtasOCaja)
        Abre(Ventana.VtasVtasCCaja).Close()
        Assert.Equal({"CAJA CERRADA: La caja aun no ha sido abierta, verifique...", "CAJA NO ABIERTA: La caja 2 no ha sido abierta hoy."}, Vistas)

        Dim a = Abre(Ventana.VtasVtasACaja)
        Assert.Equal("81 PAPELERIA CENTRO", Campo(a, "Almacen").Text)
        Vistas = Responder(Paso("DATOS INCORRECTOS"), Paso("CAJA ABIERTA"))
        ' Three clicks on Abrir: a fund written in words is refused, 500 opens the register, and
        ' the third click is refused because register 2 was already opened today.
        Campo(a, "Fondo").Text = "quinientos"
        Clic(a, "Abrir")
        Campo(a, "Fondo").Text = "500"
        Clic(a, "Abrir")
        Assert.Equal("ABIERTA", Campo(a, "Estado").Text)
        Clic(a, "Abrir")
        Assert.Equal({"DATOS INCORRECTOS: El fondo debe ser un importe.", "CAJA ABIERTA: La caja 2 ya fue abierta hoy."}, Vistas)
        Clic(a, "Salir")
        ' The opening row in AVI027APE keeps the fund of 500 for warehouse 81, register 2.
        Assert.Equal(500D, CDec(Consulta("SELECT Fondo FROM AVI027APE WHERE Almacen = 81 AND Caja = 2").Rows(0)(0)))

        ' A password that differs from the one given to CreaUsuario makes the authorization fail,
        ' and the message names the user and register 2.
        gPassword = "otra"
        Vistas = Responder(Paso("USUARIO NO AUTORIZADO"))
        Abre(Ventana.VtasVtasOCaja)
        Assert.Equal("USUARIO NO AUTORIZADO: El usuario: cajero no esta autorizado para operar en la caja numero: 2, Solicite autorizacion con su Administrador de sistema", Vistas.Single)
        gPassword = "secreto"
        Dim f = Abre(Ventana.VtasVtasOCaja)
        Assert.IsType(Of frmCaja)(f)
        ' The title begins with the three-digit register and the user's name in upper case.
        Assert.StartsWith("CAJA 002  CAJERO UNO  ", f.Text)
        ' A new sale starts on generic customer 1.
        Assert.Equal("PUBLICO EN GENERAL", Campo(f, "Nombre").Text)
        f.Close()

        Dim c = Abre(Ventana.VtasVtasCCaja)
        ' The closing window shows the fund of the opening. After Cerrar, operating gives a CAJA
        ' CERRADA text that differs from the one seen before opening.
        Assert.Equal("500.00", Campo(c, "Fondo").Text)
        Clic(c, "Cerrar")
        Assert.Equal("CERRADA", Campo(c, "Estado").Text)
        c.Close()
        Vistas = Responder(Paso("CAJA CERRADA"))
        Abre(Ventana.VtasVtasOCaja)
        Assert.Equal("CAJA CERRADA: La caja esta cerrada y no puede agregar mas movimientos. Verifique...", Vistas.Single)
    End Sub

    <Fact>
    Public Sub UnaVentaEnEfectivoSeGrabaBajaLaExistenciaYMuestraElTicket()
        AbreCajaHoy(500)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI020MEM (Membrete, Descripcion) VALUES (1, 'UTILES ESCOLARES')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI021LEY (Leyenda, Descripcion) VALUES (1, 'GRACIAS POR SU COMPRA')")
        Dim f = Abre(Ventana.VtasVtasOCaja)
        Dim Vistas = Responder(Paso("PRODUCTO NO ENCONTRADO"), Paso("CANTIDAD INCORRECTA"), Paso("IMPORTE INSUFICIENTE"))
        ' Product 99 has no price in list 1 and quantity 0 is refused. The three valid lines are 3
        ' pencils at 10 = 30, 2 notebooks at 25.50 = 51 and 4 erasers at 4.25 = 17.
        Agrega(f, "99", "1")
        Agrega(f, "1", "0")
        Agrega(f, "1", "3")
        Agrega(f, "2", "2")
        Agrega(f, "3", "4")
        ' Subtotal 30 + 51 + 17 = 98. Tax applies only to taxed products 1 and 3: (30 + 17) × 0.16
        ' = 7.52, so the total is 105.52.
        Assert.Equal({"98.00", "7.52", "105.52"}, {Campo(f, "Subtotal").Text, Campo(f, "Impuesto").Text, Campo(f, "Total").Text})
        ' Receiving 100, below the total, gives IMPORTE INSUFICIENTE and stores nothing. With 200,
        ' the change is 200 − 105.52 = 94.48.
        Campo(f, "Importe recibido").Text = "100"
        Clic(f, "Cobrar")
        Campo(f, "Importe recibido").Text = "200"
        Assert.Equal("94.48", Campo(f, "Cambio").Text)
        Clic(f, "Cobrar")
        Assert.Equal({"PRODUCTO NO ENCONTRADO: El producto 99 no existe o no tiene precio en la lista 1.", "CANTIDAD INCORRECTA: La cantidad debe ser mayor que cero.",
                      "IMPORTE INSUFICIENTE: El importe recibido es menor que el total de la venta."}, Vistas)

        Dim Venta = Consulta("SELECT Operacion, Cliente, Total, [Forma de pago], [Importe recibido], Cambio FROM AVI028VTA WHERE Almacen = 81 AND Caja = 2").Rows.Cast(Of DataRow).Single
        ' Decimals are compared with two decimals and other values as trimmed text. There is
        ' exactly one sale row, operation 1, customer 1, paid in cash.
        Assert.Equal({"1", "1", "105.52", "EFECTIVO", "200.00", "94.48"}, Venta.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, Format(v, "0.00"), CStr(v).Trim)))
        ' The rate is stored on each line: 0.16 for pencil and eraser, 0 for the exempt notebook.
        Assert.Equal({"0.16", "0.00", "0.16"}, Consulta("SELECT Tasa FROM AVI029DVT WHERE Almacen = 81 AND Operacion = 1 ORDER BY Renglon").Rows.Cast(Of DataRow).Select(Function(r) Format(r(0), "0.00")))
        ' Stock after the sale: 100 − 3, 50 − 2 and 20 − 4.
        Assert.Equal({97D, 48D, 16D}, Existencias())
        Dim t = Ticket()
        Assert.Equal("Ticket de venta (80 mm)", t.Titulo)
        Assert.Equal({"PAPELERIA CENTRO", "R.F.C. XAXX010101000", "UTILES ESCOLARES"}, t.Renglones.Take(3))
        ' After the first five header lines, the ticket lists each line total, the totals, the
        ' payment, the change and the legend inserted above.
        Assert.Equal({"LAPIZ 30.00", "CUADERNO 51.00", "GOMA 17.00", "SUBTOTAL 98.00", "IMPUESTO 16% 7.52", "TOTAL 105.52", "EFECTIVO 200.00", "CAMBIO 94.48", "GRACIAS POR SU COMPRA"}, t.Renglones.Skip(5))
        ' Charging leaves the form on a new, empty sale.
        Assert.Equal("0.00", Campo(f, "Total").Text)
        f.Close()

        ' En 58 mm, con IVA en todos los productos y el precio de la lista del cliente.
        Ticket5880 = True : IVAEnTodosLosProductos = True
        f = Abre(Ventana.VtasVtasOCaja)
        ' Customer 2 uses list 2, so the notebook costs 24. With IVA on all products even the
        ' exempt notebook is taxed: 24 × 0.16 = 3.84, total 27.84, received exactly.
        EligeCliente(f, "2")
        Agrega(f, "2", "1")
        Campo(f, "Importe recibido").Text = "27.84"
        Clic(f, "Cobrar")
        t = Ticket()
        Assert.Equal("Ticket de venta (58 mm)", t.Titulo)
        Assert.Equal({"CUADERNO 24.00", "SUBTOTAL 24.00", "IMPUESTO 16% 3.84", "TOTAL 27.84"}, t.Renglones.Skip(5).Take(4))
        ' Only the notebook stock falls, from 48 to 47.
        Assert.Equal({97D, 47D, 16D}, Existencias())
        f.Close()
    End Sub

    <Fact>
    Public Sub UnaVentaACreditoQuedaPorCobrarSoloConCreditoDisponible()
        AbreCajaHoy(0)
        ManejaSistemaDePuntos = True
        ' Credit 7, with 30 still owed by customer 2, leaves 100 − 30 = 70 available.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI011CXC (Credito, Cliente, Documento, Importe, [Fecha de vencimiento], Saldo) VALUES (7, 2, 'ANTERIOR', 30, @f, 30)", "@f", Today)
        Dim f = Abre(Ventana.VtasVtasOCaja)
        Dim Vistas = Responder(Paso("CLIENTE NO ENCONTRADO"), Paso("CREDITO INSUFICIENTE"), Paso("CREDITO INSUFICIENTE"))
        ' Customer 77 does not exist, so the form stays on customer 1.
        EligeCliente(f, "77")
        Assert.Equal({"1", "PUBLICO EN GENERAL"}, {Campo(f, "Cliente").Text, Campo(f, "Nombre").Text})
        Agrega(f, "1", "1")
        Campo(f, "Forma de pago").Text = "CREDITO"
        ' Customer 1 has limit 0, so the credit sale is refused with 0.00 available and nothing is
        ' stored.
        Clic(f, "Cobrar")
        f.Close()

        f = Abre(Ventana.VtasVtasOCaja)
        EligeCliente(f, "2")
        Assert.Equal({"ESCUELA PRIMARIA", "2", "70.00", "12.50"}, {"Nombre", "Lista de precios", "Credito disponible", "Puntos acumulados"}.Select(Function(e) Campo(f, e).Text))
        ' Two notebooks at the list 2 price of 24 make 48 with no tax, which fits within the 70
        ' available. The new credit gets number 8, after 7.
        Agrega(f, "2", "2")
        Campo(f, "Forma de pago").Text = "CREDITO"
        Clic(f, "Cobrar")
        ' The credit sale also shows a ticket; it is read here but its content is not checked.
        Ticket()
        Dim Credito = Consulta("SELECT Credito, Cliente, Caja, Operacion, Importe, Saldo, [Fecha de vencimiento] FROM AVI011CXC WHERE Credito <> 7").Rows.Cast(Of DataRow).Single
        Assert.Equal({"8", "2", "2", "1", "48.00", "48.00"}, Credito.ItemArray.Take(6).Select(Function(v) If(TypeOf v Is Decimal, Format(v, "0.00"), CStr(v))))
        ' The due date is today plus clsMantCXC.DiasDeCredito.
        Assert.Equal(Today.AddDays(clsAVI5.clsMantCXC.DiasDeCredito), CDate(Credito(6)))
        EligeCliente(f, "2")
        ' Available credit falls from 70 to 70 − 48 = 22.
        Assert.Equal("22.00", Campo(f, "Credito disponible").Text)
        ' One more notebook at 24 exceeds the 22 available and is refused, which leaves a single
        ' sale in AVI028VTA.
        Agrega(f, "2", "1")
        Campo(f, "Forma de pago").Text = "CREDITO"
        Clic(f, "Cobrar")
        Assert.Equal({"CLIENTE NO ENCONTRADO: El cliente 77 no existe.", "CREDITO INSUFICIENTE: El cliente 1 no tiene credito disponible para esta venta. Disponible: 0.00",
                      "CREDITO INSUFICIENTE: El cliente 2 no tiene credito disponible para esta venta. Disponible: 22.00"}, Vistas)
        Assert.Equal(1, Consulta("SELECT Operacion FROM AVI028VTA WHERE Almacen = 81").Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub LosValesCuentanEnElCorteDeCaja()
        AbreCajaHoy(500)
        ' Each tuple is operation, payment form, total and cancelled flag. Operation 3 is
        ' cancelled, so its 30 counts only as cancelled.
        For Each v In {(1, "EFECTIVO", 105.52, 0), (2, "CREDITO", 48.0, 0), (3, "EFECTIVO", 30.0, 1)}
            Ejecuta(BaseDeDatos, "INSERT INTO AVI028VTA (Almacen, Caja, Operacion, Fecha, Cliente, Total, [Forma de pago], Cancelada) VALUES (81, 2, @o, @f, 1, @t, @p, @c)",
                    "@o", v.Item1, "@f", Now, "@t", v.Item3, "@p", v.Item2, "@c", v.Item4)
        Next
        Dim f = Abre(Ventana.VtasVDCGVale)
        Dim Vistas = Responder(Paso("DATOS INCOMPLETOS"), Paso("DATOS INCORRECTOS"))
        ' Agregar without a concept gives DATOS INCOMPLETOS, and a written amount gives DATOS
        ' INCORRECTOS. Neither adds a row.
        Campo(f, "Importe").Text = "20"
        Clic(f, "Agregar")
        Campo(f, "Concepto").Text = "CAFE"
        Campo(f, "Importe").Text = "veinte"
        Clic(f, "Agregar")
        For Each v In {("CAFE", "20"), ("PAPEL", "5.50")}
            Campo(f, "Concepto").Text = v.Item1
            Campo(f, "Importe").Text = v.Item2
            Clic(f, "Agregar")
        Next
        Dim g = Controles(Of DataGridView)(f).Single
        ' Row 1 is PAPEL 5.50. Borrar removes the current row and leaves only CAFE 20.
        g.CurrentCell = g.Rows(1).Cells(0)
        Clic(f, "Borrar")
        Assert.Equal({"CAFE"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Concepto").Value)))
        Assert.Equal({"DATOS INCOMPLETOS: Especifique el concepto del vale.", "DATOS INCORRECTOS: El importe del vale debe ser un numero mayor que cero."}, Vistas)
        f.Close()

        Dim Corte = Controles(Of CrystalReportViewer)(Abre(Ventana.VtasVtasCorte)).Single
        Assert.Equal("Corte de caja", Corte.TitleLabel.Text)
        ' Cash in the register is 500 + 105.52 − 20 = 585.52. Credit and cancelled sales are
        ' listed but not added.
        Assert.Equal({"Fondo 500.00", "Ventas en efectivo 105.52", "Ventas a credito 48.00", "Vales de caja 20.00", "Ventas canceladas 30.00", "Efectivo en caja 585.52"},
                     Corte.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & Format(r.Cells(1).Value, "0.00")))
    End Sub
End Class
