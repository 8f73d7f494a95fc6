' Hides and then disposes this form when the hosted UcMarcas1 control raises CerrarElControl.
Imports aviMarcas
Public Class frmMantMarcas
    Private Sub UcMarcas1_CerrarElControl() Handles UcMarcas1.CerrarElControl
        Me.Hide()
        ' Once disposed, the form cannot be shown again, so a new instance is needed to reopen it.
        Me.Dispose()
    End Sub
End Class
