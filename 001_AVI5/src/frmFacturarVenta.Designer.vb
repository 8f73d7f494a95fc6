<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacturarVenta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFacturarVenta))
        Me.UcFacturarVenta1 = New aviFacturarVenta.ucFacturarVenta()
        Me.SuspendLayout()
        '
        'UcFacturarVenta1
        '
        Me.UcFacturarVenta1.Almacen = 0
        Me.UcFacturarVenta1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcFacturarVenta1.BaseDeDatos = ""
        Me.UcFacturarVenta1.Location = New System.Drawing.Point(0, 0)
        Me.UcFacturarVenta1.Name = "UcFacturarVenta1"
        Me.UcFacturarVenta1.NombreDeUsuario = ""
        Me.UcFacturarVenta1.Servidor = ""
        Me.UcFacturarVenta1.Size = New System.Drawing.Size(722, 552)
        Me.UcFacturarVenta1.TabIndex = 0
        Me.UcFacturarVenta1.VersionDeDemostracion = False
        '
        'frmFacturarVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 552)
        Me.Controls.Add(Me.UcFacturarVenta1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFacturarVenta"
        Me.Text = "Facturar Venta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcFacturarVenta1 As aviFacturarVenta.ucFacturarVenta
End Class
