''' <summary>
''' Hosts one ucBorraInformacion control, which Hospeda docks and sizes the window to.
''' </summary>
Public Class frmBorraInformacion
    Inherits frmHospedaControl
    Friend WithEvents UcBorraInformacion1 As New aviBorraInformacion.ucBorraInformacion

    Public Sub New()
        Hospeda(UcBorraInformacion1, "Borra Información")
    End Sub
End Class
