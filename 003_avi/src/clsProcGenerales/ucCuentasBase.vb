Namespace clsProcGenerales

    ' Base de las cuentas por cobrar y por pagar: arriba se elige el cliente o proveedor, en medio
    ' estan sus documentos con importe, vencimiento y saldo y abajo los pagos del documento elegido
    ' y la captura de uno nuevo (fecha e importe), que baja el saldo y no puede pasar de el. Cada
    ' control da la tabla de sus terceros, como lee sus documentos y pagos y como paga, y agrega
    ' sus campos a Encabezado o CapturaDePago.
    Public MustInherit Class ucCuentasBase
        Inherits ucBase

        Private ReadOnly Tercero, Terceros, Nombre, Pago As String
        Protected Documentos As Func(Of Integer, DataTable)
        Protected Pagos As Func(Of DataRow, DataTable)
        ' Paga(documento, fecha, importe) regresa el numero del pago, o 0 si el importe pasa del saldo.
        Protected Paga As Func(Of DataRow, Date, Decimal, Integer)
        Private dtTerceros As New DataTable
        Private Elegido As Integer
        Protected ReadOnly Encabezado As New List(Of Object)
        Protected ReadOnly CapturaDePago As New List(Of Object)
        Private WithEvents cboTercero As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
        Private WithEvents dgvDocumentos As DataGridView = clsProcGenerales.Cuadricula()
        Private ReadOnly dgvPagos As New DataGridView With {.Dock = DockStyle.Bottom, .Height = 150, .ReadOnly = True, .AllowUserToAddRows = False}
        Private ReadOnly dtpPago As DateTimePicker = Calendario(Today)
        Private ReadOnly txtImporte As New TextBox With {.Width = 110}
        Private WithEvents btnPagar As New Button With {.AutoSize = True}

        ' Tercero es la etiqueta y la clave de la tabla Terceros; Nombre, la columna que se muestra.
        Public Sub New(ByVal Tercero As String, ByVal Terceros As String, ByVal Nombre As String, ByVal Pago As String, ByVal Boton As String)
            Me.Tercero = Tercero
            Me.Terceros = Terceros
            Me.Nombre = Nombre
            Me.Pago = Pago
            btnPagar.Text = Boton
        End Sub

        Public Overrides Sub InicializarControl()
            Me.Controls.Clear()
            Me.Controls.Add(dgvDocumentos)
            Me.Controls.Add(dgvPagos)
            Me.Controls.Add(Panel(DockStyle.Bottom, New List(Of Object)({"Fecha del " & Pago, dtpPago, "Importe del " & Pago, txtImporte}).Concat(CapturaDePago).Concat({btnPagar})))
            Me.Controls.Add(Panel(DockStyle.Top, New List(Of Object)({Tercero, cboTercero}).Concat(Encabezado)))
            dtTerceros = clsAVI5.clsAccesarBdD.ConsultaRegistros(Servidor, BaseDeDatos, Terceros, Nombre, "", Nothing)
            cboTercero.Items.Clear()
            For Each Renglon As DataRow In dtTerceros.Rows
                cboTercero.Items.Add(CStr(Renglon(Nombre)).Trim)
            Next
        End Sub

        Private Shared Function Panel(ByVal Lado As DockStyle, ByVal Elementos As IEnumerable(Of Object)) As TableLayoutPanel
            Dim Tabla As TableLayoutPanel = clsProcGenerales.Renglones(Elementos.ToArray)
            Tabla.Dock = Lado
            Tabla.AutoSize = True
            Return Tabla
        End Function

        ' La clave del cliente o proveedor elegido (-1 si no hay).
        Protected Function ClaveDelTercero() As Integer
            Return If(cboTercero.SelectedIndex < 0, -1, CInt(dtTerceros.Rows(cboTercero.SelectedIndex)(Tercero)))
        End Function

        Private Sub cboTercero_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTercero.SelectedIndexChanged
            Elegido = 0
            CargaDocumentos()
        End Sub

        ' Vuelve a leer los documentos del tercero y los pagos del documento elegido.
        Protected Sub CargaDocumentos()
            dgvDocumentos.DataSource = Documentos(ClaveDelTercero())
            Elegido = Math.Min(Math.Max(Elegido, 0), dgvDocumentos.Rows.Count - 1)
            dgvDocumentos.ClearSelection()
            If Elegido >= 0 Then dgvDocumentos.Rows(Elegido).Selected = True
            dgvPagos.DataSource = If(Elegido < 0, Nothing, Pagos(Documento()))
        End Sub

        Private Function Documento() As DataRow
            Return CType(dgvDocumentos.Rows(Elegido).DataBoundItem, DataRowView).Row
        End Function

        Private Sub dgvDocumentos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDocumentos.CellClick
            If e.RowIndex < 0 Then Exit Sub
            Elegido = e.RowIndex
            CargaDocumentos()
        End Sub

        ' El importe de la caja si es un numero mayor que cero; si no, lo avisa y regresa 0.
        Protected Shared Function Importe(ByVal Caja As TextBox) As Decimal
            Dim Valor As Decimal
            If Decimal.TryParse(Caja.Text, Valor) AndAlso Valor > 0 Then Return Valor
            MsgBox("Especifique un importe válido.", MsgBoxStyle.Exclamation, "IMPORTE INVALIDO")
            Caja.Focus()
            Return 0
        End Function

        Private Sub btnPagar_Click(sender As Object, e As EventArgs) Handles btnPagar.Click
            If Elegido < 0 Then Exit Sub
            Dim Valor As Decimal = Importe(txtImporte)
            If Valor = 0 Then Exit Sub
            If Paga(Documento(), dtpPago.Value.Date, Valor) = 0 Then
                MsgBox("El importe es mayor que el saldo del documento.", MsgBoxStyle.Exclamation, "IMPORTE INVALIDO")
            Else
                txtImporte.Text = ""
            End If
            CargaDocumentos()
        End Sub
    End Class
End Namespace
