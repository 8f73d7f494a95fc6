Namespace aviCuentasPorCobrar

    ' Control del trabajo «Cuentas por cobrar». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCuentasPorCobrar
        Inherits clsProcGenerales.ucBase

        Public Property VersionDeDemostracion As Boolean
    End Class
End Namespace
