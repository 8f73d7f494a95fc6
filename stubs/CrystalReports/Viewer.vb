' Sustituto (stand-in) de CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports): no dibuja
' el reporte; muestra su titulo arriba y sus datos en una cuadricula de solo lectura. Ver README.
Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
        GroupTree
        ParameterPanel
    End Enum

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly lblTitulo As New Label With {.Dock = DockStyle.Top, .Height = 28, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 12, FontStyle.Bold)}
        Private ReadOnly dgvDatos As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Private oReporte As Object

        ' Propiedades que pone el diseñador; no cambian lo que se muestra.
        Public Property ActiveViewIndex As Integer
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowCopyButton As Boolean = True
        Public Property ShowGotoPageButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowLogo As Boolean = True
        Public Property ShowParameterPanelButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ToolPanelView As ToolPanelViewType

        Public Sub New()
            Controls.Add(dgvDatos)
            Controls.Add(lblTitulo)
        End Sub

        Public ReadOnly Property TitleLabel As Label
            Get
                Return lblTitulo
            End Get
        End Property

        Public ReadOnly Property Grid As DataGridView
            Get
                Return dgvDatos
            End Get
        End Property

        ' Un ReportDocument: su titulo va a la etiqueta y sus datos a la cuadricula.
        Public Property ReportSource As Object
            Get
                Return oReporte
            End Get
            Set(value As Object)
                oReporte = value
                Dim doc = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                lblTitulo.Text = If(doc Is Nothing, "", doc.Title)
                dgvDatos.DataSource = If(doc Is Nothing, Nothing, doc.DataSource)
            End Set
        End Property
    End Class

End Namespace
