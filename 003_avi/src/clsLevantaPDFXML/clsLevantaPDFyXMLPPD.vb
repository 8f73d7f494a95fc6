Namespace clsLevantaPDFXML

    ' Sube al servidor el PDF y el XML del complemento de pago de un credito (PPD). Ningun issue lo llena todavia.
    Public Class clsLevantaPDFyXMLPPD
        Public Property BaseDeDatos As String
        Public Property Servidor As String
        Public Property Credito As Integer
        Public Property NumeroDeAbono As Integer
        Public Property NombrePDF As String
        Public Property ArchivoPDF As String
        Public Property NombreXML As String
        Public Property ArchivoXML As String
        Public Property NombreCXML As String
        Public Property ArchivoCXML As String
        ' Pendiente: trabajo «Subir facturas PPD» (sin issue); al asignarla se suben los archivos.
        Public Property Actualizar As Boolean
    End Class
End Namespace
