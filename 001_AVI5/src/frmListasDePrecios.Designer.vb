<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListasDePrecios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListasDePrecios))
        Me.UcListasDePrecios1 = New aviListasDePrecios.ucListasDePrecios()
        Me.SuspendLayout()
        '
        'UcListasDePrecios1
        '
        Me.UcListasDePrecios1.Almacen = 0
        Me.UcListasDePrecios1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.UcListasDePrecios1.BaseDeDatos = ""
        Me.UcListasDePrecios1.Location = New System.Drawing.Point(0, 0)
        Me.UcListasDePrecios1.Name = "UcListasDePrecios1"
        Me.UcListasDePrecios1.NombreDeUsuario = ""
        Me.UcListasDePrecios1.Servidor = ""
        Me.UcListasDePrecios1.Size = New System.Drawing.Size(756, 566)
        Me.UcListasDePrecios1.TabIndex = 0
        '
        'frmListasDePrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 568)
        Me.Controls.Add(Me.UcListasDePrecios1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListasDePrecios"
        Me.Text = "Listas de Precios"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcListasDePrecios1 As aviListasDePrecios.ucListasDePrecios
End Class
