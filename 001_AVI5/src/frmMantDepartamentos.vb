' Hides and then disposes this form when the hosted UcDepartamentos1 control raises
' CerrarElControl.
Imports aviDepartamentos
Public Class frmMantDepartamentos
 
    Private Sub UcDepartamentos1_CerrarElControl() Handles UcDepartamentos1.CerrarElControl
        Me.Hide()
        ' Once disposed, the form cannot be shown again, so a new instance is needed to reopen it.
        Me.Dispose()
    End Sub
End Class
