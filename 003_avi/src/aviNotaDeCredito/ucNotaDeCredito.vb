Namespace aviNotaDeCredito

    ' Control del trabajo «Generar nota de credito». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucNotaDeCredito
        Inherits clsProcGenerales.ucBase

        Public Property Caja As Integer
        Public Property Prefijo As String
        Public Property RutaDeReportes As String
        Public Property VersionFactura As String
    End Class
End Namespace
