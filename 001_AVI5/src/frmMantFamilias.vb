''' <summary>
''' Closes this form when the hosted UcFamilias1 control raises CerrarElControl, hiding it first and
''' then disposing it so it cannot be shown again.
''' </summary>
Public Class frmMantFamilias
    Private Sub UcFamilias1_CerrarElControl() Handles UcFamilias1.CerrarElControl
        Me.Hide()
        Me.Dispose()
    End Sub
End Class
