''' <summary>
''' Presentacion mientras arranca el programa: nombre y version. La desecha el codigo de inicio.
''' </summary>
Public Class frmSplash
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.BackColor = Color.SteelBlue
        Me.ClientSize = New Size(420, 180)
        Me.Controls.Add(New Label With {.Text = "Versión " & Application.ProductVersion, .Dock = DockStyle.Bottom, .Height = 40, .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter})
        Me.Controls.Add(New Label With {.Text = "AVI5.net", .Dock = DockStyle.Fill, .ForeColor = Color.White, .Font = New Font("Arial", 32, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter})
    End Sub
End Class
