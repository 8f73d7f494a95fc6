Namespace clsProcGenerales

    ' Base de las ventanas de mantenimiento de una tabla: arriba los renglones de la tabla y abajo
    ' los campos del renglon elegido, con Nuevo, Guardar (alta o cambio) y Borrar. Usa las mismas
    ' definiciones de campos que los editores de registro (ucEditorBase).
    Public Class ucMantenimientoBase
        Inherits ucEditorBase

        Protected WithEvents dgvRegistros As DataGridView = clsProcGenerales.Cuadricula()
        Private WithEvents btnBorrar As New Button With {.Text = "Borrar"}

        Public Sub New(ByVal Tabla As String, ByVal Llave As String, ByVal ParamArray Campos() As String)
            MyBase.New(Tabla, Llave, Campos)
            btnAceptar.Text = "Guardar"
            btnCancelar.Text = "Nuevo"
            Me.Size = New Size(800, 600)
        End Sub

        Public Overrides Sub InicializarControl()
            ' Las tablas del almacen (cajas, vendedores) muestran solo los renglones del que se opera.
            If LlaveFija = "Almacen" Then ValorFijo = Almacen
            Me.Controls.Clear()
            Me.Controls.Add(dgvRegistros)
            Dim Campos = Renglones(Llave, txtClave, btnCancelar, btnAceptar, btnBorrar)
            Campos.Dock = DockStyle.Bottom
            Campos.Height = Math.Min(60 + 28 * (Cajas.Count + 2), 400)
            Me.Controls.Add(Campos)
            Recarga()
        End Sub

        ' Vuelve a leer la tabla y deja los campos listos para un registro nuevo.
        Protected Sub Recarga()
            dgvRegistros.DataSource = clsAVI5.clsAccesarBdD.ConsultaRegistros(Servidor, BaseDeDatos, Tabla, Llave, LlaveFija, ValorFijo)
            dgvRegistros.ClearSelection()
            Limpia()
        End Sub

        Private Sub dgvRegistros_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRegistros.CellClick
            If e.RowIndex < 0 Then Exit Sub
            CargaRegistro(dgvRegistros.Rows(e.RowIndex).Cells(Llave).Value)
            ProcesoDeOperacion = 3
        End Sub

        Protected Overrides Sub Aceptar()
            If Graba() Then Recarga()
        End Sub

        Protected Overrides Sub Cancelar()
            Limpia()
        End Sub

        Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
            If ProcesoDeOperacion <> 3 Then Exit Sub
            ProcesoDeOperacion = 4
            If Graba() Then Recarga() Else ProcesoDeOperacion = 3
        End Sub
    End Class
End Namespace
