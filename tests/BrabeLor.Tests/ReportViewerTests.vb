Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' What a report window shows of its report, read from the viewer's controls as a user sees them:
''' the labels' texts (name, text objects, parameter values) and the grid's rows.
''' </summary>
Friend NotInheritable Class ReportView
    Public Shared Function Texts(viewer As Control) As String
        Return String.Join(vbLf, viewer.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    Public Shared Function Grid(viewer As Control) As DataGridView
        Return viewer.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>The program's default instance of FrmPrint, the one its print jobs use.</summary>
    Public Shared ReadOnly Property PrintForm As FrmPrint
        Get
            Return Global.BrabeLor.My.MyProject.Forms.FrmPrint
        End Get
    End Property

    Public Shared Function LoadReport(name As String, table As DataTable) As ReportDocument
        Dim report As New ReportDocument()
        report.Load(TestFolder.PathOf(name & ".rpt"))
        report.SetDataSource(table)
        report.SetParameterValue("MYPINI", ProductInformation.ReportFooter)
        Return report
    End Function
End Class

Public Class ReportViewerTests
    ''' <summary>
    ''' A second print reuses the open window: the report it showed is closed and disposed, and
    ''' closing the window disposes the one it holds.
    ''' </summary>
    <Fact>
    Public Sub SetReport_ShowsTheReport_AndDisposesTheOneItReplaces()
        Dim table As New DataTable()
        table.Columns.Add("customer_id", GetType(Integer))
        table.Columns.Add("fname", GetType(String))
        table.Rows.Add(7, "דנה")
        table.Rows.Add(8, "יוסי")
        Dim first = ReportView.LoadReport("RptStudents", table)
        Dim second = ReportView.LoadReport("RptDiley", table.Clone())
        Dim disposed As New List(Of String)()
        AddHandler first.Disposed, Sub() disposed.Add("first")
        AddHandler second.Disposed, Sub() disposed.Add("second")

        ReportView.PrintForm.SetReport(first)
        ReportView.PrintForm.Show()
        Application.DoEvents()
        Dim viewer = ReportView.PrintForm.CrystalReportViewer1
        Assert.Contains("RptStudents", ReportView.Texts(viewer))
        Assert.Contains(ProductInformation.ReportFooter, ReportView.Texts(viewer))
        Assert.Equal("יוסי", ReportView.Grid(viewer).Rows(1).Cells("fname").Value)

        ReportView.PrintForm.SetReport(second)
        Application.DoEvents()
        Assert.Contains("RptDiley", ReportView.Texts(viewer))
        Assert.Equal(0, ReportView.Grid(viewer).Rows.Count)
        Assert.Equal({"first"}, disposed)

        ReportView.PrintForm.Close()
        Assert.Equal({"first", "second"}, disposed)
    End Sub
End Class
