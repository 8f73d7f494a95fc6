Namespace aviCXPDiaria

    ' Control del trabajo «Pagos diarios». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCXPDiaria
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
