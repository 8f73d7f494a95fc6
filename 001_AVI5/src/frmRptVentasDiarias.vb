''' <summary>
''' Hosts one ucRptVentasDiarias control, sized, docked and titled by Hospeda.
''' </summary>
Public Class frmRptVentasDiarias
    Inherits frmHospedaControl
    Friend WithEvents UcRptVentasDiarias1 As New aviRptVentasDiarias.ucRptVentasDiarias

    Public Sub New()
        Hospeda(UcRptVentasDiarias1, "Ventas Diarias")
    End Sub
End Class
