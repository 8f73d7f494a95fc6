Namespace clsProcGenerales

    ' Base de la cobranza diaria y los pagos diarios: el reporte de los documentos con saldo de
    ' Tabla (AVI011CXC o AVI010CXP) vencidos o que vencen en la fecha, hoy al abrirse. Se carga
    ' sola al mostrarse: quien la abre solo le da el servidor y la base de datos.
    Public Class ucVencimientosBase
        Inherits ucReporteBase

        Private ReadOnly Tabla, Nombre As String
        Protected ReadOnly dtpFecha As DateTimePicker = Calendario(Today)

        Public Sub New(ByVal Tabla As String, ByVal Nombre As String)
            Me.Tabla = Tabla
            Me.Nombre = Nombre
            AgregaFiltros("Fecha", dtpFecha)
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            MuestraReporte()
        End Sub

        Protected Overrides Function Reporte() As String
            Return Nombre
        End Function

        Protected Overrides Function Datos() As DataTable
            Return clsAVI5.clsMantCXP.PorVencer(Servidor, BaseDeDatos, Tabla, dtpFecha.Value)
        End Function
    End Class
End Namespace
