Namespace aviListasDePrecios

    ' Control del trabajo «Ajuste de listas de precios». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucListasDePrecios
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
