''' <summary>
''' Hides and then disposes this form whenever its UcTallas1 control raises CerrarElControl.
''' </summary>
Public Class frmMantTallas
    Private Sub UcTallas1_CerrarElControl() Handles UcTallas1.CerrarElControl
        Me.Hide()
        Me.Dispose()
    End Sub
End Class
