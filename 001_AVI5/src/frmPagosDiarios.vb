''' <summary>
''' Handles its own Load event with an empty handler, so loading runs no extra steps.
''' </summary>
Public Class frmPagosDiarios

    Private Sub frmPagosDiarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
