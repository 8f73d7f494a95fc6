''' <summary>
''' Shows six balances, three under SaldoPorPagar and three under SaldoPorCobrar, each in its own
''' text box formatted with a shared currency mask. The caller sets each write-only property, which
''' stores the value and fills its box at once, and then shows the form. Accept and the two image
''' shortcuts all hide the form rather than close it, and the image shortcuts first forward the
''' click to a handler on mdiAVI5.
''' </summary>
Public Class frmMensaje
    ''' <summary>
    ''' Thousands are grouped and two decimals are always shown, so 1234.5 becomes "1,234.50" and
    ''' 0.5 becomes "0.50", with the current culture's separators.
    ''' </summary>
    Const MascaraDeMoneda As String = "###,###,###,##0.00"

    Private pSPPR As Decimal
    Public WriteOnly Property SaldoPorPagarR() As Decimal
        Set(ByVal vSPPR As Decimal)
            pSPPR = vSPPR
            ' Zero or negative balances clear the box, so only positive amounts are shown.
            If pSPPR > 0 Then
                txtSXPR.Text = Format(pSPPR, MascaraDeMoneda)
            Else
                txtSXPR.Text = ""
            End If
        End Set
    End Property

    Private pSPPH As Decimal
    Public WriteOnly Property SaldoPorPagarH() As Decimal
        Set(ByVal vSPPH As Decimal)
            pSPPH = vSPPH
            If pSPPH > 0 Then
                txtSXPH.Text = Format(pSPPH, MascaraDeMoneda)
            Else
                txtSXPH.Text = ""
            End If
        End Set
    End Property

    Private pSPPF As Decimal
    Public WriteOnly Property SaldoPorPagarF() As Decimal
        Set(ByVal vSPPF As Decimal)
            pSPPF = vSPPF
            If pSPPF > 0 Then
                txtSXPF.Text = Format(pSPPF, MascaraDeMoneda)
            Else
                txtSXPF.Text = ""
            End If
        End Set
    End Property

    Private pSPCR As Decimal
    Public WriteOnly Property SaldoPorCobrarR() As Decimal
        Set(ByVal vSPCR As Decimal)
            pSPCR = vSPCR
            If pSPCR > 0 Then
                txtSXCR.Text = Format(pSPCR, MascaraDeMoneda)
            Else
                txtSXCR.Text = ""
            End If
        End Set
    End Property

    Private pSPCH As Decimal
    Public WriteOnly Property SaldoPorCobrarH() As Decimal
        Set(ByVal vSPCH As Decimal)
            pSPCH = vSPCH
            If pSPCH > 0 Then
                txtSXCH.Text = Format(pSPCH, MascaraDeMoneda)
            Else
                txtSXCH.Text = ""
            End If
        End Set
    End Property

    Private pSPCF As Decimal
    Public WriteOnly Property SaldoPorCobrarF() As Decimal
        Set(ByVal vSPCF As Decimal)
            pSPCF = vSPCF
            If pSPCF > 0 Then
                txtSXCF.Text = Format(pSPCF, MascaraDeMoneda)
            Else
                txtSXCF.Text = ""
            End If
        End Set
    End Property

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Hiding keeps the instance alive, so the caller can set new balances and show the same
        ' form again.
        Me.Hide()
    End Sub

    Private Sub frmMensaje_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Giving Accept the focus lets Enter or Space dismiss the message straight away.
        btnAceptar.Select()
        btnAceptar.Focus()
    End Sub

    Private Sub imgBELTAVEL_Click(sender As Object, e As EventArgs) Handles imgBELTAVEL.Click

    End Sub

    Private Sub imgCXP_Click(sender As Object, e As EventArgs) Handles imgCXP.Click
        ' Passes this click's sender and arguments on to mdiAVI5's TerProCPPDiaria_Click before
        ' hiding.
        mdiAVI5.TerProCPPDiaria_Click(sender, e)
        Me.Hide()
    End Sub

    Private Sub imgCXC_Click(sender As Object, e As EventArgs) Handles imgCXC.Click
        ' Same pattern as the payables image, but it forwards to TerCliCPCDiaria_Click.
        mdiAVI5.TerCliCPCDiaria_Click(sender, e)
        Me.Hide()
    End Sub
End Class
