Namespace aviInventarios

    ' Reporte de un inventario aplicado: la verificacion (ucRptInvFisico) con la existencia de
    ' antes, lo contado, la diferencia y su valor al costo de entonces.
    Public Class ucRptInvAplicado
        Inherits ucRptInvFisico

        Public Sub New()
            MyBase.New(True)
        End Sub
    End Class
End Namespace
