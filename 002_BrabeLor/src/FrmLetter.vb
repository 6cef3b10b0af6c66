Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The letter to a student with late books, opened from the late-books report ("שלח מכתב"), which
''' sets the student's code and name. It shows RptLetter over the student's rows of Qr1.
''' </summary>
Public Class FrmLetter
    Public Property Cus_Id As Integer
    Public Property StuName As String

    Private LetterReport As ReportDocument

    ''' <summary>
    ''' A student whose books all came back gets the message and no letter; the window then closes
    ''' before it is shown (under Mono it shows for a moment).
    ''' </summary>
    Private Sub FrmLetter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Not AppServices.StudentData.HasDelayedBooks(Cus_Id.ToString()) Then
                UiHelpers.MSG("אין נתונים להציג", MsgBoxStyle.Critical)
                Close()
                Exit Sub
            End If

            Text = "מכתב לתלמיד - " & StuName
            LetterReport = New ReportDocument()
            LetterReport.Load(IO.Path.Combine(AppConfiguration.ApplicationDirectory, "RptLetter.rpt"))
            LetterReport.SetDataSource(AppServices.StudentData.GetLetterData(Cus_Id))
            LetterReport.SetParameterValue("MYPINI", ProductInformation.ReportFooter)
            LetterReport.SetParameterValue("MYLOGO", AppConfiguration.LogoFilePath)
            CrystalReportViewer1.ReportSource = LetterReport
            CrystalReportViewer1.Zoom(100)
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
            Close()
        End Try
    End Sub

    Private Sub FrmLetter_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CrystalReportViewer1.ReportSource = Nothing
        If LetterReport IsNot Nothing Then
            LetterReport.Close()
            LetterReport.Dispose()
            LetterReport = Nothing
        End If
    End Sub
End Class
