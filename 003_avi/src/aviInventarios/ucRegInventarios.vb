Namespace aviInventarios

    ' Control del trabajo «Nuevo inventario». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRegInventarios
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
