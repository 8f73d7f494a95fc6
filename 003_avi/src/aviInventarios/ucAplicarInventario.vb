Namespace aviInventarios

    ' Aplicacion del inventario abierto: con confirmacion, la existencia de cada producto contado
    ' queda en lo contado (se guardan la de antes y la de despues) y el inventario se cierra.
    Public Class ucAplicarInventario
        Inherits clsProcGenerales.ucBase

        Private ReadOnly cboInventario As New cboInventarios(False)
        Private WithEvents btnAplicar As New Button With {.Text = "Aplicar"}

        Public Overrides Sub InicializarControl()
            Me.Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Inventario", cboInventario, btnAplicar))
            cboInventario.Llena(Me)
        End Sub

        Private Sub btnAplicar_Click(sender As Object, e As EventArgs) Handles btnAplicar.Click
            Dim Inventario As Integer = cboInventario.Inventario()
            If Inventario = 0 OrElse MsgBox("¿Desea aplicar el inventario " & Inventario & "? La existencia de cada producto contado quedará en lo contado.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "APLICAR INVENTARIO") <> MsgBoxResult.Yes Then Exit Sub
            If clsAVI5.clsMantInventarios.Aplica(Servidor, BaseDeDatos, Almacen, Inventario, NombreDeUsuario) Then
                MsgBox("El inventario " & Inventario & " quedó aplicado.", MsgBoxStyle.Information, "INVENTARIO APLICADO")
            Else
                MsgBox("El inventario " & Inventario & " ya había sido aplicado.", MsgBoxStyle.Exclamation, "INVENTARIO APLICADO")
            End If
            cboInventario.Llena(Me)
        End Sub
    End Class
End Namespace
