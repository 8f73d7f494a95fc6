''' <summary>
''' Hosts one ucCapturaInventario control, sized, docked and titled by Hospeda.
''' </summary>
Public Class frmCapturaInventario
    Inherits frmHospedaControl
    Friend WithEvents UcCapturaInventario1 As New aviInventarios.ucCapturaInventario

    Public Sub New()
        Hospeda(UcCapturaInventario1, "Captura de Inventario")
    End Sub
End Class
