''' <summary>
''' Hosts one ucCuentasPorPagar control, docked and titled through Hospeda.
''' </summary>
Public Class frmCuentasPorPagar
    Inherits frmHospedaControl
    Friend WithEvents UcCuentasPorPagar1 As New aviCuentasPorPagar.ucCuentasPorPagar

    Public Sub New()
        Hospeda(UcCuentasPorPagar1, "Cuentas por Pagar")
    End Sub
End Class
