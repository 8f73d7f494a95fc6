<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantColores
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantColores))
        Me.UcColores1 = New aviColores.ucColores()
        Me.SuspendLayout()
        '
        'UcColores1
        '
        Me.UcColores1.BaseDeDatos = Nothing
        Me.UcColores1.Location = New System.Drawing.Point(0, 0)
        Me.UcColores1.Name = "UcColores1"
        Me.UcColores1.NombreDeUsuario = ""
        Me.UcColores1.Servidor = Nothing
        Me.UcColores1.Size = New System.Drawing.Size(389, 203)
        Me.UcColores1.TabIndex = 0
        '
        'frmMantColores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 200)
        Me.Controls.Add(Me.UcColores1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMantColores"
        Me.Text = "Catálogo de Colores"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcColores1 As aviColores.ucColores
End Class
