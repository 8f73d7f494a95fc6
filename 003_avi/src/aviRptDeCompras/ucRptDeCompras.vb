Namespace aviRptDeCompras

    ' Reporte de compras: los documentos de proveedores del periodo por proveedor, con sus totales.
    Public Class ucRptDeCompras
        Inherits clsProcGenerales.ucReporteBase

        ''' <summary>
        ''' This starts on the first day of the month: on day 17, Today.AddDays(1 - 17) moves back
        ''' 16 days to day 1.
        ''' </summary>
        Private ReadOnly dtpDesde As DateTimePicker = Calendario(Today.AddDays(1 - Today.Day))
        Private ReadOnly dtpHasta As DateTimePicker = Calendario(Today)

        Public Sub New()
            AgregaFiltros("Desde", dtpDesde, "Hasta", dtpHasta)
        End Sub

        Protected Overrides Function Reporte() As String
            Return "rptCompras.rpt"
        End Function

        Protected Overrides Function Datos() As DataTable
            ' Both picker values, including their time of day, go to Compras unchanged. Unlike
            ' Ventas, no day is added to the end date here.
            Return clsAVI5.clsMantCXP.Compras(Servidor, BaseDeDatos, dtpDesde.Value, dtpHasta.Value)
        End Function
    End Class
End Namespace
