Namespace aviFacturaGlobal

    ' Control del trabajo «Factura global». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucFacturaGlobal
        Inherits clsProcGenerales.ucBase

        Public Property VersionFactura As String
        Public Property RegimenFiscal As String
    End Class
End Namespace
