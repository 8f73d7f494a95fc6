''' <summary>
''' Historial del tipo de cambio de una moneda (TdM) en la base de datos de la tienda; permite
''' agregar el tipo de cambio de una fecha.
''' </summary>
Public Class frmHistorialTiposDeMoneda
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SRV, BDD and TdM must be assigned before InicializarControl, because both the history query
    ''' and AgregaTipoDeCambio take them as their server, database and currency.
    ''' </summary>
    Public SRV As String = ""
    Public BDD As String = ""
    Public TdM As String = ""
    Private oMantTdM As New clsAVI5.clsMantTpoDeMoneda
    Private dgvHistorial As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Private dtpFecha As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
    ''' <summary>
    ''' Four decimals and a 99999 ceiling bound what can be typed; the default minimum of 0 is still
    ''' allowed here but rejected on Agregar.
    ''' </summary>
    Private nudCompra As New NumericUpDown With {.DecimalPlaces = 4, .Maximum = 99999}
    Private nudVenta As New NumericUpDown With {.DecimalPlaces = 4, .Maximum = 99999}
    Private WithEvents btnAgregar As New Button With {.Text = "Agregar"}
    Private WithEvents btnCerrar As New Button With {.Text = "Cerrar"}

    Public Sub New()
        Me.ClientSize = New Size(620, 420)
        Me.Controls.Add(dgvHistorial)
        Dim Captura = clsProcGenerales.clsProcGenerales.Renglones("Fecha", dtpFecha, "Valor a la compra", nudCompra, "Valor a la venta", nudVenta, btnAgregar, btnCerrar)
        Captura.Dock = DockStyle.Bottom
        Captura.Height = 150
        Me.Controls.Add(Captura)
    End Sub

    Public Sub InicializarControl()
        Me.Text = "Historial del tipo de cambio " & TdM
        ' Rebinds the grid to a fresh query each time, so calling it again after a successful
        ' insert reloads the whole history.
        dgvHistorial.DataSource = oMantTdM.ConsultaHistorial(BDD, SRV, TdM)
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        ' Or evaluates both sides, and either value at 0 stops before any database call is made.
        If nudCompra.Value <= 0 Or nudVenta.Value <= 0 Then
            MsgBox("Especifique el valor a la compra y a la venta.", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
        ElseIf oMantTdM.AgregaTipoDeCambio(BDD, SRV, TdM, dtpFecha.Value, nudCompra.Value, nudVenta.Value, gUsuario) Then
            InicializarControl()
        Else
            MsgBox("La fecha " & Format(dtpFecha.Value, "yyyy-MM-dd") & " ya tiene tipo de cambio.", MsgBoxStyle.Exclamation, "TIPO DE CAMBIO")
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
