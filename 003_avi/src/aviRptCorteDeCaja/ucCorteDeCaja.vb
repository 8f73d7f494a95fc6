Namespace aviRptCorteDeCaja

    ' Corte de la caja en una fecha (hoy al abrir): fondo, ventas por forma de pago, vales, ventas
    ' canceladas y el efectivo que debe haber en la caja.
    Public Class ucCorteDeCaja
        Inherits clsProcGenerales.ucReporteBase

        Public Property Caja As Integer
        Private ReadOnly dtpFecha As DateTimePicker = Calendario(Today)

        Public Sub New()
            AgregaFiltros("Fecha", dtpFecha)
        End Sub

        Protected Overrides Function Reporte() As String
            Return "rptCorteDeCaja.rpt"
        End Function

        Protected Overrides Function Datos() As DataTable
            Return clsAVI5.clsMantOpCaja.Corte(Servidor, BaseDeDatos, Almacen, Caja, dtpFecha.Value)
        End Function
    End Class
End Namespace
