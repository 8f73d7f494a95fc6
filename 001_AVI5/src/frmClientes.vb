''' <summary>
''' Hosts one ucClientes control, and hides then disposes the window when the control raises
''' CerrarElControl.
''' </summary>
Public Class frmClientes
    Inherits frmHospedaControl
    Friend WithEvents UcClientes1 As New aviClientes.ucClientes

    Public Sub New()
        Hospeda(UcClientes1, "Clientes")
    End Sub

    Private Sub UcClientes1_CerrarElControl() Handles UcClientes1.CerrarElControl
        Me.Hide()
        Me.Dispose()
    End Sub
End Class
