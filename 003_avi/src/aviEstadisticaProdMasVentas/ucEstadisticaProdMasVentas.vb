Namespace aviEstadisticaProdMasVentas

    ' Control del trabajo «Estadistica de mayor movimiento». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucEstadisticaProdMasVentas
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
