Namespace clsLevantaPDFXML

    ' Sube al servidor el PDF y el XML de una factura PUE. Ningun issue lo llena todavia.
    Public Class clsLevantaPDFyXML
        Public Property BaseDeDatos As String
        Public Property Servidor As String
        Public Property Almacen As Integer
        Public Property Caja As Integer
        Public Property Operacion As Long
        Public Property NombrePDF As String
        Public Property ArchivoPDF As String
        Public Property NombreXML As String
        Public Property ArchivoXML As String
        Public Property NombreCXML As String
        Public Property ArchivoCXML As String
        ' Pendiente: trabajo «Subir facturas PUE» (sin issue); al asignarla se suben los archivos.
        Public Property Actualizar As Boolean
    End Class
End Namespace
