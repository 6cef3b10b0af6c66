' Stands in for Crystal Reports 13's CrystalDecisions.Windows.Forms.CrystalReportViewer. It does not
' lay out pages: it shows the report plainly, its name and text objects above, its rows in a
' read-only grid, and its parameter values below.
Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _title As New Label() With {.Dock = DockStyle.Top, .AutoSize = True, .Padding = New Padding(6)}
        Private ReadOnly _texts As New Label() With {.Dock = DockStyle.Top, .AutoSize = True, .Padding = New Padding(6, 0, 6, 6)}
        Private ReadOnly _grid As New DataGridView() With {
            .Dock = DockStyle.Fill,
            .ReadOnly = True,
            .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False,
            .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells,
            .BackgroundColor = SystemColors.Window}
        Private ReadOnly _parameters As New Label() With {.Dock = DockStyle.Bottom, .AutoSize = True, .Padding = New Padding(6)}
        Private _reportSource As Object

        Public Sub New()
            ' The grid is added first so that the labels take their edges and it fills the rest.
            Controls.Add(_grid)
            Controls.Add(_texts)
            Controls.Add(_title)
            Controls.Add(_parameters)
            _title.Font = New Font(Font.FontFamily, Font.SizeInPoints * 1.5F, FontStyle.Bold)
        End Sub

        ''' <summary>
        ''' The report shown, read when it is set: the code fills a report before it hands it over.
        ''' Nothing clears the view.
        ''' </summary>
        Public Property ReportSource As Object
            Get
                Return _reportSource
            End Get
            Set(value As Object)
                _reportSource = value
                ShowReport(TryCast(value, ReportDocument))
            End Set
        End Property

        ''' <summary>Draws the rows at zoomLevel percent of the viewer's font.</summary>
        Public Sub Zoom(zoomLevel As Integer)
            _grid.Font = New Font(Font.FontFamily, Font.SizeInPoints * zoomLevel / 100.0F)
        End Sub

        Private Sub ShowReport(report As ReportDocument)
            If report Is Nothing Then
                _title.Text = ""
                _texts.Text = ""
                _parameters.Text = ""
                _grid.DataSource = Nothing
                Return
            End If

            _title.Text = report.Title
            _texts.Text = String.Join(Environment.NewLine, report.ReportDefinition.TextObjects().Select(Function(t) t.Text))
            _parameters.Text = String.Join(Environment.NewLine, report.ParameterValues.Select(Function(p) p.Key & ": " & Convert.ToString(p.Value)))
            _grid.DataSource = report.DataSource
        End Sub
    End Class

End Namespace
