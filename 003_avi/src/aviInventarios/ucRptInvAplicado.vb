Namespace aviInventarios

    ' Control del trabajo «Reporte de inventario aplicado». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRptInvAplicado
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
