' Supplies RptStudentRents reports to the Crystal Reports caching engine, which calls CreateReport
' to build each instance it stores. Each property returns a fixed value: caching stays on,
' database logon info is not shared, and the default timeout applies.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

<ToolboxBitmap(GetType(ExportOptions),"report.bmp")> _
Public Class CachedRptStudentRents
    Inherits Component
    Implements ICachedReport

#Region " Constructors "

    Public Sub New()

    End Sub

#End Region

#Region " Explicit ICachedReport Members "

    ''' <summary>
    ''' Because the setters here and below are empty, writing any of these properties has no effect
    ''' and reads still return the constants.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property


    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property

    Public Overridable function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        ' Each call builds a separate RptStudentRents and passes on this component's Site, which
        ' is Nothing if the component was never sited.
        Dim rptDoc As RptStudentRents = new RptStudentRents()
        rptDoc.Site = me.Site
        Return rptDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        ' The request argument is ignored, so every request gets Nothing.
        Dim key As String = Nothing

        Return key
    End Function

#End Region

End Class
