''' <summary>
''' Hosts one ucRptDeCompras control, sized, docked and titled by Hospeda.
''' </summary>
Public Class frmRptDeCompras
    Inherits frmHospedaControl
    Friend WithEvents UcRptDeCompras1 As New aviRptDeCompras.ucRptDeCompras

    Public Sub New()
        Hospeda(UcRptDeCompras1, "Reporte de Compras")
    End Sub
End Class
