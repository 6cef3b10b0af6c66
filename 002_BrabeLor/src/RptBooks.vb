''' <summary>
''' The typed Crystal report RptBooks.rpt (the books list), which CachedRptBooks creates.
''' </summary>
Public Class RptBooks
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptBooks.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
