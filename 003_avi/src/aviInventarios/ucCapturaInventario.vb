Namespace aviInventarios

    ' Control del trabajo «Captura de inventario». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCapturaInventario
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
