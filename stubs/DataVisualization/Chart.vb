' Stands in for System.Windows.Forms.DataVisualization.Charting (Microsoft Chart Controls), whose
' Mono build is a stub that throws NotImplementedException in Chart.BeginInit. Only the members
' FrmDashboard and its Designer use are here; the chart draws each series as plain bars, with
' their values above them when IsValueShownAsLabel is set.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Only the two palettes the dashboard's charts name; each series takes the next colour.
    ''' </summary>
    Public Enum ChartColorPalette
        None
        Berry
        SemiTransparent
    End Enum

    ''' <summary>
    ''' A bar chart control: one horizontal strip per chart area, holding the series that name it.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private _initializing As Boolean

        Public Sub New()
            ChartAreas = New ChartAreaCollection()
            Series = New SeriesCollection(Me)
            BackColor = Color.White
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Series As SeriesCollection
        ''' <summary>
        ''' Palette starts at None, which draws every bar in steel blue; the library's Chart starts
        ''' at BrightPastel, so a chart that sets no palette looks different here.
        ''' </summary>
        Public Property Palette As ChartColorPalette

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Invalidate()
        End Sub

        ''' <summary>Called when a series' points change, so the bars follow the data.</summary>
        Friend Sub DataChanged()
            If Not _initializing Then Invalidate()
        End Sub

        Private Function SeriesColor(index As Integer) As Color
            Dim colors As Color()
            Select Case Palette
                Case ChartColorPalette.Berry
                    colors = {Color.BlueViolet, Color.MediumOrchid, Color.RoyalBlue, Color.MediumVioletRed}
                Case ChartColorPalette.SemiTransparent
                    colors = {Color.FromArgb(150, Color.Red), Color.FromArgb(150, Color.Green), Color.FromArgb(150, Color.Blue)}
                Case Else
                    colors = {Color.SteelBlue}
            End Select
            Return colors(index Mod colors.Length)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return

            Dim stripHeight As Integer = ClientSize.Height \ ChartAreas.Count
            For areaIndex As Integer = 0 To ChartAreas.Count - 1
                Dim area As ChartArea = ChartAreas(areaIndex)
                Dim isFirst As Boolean = areaIndex = 0
                Dim areaSeries As List(Of Series) = Series.Where(
                    Function(s) s.ChartArea = area.Name OrElse (isFirst AndAlso String.IsNullOrEmpty(s.ChartArea))).ToList()
                DrawArea(e.Graphics, area, areaSeries, New Rectangle(0, areaIndex * stripHeight, ClientSize.Width, stripHeight))
            Next
        End Sub

        Private Sub DrawArea(g As Graphics, area As ChartArea, areaSeries As List(Of Series), bounds As Rectangle)
            If Not area.BackColor.IsEmpty Then
                Using back As New SolidBrush(area.BackColor)
                    g.FillRectangle(back, bounds)
                End Using
            End If

            Dim yFont As Font = If(area.AxisY.LabelStyle.Font, Font)
            Dim xFont As Font = If(area.AxisX.LabelStyle.Font, Font)
            Dim categories As Integer = If(areaSeries.Count = 0, 0, areaSeries.Max(Function(s) s.Points.Count))
            Dim maxValue As Double = If(categories = 0, 0, areaSeries.SelectMany(Function(s) s.Points).Max(Function(p) p.YValues(0)))

            ' The value axis runs from 0 to a round top in five or so steps.
            Dim yStep As Double = area.AxisY.Interval
            If yStep <= 0 Then yStep = NiceStep(maxValue / 5)
            Dim top As Double = Math.Max(Math.Ceiling(maxValue / yStep) * yStep, yStep)
            Dim yLabels As New List(Of String)
            For value As Double = 0 To top + yStep / 2 Step yStep
                yLabels.Add(value.ToString("0.##"))
            Next

            Dim labelHeight As Integer = areaSeries.Select(Function(s) If(s.Font, Font).Height).DefaultIfEmpty(Font.Height).Max()
            Dim left As Integer = bounds.Left + 8 + CInt(yLabels.Max(Function(text) g.MeasureString(text, yFont).Width))
            Dim plot As New Rectangle(left, bounds.Top + labelHeight + 6, bounds.Right - 12 - left, bounds.Height - labelHeight - xFont.Height - 20)
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Return

            Dim rightAligned As New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Dim centered As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Far}
            Dim centeredBelow As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}

            Using gridPen As New Pen(area.AxisY.MajorGrid.LineColor), textBrush As New SolidBrush(ForeColor)
                For index As Integer = 0 To yLabels.Count - 1
                    Dim y As Single = plot.Bottom - CSng(index * yStep / top * plot.Height)
                    If area.AxisY.MajorGrid.Enabled AndAlso index > 0 Then g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    g.DrawString(yLabels(index), yFont, textBrush, New RectangleF(bounds.Left, y - yFont.Height, left - bounds.Left - 4, yFont.Height * 2), rightAligned)
                Next

                If categories > 0 Then
                    Dim slot As Single = CSng(plot.Width / categories)
                    Dim barWidth As Single = slot * 0.6F / areaSeries.Count
                    Dim labelEvery As Integer = Every(area.AxisX.LabelStyle.Interval, area.AxisX.Interval)
                    Dim tickEvery As Integer = Every(area.AxisX.MajorTickMark.Interval, area.AxisX.Interval)
                    Using xGridPen As New Pen(area.AxisX.MajorGrid.LineColor)
                        For category As Integer = 0 To categories - 1
                            Dim center As Single = plot.Left + slot * (category + 0.5F)
                            If area.AxisX.MajorGrid.Enabled Then g.DrawLine(xGridPen, center, plot.Top, center, plot.Bottom)
                            If category Mod tickEvery = 0 Then g.DrawLine(Pens.Black, center, plot.Bottom, center, plot.Bottom + 4)
                            If category Mod labelEvery = 0 Then
                                Dim index As Integer = category
                                Dim labelPoint As DataPoint = areaSeries.First(Function(s) s.Points.Count > index).Points(index)
                                g.DrawString(labelPoint.AxisLabel, xFont, textBrush, New RectangleF(center - slot / 2, plot.Bottom + 5, slot, xFont.Height + 4), centeredBelow)
                            End If
                        Next
                    End Using

                    For seriesIndex As Integer = 0 To areaSeries.Count - 1
                        Dim current As Series = areaSeries(seriesIndex)
                        Using barBrush As New SolidBrush(SeriesColor(Series.IndexOf(current)))
                            For category As Integer = 0 To current.Points.Count - 1
                                Dim value As Double = current.Points(category).YValues(0)
                                Dim height As Single = CSng(value / top * plot.Height)
                                Dim x As Single = plot.Left + slot * (category + 0.2F) + barWidth * seriesIndex
                                g.FillRectangle(barBrush, x, plot.Bottom - height, barWidth, height)
                                If current.IsValueShownAsLabel Then
                                    Dim valueFont As Font = If(current.Font, Font)
                                    g.DrawString(value.ToString("0.##"), valueFont, textBrush, New RectangleF(x - slot / 2, plot.Bottom - height - valueFont.Height - 2, barWidth + slot, valueFont.Height + 2), centered)
                                End If
                            Next
                        End Using
                    Next
                End If
            End Using

            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        End Sub

        ''' <summary>1, 2 or 5 times a power of ten, at least raw and at least 1 (the counts are whole).</summary>
        Private Shared Function NiceStep(raw As Double) As Double
            If raw <= 1 Then Return 1
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each factor As Double In {1, 2, 5, 10}
                If factor * magnitude >= raw Then Return factor * magnitude
            Next
            Return 10 * magnitude
        End Function

        ''' <summary>An interval of 0 (not set) shows every category.</summary>
        Private Shared Function Every(interval As Double, axisInterval As Double) As Integer
            Dim value As Double = If(interval > 0, interval, axisInterval)
            Return Math.Max(1, CInt(Math.Round(value)))
        End Function
    End Class

    ''' <summary>
    ''' Areas are reached by position only, and adding one does not redraw the chart; the library's
    ''' collection also finds an area by name and redraws on a change.
    ''' </summary>
    Public Class ChartAreaCollection
        Inherits Collection(Of ChartArea)
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Private ReadOnly _chart As Chart

        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub

        ''' <summary>
        ''' Only inserting a series redraws; removing, replacing or clearing series leaves the old
        ''' bars until the next paint, where the library redraws on each change.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            MyBase.InsertItem(index, item)
            item.Points.Owner = _chart
            _chart.DataChanged()
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public Property BackColor As Color
        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
        Public ReadOnly Property AxisX2 As New Axis()
        Public ReadOnly Property AxisY2 As New Axis()
    End Class

    Public Class Axis
        ''' <summary>0 means not set: every category label is shown and the value steps are chosen.</summary>
        Public Property Interval As Double
        ''' <summary>
        ''' IsLabelAutoFit is kept but never read: labels here always keep their font and are cut to
        ''' their rectangle, where the library shrinks or angles them to fit.
        ''' </summary>
        Public Property IsLabelAutoFit As Boolean = True
        ''' <summary>
        ''' TitleFont and TitleForeColor are kept but no axis title is drawn, unlike the library,
        ''' which draws an axis's Title with them.
        ''' </summary>
        Public Property TitleFont As Font
        Public Property TitleForeColor As Color = Color.Black
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New TickMark()
    End Class

    Public Class LabelStyle
        Public Property Font As Font
        Public Property Interval As Double
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class TickMark
        Public Property Interval As Double
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Font As Font
        Public Property IsValueShownAsLabel As Boolean
        Public ReadOnly Property Points As New DataPointCollection()
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Property Owner As Chart

        ''' <summary>The x value becomes the bar's label; the first y value is its height.</summary>
        Public Sub AddXY(xValue As Object, ParamArray yValue As Object())
            ' Returns nothing, where the library's AddXY returns the index of the point it added.
            Add(New DataPoint() With {.AxisLabel = Convert.ToString(xValue), .YValues = yValue.Select(Function(value) Convert.ToDouble(value)).ToArray()})
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            ' Only additions and Clear redraw here; removing or replacing a single point does not,
            ' unlike the library.
            Owner?.DataChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.DataChanged()
        End Sub
    End Class

End Namespace
