<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantProveedores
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantProveedores))
        Me.UcMantProveedores1 = New aviMantProveedores.ucMantProveedores()
        Me.SuspendLayout()
        '
        'UcMantProveedores1
        '
        Me.UcMantProveedores1.Almacen = 0
        Me.UcMantProveedores1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcMantProveedores1.BaseDeDatos = Nothing
        Me.UcMantProveedores1.Location = New System.Drawing.Point(0, 0)
        Me.UcMantProveedores1.Name = "UcMantProveedores1"
        Me.UcMantProveedores1.NombreDeUsuario = ""
        Me.UcMantProveedores1.Servidor = Nothing
        Me.UcMantProveedores1.Size = New System.Drawing.Size(752, 522)
        Me.UcMantProveedores1.TabIndex = 0
        '
        'frmMantProveedores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 521)
        Me.Controls.Add(Me.UcMantProveedores1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMantProveedores"
        Me.Text = "Catálogo de Proveedores"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcMantProveedores1 As aviMantProveedores.ucMantProveedores
End Class
