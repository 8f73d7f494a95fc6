<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantAlmacen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantAlmacen))
        Me.UcAlmacen1 = New aviAlmacen.ucAlmacen()
        Me.SuspendLayout()
        '
        'UcAlmacen1
        '
        Me.UcAlmacen1.Almacen = 0
        Me.UcAlmacen1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UcAlmacen1.BaseDeDatos = Nothing
        Me.UcAlmacen1.Location = New System.Drawing.Point(2, 2)
        Me.UcAlmacen1.Name = "UcAlmacen1"
        Me.UcAlmacen1.NombreDeUsuario = Nothing
        Me.UcAlmacen1.Servidor = Nothing
        Me.UcAlmacen1.Size = New System.Drawing.Size(947, 574)
        Me.UcAlmacen1.TabIndex = 0
        '
        'frmMantAlmacen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(950, 577)
        Me.Controls.Add(Me.UcAlmacen1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMantAlmacen"
        Me.Text = "Catálogo de Almacenes"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcAlmacen1 As aviAlmacen.ucAlmacen
End Class
