' Sustituto (stand-in) de CrystalDecisions.Shared y CrystalDecisions.ReportSource (Crystal Reports):
' solo los tipos que nombran los reportes tipados (rpt*.vb); no hay motor de reportes. Ver README.
Namespace CrystalDecisions.Shared

    Public Interface IParameterField
        ReadOnly Property Name As String
    End Interface

    ' Solo se nombran (GetCustomizedCacheKey y el atributo ToolboxBitmap de los Cached*).
    Public Class RequestContext
    End Class

    Public Class ExportOptions
    End Class

End Namespace

Namespace CrystalDecisions.ReportSource

    ' Lo implementan las clases Cached* de los reportes tipados.
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
    End Class

End Namespace
