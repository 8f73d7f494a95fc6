Namespace aviInventarios

    ' Control del trabajo «Aplicacion de inventario». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucAplicarInventario
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
