''' <summary>
''' Hosts one ucCotizador control, docked and titled through Hospeda.
''' </summary>
Public Class frmCotizador
    Inherits frmHospedaControl
    Friend WithEvents UcCotizador1 As New clsVentas.ucCotizador

    Public Sub New()
        Hospeda(UcCotizador1, "Cotizador")
    End Sub
End Class
