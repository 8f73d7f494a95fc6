Namespace clsImprimirTicket

    ' El ticket de una venta (Almacen, Caja, Operacion) en su propia ventana: Reporte & "58.rpt" para
    ' impresora de 58 mm, si no Reporte & ".rpt" (80 mm); rptTicket para la venta (la caja y quien
    ' reimprima), rptCancelacion para su cancelacion.
    Public Class clsImprimirTicket

        Public Shared Function Muestra(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer, ByVal Ticket58 As Boolean, Optional ByVal RutaDeReportes As String = "", Optional ByVal Prefijo As String = "", Optional ByVal Reporte As String = "rptTicket") As Form
            Dim Renglones As DataTable = clsAVI5.clsMantOpCaja.Ticket(Servidor, BaseDeDatos, Almacen, Caja, Operacion)
            Return clsProcGenerales.ucReporteBase.Ventana("Ticket " & Format(Caja, "000") & "-" & Operacion, clsProcGenerales.ucReporteBase.Documento(RutaDeReportes, Prefijo, Reporte & If(Ticket58, "58", "") & ".rpt", Renglones))
        End Function
    End Class
End Namespace
