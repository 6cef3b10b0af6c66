''' <summary>
''' The typed Crystal report RptBookRents.rpt (a book's loan history, from PINIQR), which CachedRptBookRents creates.
''' </summary>
Public Class RptBookRents
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptBookRents.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
