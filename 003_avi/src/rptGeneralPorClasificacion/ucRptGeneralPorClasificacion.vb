Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms

Namespace rptGeneralPorClasificacion

    ' Reporte general de un catalogo, por nombre (A) o por numero (N). TipoDeObjeto "SP" corre el
    ' procedimiento ProcAlmacenadoA o ProcAlmacenadoN (con @Almacen cuando ParametroAlmacen no es
    ' 0); "TX" lee la tabla que nombran, ordenada por Descripcion o por sus primeras columnas. Los
    ' renglones se muestran con el reporte ReporteA o ReporteN que esta junto al programa.
    Public Class ucRptGeneralPorClasificacion
        Inherits clsProcGenerales.ucBase

        Public Property TipoDeObjeto As String
        Public Property ProcAlmacenadoA As String
        Public Property ProcAlmacenadoN As String
        Public Property ReporteA As String
        Public Property ReporteN As String
        Public Property ParametroAlmacen As Integer

        Private WithEvents rbNombre As New RadioButton With {.Text = "Por nombre", .Checked = True, .AutoSize = True}
        Private WithEvents rbNumero As New RadioButton With {.Text = "Por número", .AutoSize = True}
        Private ReadOnly crvReporte As New CrystalReportViewer With {.Dock = DockStyle.Fill}

        Public Sub New()
            Dim Orden As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
            Orden.Controls.AddRange({rbNombre, rbNumero})
            Me.Controls.Add(crvReporte)
            Me.Controls.Add(Orden)
        End Sub

        Public Overrides Sub InicializarControl()
            MuestraReporte()
        End Sub

        Private Sub rbNombre_CheckedChanged(sender As Object, e As EventArgs) Handles rbNombre.CheckedChanged
            If Servidor > "" Then MuestraReporte()
        End Sub

        Private Sub MuestraReporte()
            Dim PorNombre As Boolean = rbNombre.Checked
            Dim Origen As String = If(PorNombre, ProcAlmacenadoA, ProcAlmacenadoN)
            Dim Datos As DataTable
            Try
                If TipoDeObjeto = "TX" Then
                    Datos = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM " & Origen & " ORDER BY " & If(PorNombre, "[Descripcion]", "1, 2"))
                Else
                    Datos = clsAVI5.clsAccesarBdD.Procedimiento(Servidor, BaseDeDatos, Origen, If(ParametroAlmacen <> 0, {"@Almacen", CObj(ParametroAlmacen)}, {}))
                End If
                Dim Reporte As New ReportDocument
                Reporte.Load(IO.Path.Combine(Application.StartupPath, If(PorNombre, ReporteA, ReporteN)))
                Reporte.SetDataSource(Datos)
                crvReporte.ReportSource = Reporte
            Catch ex As Exception
                MsgBox("No fue posible generar el reporte. " & ex.Message, MsgBoxStyle.Critical, "REPORTE")
            End Try
        End Sub
    End Class
End Namespace
