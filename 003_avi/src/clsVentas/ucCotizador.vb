Namespace clsVentas

    ' Control del trabajo «Cotizar»: el cliente, los renglones y los totales vienen de la base de la
    ' venta (ucVentaBase); la cotizacion y su grabado (AVI034COT/AVI035DCO, sin pago) son de su issue.
    Public Class ucCotizador
        Inherits ucVentaBase

        Public Property ImprimirHojaOTicket As String

        Protected Overrides Function Pago() As Object()
            ' Pendiente: trabajo «Cotizar» (issue 12).
            Return {}
        End Function

        Public Sub BotonesInicioDeOperacion()
            ' Pendiente: trabajo «Cotizar» (issue 12).
        End Sub
    End Class
End Namespace
