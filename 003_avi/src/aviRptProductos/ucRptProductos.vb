Namespace aviRptProductos

    ' Reporte de los productos del almacen con su precio en cada lista de precios.
    Public Class ucRptProductos
        Inherits clsProcGenerales.ucReporteBase

        Protected Overrides Function Reporte() As String
            Return "rptListasDePrecios.rpt"
        End Function

        Protected Overrides Function Datos() As DataTable
            Return clsAVI5.clsMantProductos.ConPrecios(Servidor, BaseDeDatos, Almacen, False)
        End Function
    End Class
End Namespace
