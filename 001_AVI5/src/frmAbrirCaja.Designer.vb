<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbrirCaja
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbrirCaja))
        Me.UcAbrirCaja1 = New aviAbrirCaja.ucAbrirCaja()
        Me.SuspendLayout()
        '
        'UcAbrirCaja1
        '
        Me.UcAbrirCaja1.BaseDeDatos = ""
        Me.UcAbrirCaja1.Caja = 0
        Me.UcAbrirCaja1.FechaLocal = False
        Me.UcAbrirCaja1.Location = New System.Drawing.Point(2, 2)
        Me.UcAbrirCaja1.Name = "UcAbrirCaja1"
        Me.UcAbrirCaja1.Servidor = ""
        Me.UcAbrirCaja1.Size = New System.Drawing.Size(389, 397)
        Me.UcAbrirCaja1.TabIndex = 0
        '
        'frmAbrirCaja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 394)
        Me.Controls.Add(Me.UcAbrirCaja1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbrirCaja"
        Me.Text = "Abrir Caja"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcAbrirCaja1 As aviAbrirCaja.ucAbrirCaja
End Class
