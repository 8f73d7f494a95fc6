<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantUniDeMed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantUniDeMed))
        Me.UcUnidadesDeMedida1 = New aviUnidadesDeMedida.ucUnidadesDeMedida()
        Me.SuspendLayout()
        '
        'UcUnidadesDeMedida1
        '
        Me.UcUnidadesDeMedida1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcUnidadesDeMedida1.BaseDeDatos = Nothing
        Me.UcUnidadesDeMedida1.Location = New System.Drawing.Point(1, 0)
        Me.UcUnidadesDeMedida1.Name = "UcUnidadesDeMedida1"
        Me.UcUnidadesDeMedida1.NombreDeUsuario = ""
        Me.UcUnidadesDeMedida1.Servidor = Nothing
        Me.UcUnidadesDeMedida1.Size = New System.Drawing.Size(386, 174)
        Me.UcUnidadesDeMedida1.TabIndex = 0
        '
        'frmMantUniDeMed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(388, 173)
        Me.Controls.Add(Me.UcUnidadesDeMedida1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMantUniDeMed"
        Me.Text = "Catálogo de Unidades de Medida"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcUnidadesDeMedida1 As aviUnidadesDeMedida.ucUnidadesDeMedida
End Class
