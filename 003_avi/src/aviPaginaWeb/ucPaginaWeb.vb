Namespace aviPaginaWeb

    ' Control del trabajo «Pagina web». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucPaginaWeb
        Inherits clsProcGenerales.ucBase

        Public Event CerrarElControl(sender As Object, e As EventArgs)
        Public Property Usuario As String
        Public Property ServicioPaginaWeb As Boolean
        Public Property ServicioWebSuspendido As Boolean
        Public Property PuertoFTPWeb As String
        Public Property UsuarioFTPWeb As String
        Public Property PasswordFTPWeb As String
    End Class
End Namespace
