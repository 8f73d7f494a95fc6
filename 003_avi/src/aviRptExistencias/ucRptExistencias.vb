Namespace aviRptExistencias

    ' Reporte de los productos del almacen que tienen existencia: la cantidad y su valor al costo.
    Public Class ucRptExistencias
        Inherits clsProcGenerales.ucReporteBase

        Protected Overrides Function Reporte() As String
            Return "rptExistencias.rpt"
        End Function

        Protected Overrides Function Datos() As DataTable
            Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Producto], [Descripcion], [Existencia], [Costo], [Existencia] * [Costo] AS [Valor al costo] FROM AVI015PRO WHERE [Almacen] = @Almacen AND [Existencia] > 0 ORDER BY [Descripcion]", "@Almacen", Almacen)
        End Function
    End Class
End Namespace
