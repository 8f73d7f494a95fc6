Namespace rptGeneralPorClasificacion

    ' Reporte general por clasificacion. Pendiente: lo llena el issue 7 (reportes).
    Public Class ucRptGeneralPorClasificacion
        Inherits clsProcGenerales.ucBase

        Public Property TipoDeObjeto As String
        Public Property ProcAlmacenadoA As String
        Public Property ProcAlmacenadoN As String
        Public Property ReporteA As String
        Public Property ReporteN As String
        Public Property ParametroAlmacen As Integer
    End Class
End Namespace
