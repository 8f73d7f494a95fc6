Namespace aviReimprimirTickets

    ' Reimprimir ticket: la venta buscada (ucVentaHechaBase) muestra otra vez su ticket, del tamaño
    ' que usa su almacen.
    Public Class ucReimprimirTicket
        Inherits clsVentas.ucVentaHechaBase

        Public Sub New()
            MyBase.New("Reimprimir")
        End Sub

        Protected Overrides Sub Accion()
            Ticket58 = CBool(Venta("Ticket5880"))
            MuestraTicket()
        End Sub
    End Class
End Namespace
