Namespace aviInventarios

    ' Verificacion del inventario abierto: de cada producto contado, su existencia, lo contado, la
    ' diferencia y su valor al costo. Con Aplicados (ucRptInvAplicado) el de un inventario aplicado,
    ' con la existencia y el costo de antes de aplicarlo.
    Public Class ucRptInvFisico
        Inherits clsProcGenerales.ucReporteBase

        Private ReadOnly cboInventario As cboInventarios
        Private ReadOnly Aplicados As Boolean

        Public Sub New()
            Me.New(False)
        End Sub

        Protected Sub New(ByVal Aplicados As Boolean)
            Me.Aplicados = Aplicados
            cboInventario = New cboInventarios(Aplicados)
            AgregaFiltros("Inventario", cboInventario)
        End Sub

        Public Overrides Sub InicializarControl()
            cboInventario.Llena(Me)
            MyBase.InicializarControl()
        End Sub

        Protected Overrides Function Reporte() As String
            Return If(Aplicados, "rptInventarioAplicado.rpt", "rptInventarioFisico.rpt")
        End Function

        Protected Overrides Function Datos() As DataTable
            Dim Inventario As Integer = cboInventario.Inventario()
            Return If(Inventario = 0, Nothing, clsAVI5.clsMantInventarios.Conteo(Servidor, BaseDeDatos, Almacen, Inventario, True, Aplicados))
        End Function
    End Class
End Namespace
