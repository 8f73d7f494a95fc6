' Arma los datos de la nota de venta para el reporte (tabla "Nota"), con SRV y BDD de
' mdlDefinicionesGlobales. Ningun issue lo llena todavia.
Public Class clsDSTicket

    Public Function DSNota(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As DataSet
        ' Pendiente: trabajo «Reimprimir ventas» (sin issue).
        Return New DataSet
    End Function
End Class
