' Reimprime una venta: se elige el almacen (todos si PermitirSeleccionarAlmacen, si no solo el
' dado), la caja y la fecha; Mostrar lista las ventas de ese dia y Reimprimir muestra la elegida
' en la nota de venta.
Public Class ucReimprimirVenta
    Inherits clsProcGenerales.ucBase

    ''' <summary>
    ''' When False, InicializarControl filters the almacen list down to the single row equal to the
    ''' inherited Almacen, so the user cannot pick another one.
    ''' </summary>
    Public Property PermitirSeleccionarAlmacen As Boolean
    Private WithEvents cbAlmacen As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 250}
    Private ReadOnly cbCaja As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 250}
    Private ReadOnly dtpFecha As DateTimePicker = Calendario(Today)
    Private WithEvents btnMostrar As New Button With {.Text = "Mostrar"}
    Private WithEvents btnReimprimir As New Button With {.Text = "Reimprimir"}
    Private ReadOnly dgvVentas As DataGridView = clsProcGenerales.clsProcGenerales.Cuadricula()

    Public Sub New()
        ' Filtros is added after the grid, so it ends up last in Controls and its top docking is
        ' laid out first; the grid takes the space left below it.
        Dim Filtros As TableLayoutPanel = clsProcGenerales.clsProcGenerales.Renglones("Almacén", cbAlmacen, "Caja", cbCaja, "Fecha", dtpFecha, btnMostrar, btnReimprimir)
        Filtros.Dock = DockStyle.Top
        Filtros.Height = 160
        Me.Controls.Add(dgvVentas)
        Me.Controls.Add(Filtros)
    End Sub

    Public Overrides Sub InicializarControl()
        Dim Almacenes As DataTable = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Almacen], [Nombre] FROM AVI002ALM ORDER BY [Nombre]")
        ' With Almacen = 3 the filter reads "Almacen = 3" and the view keeps only that almacen's
        ' row.
        If Not PermitirSeleccionarAlmacen Then Almacenes.DefaultView.RowFilter = "Almacen = " & Almacen
        ' DisplayMember and ValueMember are set before DataSource so that SelectedValue already
        ' returns the Almacen column when the first SelectedIndexChanged fires and loads the
        ' cajas.
        cbAlmacen.DisplayMember = "Nombre"
        cbAlmacen.ValueMember = "Almacen"
        cbAlmacen.DataSource = Almacenes.DefaultView
        ' Starts on the user's own almacen even when every almacen is listed; a change of
        ' selection reloads cbCaja through cbAlmacen_SelectedIndexChanged.
        cbAlmacen.SelectedValue = Almacen
    End Sub

    ' Las cajas del almacen elegido.
    Private Sub cbAlmacen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAlmacen.SelectedIndexChanged
        cbCaja.DisplayMember = "Descripcion"
        cbCaja.ValueMember = "Caja"
        ' The members are set before binding for the same reason as in cbAlmacen, so
        ' cbCaja.SelectedValue is a Caja number for Mostrar.
        cbCaja.DataSource = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Caja], [Descripcion] FROM AVI022CAJ WHERE [Almacen] = @Almacen ORDER BY [Caja]", "@Almacen", cbAlmacen.SelectedValue)
    End Sub

    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        ' The rows must carry Caja and Operacion columns, because btnReimprimir_Click reads them
        ' by name from the current row.
        dgvVentas.DataSource = aviRptVentasDiarias.ucRptVentasDiarias.Ventas(Servidor, BaseDeDatos, cbAlmacen.SelectedValue, dtpFecha.Value, cbCaja.SelectedValue)
    End Sub

    ' La nota de la venta elegida.
    Private Sub btnReimprimir_Click(sender As Object, e As EventArgs) Handles btnReimprimir.Click
        ' With no row selected nothing is printed.
        If dgvVentas.CurrentRow Is Nothing Then Exit Sub
        Using Nota As New frmNotaDeVenta
            Nota.Servidor = Servidor
            Nota.BaseDeDatos = BaseDeDatos
            ' The almacen comes from the combo, while caja and operacion come from the grid row;
            ' together the three key the sale, just as DSNota's WHERE does.
            Nota.Almacen = cbAlmacen.SelectedValue
            Nota.Caja = dgvVentas.CurrentRow.Cells("Caja").Value
            Nota.Operacion = dgvVentas.CurrentRow.Cells("Operacion").Value
            Nota.GenerarReporteNotaDeVenta()
        End Using
    End Sub
End Class
