<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductosLDP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductosLDP))
        Me.UcRptProductos1 = New aviRptProductos.ucRptProductos()
        Me.SuspendLayout()
        '
        'UcRptProductos1
        '
        Me.UcRptProductos1.Almacen = 0
        Me.UcRptProductos1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRptProductos1.BaseDeDatos = ""
        Me.UcRptProductos1.Location = New System.Drawing.Point(1, 1)
        Me.UcRptProductos1.Name = "UcRptProductos1"
        Me.UcRptProductos1.NombreDeUsuario = ""
        Me.UcRptProductos1.Servidor = ""
        Me.UcRptProductos1.Size = New System.Drawing.Size(687, 602)
        Me.UcRptProductos1.TabIndex = 0
        '
        'frmProductosLDP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 602)
        Me.Controls.Add(Me.UcRptProductos1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProductosLDP"
        Me.Text = "Productos Listas de Precios"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcRptProductos1 As aviRptProductos.ucRptProductos
End Class
