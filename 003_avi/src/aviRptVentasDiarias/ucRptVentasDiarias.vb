Namespace aviRptVentasDiarias

    ' Control del trabajo «Ventas diarias». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRptVentasDiarias
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
