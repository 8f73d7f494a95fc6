''' <summary>
''' Hosts one ucAplicarInventario control, which Hospeda docks and titles.
''' </summary>
Public Class frmAplicarInventario
    Inherits frmHospedaControl
    Friend WithEvents UcAplicarInventario1 As New aviInventarios.ucAplicarInventario

    Public Sub New()
        Hospeda(UcAplicarInventario1, "Aplicación de Inventario")
    End Sub
End Class
