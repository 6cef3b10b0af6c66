''' <summary>
''' The typed Crystal report RptRents.rpt (all loans or active loans, from PINIQR), which CachedRptRents creates.
''' </summary>
Public Class RptRents
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptRents.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
