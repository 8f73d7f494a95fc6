<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEstadisticasVentasPorMes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEstadisticasVentasPorMes))
        Me.UcEstadisticaVtasPorFecha1 = New aviEstadisticaVtasPorFecha.ucEstadisticaVtasPorFecha()
        Me.SuspendLayout()
        '
        'UcEstadisticaVtasPorFecha1
        '
        Me.UcEstadisticaVtasPorFecha1.Almacen = 0
        Me.UcEstadisticaVtasPorFecha1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcEstadisticaVtasPorFecha1.BaseDeDatos = ""
        Me.UcEstadisticaVtasPorFecha1.Location = New System.Drawing.Point(-1, 0)
        Me.UcEstadisticaVtasPorFecha1.Name = "UcEstadisticaVtasPorFecha1"
        Me.UcEstadisticaVtasPorFecha1.NombreDeUsuario = ""
        Me.UcEstadisticaVtasPorFecha1.Servidor = ""
        Me.UcEstadisticaVtasPorFecha1.Size = New System.Drawing.Size(729, 547)
        Me.UcEstadisticaVtasPorFecha1.TabIndex = 0
        '
        'frmEstadisticasProductosXMes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 548)
        Me.Controls.Add(Me.UcEstadisticaVtasPorFecha1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEstadisticasProductosXMes"
        Me.Text = "Estadisticas ventas de productos por mes"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcEstadisticaVtasPorFecha1 As aviEstadisticaVtasPorFecha.ucEstadisticaVtasPorFecha
End Class
