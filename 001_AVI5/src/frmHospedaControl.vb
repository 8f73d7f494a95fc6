''' <summary>
''' Base de las ventanas que solo hospedan un control de usuario: lo llena la ventana y le pone el
''' titulo. El control y sus propiedades los asigna quien abre la ventana.
''' </summary>
Public Class frmHospedaControl
    Inherits System.Windows.Forms.Form

    Protected Sub Hospeda(ByVal Control As Control, ByVal Titulo As String)
        Me.ClientSize = Control.Size
        Control.Dock = DockStyle.Fill
        Me.Controls.Add(Control)
        Me.Text = Titulo
    End Sub
End Class
