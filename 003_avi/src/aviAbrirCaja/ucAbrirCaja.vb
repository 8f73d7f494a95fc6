Namespace aviAbrirCaja

    ' Abre la caja hoy con el fondo que se escribe (una vez por caja y fecha).
    Public Class ucAbrirCaja
        Inherits clsProcGenerales.ucAperturaBase

        ''' <summary>
        ''' Raised by btnSalir so that the container decides what leaving the screen means.
        ''' </summary>
        Public Event btnSalirClick(sender As Object, e As EventArgs)
        Private WithEvents btnAbrir As New Button With {.Text = "Abrir"}
        Private WithEvents btnSalir As New Button With {.Text = "Salir"}

        Public Sub ControlesInicioOperacion()
            Muestra(False, btnAbrir, btnSalir)
            txtFondo.ReadOnly = False
        End Sub

        Private Sub btnAbrir_Click(sender As Object, e As EventArgs) Handles btnAbrir.Click
            ' The fund is checked before CDec, so text such as "abc" gets a message instead of a
            ' conversion error.
            If Not IsNumeric(txtFondo.Text) Then
                MsgBox("El fondo debe ser un importe.", MsgBoxStyle.Exclamation, "DATOS INCORRECTOS")
            ElseIf Not clsAVI5.clsMantOpCaja.AbreCaja(Servidor, BaseDeDatos, Almacen, Caja, Today, CDec(txtFondo.Text), NombreDeUsuario) Then
                MsgBox("La caja " & Caja & " ya fue abierta hoy.", MsgBoxStyle.Exclamation, "CAJA ABIERTA")
            End If
            ' Lee runs in every branch, including after a rejected fund, so the screen always
            ' reflects what is stored.
            Lee()
        End Sub

        Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
            RaiseEvent btnSalirClick(Me, e)
        End Sub
    End Class
End Namespace
