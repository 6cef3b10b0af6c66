Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The report window, used through its default instance: a print job hands its report over with
''' SetReport and then calls Show, so a second print reuses the window while it is open.
''' </summary>
Public Class FrmPrint
    Private CurrentReport As ReportDocument

    ''' <summary>
    ''' Takes the report over: the one shown before is closed and disposed, and this one is when the
    ''' window closes. It runs before Show, when the window may have no handle yet; an open window
    ''' comes to the front, since Show does not bring it there again.
    ''' </summary>
    Public Sub SetReport(report As ReportDocument)
        Dim previousReport As ReportDocument = CurrentReport
        CurrentReport = report
        CrystalReportViewer1.ReportSource = report
        If previousReport IsNot Nothing AndAlso previousReport IsNot report Then
            previousReport.Close()
            previousReport.Dispose()
        End If
        If Visible Then Activate()
    End Sub

    Private Sub FrmPrint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CrystalReportViewer1.ReportSource = Nothing
        If CurrentReport IsNot Nothing Then
            CurrentReport.Close()
            CurrentReport.Dispose()
            CurrentReport = Nothing
        End If
    End Sub
End Class
