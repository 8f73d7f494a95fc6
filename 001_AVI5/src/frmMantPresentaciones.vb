' Hides and then disposes this form when the hosted UcPresentaciones1 control raises
' CerrarElControl.
Imports aviPresentaciones
Public Class frmMantPresentaciones
    Private Sub UcPresentaciones1_CerrarElControl() Handles UcPresentaciones1.CerrarElControl
        Me.Hide()
        ' Once disposed, the form cannot be shown again, so a new instance is needed to reopen it.
        Me.Dispose()
    End Sub

 
End Class
