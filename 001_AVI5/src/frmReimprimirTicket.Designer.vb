<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReimprimirTicket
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReimprimirTicket))
        Me.UcReimprimirTicket1 = New aviReimprimirTickets.ucReimprimirTicket()
        Me.SuspendLayout()
        '
        'UcReimprimirTicket1
        '
        Me.UcReimprimirTicket1.Almacen = 0
        Me.UcReimprimirTicket1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcReimprimirTicket1.BaseDeDatos = ""
        Me.UcReimprimirTicket1.Location = New System.Drawing.Point(0, 0)
        Me.UcReimprimirTicket1.Name = "UcReimprimirTicket1"
        Me.UcReimprimirTicket1.NombreDeUsuario = ""
        Me.UcReimprimirTicket1.Servidor = ""
        Me.UcReimprimirTicket1.Size = New System.Drawing.Size(722, 538)
        Me.UcReimprimirTicket1.TabIndex = 0
        '
        'frmReimprimirTicket
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 534)
        Me.Controls.Add(Me.UcReimprimirTicket1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReimprimirTicket"
        Me.Text = "Reimprimir Tickets"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcReimprimirTicket1 As aviReimprimirTickets.ucReimprimirTicket
End Class
