Namespace clsImprimirTicket

    ' El ticket de una venta (Almacen, Caja, Operacion) en su propia ventana: rptTicket58.rpt para
    ' impresora de 58 mm, si no rptTicket.rpt (80 mm). Lo usan la caja y quien reimprima o cancele.
    Public Class clsImprimirTicket

        Public Shared Function Muestra(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Integer, ByVal Ticket58 As Boolean, Optional ByVal RutaDeReportes As String = "", Optional ByVal Prefijo As String = "") As Form
            Dim Renglones As DataTable = clsAVI5.clsMantOpCaja.Ticket(Servidor, BaseDeDatos, Almacen, Caja, Operacion)
            Return clsProcGenerales.ucReporteBase.Ventana("Ticket " & Format(Caja, "000") & "-" & Operacion, clsProcGenerales.ucReporteBase.Documento(RutaDeReportes, Prefijo, If(Ticket58, "rptTicket58.rpt", "rptTicket.rpt"), Renglones))
        End Function
    End Class
End Namespace
