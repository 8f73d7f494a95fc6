Namespace aviFacturarVenta

    ' Control del trabajo «Facturar venta». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucFacturarVenta
        Inherits clsProcGenerales.ucBase

        Public Property VersionDeDemostracion As Boolean
        Public Property VersionFactura As String
    End Class
End Namespace
