Namespace clsRevisionDeVentas

    ' Control del trabajo «Revisar ventas». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRevisionDeVentas
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
