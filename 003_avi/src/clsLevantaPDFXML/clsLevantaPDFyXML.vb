Namespace clsLevantaPDFXML

    ' Los archivos (PDF, XML) de la factura de una venta (PUE): AVI037ARV.
    Public Class clsLevantaPDFyXML
        Inherits clsArchivosBase

        Public Property Almacen As Integer
        Public Property Caja As Integer
        Public Property Operacion As Long
        Protected Overrides ReadOnly Property Tabla As String = "AVI037ARV"

        Protected Overrides ReadOnly Property Llave As Object()
            Get
                Return {"Almacen", Almacen, "Caja", Caja, "Operacion", Operacion}
            End Get
        End Property
    End Class
End Namespace
