''' <summary>
''' Hides the form, then disposes it, when the embedded UcAbrirCaja1 control raises btnSalirClick.
''' </summary>
Public Class frmAbrirCaja

    Private Sub UcAbrirCaja1_btnSalirClick() Handles UcAbrirCaja1.btnSalirClick
        Me.Hide()
        MyBase.Dispose()
    End Sub

End Class
