''' <summary>
''' Hides and then disposes this form when UcPaginaWeb1 raises CerrarElControl, so the embedded
''' control decides when the form closes.
''' </summary>
Public Class frmPaginaWeb

    Private Sub UcPaginaWeb1_CerrarElControl() Handles UcPaginaWeb1.CerrarElControl
        Me.Hide()
        Dispose()
    End Sub

End Class
