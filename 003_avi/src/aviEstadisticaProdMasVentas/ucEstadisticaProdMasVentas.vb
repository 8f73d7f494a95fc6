Namespace aviEstadisticaProdMasVentas

    ' Productos de mayor movimiento: la estadistica de ventas del periodo sin meses, de mayor a
    ' menor cantidad vendida.
    Public Class ucEstadisticaProdMasVentas
        Inherits aviEstadisticaVtasPorFecha.ucEstadisticaVtasPorFecha

        Public Sub New()
            PorMes = False
        End Sub
    End Class
End Namespace
