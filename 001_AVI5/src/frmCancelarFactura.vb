''' <summary>
''' Hosts one ucCancelarFactura control, docked and titled by Hospeda.
''' </summary>
Public Class frmCancelarFactura
    Inherits frmHospedaControl
    Friend WithEvents UcCancelarFactura1 As New aviCancelarFactura.ucCancelarFactura

    Public Sub New()
        Hospeda(UcCancelarFactura1, "Cancelar Factura")
    End Sub
End Class
