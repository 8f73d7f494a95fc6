''' <summary>
''' Hosts one ucAutGruposYUsuarios control, docked to fill the window by Hospeda.
''' </summary>
Public Class frmAutGruposyUsuarios
    Inherits frmHospedaControl
    Friend WithEvents UcAutGruposYUsuarios1 As New aviAutGruposYUsuarios.ucAutGruposYUsuarios

    Public Sub New()
        Hospeda(UcAutGruposYUsuarios1, "Control de Ingreso")
    End Sub
End Class
