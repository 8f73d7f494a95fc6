''' <summary>
''' Loads the trimmed text of txtURL into WebBrowser1, either when btnBuscar is clicked or when
''' InicializarControl finds that text non-empty. One clsProcGenerales instance receives txtURL with
''' yellow through PintaFondoDelObjeto on gaining focus, and with white on losing it.
''' </summary>
Public Class frmExploradorWeb
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Me.WebBrowser1.Navigate(Me.txtURL.Text.Trim)
    End Sub

    Private Sub txtURL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtURL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub
    Public Sub InicializarControl()
        If Me.txtURL.Text.Trim > "" Then
            Me.WebBrowser1.Navigate(Me.txtURL.Text.Trim)
        End If
    End Sub
End Class
