Namespace aviCancTickets

    ' Cancelar ventas: la venta buscada (ucVentaHechaBase) se cancela despues de confirmarlo: queda
    ' cancelada, regresa su existencia y se borra su credito; se muestra el ticket de cancelacion
    ' en 58 u 80 mm. Una venta ya cancelada, o con abonos a su credito, no se cancela.
    Public Class ucCancTickets
        Inherits clsVentas.ucVentaHechaBase

        Public Property Ticket80 As Boolean

        Public Sub New()
            MyBase.New("Cancelar venta")
        End Sub

        Protected Overrides Sub Accion()
            Dim Nombre As String = Format(Caja, "000") & "-" & Operacion
            If CBool(Venta("Cancelada")) Then
                MsgBox("La venta " & Nombre & " ya fue cancelada el " & Format(CDate(Venta("Fecha de cancelacion")), "dd/MM/yyyy HH:mm") & ".", MsgBoxStyle.Exclamation, "VENTA CANCELADA")
            ElseIf clsAVI5.clsMantOpCaja.AbonosDeLaVenta(Servidor, BaseDeDatos, Almacen, Caja, Operacion) > 0 Then
                MsgBox("El credito de la venta " & Nombre & " ya tiene abonos; no se puede cancelar.", MsgBoxStyle.Exclamation, "VENTA CON ABONOS")
            ElseIf MsgBox("¿Desea cancelar la venta " & Nombre & " por " & Format(Venta("Total"), "#,##0.00") & "? Su existencia regresa y su credito se borra.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "CANCELAR VENTA") = MsgBoxResult.Yes Then
                clsAVI5.clsMantOpCaja.CancelaVenta(Servidor, BaseDeDatos, Almacen, Caja, Operacion, Renglones, NombreDeUsuario)
                MuestraTicket("rptCancelacion")
                Busca()
            End If
        End Sub
    End Class
End Namespace
