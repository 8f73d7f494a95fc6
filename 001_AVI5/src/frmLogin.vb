''' <summary>
''' Acceso del usuario: valida usuario y contraseña contra los usuarios de la tienda y deja en
''' gUsuario, gNombre y gPassword al que entro. Cerrarla sin entrar deja gUsuario vacio.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form
    Private txtUsuario As New TextBox With {.Width = 180}
    Private txtPassword As New TextBox With {.Width = 180, .UseSystemPasswordChar = True}
    Private WithEvents btnAceptar As New Button With {.Text = "Aceptar"}
    Private WithEvents btnCancelar As New Button With {.Text = "Cancelar"}

    Public Sub New()
        Me.Text = "Acceso al Sistema"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(320, 130)
        Me.Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Usuario", txtUsuario, "Contraseña", txtPassword, btnAceptar, btnCancelar))
        ' Enter triggers Aceptar and Esc triggers Cancelar through AcceptButton and CancelButton.
        Me.AcceptButton = btnAceptar
        Me.CancelButton = btnCancelar
    End Sub

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cleared on every load, so the previous user's values do not survive a cancelled or
        ' failed attempt.
        gUsuario = ""
        gNombre = ""
        gPassword = ""
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The user name is trimmed both for the lookup and when stored, but the password is
        ' compared exactly, with case and spaces included.
        Using rsUsuario As SqlClient.SqlDataReader = oConsUsuarios.ConsultaUsuario(BaseDeDatos, Server, txtUsuario.Text.Trim)
            ' AndAlso skips the password comparison when no row comes back, so an unknown user
            ' gets the same message as a wrong password.
            If rsUsuario.Read() AndAlso rsUsuario("Password").ToString = txtPassword.Text Then
                gUsuario = txtUsuario.Text.Trim
                gNombre = rsUsuario("Nombre").ToString.Trim
                gPassword = txtPassword.Text
                Me.Close()
                ' Exit Sub skips the rejection message below; leaving the Using block still closes
                ' the reader.
                Exit Sub
            End If
        End Using
        MsgBox("El usuario o la contraseña no son correctos.", MsgBoxStyle.Exclamation, "ACCESO DENEGADO")
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
