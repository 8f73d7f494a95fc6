''' <summary>
''' Hosts one ucRptInvFisico control, sized, docked and titled by Hospeda.
''' </summary>
Public Class frmRptValidarInventario
    Inherits frmHospedaControl
    Friend WithEvents UcRptInvFisico1 As New aviInventarios.ucRptInvFisico

    Public Sub New()
        Hospeda(UcRptInvFisico1, "Verificación de Inventario")
    End Sub
End Class
