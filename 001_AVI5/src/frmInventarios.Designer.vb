<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInventarios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInventarios))
        Me.UcRegInventarios1 = New aviInventarios.ucRegInventarios()
        Me.SuspendLayout()
        '
        'UcRegInventarios1
        '
        Me.UcRegInventarios1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.UcRegInventarios1.BaseDeDatos = Nothing
        Me.UcRegInventarios1.Location = New System.Drawing.Point(0, 0)
        Me.UcRegInventarios1.Name = "UcRegInventarios1"
        Me.UcRegInventarios1.NombreDeUsuario = ""
        Me.UcRegInventarios1.Servidor = Nothing
        Me.UcRegInventarios1.Size = New System.Drawing.Size(684, 471)
        Me.UcRegInventarios1.TabIndex = 0
        '
        'frmInventarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 468)
        Me.Controls.Add(Me.UcRegInventarios1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInventarios"
        Me.Text = "Control de Inventarios"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcRegInventarios1 As aviInventarios.ucRegInventarios
End Class
