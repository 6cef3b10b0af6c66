''' <summary>
''' The typed Crystal report RptStudents.rpt (the students list), which CachedRptStudents creates.
''' </summary>
Public Class RptStudents
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "RptStudents.rpt"
        End Get
        Set(ByVal value As String)
            ' The report's file is fixed.
        End Set
    End Property
End Class
