<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantProductos33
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantProductos33))
        Me.UcMantProductos331 = New aviMantProductos33.ucMantProductos33()
        Me.SuspendLayout()
        '
        'UcMantProductos331
        '
        Me.UcMantProductos331.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcMantProductos331.Location = New System.Drawing.Point(1, 1)
        Me.UcMantProductos331.Name = "UcMantProductos331"
        Me.UcMantProductos331.Size = New System.Drawing.Size(958, 571)
        Me.UcMantProductos331.TabIndex = 0
        '
        'frmMantProductos33
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(961, 572)
        Me.Controls.Add(Me.UcMantProductos331)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMantProductos33"
        Me.Text = "Catalogo de Productos"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcMantProductos331 As aviMantProductos33.ucMantProductos33
End Class
