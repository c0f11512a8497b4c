' Stand-in for the .NET Framework chart control (System.Windows.Forms.DataVisualization.Charting),
' whose Mono version throws NotImplementedException as soon as a ChartArea or Series is added.
' It keeps the chart's data and paints it plainly: the areas stacked vertically, each series as a
' line or columns scaled to its area's axes, the axis labels and titles. No legend, no interaction.
Imports System.ComponentModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' The library enum also has Dash, DashDot, DashDotDot and Dot, and its Solid has the value 5.
    ''' Here Solid is 1, which is the library's Dash.
    ''' </summary>
    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Palette() As Color = {Color.SteelBlue, Color.DarkOrange, Color.ForestGreen, Color.Firebrick, Color.MediumPurple, Color.SaddleBrown}

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        Public Property BorderlineColor As Color = Color.Black
        Public Property BorderlineDashStyle As ChartDashStyle = ChartDashStyle.NotSet

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Series = New ChartNamedElementCollection(Of Series)(Me)
            Legends = New ChartNamedElementCollection(Of Legend)(Me)
            BackColor = Color.White
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim nAreas As Integer = ChartAreas.Count
            For i As Integer = 0 To nAreas - 1
                Dim top As Integer = i * ClientSize.Height \ nAreas
                Dim bottom As Integer = (i + 1) * ClientSize.Height \ nAreas
                PaintArea(g, ChartAreas(i), i = 0, New Rectangle(0, top, ClientSize.Width, bottom - top))
            Next
            If BorderlineDashStyle = ChartDashStyle.Solid Then
                Using pen As New Pen(BorderlineColor)
                    g.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Paints one area into bounds: frame, grid, labels and titles, then its series clipped to
        ''' the plot. A series without an area name goes to the first area.
        ''' </summary>
        Private Sub PaintArea(ByVal g As Graphics, ByVal area As ChartArea, ByVal first As Boolean, ByVal bounds As Rectangle)
            Dim areaSeries As New List(Of Series)
            For Each s As Series In Series
                If s.ChartArea = area.Name OrElse (s.ChartArea = "" AndAlso first) Then areaSeries.Add(s)
            Next

            Dim xMin, xMax, yMin, yMax As Double
            GetDataRange(areaSeries, xMin, xMax, yMin, yMax)
            ' With no Minimum or Maximum set, the library rounds the automatic range out to whole
            ' intervals. Here the raw data range is used, so for example data from 3.7 to 96.2
            ' spans exactly that.
            ApplyAxisRange(area.AxisX, xMin, xMax)
            ApplyAxisRange(area.AxisY, yMin, yMax)
            Dim xTicks As List(Of Double) = GetTicks(area.AxisX, xMin, xMax)
            Dim yTicks As List(Of Double) = GetTicks(area.AxisY, yMin, yMax)

            Using xFont As Font = LabelFont(area.AxisX), yFont As Font = LabelFont(area.AxisY)
                ' Margins make room for the labels and the titles outside the plot.
                Dim left As Integer = 4
                If area.AxisY.Title <> "" Then left += Font.Height + 2
                If area.AxisY.LabelStyle.Enabled Then
                    Dim widest As Single = 0
                    For Each y As Double In yTicks
                        widest = Math.Max(widest, g.MeasureString(FormatLabel(area.AxisY, y), yFont).Width)
                    Next
                    left += CInt(widest) + 2
                End If
                Dim bottom As Integer = 4
                If area.AxisX.Title <> "" Then bottom += Font.Height + 2
                If area.AxisX.LabelStyle.Enabled Then bottom += xFont.Height + 2
                ' The end labels stand half outside the plot: half a label is kept free at each end.
                Dim top As Integer = Math.Max(8, yFont.Height \ 2 + 2)
                bottom = Math.Max(bottom, yFont.Height \ 2 + 2)
                Dim right As Integer = 8
                If area.AxisX.LabelStyle.Enabled Then right = Math.Max(right, CInt(g.MeasureString(FormatLabel(area.AxisX, xTicks(xTicks.Count - 1)), xFont).Width / 2) + 2)
                Dim plot As New Rectangle(bounds.Left + left, bounds.Top + top, bounds.Width - left - right, bounds.Height - top - bottom)
                If plot.Width < 2 OrElse plot.Height < 2 Then Return

                Dim toX = Function(x As Double) CSng(Math.Max(-100000.0, Math.Min(100000.0, plot.Left + (x - xMin) / (xMax - xMin) * plot.Width)))
                Dim toY = Function(y As Double) CSng(Math.Max(-100000.0, Math.Min(100000.0, plot.Bottom - (y - yMin) / (yMax - yMin) * plot.Height)))

                Using gridPen As New Pen(Color.LightGray), textBrush As New SolidBrush(ForeColor)
                    For Each x As Double In xTicks
                        If area.AxisX.MajorGrid.Enabled Then g.DrawLine(gridPen, toX(x), plot.Top, toX(x), plot.Bottom)
                        If area.AxisX.LabelStyle.Enabled Then
                            Dim label As String = FormatLabel(area.AxisX, x)
                            g.DrawString(label, xFont, textBrush, toX(x) - g.MeasureString(label, xFont).Width / 2, plot.Bottom + 2)
                        End If
                    Next
                    For Each y As Double In yTicks
                        If area.AxisY.MajorGrid.Enabled Then g.DrawLine(gridPen, plot.Left, toY(y), plot.Right, toY(y))
                        If area.AxisY.LabelStyle.Enabled Then
                            Dim label As String = FormatLabel(area.AxisY, y)
                            Dim size As SizeF = g.MeasureString(label, yFont)
                            g.DrawString(label, yFont, textBrush, plot.Left - 2 - size.Width, toY(y) - size.Height / 2)
                        End If
                    Next
                    If area.AxisX.Title <> "" Then
                        Dim width As Single = g.MeasureString(area.AxisX.Title, Font).Width
                        g.DrawString(area.AxisX.Title, Font, textBrush, plot.Left + (plot.Width - width) / 2, bounds.Bottom - 4 - Font.Height)
                    End If
                    If area.AxisY.Title <> "" Then
                        Dim width As Single = g.MeasureString(area.AxisY.Title, Font).Width
                        Dim state = g.Save()
                        g.TranslateTransform(bounds.Left + 4, plot.Top + (plot.Height + width) / 2)
                        g.RotateTransform(-90)
                        g.DrawString(area.AxisY.Title, Font, textBrush, 0, 0)
                        g.Restore(state)
                    End If
                End Using
                g.DrawRectangle(Pens.Gray, plot)

                Dim clip = g.Save()
                g.SetClip(plot)
                For Each s As Series In areaSeries
                    Dim seriesColor As Color = s.Color
                    If seriesColor.IsEmpty Then seriesColor = Palette(Series.IndexOf(s) Mod Palette.Length)
                    If s.ChartType = SeriesChartType.Column Then
                        PaintColumns(g, s, seriesColor, plot, xMin, xMax, toX, toY, toY(Math.Max(yMin, Math.Min(yMax, 0))))
                    Else
                        PaintLine(g, s, seriesColor, toX, toY)
                    End If
                Next
                g.Restore(clip)
            End Using
        End Sub

        ''' <summary>
        ''' Draws a line through the points, broken where a value is not a finite number.
        ''' </summary>
        Private Sub PaintLine(ByVal g As Graphics, ByVal s As Series, ByVal seriesColor As Color, ByVal toX As Func(Of Double, Single), ByVal toY As Func(Of Double, Single))
            Using pen As New Pen(seriesColor, Math.Max(1, s.BorderWidth))
                Dim run As New List(Of PointF)
                For i As Integer = 0 To s.Points.XValues.Count
                    If i < s.Points.XValues.Count AndAlso IsFinite(s.Points.XValues(i)) AndAlso IsFinite(s.Points.YValues(i)) Then
                        run.Add(New PointF(toX(s.Points.XValues(i)), toY(s.Points.YValues(i))))
                    Else
                        If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
                        run.Clear()
                    End If
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Draws a column from the baseline to each point, 0.8 of the closest spacing of x wide.
        ''' </summary>
        Private Sub PaintColumns(ByVal g As Graphics, ByVal s As Series, ByVal seriesColor As Color, ByVal plot As Rectangle, ByVal xMin As Double, ByVal xMax As Double, ByVal toX As Func(Of Double, Single), ByVal toY As Func(Of Double, Single), ByVal baseline As Single)
            Dim width As Single = CSng(0.8 * ColumnSpacing(s) / (xMax - xMin) * plot.Width)
            Using brush As New SolidBrush(seriesColor)
                For i As Integer = 0 To s.Points.XValues.Count - 1
                    If IsFinite(s.Points.XValues(i)) AndAlso IsFinite(s.Points.YValues(i)) Then
                        Dim y As Single = toY(s.Points.YValues(i))
                        g.FillRectangle(brush, toX(s.Points.XValues(i)) - width / 2, Math.Min(y, baseline), width, Math.Abs(y - baseline))
                    End If
                Next
            End Using
        End Sub

        ''' <summary>
        ''' The range of the finite values of the series; columns add half a spacing on each side
        ''' of x and take in zero on y. With no data the range is 0 to 1.
        ''' </summary>
        Private Shared Sub GetDataRange(ByVal areaSeries As List(Of Series), ByRef xMin As Double, ByRef xMax As Double, ByRef yMin As Double, ByRef yMax As Double)
            xMin = Double.PositiveInfinity : xMax = Double.NegativeInfinity
            yMin = Double.PositiveInfinity : yMax = Double.NegativeInfinity
            For Each s As Series In areaSeries
                Dim pad As Double = 0
                If s.ChartType = SeriesChartType.Column Then
                    pad = ColumnSpacing(s) / 2
                    yMin = Math.Min(yMin, 0) : yMax = Math.Max(yMax, 0)
                End If
                For i As Integer = 0 To s.Points.XValues.Count - 1
                    If IsFinite(s.Points.XValues(i)) AndAlso IsFinite(s.Points.YValues(i)) Then
                        xMin = Math.Min(xMin, s.Points.XValues(i) - pad) : xMax = Math.Max(xMax, s.Points.XValues(i) + pad)
                        yMin = Math.Min(yMin, s.Points.YValues(i)) : yMax = Math.Max(yMax, s.Points.YValues(i))
                    End If
                Next
            Next
            If Double.IsInfinity(xMin) Then xMin = 0 : xMax = 1
            If Double.IsInfinity(yMin) Then yMin = 0 : yMax = 1
        End Sub

        Private Shared Function ColumnSpacing(ByVal s As Series) As Double
            Dim spacing As Double = Double.PositiveInfinity
            Dim x As New List(Of Double)(s.Points.XValues)
            x.Sort()
            For i As Integer = 1 To x.Count - 1
                If x(i) > x(i - 1) Then spacing = Math.Min(spacing, x(i) - x(i - 1))
            Next
            If Double.IsInfinity(spacing) OrElse Double.IsNaN(spacing) Then spacing = 1
            Return spacing
        End Function

        ''' <summary>
        ''' An axis Minimum or Maximum that is set replaces the data's; an empty range is widened.
        ''' </summary>
        Private Shared Sub ApplyAxisRange(ByVal axis As Axis, ByRef min As Double, ByRef max As Double)
            If Not Double.IsNaN(axis.Minimum) Then min = axis.Minimum
            If Not Double.IsNaN(axis.Maximum) Then max = axis.Maximum
            If max <= min Then
                If Double.IsNaN(axis.Maximum) Then max = min + 1 Else min = max - 1
            End If
        End Sub

        ''' <summary>
        ''' With Interval 0, the library picks a round interval automatically. Here an Interval of 0
        ''' or less, or one giving over 100 steps, yields only two ticks, at min and at max.
        ''' </summary>
        Private Shared Function GetTicks(ByVal axis As Axis, ByVal min As Double, ByVal max As Double) As List(Of Double)
            Dim ticks As New List(Of Double)
            If axis.Interval > 0 AndAlso (max - min) / axis.Interval <= 100 Then
                Dim k As Integer = 0
                While min + k * axis.Interval <= max + axis.Interval * 0.000001
                    ticks.Add(min + k * axis.Interval)
                    k += 1
                End While
            Else
                ticks.Add(min)
                ticks.Add(max)
            End If
            Return ticks
        End Function

        Private Function LabelFont(ByVal axis As Axis) As Font
            Return New Font(Font.FontFamily, Math.Max(1, Math.Min(Font.Size, axis.LabelAutoFitMaxFontSize)))
        End Function

        Private Shared Function FormatLabel(ByVal axis As Axis, ByVal value As Double) As String
            If axis.LabelStyle.Format = "" Then Return value.ToString("G5")
            Return value.ToString(axis.LabelStyle.Format)
        End Function

        Private Shared Function IsFinite(ByVal value As Double) As Boolean
            Return Not Double.IsNaN(value) AndAlso Not Double.IsInfinity(value)
        End Function

    End Class

End Namespace
