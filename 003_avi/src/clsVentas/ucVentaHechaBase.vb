Namespace clsVentas

    ' Base de los controles que obran sobre una venta hecha (cancelarla, reimprimir su ticket): se
    ' busca por caja y operacion, se ven su fecha, cliente, pago, estado, renglones y totales, y el
    ' boton del control (Accion) obra sobre ella con la venta recien leida.
    Public MustInherit Class ucVentaHechaBase
        Inherits clsProcGenerales.ucBase

        Public Property Ticket58 As Boolean

        Protected Venta As DataRow
        Protected Renglones As DataTable
        ' La caja que se busca (la da quien abre el control, como la caja abierta).
        Public Property Caja As Integer
        Protected Operacion As Integer
        Private ReadOnly txtCaja As New TextBox With {.Width = 100}
        Private ReadOnly txtOperacion As New TextBox With {.Width = 100}
        Private WithEvents btnBuscar As New Button With {.Text = "Buscar"}
        Private WithEvents btnAccion As New Button With {.AutoSize = True}
        Private ReadOnly Datos As New Dictionary(Of String, TextBox)
        Private ReadOnly dgvRenglones As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New(ByVal Accion As String)
            btnAccion.Text = Accion
        End Sub

        Protected MustOverride Sub Accion()

        Public Overrides Sub InicializarControl()
            Dim Elementos As New List(Of Object) From {"Caja", txtCaja, "Operacion", txtOperacion, "", btnBuscar}
            For Each Nombre As String In {"Fecha", "Cliente", "Forma de pago", "Estado", "Subtotal", "Impuesto", "Total"}
                Datos(Nombre) = New TextBox With {.Width = 250, .ReadOnly = True}
                Elementos.AddRange({Nombre, Datos(Nombre)})
            Next
            Elementos.AddRange({"", btnAccion})
            Dim Panel = clsProcGenerales.clsProcGenerales.Renglones(Elementos.ToArray)
            Panel.Dock = DockStyle.Right
            Panel.Width = 420
            Controls.Clear()
            Controls.Add(dgvRenglones)
            Controls.Add(Panel)
            If Caja > 0 Then txtCaja.Text = CStr(Caja)
        End Sub

        ' Lee la venta de la caja y operacion escritas; si no existe lo avisa y regresa False.
        Protected Function Busca() As Boolean
            Integer.TryParse(txtCaja.Text.Trim, Caja)
            Integer.TryParse(txtOperacion.Text.Trim, Operacion)
            Venta = clsAVI5.clsMantOpCaja.Venta(Servidor, BaseDeDatos, Almacen, Caja, Operacion, Renglones)
            dgvRenglones.DataSource = Renglones
            For Each t As TextBox In Datos.Values
                t.Text = ""
            Next
            If Venta Is Nothing Then
                MsgBox("La venta " & txtCaja.Text.Trim & "-" & txtOperacion.Text.Trim & " no existe.", MsgBoxStyle.Exclamation, "VENTA NO ENCONTRADA")
                Return False
            End If
            Datos("Fecha").Text = Format(CDate(Venta("Fecha")), "dd/MM/yyyy HH:mm")
            Datos("Cliente").Text = Venta("Cliente").ToString & " " & Venta("Cliente nombre").ToString.Trim
            Datos("Forma de pago").Text = Venta("Forma de pago").ToString.Trim
            Datos("Estado").Text = If(CBool(Venta("Cancelada")), "CANCELADA " & Format(CDate(Venta("Fecha de cancelacion")), "dd/MM/yyyy HH:mm"), "VIGENTE")
            For Each Nombre As String In {"Subtotal", "Impuesto", "Total"}
                Datos(Nombre).Text = Format(Venta(Nombre), "#,##0.00")
            Next
            Return True
        End Function

        Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click, btnAccion.Click
            If Busca() AndAlso sender Is btnAccion Then Accion()
        End Sub

        ' El ticket de la venta (Reporte: el de la venta o el de su cancelacion).
        Protected Sub MuestraTicket(Optional ByVal Reporte As String = "rptTicket")
            clsImprimirTicket.clsImprimirTicket.Muestra(Servidor, BaseDeDatos, Almacen, Caja, Operacion, Ticket58, "", "", Reporte)
        End Sub
    End Class
End Namespace
