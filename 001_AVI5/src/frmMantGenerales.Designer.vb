<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantGenerales
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantGenerales))
        Me.UcParametrosGenerales1 = New AviParametrosGenerales.ucParametrosGenerales()
        Me.SuspendLayout()
        '
        'UcParametrosGenerales1
        '
        Me.UcParametrosGenerales1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcParametrosGenerales1.BaseDeDatos = Nothing
        Me.UcParametrosGenerales1.Location = New System.Drawing.Point(2, 1)
        Me.UcParametrosGenerales1.Name = "UcParametrosGenerales1"
        Me.UcParametrosGenerales1.NombreDeUsuario = ""
        Me.UcParametrosGenerales1.Servidor = Nothing
        Me.UcParametrosGenerales1.Size = New System.Drawing.Size(408, 323)
        Me.UcParametrosGenerales1.TabIndex = 0
        '
        'frmMantGenerales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 325)
        Me.Controls.Add(Me.UcParametrosGenerales1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMantGenerales"
        Me.Text = "Datos Generales"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcParametrosGenerales1 As AviParametrosGenerales.ucParametrosGenerales
End Class
