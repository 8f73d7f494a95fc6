''' <summary>
''' Hosts one ucCancTickets control, docked and titled through Hospeda.
''' </summary>
Public Class frmCancelarVentas
    Inherits frmHospedaControl
    Friend WithEvents UcCancTickets1 As New aviCancTickets.ucCancTickets

    Public Sub New()
        Hospeda(UcCancTickets1, "Cancelar Ventas")
    End Sub
End Class
