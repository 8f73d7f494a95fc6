''' <summary>
''' Hosts one ucTiposDeMovimiento control, which Hospeda docks and titles.
''' </summary>
Public Class frmTiposDeMovimiento
    Inherits frmHospedaControl
    Friend WithEvents UcTiposDeMovimiento1 As New aviTiposDeMovimiento.ucTiposDeMovimiento

    Public Sub New()
        Hospeda(UcTiposDeMovimiento1, "Tipos de Movimiento")
    End Sub
End Class
