Namespace clsVentas

    ' La caja: la venta (ucVentaBase) y su pago en efectivo (importe recibido y cambio) o a
    ' credito (solo con limite de credito y credito disponible; queda por cobrar en AVI011CXC).
    ' Al cobrar numera la operacion, graba la venta, baja la existencia y muestra el ticket. Una
    ' cotizacion vigente se carga por su numero en una venta nueva, que la guarda en Cotizacion.
    Public Class ucCaja
        Inherits ucVentaBase

        ''' <summary>
        ''' Register number. With Almacen it selects the operation sequence, and it is written into
        ''' the sale header, its lines and any credit.
        ''' </summary>
        Public Property Caja As Integer
        Public Property VersionDeDemostracion As Boolean
        Public Property RutaDeReportes As String
        Public Property RFCAlmacen As Object
        Public Property CERAlmacen As Object
        Public Property Ticket5880 As Boolean
        Public Property VersionFactura As String

        Private ReadOnly cbFormaDePago As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private WithEvents txtRecibido As New TextBox With {.Width = 100}
        Private ReadOnly txtCambio As New TextBox With {.Width = 100, .ReadOnly = True}
        Private WithEvents btnCobrar As New Button With {.Text = "Cobrar"}
        Private ReadOnly txtCotizacion As New TextBox With {.Width = 100}
        Private WithEvents btnCotizacion As New Button With {.Text = "Cargar cotizacion", .AutoSize = True}
        ''' <summary>
        ''' Nothing for a plain sale, or the number of the loaded quote; its value is saved in the
        ''' sale's Cotizacion column.
        ''' </summary>
        Private Cotizacion As Object
        Public Event btnReimprimirTicketClick(sender As Object, e As EventArgs)
        Private WithEvents btnReimprimirTicket As New Button With {.Text = "Reimprimir ticket", .AutoSize = True}

        Public Sub New()
            cbFormaDePago.Items.AddRange({"EFECTIVO", "CREDITO"})
        End Sub

        Protected Overrides Function Pago() As Object()
            ' Label and control pairs appended after the totals by the base layout; an empty label
            ' leaves a button alone in its row.
            Return {"Cotizacion", txtCotizacion, "", btnCotizacion, "Forma de pago", cbFormaDePago, "Importe recibido", txtRecibido, "Cambio", txtCambio, "", btnCobrar, "", btnReimprimirTicket}
        End Function

        Public Overrides Sub ControlesEnInicioDeOperacion()
            ' Index 0 is EFECTIVO, so every new sale starts as cash.
            cbFormaDePago.SelectedIndex = 0
            txtRecibido.Text = ""
            txtCotizacion.Text = ""
            ' Reset before the base call, because the base calls the overridden Totales, which
            ' reads txtRecibido to compute the change.
            Cotizacion = Nothing
            MyBase.ControlesEnInicioDeOperacion()
        End Sub

        ' Los totales y el cambio del importe recibido.
        Protected Overrides Sub Totales()
            MyBase.Totales()
            Dim Recibido As Decimal
            ' The change is shown only when the received text parses and covers the total: total
            ' 116.00 with 200 received gives 84.00, while 100 received leaves it blank.
            txtCambio.Text = If(Decimal.TryParse(txtRecibido.Text, Recibido) AndAlso Recibido >= Total, Format(Recibido - Total, "#,##0.00"), "")
        End Sub

        Private Sub txtRecibido_TextChanged(sender As Object, e As EventArgs) Handles txtRecibido.TextChanged
            Totales()
        End Sub

        Private Sub btnCobrar_Click(sender As Object, e As EventArgs) Handles btnCobrar.Click
            If Not HayRenglones() Then Exit Sub
            Dim Credito As Boolean = cbFormaDePago.Text = "CREDITO"
            Dim Recibido As Decimal = 0
            If Credito Then
                ' Disponible is 0 for a customer without a credit limit, so such a customer is
                ' refused unless the total is zero.
                If Disponible < Total Then
                    MsgBox("El cliente " & Cliente & " no tiene credito disponible para esta venta. Disponible: " & Format(Disponible, "#,##0.00"), MsgBoxStyle.Exclamation, "CREDITO INSUFICIENTE")
                    Exit Sub
                End If
            ElseIf Not Decimal.TryParse(txtRecibido.Text, Recibido) OrElse Recibido < Total Then
                MsgBox("El importe recibido es menor que el total de la venta.", MsgBoxStyle.Exclamation, "IMPORTE INSUFICIENTE")
                Exit Sub
            End If
            ' A single timestamp is used for both the sale and the credit record, so they carry
            ' the same date.
            Dim Fecha As Date = Now, Operacion As Integer
            Try
                ' Numbering, saving, stock and credit share one Try; on any error the message is
                ' shown and the lines stay on screen.
                Operacion = clsAVI5.clsMantOpCaja.SiguienteOperacion(Servidor, BaseDeDatos, Almacen, Caja)
                ' Caja goes in the keys so the header and every line get it; for credit, Recibido
                ' stays 0 and Cambio is written as 0.
                GrabaDocumento("AVI028VTA", "Operacion", Operacion, "AVI029DVT", New Dictionary(Of String, Object) From {{"Caja", Caja}},
                               New Dictionary(Of String, Object) From {{"Fecha", Fecha}, {"Forma de pago", cbFormaDePago.Text}, {"Importe recibido", Recibido}, {"Cambio", If(Credito, 0, Recibido - Total)}, {"Cotizacion", Cotizacion}})
                ' The factor -1 subtracts each line's quantity from stock.
                clsAVI5.clsMantOpCaja.MueveExistencias(Servidor, BaseDeDatos, Almacen, Renglones, -1)
                If Credito Then clsAVI5.clsMantCXC.AgregaCredito(Servidor, BaseDeDatos, Cliente, Almacen, Caja, Operacion, Fecha, Total, NombreDeUsuario)
            Catch ex As Exception
                MsgBox("No se grabó la venta. " & ex.Message, MsgBoxStyle.Critical, "ERROR AL GRABAR")
                Exit Sub
            End Try
            ' The ticket is shown only after every write succeeded, and only then is the register
            ' cleared for the next sale.
            clsImprimirTicket.clsImprimirTicket.Muestra(Servidor, BaseDeDatos, Almacen, Caja, Operacion, Ticket5880, RutaDeReportes, Prefijo)
            ControlesEnInicioDeOperacion()
        End Sub

        ' La ventana de reimprimir ticket la abre quien hospeda la caja.
        Private Sub btnReimprimirTicket_Click(sender As Object, e As EventArgs) Handles btnReimprimirTicket.Click
            RaiseEvent btnReimprimirTicketClick(Me, e)
        End Sub

        ' Carga la cotizacion escrita en una venta nueva si existe y sigue vigente; si no, lo avisa.
        Private Sub btnCotizacion_Click(sender As Object, e As EventArgs) Handles btnCotizacion.Click
            Dim Numero As Integer, Lineas As DataTable = Nothing
            Dim c As DataRow = If(Integer.TryParse(txtCotizacion.Text.Trim, Numero), clsAVI5.clsMantOpCaja.Cotizacion(Servidor, BaseDeDatos, Almacen, Numero, Lineas), Nothing)
            ' Text that is not an integer skips the lookup and is reported as a missing quote. A
            ' quote whose Vigencia is today is still accepted, because the check is strictly
            ' earlier than today.
            If c Is Nothing Then
                MsgBox("La cotizacion " & txtCotizacion.Text.Trim & " no existe.", MsgBoxStyle.Exclamation, "COTIZACION NO ENCONTRADA")
            ElseIf CDate(c("Vigencia")) < Today Then
                MsgBox("La cotizacion " & Numero & " vencio el " & Format(CDate(c("Vigencia")), "dd/MM/yyyy") & ".", MsgBoxStyle.Exclamation, "COTIZACION VENCIDA")
            Else
                ' Resetting first makes the quote's lines replace the current sale instead of
                ' being appended, and it clears Cotizacion, which is set again below.
                ControlesEnInicioDeOperacion()
                CargaDocumento(c, Lineas)
                Cotizacion = Numero
                ' Rewrites the box with the parsed number, so input such as " 012" becomes "12".
                txtCotizacion.Text = CStr(Numero)
            End If
        End Sub
    End Class
End Namespace
