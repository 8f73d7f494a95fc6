<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotasDeCredito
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotasDeCredito))
        Me.UcNotaDeCredito1 = New aviNotaDeCredito.ucNotaDeCredito()
        Me.SuspendLayout()
        '
        'UcNotaDeCredito1
        '
        Me.UcNotaDeCredito1.Almacen = 0
        Me.UcNotaDeCredito1.BaseDeDatos = ""
        Me.UcNotaDeCredito1.Caja = 0
        Me.UcNotaDeCredito1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcNotaDeCredito1.Location = New System.Drawing.Point(0, 0)
        Me.UcNotaDeCredito1.Name = "UcNotaDeCredito1"
        Me.UcNotaDeCredito1.NombreDeUsuario = ""
        Me.UcNotaDeCredito1.Prefijo = ""
        Me.UcNotaDeCredito1.RutaDeReportes = ""
        Me.UcNotaDeCredito1.Servidor = ""
        Me.UcNotaDeCredito1.Size = New System.Drawing.Size(705, 578)
        Me.UcNotaDeCredito1.TabIndex = 0
        '
        'frmNotasDeCredito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 578)
        Me.Controls.Add(Me.UcNotaDeCredito1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNotasDeCredito"
        Me.Text = "Catálogo de Notas de Crédito"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcNotaDeCredito1 As aviNotaDeCredito.ucNotaDeCredito
End Class
