Namespace aviInventarios

    ' Control del trabajo «Verificacion de inventario». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRptInvFisico
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
