''' <summary>
''' The typed Crystal report RptLetter.rpt (the letter to a student with late books, from Qr1), which CachedRptLetter creates.
''' </summary>
Public Class RptLetter
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptLetter.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
