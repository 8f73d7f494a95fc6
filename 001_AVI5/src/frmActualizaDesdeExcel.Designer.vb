<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActualizaDesdeExcel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActualizaDesdeExcel))
        Me.UcActualizaDsdExcel1 = New aviActualizaDsdExcel.ucActualizaDsdExcel()
        Me.SuspendLayout()
        '
        'UcActualizaDsdExcel1
        '
        Me.UcActualizaDsdExcel1.Almacen = 0
        Me.UcActualizaDsdExcel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcActualizaDsdExcel1.BaseDeDatos = ""
        Me.UcActualizaDsdExcel1.Location = New System.Drawing.Point(0, 0)
        Me.UcActualizaDsdExcel1.Name = "UcActualizaDsdExcel1"
        Me.UcActualizaDsdExcel1.NombreDeUsuario = ""
        Me.UcActualizaDsdExcel1.Servidor = ""
        Me.UcActualizaDsdExcel1.Size = New System.Drawing.Size(487, 499)
        Me.UcActualizaDsdExcel1.TabIndex = 0
        '
        'frmActualizaDesdeExcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 501)
        Me.Controls.Add(Me.UcActualizaDsdExcel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmActualizaDesdeExcel"
        Me.Text = "Actualiza desde Excel"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcActualizaDsdExcel1 As aviActualizaDsdExcel.ucActualizaDsdExcel
End Class
