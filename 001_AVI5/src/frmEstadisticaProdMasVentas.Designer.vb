<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEstadisticaProdMasVentas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEstadisticaProdMasVentas))
        Me.UcEstadisticaProdMasVentas1 = New aviEstadisticaProdMasVentas.ucEstadisticaProdMasVentas()
        Me.SuspendLayout()
        '
        'UcEstadisticaProdMasVentas1
        '
        Me.UcEstadisticaProdMasVentas1.Almacen = 0
        Me.UcEstadisticaProdMasVentas1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcEstadisticaProdMasVentas1.BaseDeDatos = ""
        Me.UcEstadisticaProdMasVentas1.Location = New System.Drawing.Point(0, 0)
        Me.UcEstadisticaProdMasVentas1.Name = "UcEstadisticaProdMasVentas1"
        Me.UcEstadisticaProdMasVentas1.NombreDeUsuario = ""
        Me.UcEstadisticaProdMasVentas1.Servidor = ""
        Me.UcEstadisticaProdMasVentas1.Size = New System.Drawing.Size(719, 548)
        Me.UcEstadisticaProdMasVentas1.TabIndex = 0
        '
        'frmEstadisticaProdMasVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(719, 542)
        Me.Controls.Add(Me.UcEstadisticaProdMasVentas1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEstadisticaProdMasVentas"
        Me.Text = "Estadistica de Productos Mas Vendidos"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcEstadisticaProdMasVentas1 As aviEstadisticaProdMasVentas.ucEstadisticaProdMasVentas
End Class
