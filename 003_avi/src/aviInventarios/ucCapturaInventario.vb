Namespace aviInventarios

    ' Captura de lo contado en el inventario abierto: la clave del producto y la cantidad; un
    ' producto contado otra vez se suma a lo que ya tenia.
    Public Class ucCapturaInventario
        Inherits clsProcGenerales.ucBase

        ''' <summary>
        ''' False: only open inventories are listed.
        ''' </summary>
        Private ReadOnly cboInventario As New cboInventarios(False)
        Private ReadOnly txtProducto As New TextBox With {.Width = 120}
        Private ReadOnly txtCantidad As New TextBox With {.Width = 120}
        Private WithEvents btnAgregar As New Button With {.Text = "Agregar"}
        Private ReadOnly dgvConteo As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        ''' <summary>
        ''' Counting form above, grid of what has been counted filling the rest.
        ''' </summary>
        Public Overrides Sub InicializarControl()
            Dim Campos As TableLayoutPanel = clsProcGenerales.clsProcGenerales.Renglones("Inventario", cboInventario, "Producto", txtProducto, "Cantidad contada", txtCantidad, btnAgregar)
            Campos.Dock = DockStyle.Top
            Campos.Height = 150
            Me.Controls.Add(dgvConteo)
            Me.Controls.Add(Campos)
            cboInventario.Llena(Me)
            ' The grid is filled only when the combo has an inventory selected.
            If cboInventario.SelectedValue IsNot Nothing Then MuestraConteo(cboInventario.SelectedValue)
        End Sub

        Private Sub MuestraConteo(ByVal Inventario As Integer)
            dgvConteo.DataSource = clsAVI5.clsMantInventarios.Conteo(Servidor, BaseDeDatos, Almacen, Inventario)
        End Sub

        ''' <summary>
        ''' Checks run in order: inventory, quantity, then product and save; each failure keeps what
        ''' was typed and puts the focus on the box to fix.
        ''' </summary>
        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            ' Inventario() shows its own warning and returns 0 when none is open.
            Dim Inventario As Integer = cboInventario.Inventario()
            Dim Producto As Integer, Cantidad As Decimal
            If Inventario = 0 Then Exit Sub
            ' The quantity is parsed with the current culture; negatives and zero are accepted
            ' here.
            If Not Decimal.TryParse(txtCantidad.Text, Cantidad) Then
                MsgBox("La cantidad contada debe ser un número.", MsgBoxStyle.Exclamation, "CANTIDAD NO VALIDA")
                txtCantidad.Focus()
            ElseIf Not Integer.TryParse(txtProducto.Text, Producto) OrElse Not clsAVI5.clsMantInventarios.AgregaConteo(Servidor, BaseDeDatos, Almacen, Inventario, Producto, Cantidad, NombreDeUsuario) Then
                MsgBox("El producto " & txtProducto.Text.Trim & " no existe en el almacén.", MsgBoxStyle.Exclamation, "PRODUCTO NO EXISTE")
                txtProducto.Focus()
            Else
                ' On success both boxes are cleared and focus returns to the product for the next
                ' item, then the grid is refreshed.
                txtProducto.Clear()
                txtCantidad.Clear()
                txtProducto.Focus()
                MuestraConteo(Inventario)
            End If
        End Sub
    End Class
End Namespace
