<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRptExistencias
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRptExistencias))
        Me.UcRptExistencias1 = New aviRptExistencias.ucRptExistencias()
        Me.SuspendLayout()
        '
        'UcRptExistencias1
        '
        Me.UcRptExistencias1.Almacen = 0
        Me.UcRptExistencias1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRptExistencias1.BaseDeDatos = ""
        Me.UcRptExistencias1.Location = New System.Drawing.Point(0, 0)
        Me.UcRptExistencias1.Name = "UcRptExistencias1"
        Me.UcRptExistencias1.NombreDeUsuario = ""
        Me.UcRptExistencias1.Servidor = ""
        Me.UcRptExistencias1.Size = New System.Drawing.Size(691, 616)
        Me.UcRptExistencias1.TabIndex = 0
        '
        'frmRptExistencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 617)
        Me.Controls.Add(Me.UcRptExistencias1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRptExistencias"
        Me.Text = "Reporte de Existencias"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcRptExistencias1 As aviRptExistencias.ucRptExistencias
End Class
