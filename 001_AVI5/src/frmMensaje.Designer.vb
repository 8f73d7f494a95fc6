<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMensaje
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMensaje))
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gbCXP = New System.Windows.Forms.GroupBox()
        Me.imgCXP = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSXPF = New System.Windows.Forms.TextBox()
        Me.txtSXPH = New System.Windows.Forms.TextBox()
        Me.txtSXPR = New System.Windows.Forms.TextBox()
        Me.gbCXC = New System.Windows.Forms.GroupBox()
        Me.imgCXC = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSXCF = New System.Windows.Forms.TextBox()
        Me.txtSXCH = New System.Windows.Forms.TextBox()
        Me.txtSXCR = New System.Windows.Forms.TextBox()
        Me.imgBELTAVEL = New System.Windows.Forms.PictureBox()
        Me.gbCXP.SuspendLayout()
        CType(Me.imgCXP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCXC.SuspendLayout()
        CType(Me.imgCXC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(53, 164)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(363, 43)
        Me.btnAceptar.TabIndex = 37
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'gbCXP
        '
        Me.gbCXP.BackColor = System.Drawing.Color.LightSalmon
        Me.gbCXP.Controls.Add(Me.imgCXP)
        Me.gbCXP.Controls.Add(Me.Label1)
        Me.gbCXP.Controls.Add(Me.Label2)
        Me.gbCXP.Controls.Add(Me.Label6)
        Me.gbCXP.Controls.Add(Me.txtSXPF)
        Me.gbCXP.Controls.Add(Me.txtSXPH)
        Me.gbCXP.Controls.Add(Me.txtSXPR)
        Me.gbCXP.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCXP.Location = New System.Drawing.Point(2, 2)
        Me.gbCXP.Name = "gbCXP"
        Me.gbCXP.Size = New System.Drawing.Size(204, 156)
        Me.gbCXP.TabIndex = 38
        Me.gbCXP.TabStop = False
        Me.gbCXP.Text = "Cuentas por Pagar"
        '
        'imgCXP
        '
        Me.imgCXP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgCXP.Image = CType(resources.GetObject("imgCXP.Image"), System.Drawing.Image)
        Me.imgCXP.Location = New System.Drawing.Point(10, 43)
        Me.imgCXP.Name = "imgCXP"
        Me.imgCXP.Size = New System.Drawing.Size(45, 43)
        Me.imgCXP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgCXP.TabIndex = 50
        Me.imgCXP.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(63, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Saldo por pagar a futuro"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(63, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Saldo por pagar hoy"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(63, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 13)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Saldo por pagar retrasado"
        '
        'txtSXPF
        '
        Me.txtSXPF.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtSXPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSXPF.Location = New System.Drawing.Point(66, 122)
        Me.txtSXPF.Name = "txtSXPF"
        Me.txtSXPF.ReadOnly = True
        Me.txtSXPF.Size = New System.Drawing.Size(129, 20)
        Me.txtSXPF.TabIndex = 49
        '
        'txtSXPH
        '
        Me.txtSXPH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSXPH.Location = New System.Drawing.Point(66, 82)
        Me.txtSXPH.Name = "txtSXPH"
        Me.txtSXPH.ReadOnly = True
        Me.txtSXPH.Size = New System.Drawing.Size(129, 20)
        Me.txtSXPH.TabIndex = 47
        '
        'txtSXPR
        '
        Me.txtSXPR.BackColor = System.Drawing.SystemColors.Info
        Me.txtSXPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSXPR.Location = New System.Drawing.Point(66, 43)
        Me.txtSXPR.Name = "txtSXPR"
        Me.txtSXPR.ReadOnly = True
        Me.txtSXPR.Size = New System.Drawing.Size(129, 20)
        Me.txtSXPR.TabIndex = 45
        '
        'gbCXC
        '
        Me.gbCXC.BackColor = System.Drawing.Color.LightGreen
        Me.gbCXC.Controls.Add(Me.imgCXC)
        Me.gbCXC.Controls.Add(Me.Label5)
        Me.gbCXC.Controls.Add(Me.Label4)
        Me.gbCXC.Controls.Add(Me.Label3)
        Me.gbCXC.Controls.Add(Me.txtSXCF)
        Me.gbCXC.Controls.Add(Me.txtSXCH)
        Me.gbCXC.Controls.Add(Me.txtSXCR)
        Me.gbCXC.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCXC.Location = New System.Drawing.Point(209, 2)
        Me.gbCXC.Name = "gbCXC"
        Me.gbCXC.Size = New System.Drawing.Size(207, 156)
        Me.gbCXC.TabIndex = 44
        Me.gbCXC.TabStop = False
        Me.gbCXC.Text = "Cuentas por Cobrar"
        '
        'imgCXC
        '
        Me.imgCXC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgCXC.Image = CType(resources.GetObject("imgCXC.Image"), System.Drawing.Image)
        Me.imgCXC.Location = New System.Drawing.Point(15, 43)
        Me.imgCXC.Name = "imgCXC"
        Me.imgCXC.Size = New System.Drawing.Size(45, 43)
        Me.imgCXC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgCXC.TabIndex = 43
        Me.imgCXC.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(66, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Saldo por cobrar a futuro"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(66, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Saldo por cobrar hoy"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(66, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Saldo por cobrar retrasado"
        '
        'txtSXCF
        '
        Me.txtSXCF.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtSXCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSXCF.Location = New System.Drawing.Point(69, 122)
        Me.txtSXCF.Name = "txtSXCF"
        Me.txtSXCF.ReadOnly = True
        Me.txtSXCF.Size = New System.Drawing.Size(129, 20)
        Me.txtSXCF.TabIndex = 42
        '
        'txtSXCH
        '
        Me.txtSXCH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSXCH.Location = New System.Drawing.Point(69, 82)
        Me.txtSXCH.Name = "txtSXCH"
        Me.txtSXCH.ReadOnly = True
        Me.txtSXCH.Size = New System.Drawing.Size(129, 20)
        Me.txtSXCH.TabIndex = 40
        '
        'txtSXCR
        '
        Me.txtSXCR.BackColor = System.Drawing.SystemColors.Info
        Me.txtSXCR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSXCR.Location = New System.Drawing.Point(69, 43)
        Me.txtSXCR.Name = "txtSXCR"
        Me.txtSXCR.ReadOnly = True
        Me.txtSXCR.Size = New System.Drawing.Size(129, 20)
        Me.txtSXCR.TabIndex = 38
        '
        'imgBELTAVEL
        '
        Me.imgBELTAVEL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBELTAVEL.Image = CType(resources.GetObject("imgBELTAVEL.Image"), System.Drawing.Image)
        Me.imgBELTAVEL.Location = New System.Drawing.Point(2, 164)
        Me.imgBELTAVEL.Name = "imgBELTAVEL"
        Me.imgBELTAVEL.Size = New System.Drawing.Size(45, 43)
        Me.imgBELTAVEL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBELTAVEL.TabIndex = 45
        Me.imgBELTAVEL.TabStop = False
        '
        'frmMensaje
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 210)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgBELTAVEL)
        Me.Controls.Add(Me.gbCXC)
        Me.Controls.Add(Me.gbCXP)
        Me.Controls.Add(Me.btnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMensaje"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mensaje Especial"
        Me.gbCXP.ResumeLayout(False)
        Me.gbCXP.PerformLayout()
        CType(Me.imgCXP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCXC.ResumeLayout(False)
        Me.gbCXC.PerformLayout()
        CType(Me.imgCXC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents gbCXP As System.Windows.Forms.GroupBox
    Friend WithEvents imgCXP As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSXPF As System.Windows.Forms.TextBox
    Friend WithEvents txtSXPH As System.Windows.Forms.TextBox
    Friend WithEvents txtSXPR As System.Windows.Forms.TextBox
    Friend WithEvents gbCXC As System.Windows.Forms.GroupBox
    Friend WithEvents imgCXC As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSXCF As System.Windows.Forms.TextBox
    Friend WithEvents txtSXCH As System.Windows.Forms.TextBox
    Friend WithEvents txtSXCR As System.Windows.Forms.TextBox
    Friend WithEvents imgBELTAVEL As System.Windows.Forms.PictureBox
End Class
