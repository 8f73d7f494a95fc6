''' <summary>
''' Hides and then disposes this form whenever its UcMantProveedores1 control raises
''' CerrarElControl.
''' </summary>
Public Class frmMantProveedores
    Private Sub UcMantProveedores1_CerrarElControl() Handles UcMantProveedores1.CerrarElControl
        Me.Hide()
        Me.Dispose()
    End Sub
End Class
