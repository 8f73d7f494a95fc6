<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacturaGlobal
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
        Me.UcFacturaGlobal1 = New aviFacturaGlobal.ucFacturaGlobal()
        Me.SuspendLayout()
        '
        'UcFacturaGlobal1
        '
        Me.UcFacturaGlobal1.Almacen = 0
        Me.UcFacturaGlobal1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcFacturaGlobal1.BaseDeDatos = ""
        Me.UcFacturaGlobal1.Location = New System.Drawing.Point(1, 0)
        Me.UcFacturaGlobal1.Name = "UcFacturaGlobal1"
        Me.UcFacturaGlobal1.NombreDeUsuario = ""
        Me.UcFacturaGlobal1.Servidor = ""
        Me.UcFacturaGlobal1.Size = New System.Drawing.Size(727, 572)
        Me.UcFacturaGlobal1.TabIndex = 0
        '
        'frmFacturaGlobal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 574)
        Me.Controls.Add(Me.UcFacturaGlobal1)
        Me.Name = "frmFacturaGlobal"
        Me.Text = "frmFacturaGlobal"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcFacturaGlobal1 As aviFacturaGlobal.ucFacturaGlobal
End Class
