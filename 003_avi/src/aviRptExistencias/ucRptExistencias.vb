Namespace aviRptExistencias

    ' Control del trabajo «Reporte de existencias». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucRptExistencias
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
