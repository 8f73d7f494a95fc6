Namespace aviEstadisticaVtasPorFecha

    ' Cantidad e importe vendidos de cada producto en cada mes del periodo, de las ventas no
    ' canceladas del almacen. Sin meses (PorMes = False) es la de mayor movimiento: los productos
    ' de mayor a menor cantidad vendida. Los meses y el orden se calculan aqui, no en la consulta.
    Public Class ucEstadisticaVtasPorFecha
        Inherits clsProcGenerales.ucReporteBase

        Protected PorMes As Boolean = True
        Private ReadOnly dtpDesde As DateTimePicker = Calendario(New Date(Today.Year, 1, 1))
        Private ReadOnly dtpHasta As DateTimePicker = Calendario(Today)

        Public Sub New()
            AgregaFiltros("Desde", dtpDesde, "Hasta", dtpHasta)
        End Sub

        Protected Overrides Function Reporte() As String
            Return If(PorMes, "rptEstadisticaVtasPorMes.rpt", "rptEstadisticaProdMasVentas.rpt")
        End Function

        Protected Overrides Function Datos() As DataTable
            Dim Renglones As DataTable = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT v.[Fecha], d.[Producto], d.[Descripcion], d.[Cantidad], d.[Importe] FROM AVI028VTA v " &
                "JOIN AVI029DVT d ON d.[Almacen] = v.[Almacen] AND d.[Caja] = v.[Caja] AND d.[Operacion] = v.[Operacion] " &
                "WHERE v.[Almacen] = @Almacen AND v.[Cancelada] = 0 AND v.[Fecha] >= @Desde AND v.[Fecha] < @Hasta",
                "@Almacen", Almacen, "@Desde", dtpDesde.Value.Date, "@Hasta", dtpHasta.Value.Date.AddDays(1))
            Dim Grupos = Renglones.Rows.Cast(Of DataRow).GroupBy(Function(r) New With {Key .Producto = CInt(r("Producto")), Key .Mes = If(PorMes, CDate(r("Fecha")).ToString("yyyy-MM"), "")})
            Dim Tabla As New DataTable
            Tabla.Columns.Add("Producto", GetType(Integer))
            Tabla.Columns.Add("Descripcion")
            Tabla.Columns.Add("Mes")
            Tabla.Columns.Add("Cantidad", GetType(Decimal))
            Tabla.Columns.Add("Importe", GetType(Decimal))
            For Each g In If(PorMes, Grupos.OrderBy(Function(x) x.Key.Producto).ThenBy(Function(x) x.Key.Mes), Grupos.OrderByDescending(Function(x) x.Sum(Function(r) CDec(r("Cantidad")))).ThenBy(Function(x) x.Key.Producto))
                Tabla.Rows.Add(g.Key.Producto, g.First()("Descripcion"), g.Key.Mes, g.Sum(Function(r) CDec(r("Cantidad"))), g.Sum(Function(r) CDec(r("Importe"))))
            Next
            If Not PorMes Then Tabla.Columns.Remove("Mes")
            Return Tabla
        End Function
    End Class
End Namespace
