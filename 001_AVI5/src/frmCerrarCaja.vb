''' <summary>
''' Hosts one ucCerrarCaja control, docked and titled through Hospeda.
''' </summary>
Public Class frmCerrarCaja
    Inherits frmHospedaControl
    Friend WithEvents UcCerrarCaja1 As New aviCerrarCaja.ucCerrarCaja

    Public Sub New()
        Hospeda(UcCerrarCaja1, "Cerrar Caja")
    End Sub
End Class
