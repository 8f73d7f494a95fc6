Namespace clsRevisionDeVentas

    ' Revisar ventas: las ventas del almacen en el periodo con su estado (no facturada, facturada con
    ' su serie, folio y UUID, en factura global o cancelada) y los renglones de la venta elegida.
    Public Class ucRevisionDeVentas
        Inherits clsProcGenerales.ucBase

        ''' <summary>
        ''' Both dates start at today, so the first list shown on opening holds only the current
        ''' day's sales.
        ''' </summary>
        Private ReadOnly dtpDesde As DateTimePicker = Calendario(Today)
        Private ReadOnly dtpHasta As DateTimePicker = Calendario(Today)
        Private WithEvents btnMostrar As New Button With {.Text = "Mostrar"}
        Private WithEvents dgvVentas As DataGridView = clsProcGenerales.clsProcGenerales.Cuadricula()
        Private ReadOnly dgvRenglones As DataGridView = clsProcGenerales.clsProcGenerales.Cuadricula()

        Public Overrides Sub InicializarControl()
            Dim Filtros = clsProcGenerales.clsProcGenerales.Renglones("Desde", dtpDesde, "Hasta", dtpHasta, btnMostrar)
            Filtros.Dock = DockStyle.Top
            Filtros.Height = 110
            dgvRenglones.Dock = DockStyle.Bottom
            dgvRenglones.Height = 180
            Controls.AddRange({dgvVentas, dgvRenglones, Filtros})
            Mostrar()
        End Sub

        Private Sub Mostrar()
            ' The upper bound is the day after Hasta with a strict less-than, so a sale at any
            ' hour of the Hasta date is included: Desde = Hasta = the 5th reads Fecha from the 5th
            ' at 00:00 up to, but not including, the 6th at 00:00.
            Dim Ventas = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Caja], [Operacion], [Fecha], [Cliente], [Forma de pago], [Total], [Cancelada], [Factura global], [Serie], [Folio], [UUID] " &
                "FROM AVI028VTA WHERE [Almacen] = @a AND [Fecha] >= @d AND [Fecha] < @h ORDER BY [Fecha], [Caja], [Operacion]", "@a", Almacen, "@d", dtpDesde.Value.Date, "@h", dtpHasta.Value.Date.AddDays(1))
            ' The computed Estado is decided in order: Cancelada wins over all, then a null or
            ' empty UUID means not invoiced, then Factura global separates global from individual
            ' invoices. SetOrdinal(6) places it right after Total.
            Ventas.Columns.Add("Estado", GetType(String), "IIF(Cancelada, 'CANCELADA', IIF(ISNULL(UUID, '') = '', 'NO FACTURADA', IIF([Factura global], 'EN FACTURA GLOBAL', 'FACTURADA')))").SetOrdinal(6)
            dgvVentas.DataSource = Ventas
        End Sub

        Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
            Mostrar()
        End Sub

        Private Sub dgvVentas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvVentas.SelectionChanged
            ' CurrentRow can be Nothing while the grid is empty or being rebound; the
            ' null-conditional plus TryCast make the handler exit instead of failing.
            Dim Venta = TryCast(dgvVentas.CurrentRow?.DataBoundItem, DataRowView)
            If Venta Is Nothing Then Exit Sub
            ' Lines are matched on Almacen, Caja and Operacion together, the same three values
            ' ucCaja uses to number a sale.
            dgvRenglones.DataSource = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Renglon], [Producto], [Descripcion], [Cantidad], [Precio], [Tasa], [Importe], [Impuesto] FROM AVI029DVT " &
                "WHERE [Almacen] = @a AND [Caja] = @c AND [Operacion] = @o ORDER BY [Renglon]", "@a", Almacen, "@c", Venta("Caja"), "@o", Venta("Operacion"))
        End Sub
    End Class
End Namespace
