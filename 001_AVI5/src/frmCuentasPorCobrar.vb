''' <summary>
''' Hosts one ucCuentasPorCobrar control, sized, docked and titled by Hospeda.
''' </summary>
Public Class frmCuentasPorCobrar
    Inherits frmHospedaControl
    Friend WithEvents UcCuentasPorCobrar1 As New aviCuentasPorCobrar.ucCuentasPorCobrar

    Public Sub New()
        Hospeda(UcCuentasPorCobrar1, "Cuentas por Cobrar")
    End Sub
End Class
