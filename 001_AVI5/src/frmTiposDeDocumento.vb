''' <summary>
''' Hosts one ucTiposDeDocumento control, which Hospeda docks and titles.
''' </summary>
Public Class frmTiposDeDocumento
    Inherits frmHospedaControl
    Friend WithEvents UcTiposDeDocumento1 As New aviTiposDeDocumento.ucTiposDeDocumento

    Public Sub New()
        Hospeda(UcTiposDeDocumento1, "Tipos de Documento")
    End Sub
End Class
