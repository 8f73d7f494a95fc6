Namespace clsEstadoDeCuenta

    ' Control del trabajo «Estado de cuenta». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucEstadoDeCuenta
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
