''' <summary>
''' The typed Crystal report RptDiley.rpt (late books, from Qr1), which CachedRptDiley creates.
''' </summary>
Public Class RptDiley
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptDiley.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
