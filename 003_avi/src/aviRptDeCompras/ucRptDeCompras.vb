Namespace aviRptDeCompras

    ' Control del trabajo «Reporte de compras». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRptDeCompras
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
