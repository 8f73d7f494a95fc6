''' <summary>
''' Hosts one ucCorteDeCaja control, docked and titled through Hospeda.
''' </summary>
Public Class frmCorteDeCaja
    Inherits frmHospedaControl
    Friend WithEvents UcCorteDeCaja1 As New aviRptCorteDeCaja.ucCorteDeCaja

    Public Sub New()
        Hospeda(UcCorteDeCaja1, "Corte de Caja")
    End Sub
End Class
