''' <summary>
''' Avance mientras se ajusta el menu a las autorizaciones del usuario.
''' </summary>
Public Class frmCargando
    Inherits System.Windows.Forms.Form
    Friend WithEvents ProgressBar1 As New ProgressBar With {.Dock = DockStyle.Bottom}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ClientSize = New Size(360, 60)
        Me.Text = "Cargando..."
        Me.Controls.Add(New Label With {.Text = "Cargando las opciones autorizadas...", .Dock = DockStyle.Top})
        Me.Controls.Add(ProgressBar1)
    End Sub
End Class
