Namespace aviCuentasPorPagar

    ' Control del trabajo «Cuentas por pagar». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCuentasPorPagar
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
