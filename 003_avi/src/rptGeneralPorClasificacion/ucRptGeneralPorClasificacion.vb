Namespace rptGeneralPorClasificacion

    ' Reporte general de un catalogo, por nombre (A) o por numero (N). TipoDeObjeto "SP" corre el
    ' procedimiento ProcAlmacenadoA o ProcAlmacenadoN (con @Almacen cuando ParametroAlmacen no es
    ' 0); "TX" lee la tabla que nombran, ordenada por Descripcion o por sus primeras columnas. Los
    ' renglones se muestran con el reporte ReporteA o ReporteN que esta junto al programa.
    Public Class ucRptGeneralPorClasificacion
        Inherits clsProcGenerales.ucReporteBase

        Public Property TipoDeObjeto As String
        Public Property ProcAlmacenadoA As String
        Public Property ProcAlmacenadoN As String
        Public Property ReporteA As String
        Public Property ReporteN As String
        Public Property ParametroAlmacen As Integer

        Private WithEvents rbNombre As New RadioButton With {.Text = "Por nombre", .Checked = True, .AutoSize = True}
        Private WithEvents rbNumero As New RadioButton With {.Text = "Por número", .AutoSize = True}

        Public Sub New()
            Filtros.Controls.AddRange({rbNombre, rbNumero})
        End Sub

        Private Sub rbNombre_CheckedChanged(sender As Object, e As EventArgs) Handles rbNombre.CheckedChanged
            If Servidor > "" Then MuestraReporte()
        End Sub

        Protected Overrides Function Reporte() As String
            Return If(rbNombre.Checked, ReporteA, ReporteN)
        End Function

        Protected Overrides Function Datos() As DataTable
            Dim Origen As String = If(rbNombre.Checked, ProcAlmacenadoA, ProcAlmacenadoN)
            If TipoDeObjeto = "TX" Then Return clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM " & Origen & " ORDER BY " & If(rbNombre.Checked, "[Descripcion]", "1, 2"))
            Return clsAVI5.clsAccesarBdD.Procedimiento(Servidor, BaseDeDatos, Origen, If(ParametroAlmacen <> 0, {"@Almacen", CObj(ParametroAlmacen)}, {}))
        End Function
    End Class
End Namespace
