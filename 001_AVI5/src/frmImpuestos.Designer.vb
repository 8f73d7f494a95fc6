<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpuestos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpuestos))
        Me.UcImpuestos1 = New aviImpuestos.ucImpuestos()
        Me.SuspendLayout()
        '
        'UcImpuestos1
        '
        Me.UcImpuestos1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.UcImpuestos1.BaseDeDatos = Nothing
        Me.UcImpuestos1.Location = New System.Drawing.Point(2, 2)
        Me.UcImpuestos1.Name = "UcImpuestos1"
        Me.UcImpuestos1.NombreDeUsuario = ""
        Me.UcImpuestos1.Servidor = Nothing
        Me.UcImpuestos1.Size = New System.Drawing.Size(397, 260)
        Me.UcImpuestos1.TabIndex = 0
        '
        'frmImpuestos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 261)
        Me.Controls.Add(Me.UcImpuestos1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImpuestos"
        Me.Text = "Impuestos"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcImpuestos1 As aviImpuestos.ucImpuestos
End Class
