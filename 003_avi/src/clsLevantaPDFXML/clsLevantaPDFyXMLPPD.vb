Namespace clsLevantaPDFXML

    ' Los archivos (PDF, XML) del complemento de pago del abono de un credito (PPD): AVI038ARA.
    Public Class clsLevantaPDFyXMLPPD
        Inherits clsArchivosBase

        Public Property Credito As Integer
        Public Property NumeroDeAbono As Integer
        Protected Overrides ReadOnly Property Tabla As String = "AVI038ARA"

        Protected Overrides ReadOnly Property Llave As Object()
            Get
                Return {"Credito", Credito, "Numero de abono", NumeroDeAbono}
            End Get
        End Property
    End Class
End Namespace
