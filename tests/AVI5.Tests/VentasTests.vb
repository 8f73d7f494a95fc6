Imports AVI5
Imports CrystalDecisions.Windows.Forms
Imports Xunit

''' <summary>
''' Las ventas ya hechas del almacen 75 (como las graba la caja): ventas diarias, reimprimir una
''' venta con su domicilio de entrega, borrar las ventas hasta una fecha y las estadisticas.
''' </summary>
Public Class VentasTests

    ''' <summary>
    ''' The application's main MDI window; every test opens its report and sales windows from this
    ''' instance's menu items.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5
    ''' <summary>
    ''' A fixed day for the sales the tests insert directly, so results do not depend on today;
    ''' tests add hours or days to it to place a sale inside or outside a cut.
    ''' </summary>
    Private ReadOnly Dia As New Date(2030, 5, 14)

    ''' <summary>
    ''' Runs before each Fact. It leaves stores 75 and 76 with no sales, details or delivery
    ''' addresses, and recreates customer 9 (JUAN PEREZ), the customer every inserted or sold sale
    ''' ends up showing.
    ''' </summary>
    Public Sub New()
        DetrasDeLaLicencia()
        gNombre = "Administrador"
        Almacen = 75
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        CreaAlmacen(75, "Tienda Sur")
        For Each Tabla In {"AVI028VTA", "AVI029DVT", "AVI033DOM"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE [Almacen] IN (75, 76)")
        Next
        Ejecuta(BaseDeDatos, "DELETE FROM AVI017CLI WHERE [Cliente] = 9")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI ([Cliente], [Nombre]) VALUES (9, 'JUAN PEREZ')")
    End Sub

    ' Una venta con sus renglones (producto, cantidad, precio), impuesto al 16%.
    Private Sub Venta(Alm As Integer, Caja As Integer, Operacion As Integer, Fecha As Date, Forma As String, Cancelada As Boolean, ParamArray Renglones() As Decimal)
        ' Renglones come in triples (product, quantity, price). For example, 1, 2, 10, 2, 1, 100
        ' gives two lines of 20 and 100, a subtotal of 120, tax of 19.20 and a total of 139.20.
        Dim Subtotal As Decimal = 0
        For i As Integer = 0 To Renglones.Length - 1 Step 3
            Dim Importe = Renglones(i + 1) * Renglones(i + 2)
            Subtotal += Importe
            ' The line number is i \ 3 + 1, so it counts 1, 2, and so on. The insert has no column
            ' list, so it follows the column order of AVI029DVT.
            Ejecuta(BaseDeDatos, "INSERT INTO AVI029DVT VALUES (@a, @c, @o, @r, @p, @d, @q, @pr, 0.16, @i, @t)", "@a", Alm, "@c", Caja, "@o", Operacion, "@r", i \ 3 + 1,
                    "@p", CInt(Renglones(i)), "@d", "PRODUCTO " & Renglones(i), "@q", Renglones(i + 1), "@pr", Renglones(i + 2), "@i", Importe, "@t", Importe * 0.16D)
        Next
        ' The header always uses customer 9 and price list 1. It is paid exactly: the amount
        ' received equals the total and the change is 0.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI028VTA ([Almacen], [Caja], [Operacion], [Fecha], [Cliente], [Lista de precios], [Subtotal], [Impuesto], [Total], [Forma de pago], [Importe recibido], [Cambio], [Cancelada]) " &
                "VALUES (@a, @c, @o, @f, 9, 1, @s, @i, @t, @fp, @t, 0, @x)", "@a", Alm, "@c", Caja, "@o", Operacion, "@f", Fecha, "@s", Subtotal, "@i", Subtotal * 0.16D, "@t", Subtotal * 1.16D, "@fp", Forma, "@x", Cancelada)
    End Sub

    ' Los renglones del reporte que muestra el control, con esas columnas separadas por espacios.
    Private Function Reporte(c As Control, ParamArray Columnas() As String) As String()
        ' Reads the DataTable behind the viewer's grid rather than its cells. Trim drops the
        ' trailing space left when the last column is empty, as Estado is on a sale that is not
        ' cancelled.
        Dim Tabla = CType(Controles(Of CrystalReportViewer)(c).Single.Grid.DataSource, DataTable)
        Return Tabla.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", Columnas.Select(Function(x) r(x).ToString)).Trim).ToArray
    End Function

    ''' <summary>
    ''' Returns the first cell of the first row, for scalar queries such as COUNT(*).
    ''' </summary>
    Private Function Cuenta(Sql As String) As Integer
        Return CInt(clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, Sql).Rows(0)(0))
    End Function

    <Fact>
    Public Sub VentasDiariasListaLasDelDiaPorCajaConLasCanceladasMarcadas()
        ' Hoy por la caja, al cliente 9 con IVA: dos ventas en la caja 1 (la segunda se cancela) y una en la 2.
        ClienteGenerico = 9 : IVAEnTodosLosProductos = True
        ' Store 75 gets products 1, 2 and 3 at 50, 100 and 10 on price list 1.
        For Each Tabla In {"AVI015PRO", "AVI042PLP"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE [Almacen] = 75")
        Next
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO ([Almacen], [Producto], [Descripcion]) VALUES (75, 1, 'UNO'), (75, 2, 'DOS'), (75, 3, 'TRES')")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI042PLP ([Almacen], [Producto], [Lista de precios], [Precio]) VALUES (75, 1, 1, 50), (75, 2, 1, 100), (75, 3, 1, 10)")
        ' Opens caja 2 first and caja 1 last, so Caja ends as 1. Each call deletes and reinserts
        ' today's opening with a fund of 0.
        For Each c In {2, 1}
            CajaAbiertaHoy(c)
        Next
        ' Tuples are (caja, product, quantity). The sales come to 100, 50 and 2×10=20, which with
        ' 16% tax gives 116.00, 58.00 and 23.20 in the expected report.
        For Each v In {(1, 2, 1), (1, 1, 1), (2, 3, 2)}
            Caja = v.Item1
            Vende(9, "EFECTIVO", v.Item2, v.Item3)
        Next
        ' Caja 1's second sale (58.00) stays in the list but is marked CANCELADA.
        Ejecuta(BaseDeDatos, "UPDATE AVI028VTA SET [Cancelada] = 1 WHERE [Almacen] = 75 AND [Caja] = 1 AND [Operacion] = 2")
        ' Tomorrow's sale and store 76's sale today must not show, so the report filters by day
        ' and by the current store.
        Venta(75, 1, 3, Today.AddDays(1), "EFECTIVO", False, 2, 1, 100)
        Venta(76, 1, 1, Today, "EFECTIVO", False, 2, 1, 100)
        Dim f = Abre(Ventana.VtasRepVDiarias)
        Controles(Of DateTimePicker)(f)(0).Value = Today
        Clic(f, "Mostrar")
        Assert.Equal({"1 1 JUAN PEREZ EFECTIVO 116.00", "1 2 JUAN PEREZ EFECTIVO 58.00 CANCELADA", "2 1 JUAN PEREZ EFECTIVO 23.20"}, Reporte(f, "Caja", "Operacion", "Nombre", "Forma de pago", "Total", "Estado"))
        Assert.Equal("Ventas diarias", Controles(Of CrystalReportViewer)(f).Single.TitleLabel.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ReimprimeUnaVentaYGrabaMuestraYBorraSuDomicilioDeEntrega()
        CreaAlmacen(76, "Tienda Norte")
        ' Two cajas of store 75 with descriptions, for the caja selector of the reprint window.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI022CAJ WHERE [Almacen] = 75")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI022CAJ ([Almacen], [Caja], [Descripcion]) VALUES (75, 1, 'CAJA UNO'), (75, 2, 'CAJA DOS')")
        ' Both sales are operation 4 on the same day, in different cajas. Only caja 2's sale, with
        ' lines of 20.00 and 100.00, must appear.
        Venta(75, 2, 4, Dia.AddHours(12), "EFECTIVO", False, 1, 2, 10, 2, 1, 100)
        Venta(75, 1, 4, Dia.AddHours(12), "EFECTIVO", False, 3, 1, 5)
        ' Las ventas de la caja 2 ese dia.
        Dim Ventas = Function()
                         ' Each call opens a fresh reprint window. The second combo picks caja 2
                         ' and the first date picker the day.
                         Dim v = Abre(Ventana.VtasVtasReimprimirVentas)
                         Controles(Of ComboBox)(v)(1).SelectedValue = 2
                         Controles(Of DateTimePicker)(v)(0).Value = Dia
                         Clic(v, "Mostrar")
                         Return v
                     End Function
        ' Se elige entre los almacenes.
        gSeleccionarAlmacen = True
        Dim f = Ventas()
        ' Store 76 exists only so it can appear among the choices when gSeleccionarAlmacen is
        ' True.
        Assert.Contains("Tienda Norte", Controles(Of ComboBox)(f)(0).Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Nombre"))))
        ' Exactly one row is listed, so caja 1's operation 4 is left out.
        Assert.Equal({"2"}, Columna(Controles(Of DataGridView)(f)(0), 0))
        f.Close()

        ' Sin elegir almacen solo esta el del equipo; con su prefijo, la nota que se entrega, y el boton que recibe el clic del usuario cambia su domicilio.
        gSeleccionarAlmacen = False
        f = Ventas()
        Assert.Equal(1, Controles(Of ComboBox)(f)(0).Items.Count)
        Dim Notas As New List(Of String)
        ' Handles each Nota de Venta window. It records the rows, clicks the button at (300, 12)
        ' to open the delivery address dialog, records the Domicilio column again once that dialog
        ' has been handled, and then closes the note.
        Dim Domicilio = Sub(n As Form)
                            Notas.AddRange(Reporte(n, "Operacion", "Descripcion", "Importe", "Domicilio"))
                            CType(n.GetChildAtPoint(New Point(300, 12)), Button).PerformClick()
                            Notas.AddRange(Reporte(n, "Domicilio"))
                            n.Close()
                        End Sub
        ' Joins address and colonia with " / ", so an empty dialog reads " / ".
        Dim Campos = Function(d As Form) d.Controls.Find("tbDomicilio", True)(0).Text & " / " & d.Controls.Find("tbColonia", True)(0).Text
        ' The five windows are answered in this order. The first reprint shows no address; its
        ' dialog starts empty, is filled in and registered, and both rows then show HIDALGO 12.
        ' The second reprint shows the address, its dialog is prefilled, and the address is
        ' deleted and confirmed, which leaves both Domicilio values empty.
        Dim Vistas = Responder(Paso("Nota de Venta", Domicilio),
                               Paso("Domicilio de Entrega", Sub(d)
                                                                Notas.Add(Campos(d))
                                                                d.Controls.Find("tbDomicilio", True)(0).Text = "HIDALGO 12"
                                                                d.Controls.Find("tbColonia", True)(0).Text = "CENTRO"
                                                                Clic(d, "&Registrar")
                                                            End Sub),
                               Paso("Nota de Venta", Domicilio),
                               Paso("Domicilio de Entrega", Sub(d)
                                                                Notas.Add(Campos(d))
                                                                Clic(d, "&Eliminar")
                                                            End Sub),
                               Paso("ELIMINAR DOMICILIO DE ENTREGA", Sub(m) Clic(m, "Yes")))
        Clic(f, "Reimprimir")
        Clic(f, "Reimprimir")
        Assert.Equal({"4 PRODUCTO 1 20.00", "4 PRODUCTO 2 100.00", " / ", "HIDALGO 12", "HIDALGO 12",
                      "4 PRODUCTO 1 20.00 HIDALGO 12", "4 PRODUCTO 2 100.00 HIDALGO 12", "HIDALGO 12 / CENTRO", "", ""}, Notas)
        ' Each of the five steps was reached exactly once.
        Assert.Equal(5, Vistas.Count)
        Assert.Equal(0, Cuenta("SELECT COUNT(*) FROM AVI033DOM WHERE [Almacen] = 75"))
        f.Close()
    End Sub

    <Fact>
    Public Sub BorraSoloLasVentasHastaLaFechaDespuesDeConfirmar()
        ' The cut at Dia removes the two earlier store-75 sales, including the one at 23:00, so
        ' the whole day counts. It keeps tomorrow's operation 2 and store 76.
        Venta(75, 1, 1, Dia.AddDays(-2), "EFECTIVO", False, 1, 1, 10)
        Venta(75, 2, 1, Dia.AddHours(23), "EFECTIVO", False, 1, 1, 10, 2, 1, 10)
        Venta(75, 1, 2, Dia.AddDays(1), "EFECTIVO", False, 1, 1, 10)
        Venta(76, 1, 1, Dia.AddDays(-2), "EFECTIVO", False, 1, 1, 10)
        ' Only the address of the deleted sale (caja 2, operation 1) should go.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI033DOM ([Almacen], [Caja], [Operacion], [Domicilio]) VALUES (75, 2, 1, 'HIDALGO 12'), (75, 1, 2, 'JUAREZ 3')")
        Dim f = Abre(Ventana.VtasVtasBorraInformacion)
        Controles(Of DateTimePicker)(f)(0).Value = Dia
        ' Answering No must leave all four sales in place.
        Dim Vistas = Responder(Paso("BORRA INFORMACION", Sub(m) Clic(m, "No")))
        Clic(f, "Borrar")
        Assert.Equal(4, Cuenta("SELECT COUNT(*) FROM AVI028VTA WHERE [Almacen] IN (75, 76)"))
        ' The second step only records the result message; it is Vistas(1), in the form "title:
        ' text".
        Vistas = Responder(Paso("BORRA INFORMACION", Sub(m) Clic(m, "Yes")), Paso("BORRA INFORMACION"))
        Clic(f, "Borrar")
        Assert.Equal("BORRA INFORMACION: Se borraron 2 ventas.", Vistas(1))
        Assert.Equal(2, Cuenta("SELECT COUNT(*) FROM AVI028VTA WHERE ([Almacen] = 75 AND [Operacion] = 2) OR [Almacen] = 76"))
        ' One line from operation 2 plus one from store 76. All three lines of store 75's
        ' operation 1 are gone.
        Assert.Equal(2, Cuenta("SELECT COUNT(*) FROM AVI029DVT WHERE ([Almacen] = 75 AND [Operacion] = 2) OR [Almacen] = 76"))
        Assert.Equal(0, Cuenta("SELECT COUNT(*) FROM AVI029DVT WHERE [Almacen] = 75 AND [Operacion] = 1"))
        Assert.Equal(1, Cuenta("SELECT COUNT(*) FROM AVI033DOM WHERE [Almacen] = 75 AND [Operacion] = 2"))
        Assert.Equal(2, Cuenta("SELECT COUNT(*) FROM AVI028VTA WHERE [Almacen] IN (75, 76)"))
        f.Close()
    End Sub

    <Fact>
    Public Sub EstadisticasPorMesYDeMayorMovimientoSinCanceladas()
        ' The range is Jan 1 to Feb 28. Cancelled operation 3, March's operation 4 and store 76
        ' are left out. Operation 2 at 18:00 on Feb 28 counts, so the end date covers the whole
        ' day.
        Venta(75, 1, 1, New Date(2030, 1, 5), "EFECTIVO", False, 1, 1, 10, 2, 6, 1)
        Venta(75, 1, 2, New Date(2030, 2, 28, 18, 0, 0), "CREDITO", False, 1, 4, 10, 3, 2, 5)
        Venta(75, 1, 3, New Date(2030, 2, 10), "EFECTIVO", True, 3, 100, 5)
        Venta(75, 1, 4, New Date(2030, 3, 1), "EFECTIVO", False, 2, 50, 1)
        Venta(76, 1, 1, New Date(2030, 1, 5), "EFECTIVO", False, 3, 70, 1)
        ' Per month, product 1 is 1×10 in January and 4×10 in February, product 2 is 6×1 in
        ' January, and product 3 is 2×5 in February. Highest movement adds across months and
        ' orders by quantity: 6, then 5, then 2.
        Dim Esperado = {(Ventana.ProdEstVPMes, {"1 2030-01 1.000 10.00", "1 2030-02 4.000 40.00", "2 2030-01 6.000 6.00", "3 2030-02 2.000 10.00"}),
                        (Ventana.ProdEstMayMovimiento, {"2 6.000 6.00", "1 5.000 50.00", "3 2.000 10.00"})}
        For Each e In Esperado
            Dim f = Abre(e.Item1)
            Controles(Of DateTimePicker)(f)(0).Value = New Date(2030, 1, 1)
            Controles(Of DateTimePicker)(f)(1).Value = New Date(2030, 2, 28)
            Clic(f, "Mostrar")
            ' Only the by-month report has a Mes column.
            Dim Columnas = If(e.Item1 Is Ventana.ProdEstVPMes, {"Producto", "Mes", "Cantidad", "Importe"}, {"Producto", "Cantidad", "Importe"})
            Assert.Equal(e.Item2, Reporte(f, Columnas))
            f.Close()
        Next
    End Sub
End Class
