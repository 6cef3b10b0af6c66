Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' What a report window shows of its report, read from the viewer's controls as a user sees them:
''' the labels' texts (name, text objects, parameter values) and the grid's rows.
''' </summary>
Public Module ReportView
    Public Function Texts(viewer As Control) As String
        Return String.Join(vbLf, viewer.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    Public Function Grid(viewer As Control) As DataGridView
        Return viewer.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>The program's default instance of FrmPrint, the one its print jobs use.</summary>
    Public ReadOnly Property PrintForm As FrmPrint
        Get
            Return Global.BrabeLor.My.MyProject.Forms.FrmPrint
        End Get
    End Property

    Public Function LoadReport(name As String, table As DataTable) As ReportDocument
        Dim report As New ReportDocument()
        report.Load(TestFolder.PathOf(name & ".rpt"))
        report.SetDataSource(table)
        report.SetParameterValue("MYPINI", ProductInformation.ReportFooter)
        Return report
    End Function
End Module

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
        Dim first = LoadReport("RptStudents", table)
        Dim second = LoadReport("RptDiley", table.Clone())
        Dim disposed As New List(Of String)()
        AddHandler first.Disposed, Sub() disposed.Add("first")
        AddHandler second.Disposed, Sub() disposed.Add("second")

        PrintForm.SetReport(first)
        PrintForm.Show()
        Application.DoEvents()
        Dim viewer = PrintForm.CrystalReportViewer1
        Assert.Contains("RptStudents", Texts(viewer))
        Assert.Contains(ProductInformation.ReportFooter, Texts(viewer))
        Assert.Equal("יוסי", Grid(viewer).Rows(1).Cells("fname").Value)

        PrintForm.SetReport(second)
        Application.DoEvents()
        Assert.Contains("RptDiley", Texts(viewer))
        Assert.Equal(0, Grid(viewer).Rows.Count)
        Assert.Equal({"first"}, disposed)

        PrintForm.Close()
        Assert.Equal({"first", "second"}, disposed)
    End Sub
End Class
