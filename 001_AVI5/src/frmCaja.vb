Public Class frmCaja
    Inherits frmHospedaControl
    Friend WithEvents UcCaja1 As New clsVentas.ucCaja

    Public Sub New()
        Hospeda(UcCaja1, "Caja")
    End Sub
End Class
