Namespace aviEstadisticaVtasPorFecha

    ' Control del trabajo «Estadistica de productos por mes». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucEstadisticaVtasPorFecha
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
