Namespace aviRptProductos

    ' Control del trabajo «Reporte de listas de precios». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRptProductos
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
