''' <summary>
''' Hosts one ucVendedores control, docked and titled through Hospeda.
''' </summary>
Public Class frmVendedores
    Inherits frmHospedaControl
    Friend WithEvents UcVendedores1 As New aviVendedores.ucVendedores

    Public Sub New()
        Hospeda(UcVendedores1, "Catálogo de Empleados")
    End Sub
End Class
