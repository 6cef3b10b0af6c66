' Stands in for Crystal Reports 13's CrystalDecisions.ReportSource and CrystalDecisions.Shared: the
' types BrabeLor's CachedRpt* components implement or name.
Namespace CrystalDecisions.ReportSource

    ''' <summary>A component that hands out new instances of one typed report.</summary>
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Private Sub New()
        End Sub

        ''' <summary>How long a cached report is kept when its component does not say.</summary>
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class

End Namespace

Namespace CrystalDecisions.[Shared]

    ''' <summary>Named only as the type whose assembly holds the components' toolbox bitmap.</summary>
    Public Class ExportOptions
    End Class

    ''' <summary>The request a cache key is made for; the components never read it.</summary>
    Public Class RequestContext
    End Class

End Namespace
