<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReimprimirFactura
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReimprimirFactura))
        Me.UcReimprimirFactura1 = New aviReimprimirFactura.ucReimprimirFactura()
        Me.SuspendLayout()
        '
        'UcReimprimirFactura1
        '
        Me.UcReimprimirFactura1.Almacen = 0
        Me.UcReimprimirFactura1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcReimprimirFactura1.BaseDeDatos = ""
        Me.UcReimprimirFactura1.Location = New System.Drawing.Point(0, 0)
        Me.UcReimprimirFactura1.Name = "UcReimprimirFactura1"
        Me.UcReimprimirFactura1.NombreDeUsuario = ""
        Me.UcReimprimirFactura1.Servidor = ""
        Me.UcReimprimirFactura1.Size = New System.Drawing.Size(722, 544)
        Me.UcReimprimirFactura1.TabIndex = 0
        '
        'frmReimprimirFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 548)
        Me.Controls.Add(Me.UcReimprimirFactura1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReimprimirFactura"
        Me.Text = "Reimprimir Factura"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcReimprimirFactura1 As aviReimprimirFactura.ucReimprimirFactura
End Class
