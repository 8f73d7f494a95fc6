Namespace aviCancelarFactura

    ' Cancelar factura global: lo mismo que cancelar factura, para una factura global; sus ventas
    ' quedan sin factura y se ofrecen otra vez.
    Public Class ucCancelarFacturaGlobal
        Inherits ucCancelarFactura

        ' La pone la ventana principal; la factura global ya lleva al cliente generico del almacen.
        Public Property ClienteGenerico As Integer
        Protected Overrides ReadOnly Property Titulo As String = "CANCELAR FACTURA GLOBAL"
        Protected Overrides ReadOnly Property Condicion As String = "[Global] = 1"
    End Class
End Namespace
