<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRptInventarioAplicado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRptInventarioAplicado))
        Me.UcRptInvAplicado1 = New aviInventarios.ucRptInvAplicado()
        Me.SuspendLayout()
        '
        'UcRptInvAplicado1
        '
        Me.UcRptInvAplicado1.Almacen = 0
        Me.UcRptInvAplicado1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRptInvAplicado1.BaseDeDatos = ""
        Me.UcRptInvAplicado1.Location = New System.Drawing.Point(0, 0)
        Me.UcRptInvAplicado1.Name = "UcRptInvAplicado1"
        Me.UcRptInvAplicado1.NombreDeUsuario = ""
        Me.UcRptInvAplicado1.Servidor = ""
        Me.UcRptInvAplicado1.Size = New System.Drawing.Size(569, 525)
        Me.UcRptInvAplicado1.TabIndex = 0
        '
        'frmRptInventarioAplicado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 523)
        Me.Controls.Add(Me.UcRptInvAplicado1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRptInventarioAplicado"
        Me.Text = "Reporte de Inventario Aplicado"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcRptInvAplicado1 As aviInventarios.ucRptInvAplicado
End Class
