<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRptGeneralPorClasificacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRptGeneralPorClasificacion))
        Me.UcRptGeneralPorClasificacion1 = New rptGeneralPorClasificacion.ucRptGeneralPorClasificacion()
        Me.SuspendLayout()
        '
        'UcRptGeneralPorClasificacion1
        '
        Me.UcRptGeneralPorClasificacion1.Almacen = 0
        Me.UcRptGeneralPorClasificacion1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcRptGeneralPorClasificacion1.BaseDeDatos = ""
        Me.UcRptGeneralPorClasificacion1.Location = New System.Drawing.Point(0, 0)
        Me.UcRptGeneralPorClasificacion1.Name = "UcRptGeneralPorClasificacion1"
        Me.UcRptGeneralPorClasificacion1.NombreDeUsuario = ""
        Me.UcRptGeneralPorClasificacion1.ProcAlmacenadoA = ""
        Me.UcRptGeneralPorClasificacion1.ProcAlmacenadoN = ""
        Me.UcRptGeneralPorClasificacion1.ReporteA = ""
        Me.UcRptGeneralPorClasificacion1.ReporteN = ""
        Me.UcRptGeneralPorClasificacion1.Servidor = ""
        Me.UcRptGeneralPorClasificacion1.Size = New System.Drawing.Size(745, 542)
        Me.UcRptGeneralPorClasificacion1.TabIndex = 0
        '
        'frmRptGeneralPorClasificacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 542)
        Me.Controls.Add(Me.UcRptGeneralPorClasificacion1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRptGeneralPorClasificacion"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcRptGeneralPorClasificacion1 As rptGeneralPorClasificacion.ucRptGeneralPorClasificacion
End Class
