''' <summary>
''' Closes this form when the hosted UcColores1 control raises CerrarElControl, hiding it first and
''' then disposing it so it cannot be shown again.
''' </summary>
Public Class frmMantColores
    Private Sub UcColores1_CerrarElControl() Handles UcColores1.CerrarElControl
        Me.Hide()
        Me.Dispose()
    End Sub
End Class
