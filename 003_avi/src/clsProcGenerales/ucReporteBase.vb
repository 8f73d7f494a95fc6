Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms

Namespace clsProcGenerales

    ' Base de los controles de reporte: arriba sus filtros y el boton Mostrar, abajo el visor. Cada
    ' control da el nombre de su .rpt (Reporte) y sus renglones (Datos, Nothing si no hay que
    ' mostrar); la base los pasa al reporte y el reporte al visor.
    Public MustInherit Class ucReporteBase
        Inherits ucBase

        Protected ReadOnly Filtros As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        Protected ReadOnly crvReporte As New CrystalReportViewer With {.Dock = DockStyle.Fill}
        Protected WithEvents btnMostrar As New Button With {.Text = "Mostrar"}
        ' Los controles que las tienen las reciben de quien los abre; vacias, el .rpt esta junto al programa.
        Public Property RutaDeReportes As String = ""
        Public Property Prefijo As String = ""

        Public Sub New()
            Me.Controls.Add(crvReporte)
            Me.Controls.Add(Filtros)
        End Sub

        ' Los filtros en orden (un texto es la etiqueta del control que le sigue) y al final Mostrar.
        Protected Sub AgregaFiltros(ByVal ParamArray Elementos() As Object)
            For Each Elemento As Object In Elementos
                If TypeOf Elemento Is String Then Elemento = New Label With {.Text = Elemento, .AutoSize = True, .Anchor = AnchorStyles.Left}
                Filtros.Controls.Add(Elemento)
            Next
            Filtros.Controls.Add(btnMostrar)
        End Sub

        Protected MustOverride Function Reporte() As String
        Protected MustOverride Function Datos() As DataTable

        Public Overrides Sub InicializarControl()
            MuestraReporte()
        End Sub

        Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
            MuestraReporte()
        End Sub

        Protected Sub MuestraReporte()
            Try
                Dim Renglones As DataTable = Datos()
                If Renglones Is Nothing Then Exit Sub
                crvReporte.ReportSource = Documento(RutaDeReportes, Prefijo, Reporte(), Renglones)
            Catch ex As Exception
                MsgBox("No fue posible generar el reporte. " & ex.Message, MsgBoxStyle.Critical, "REPORTE")
            End Try
        End Sub

        ' El reporte con sus datos: RutaDeReportes + Prefijo + Nombre, o Nombre junto al programa.
        Public Shared Function Documento(ByVal RutaDeReportes As String, ByVal Prefijo As String, ByVal Nombre As String, ByVal Renglones As DataTable) As ReportDocument
            Dim Reporte As New ReportDocument
            Reporte.Load(If(String.IsNullOrEmpty(RutaDeReportes), IO.Path.Combine(Application.StartupPath, Nombre), IO.Path.Combine(RutaDeReportes, Prefijo & Nombre)))
            Reporte.SetDataSource(Renglones)
            Return Reporte
        End Function

        ' Muestra un reporte en su propia ventana (ticket, cotizacion, factura) y la regresa.
        Public Shared Function Ventana(ByVal Titulo As String, ByVal Reporte As ReportDocument) As Form
            Dim f As New Form With {.Text = Titulo, .Size = New Size(640, 600)}
            f.Controls.Add(New CrystalReportViewer With {.Dock = DockStyle.Fill, .ReportSource = Reporte})
            f.Show()
            Return f
        End Function
    End Class
End Namespace
