''' <summary>
''' The typed Crystal report RptStudentRents.rpt (a student's loan history, or the titles not returned), which CachedRptStudentRents creates.
''' </summary>
Public Class RptStudentRents
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptStudentRents.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
