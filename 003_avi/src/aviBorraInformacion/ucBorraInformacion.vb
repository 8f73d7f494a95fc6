Namespace aviBorraInformacion

    ' Control del trabajo «Borra informacion». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucBorraInformacion
        Inherits clsProcGenerales.ucBase

        Public Property KAlmacen As Integer

        Public Sub IniciarControl()
            ' Pendiente: trabajo «Borra informacion» (sin issue).
        End Sub
    End Class
End Namespace
