Imports AVI5
Imports CrystalDecisions.Windows.Forms
Imports Xunit

''' <summary>
''' Cuentas por cobrar y por pagar: abonos y pagos, cobranza y pagos diarios, estado de cuenta,
''' reporte de compras y el resumen del ingreso.
''' </summary>
Public Class CuentasTests
    Implements IDisposable

    ''' <summary>
    ''' Exercises the receivable and payable screens of store 71 and cash register 9: payments
    ''' against client credits and supplier documents, the daily collection and payment reports, the
    ''' account statement, the purchases report and the balance summary opened from the main window.
    ''' Dispose empties the credit, payment, payable and supplier-payment tables, and the
    ''' constructor calls it as well, so each test both starts and ends without balances. Fixtures
    ''' go straight into the database, either as a bare credit sale or as a sale through the
    ''' register, and results are read from the forms' grids and the report viewer's grid.
    ''' </summary>
    Private ReadOnly Ventana As mdiAVI5

    Public Sub New()
        DetrasDeLaLicencia()
        gNombre = "Administrador"
        Almacen = 71
        ' DetrasDeLaLicencia set the default instance to Nothing, so reading it here builds a
        ' fresh main window.
        Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        Dispose()
    End Sub

    ' Las demas pruebas cuentan con que no haya saldos.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Tabla In {"AVI011CXC", "AVI031ABO", "AVI010CXP", "AVI032PAG"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla)
        Next
    End Sub

    ' Una venta a credito como la graba la caja: la venta y su credito con saldo igual al importe.
    Private Function VentaACredito(Cliente As Integer, Importe As Decimal, Fecha As Date, Vence As Date) As Integer
        ' Deleting and reinserting the client lets the same number be used for several sales
        ' without a duplicate key.
        Ejecuta(BaseDeDatos, "DELETE FROM AVI017CLI WHERE Cliente = @c", "@c", Cliente)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre) VALUES (@c, @n)", "@c", Cliente, "@n", "CLIENTE " & Cliente)
        Dim Operacion = clsAVI5.clsAccesarBdD.SiguienteClave(Servidor, BaseDeDatos, "AVI028VTA", "Operacion", "Caja", 9)
        Dim Credito = clsAVI5.clsAccesarBdD.SiguienteClave(Servidor, BaseDeDatos, "AVI011CXC", "Credito", "", Nothing)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI028VTA (Almacen, Caja, Operacion, Fecha, Cliente, Subtotal, Total, [Forma de pago]) VALUES (71, 9, @o, @f, @c, @i, @i, 'CREDITO')", "@o", Operacion, "@f", Fecha, "@c", Cliente, "@i", Importe)
        ' The document number is the operation number and the balance starts equal to the amount,
        ' with nothing paid.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI011CXC (Credito, Cliente, Documento, Almacen, Caja, Operacion, Fecha, Importe, [Fecha de vencimiento], Saldo) VALUES (@k, @c, @o, 71, 9, @o, @f, @i, @v, @i)",
                "@k", Credito, "@c", Cliente, "@o", Operacion, "@f", Fecha, "@i", Importe, "@v", Vence)
        Return Credito
    End Function

    ' Escribe el importe en el campo, da clic en el boton y contesta los mensajes dados.
    Private Function Captura(f As Form, Etiqueta As String, Boton As String, Importe As String, ParamArray Mensajes() As String) As List(Of String)
        ' The answers are registered before the click, so the dialogs the click raises are
        ' answered in order; the returned list holds what each one showed.
        Dim Vistas = Responder(Mensajes.Select(Function(m) Paso(m)).ToArray)
        Campo(f, Etiqueta).Text = Importe
        Clic(f, Boton)
        Return Vistas
    End Function

    Private Function Visor(f As Form) As DataGridView
        Return Controles(Of CrystalReportViewer)(f).Single.Grid
    End Function

    Private Function Valores(g As DataGridView, Columna As String) As String()
        ' Decimals are formatted with two decimals so they compare as text; null or DBNull cells
        ' come out as empty strings.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(TypeOf r.Cells(Columna).Value Is Decimal, CDec(r.Cells(Columna).Value).ToString("0.00"), Convert.ToString(r.Cells(Columna).Value))).ToArray
    End Function

    ' Una venta a credito por la caja (Operar Caja): un producto de 100 al cliente 9101, que tiene
    ' limite de credito. Regresa su credito, que vence a los DiasDeCredito.
    Private Function VentaPorLaCaja() As Integer
        ClienteGenerico = 1
        CreaAlmacen(71, "Tienda Centro")
        ' Only register 9's sales are cleared, so the operation numbers of this test do not depend
        ' on earlier runs.
        For Each Tabla In {"AVI028VTA", "AVI029DVT"}
            Ejecuta(BaseDeDatos, "DELETE FROM " & Tabla & " WHERE Almacen = 71 AND Caja = 9")
        Next
        CajaAbiertaHoy(9)
        Ejecuta(BaseDeDatos, "DELETE FROM AVI017CLI WHERE Cliente = 9101")
        ' The limit of 500 lets a credit sale of 100 through.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI017CLI (Cliente, Nombre, [Limite de credito]) VALUES (9101, 'CLIENTE 9101', 500)")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI015PRO WHERE Almacen = 71 AND Producto = 9101")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI042PLP WHERE Almacen = 71 AND Producto = 9101")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI015PRO (Almacen, Producto, Descripcion, Existencia) VALUES (71, 9101, 'SERVICIO', 10)")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI042PLP (Almacen, Producto, [Lista de precios], Precio) VALUES (71, 9101, 1, 100)")
        Dim Operacion = Vende(9101, "CREDITO", 9101, 1)
        ' Finds the credit that the register's credit sale created for this operation.
        Return CInt(clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT Credito FROM AVI011CXC WHERE Almacen = 71 AND Caja = 9 AND Operacion = @o", "@o", Operacion).Rows(0)(0))
    End Function

    <Fact>
    Public Sub UnaVentaACreditoSeAbonaHastaCeroYSaleDeLaCobranza()
        Dim Credito = VentaPorLaCaja()
        Dim f = Abre(Ventana.TerCliCPCobrar)
        Dim Clientes = CType(Campo(f, "Cliente"), ComboBox)
        Clientes.SelectedIndex = Clientes.Items.IndexOf("CLIENTE 9101")
        Dim Creditos = Controles(Of DataGridView)(f)(0), Abonos = Controles(Of DataGridView)(f)(1)
        Assert.Equal({CStr(Credito)}, Valores(Creditos, "Credito"))
        Assert.Equal({"100.00"}, Valores(Creditos, "Saldo"))

        ' A non-numeric amount is refused before any payment is recorded.
        Assert.Equal("IMPORTE INVALIDO: Especifique un importe válido.", Captura(f, "Importe del abono", "Abonar", "diez", "IMPORTE INVALIDO").Single)
        Captura(f, "Importe del abono", "Abonar", "60")
        Assert.Equal({"40.00"}, Valores(Creditos, "Saldo"))
        Dim Diaria = Abre(Ventana.TerCliCPCDiaria)
        ' The daily collection is shown for the credit's due date, today plus DiasDeCredito, so it
        ' lists the balance of 100 − 60 = 40.
        Controles(Of DateTimePicker)(Diaria)(0).Value = Today.AddDays(clsAVI5.clsMantCXC.DiasDeCredito)
        Clic(Diaria, "Mostrar")
        Assert.Equal({"40.00"}, Valores(Visor(Diaria), "Saldo"))
        Diaria.Close()

        CType(Campo(f, "Forma de pago"), ComboBox).SelectedItem = "TRANSFERENCIA"
        Captura(f, "Importe del abono", "Abonar", "40")
        Assert.Equal({"0.00"}, Valores(Creditos, "Saldo"))
        ' With the balance at zero, even 1 exceeds it.
        Assert.Equal("IMPORTE INVALIDO: El importe es mayor que el saldo del documento.", Captura(f, "Importe del abono", "Abonar", "1", "IMPORTE INVALIDO").Single)
        Assert.Equal({"1", "2"}, Valores(Abonos, "Numero de abono"))
        Assert.Equal({"EFECTIVO", "TRANSFERENCIA"}, Valores(Abonos, "Forma de pago"))
        Diaria = Abre(Ventana.TerCliCPCDiaria)
        Controles(Of DateTimePicker)(Diaria)(0).Value = Today.AddDays(clsAVI5.clsMantCXC.DiasDeCredito)
        Clic(Diaria, "Mostrar")
        ' A credit paid down to zero no longer appears in the daily collection.
        Assert.Empty(Visor(Diaria).Rows)
    End Sub

    <Fact>
    Public Sub ElEstadoDeCuentaLlevaElSaldoDesdeElAnterior()
        ' Statement worked example from day −5: before that date the earlier sale leaves 50 − 20 =
        ' 30; the new sale adds 100 (130), its cheque takes 60 (70), today's cash payment on the
        ' earlier credit takes 30 (40).
        Dim Anterior = VentaACredito(9102, 50D, Today.AddDays(-10), Today)
        Dim Venta = VentaACredito(9102, 100D, Today.AddDays(-3).AddHours(12), Today)
        Ejecuta(BaseDeDatos, "INSERT INTO AVI031ABO (Credito, [Numero de abono], Fecha, Importe, [Forma de pago]) VALUES (@a, 1, @d8, 20, 'EFECTIVO'), (@v, 1, @d3, 60, 'CHEQUE'), (@a, 2, @hoy, 30, 'EFECTIVO')",
                "@a", Anterior, "@v", Venta, "@d8", Today.AddDays(-8), "@d3", Today.AddDays(-3), "@hoy", Today)
        Dim f = Abre(Ventana.TerCliEDCuenta)
        Controles(Of TextBox)(f)(0).Text = "9102"
        Controles(Of DateTimePicker)(f)(0).Value = Today.AddDays(-5)
        Clic(f, "Mostrar")
        ' The carried-balance row has no credit, and the sale comes before its payment on day −3
        ' even though the sale carries a later hour.
        Assert.Equal({"", CStr(Venta), CStr(Venta), CStr(Anterior)}, Valores(Visor(f), "Credito"))
        Assert.Equal({"SALDO ANTERIOR", "ABONO 1 CHEQUE", "ABONO 2 EFECTIVO"}, Valores(Visor(f), "Concepto").Where(Function(c) Not c.StartsWith("VENTA ")))
        Assert.Equal({"30.00", "130.00", "70.00", "40.00"}, Valores(Visor(f), "Saldo"))

        Dim Vistas = Responder(Paso("ESTADO DE CUENTA"))
        Controles(Of TextBox)(f)(0).Text = "999999"
        Clic(f, "Mostrar")
        Assert.Equal("ESTADO DE CUENTA: No existe el cliente 999999.", Vistas.Single)
    End Sub

    <Fact>
    Public Sub UnDocumentoVenceSegunElPlazoDelProveedorYSePagaHastaSuSaldo()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI018PDT WHERE [Periodo de tiempo] = 9")
        ' Period 9 is worth 7 days, so the supplier's term of 2 periods is 14 days.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI018PDT ([Periodo de tiempo], Descripcion, [Equivalencia en dias]) VALUES (9, 'SEMANAS', 7)")
        Ejecuta(BaseDeDatos, "DELETE FROM AVI016PRV WHERE Proveedor = 9201")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI016PRV (Proveedor, Empresa, [Plazo del credito], [Periodo de tiempo]) VALUES (9201, 'PROVEEDOR SEMANAL', 2, 9)")
        Dim f = Abre(Ventana.TerProvCPPagar)
        Dim Proveedores = CType(Campo(f, "Proveedor"), ComboBox)
        Proveedores.SelectedIndex = Proveedores.Items.IndexOf("PROVEEDOR SEMANAL")
        Dim Documentos = Controles(Of DataGridView)(f)(0)
        CType(Campo(f, "Fecha del documento"), DateTimePicker).Value = Today.AddDays(-20)
        Campo(f, "Documento").Text = "F-100"
        Captura(f, "Importe del documento", "Registrar documento", "500")
        Campo(f, "Documento").Text = "F-100"
        Assert.Equal("DOCUMENTO DUPLICADO: El documento F-100 ya está registrado para este proveedor.", Captura(f, "Importe del documento", "Registrar documento", "500", "DOCUMENTO DUPLICADO").Single)
        Assert.Equal({"F-100"}, Valores(Documentos, "Documento"))
        ' A document dated day −20 with a 14-day term falls due on day −6.
        Assert.Equal(Today.AddDays(-6), CDate(Documentos.Rows(0).Cells("Fecha de vencimiento").Value))

        Captura(f, "Importe del pago", "Pagar", "200")
        Captura(f, "Importe del pago", "Pagar", "100")
        ' After paying 200 and 100 of 500 the balance is 200, so 250 is refused and the balance
        ' stays 200.
        Assert.Equal("IMPORTE INVALIDO: El importe es mayor que el saldo del documento.", Captura(f, "Importe del pago", "Pagar", "250", "IMPORTE INVALIDO").Single)
        Assert.Equal({"200.00"}, Valores(Documentos, "Saldo"))
        Assert.Equal({"1", "2"}, Valores(Controles(Of DataGridView)(f)(1), "Numero de pago"))
        Dim Diarios = Visor(Abre(Ventana.TerProCPPDiaria))
        Assert.Equal({"PROVEEDOR SEMANAL"}, Valores(Diarios, "Empresa"))
        ' The document is overdue, so the daily payments report lists it with its remaining 200.
        Assert.Equal({"200.00"}, Valores(Diarios, "Saldo"))
    End Sub

    <Fact>
    Public Sub ElReporteDeComprasTotalizaPorProveedorEnElPeriodo()
        Ejecuta(BaseDeDatos, "DELETE FROM AVI016PRV WHERE Proveedor IN (9202, 9203)")
        Ejecuta(BaseDeDatos, "INSERT INTO AVI016PRV (Proveedor, Empresa) VALUES (9202, 'BETA'), (9203, 'ALFA')")
        ' VIEJO is dated 40 days back, before the report's start date of yesterday, so it is left
        ' out.
        Ejecuta(BaseDeDatos, "INSERT INTO AVI010CXP (Proveedor, Documento, Fecha, Importe, [Fecha de vencimiento], Saldo) VALUES (9202, 'B1', @hoy, 10, @hoy, 10), (9202, 'B2', @hoy, 20, @hoy, 5), (9203, 'A1', @hoy, 30, @hoy, 30), (9203, 'VIEJO', @antes, 99, @antes, 99)",
                "@hoy", Today, "@antes", Today.AddDays(-40))
        Dim f = Abre(Ventana.TerProvReporteDeCompras)
        Controles(Of DateTimePicker)(f)(0).Value = Today.AddDays(-1)
        Clic(f, "Mostrar")
        Assert.Equal({"A1", "TOTAL", "B1", "B2", "TOTAL", "TOTAL"}, Valores(Visor(f), "Documento"))
        ' Groups sort by supplier name, so ALFA comes before BETA despite its higher number.
        Assert.Equal({"ALFA", "ALFA", "BETA", "BETA", "BETA", "TOTAL GENERAL"}, Valores(Visor(f), "Proveedor"))
        Assert.Equal({"30.00", "30.00", "10.00", "20.00", "30.00", "60.00"}, Valores(Visor(f), "Importe"))
        ' BETA's balance is 10 + 5 = 15 and the grand total 30 + 15 = 45, against amounts of 30
        ' and 60.
        Assert.Equal({"30.00", "30.00", "10.00", "5.00", "15.00", "45.00"}, Valores(Visor(f), "Saldo"))
    End Sub

    <Fact>
    Public Sub ElResumenDelIngresoCuadraConLaCobranzaYLosPagosDiarios()
        For Each Dias In {-3, 0, 5}
            ' Days −3, 0 and 5 give clients 9100, 9103 and 9108 with amounts 10, 40 and 90, due
            ' before today, today and later.
            VentaACredito(9103 + Dias, 10D * (Dias + 4), Today.AddDays(-9), Today.AddDays(Dias))
        Next
        Ejecuta(BaseDeDatos, "INSERT INTO AVI010CXP (Proveedor, Documento, Fecha, Importe, [Fecha de vencimiento], Saldo) VALUES (1, 'V', @f, 7, @ayer, 7), (1, 'H', @f, 8, @hoy, 8), (1, 'F', @f, 9, @manana, 9)",
                "@f", Today.AddDays(-9), "@ayer", Today.AddDays(-1), "@hoy", Today, "@manana", Today.AddDays(1))
        Principal()
        For Each Boton In {"imgCXC", "imgCXP"}
            Dim Resumen As String() = Nothing
            ' Inside the summary dialog the three totals are read first, then the image's
            ' protected OnClick is invoked by reflection to open the matching daily report.
            Responder(Paso("Mensaje Especial", Sub(d)
                                                   With CType(d, frmMensaje)
                                                       Resumen = If(Boton = "imgCXC", {.txtSXCR.Text, .txtSXCH.Text, .txtSXCF.Text}, {.txtSXPR.Text, .txtSXPH.Text, .txtSXPF.Text})
                                                   End With
                                                   Dim Imagen = Controles(Of PictureBox)(d).Single(Function(i) i.Name = Boton)
                                                   Imagen.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Imagen, {EventArgs.Empty})
                                               End Sub))
            ' Clearing the field first makes setting it to MCXC a real text change, even if it
            ' already held that value.
            Ventana.txtDisparaMsg.Text = ""
            Ventana.txtDisparaMsg.Text = "MCXC"
            Dim Diario = Visor(Ventana.ActiveMdiChild)
            ' Adds the balances in the daily report, split by whether the due date is before
            ' today.
            Dim Suma = Function(Vencido As Boolean) Diario.Rows.Cast(Of DataGridViewRow).Where(Function(r) CDate(r.Cells("Fecha de vencimiento").Value) < Today = Vencido).Sum(Function(r) CDec(r.Cells("Saldo").Value)).ToString("0.00")
            Assert.Equal({Suma(True), Suma(False)}, Resumen.Take(2))
            ' The daily report holds documents due up to today, so overdue is 10 and due today 40,
            ' while the later 90 only appears in the summary's third figure; payables follow the
            ' same split with 7, 8 and 9.
            Assert.Equal(If(Boton = "imgCXC", {"10.00", "40.00", "90.00"}, {"7.00", "8.00", "9.00"}), Resumen)
        Next
    End Sub
End Class
