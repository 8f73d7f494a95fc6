<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRevisarVentas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRevisarVentas))
        Me.UcRevisionDeVentas1 = New clsRevisionDeVentas.ucRevisionDeVentas
        Me.SuspendLayout()
        '
        'UcRevisionDeVentas1
        '
        Me.UcRevisionDeVentas1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRevisionDeVentas1.Location = New System.Drawing.Point(0, 0)
        Me.UcRevisionDeVentas1.Name = "UcRevisionDeVentas1"
        Me.UcRevisionDeVentas1.Size = New System.Drawing.Size(887, 544)
        Me.UcRevisionDeVentas1.TabIndex = 0
        '
        'frmRevisarVentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(887, 544)
        Me.Controls.Add(Me.UcRevisionDeVentas1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRevisionDeVentas"
        Me.Text = "Revisar Ventas"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcRevisionDeVentas1 As clsRevisionDeVentas.ucRevisionDeVentas

End Class
