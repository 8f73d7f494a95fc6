''' <summary>
''' Hosts one ucCancelarFacturaGlobal control, which Hospeda docks, sizes the window to and titles.
''' </summary>
Public Class frmCancelarFacturaGlobal
    Inherits frmHospedaControl
    Friend WithEvents UcCancelarFacturaGlobal1 As New aviCancelarFactura.ucCancelarFacturaGlobal

    Public Sub New()
        Hospeda(UcCancelarFacturaGlobal1, "Cancelar Factura Global")
    End Sub
End Class
