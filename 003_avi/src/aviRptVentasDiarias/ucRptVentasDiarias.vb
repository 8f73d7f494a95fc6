Namespace aviRptVentasDiarias

    ' Reporte de las ventas de un dia del almacen, por caja: operacion, cliente, forma de pago,
    ' importes y las canceladas marcadas.
    Public Class ucRptVentasDiarias
        Inherits clsProcGenerales.ucReporteBase

        Private ReadOnly dtpFecha As DateTimePicker = Calendario(Today)

        Public Sub New()
            AgregaFiltros("Fecha", dtpFecha)
        End Sub

        Protected Overrides Function Reporte() As String
            Return "rptVentasDiarias.rpt"
        End Function

        Protected Overrides Function Datos() As DataTable
            Return Ventas(Servidor, BaseDeDatos, Almacen, dtpFecha.Value, 0)
        End Function

        ' Las ventas del almacen en esa fecha, de una caja o de todas (Caja = 0), por caja y operacion.
        Friend Shared Function Ventas(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Fecha As Date, ByVal Caja As Integer) As DataTable
            Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT v.[Caja], v.[Operacion], v.[Fecha], v.[Cliente], c.[Nombre], v.[Forma de pago], v.[Subtotal], v.[Impuesto], v.[Total], " &
                "CASE WHEN v.[Cancelada] = 1 THEN 'CANCELADA' ELSE '' END AS [Estado] FROM AVI028VTA v LEFT JOIN AVI017CLI c ON c.[Cliente] = v.[Cliente] " &
                "WHERE v.[Almacen] = @Almacen AND v.[Fecha] >= @Fecha AND v.[Fecha] < @Siguiente AND (@Caja = 0 OR v.[Caja] = @Caja) ORDER BY v.[Caja], v.[Operacion]",
                "@Almacen", Almacen, "@Fecha", Fecha.Date, "@Siguiente", Fecha.Date.AddDays(1), "@Caja", Caja)
        End Function
    End Class
End Namespace
