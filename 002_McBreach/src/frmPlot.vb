Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Chart window with the chart's numbers on the Table page. PlotPeakFlowHistogram and
''' PlotPeakFlowExceedance fill both; other callers fill them themselves and hide the number-of-bins
''' menu.
''' </summary>
Public Class frmPlot
    Private NoBins As Integer = 10

    ''' <summary>
    ''' Histogram of the computed peak flows Out.PeakQ(1..nPeakQ): NoBins equal bins from the smallest
    ''' to the largest peak, the largest peak counted in the last bin. Shows the form.
    ''' </summary>
    Public Sub PlotPeakFlowHistogram()
        Dim n As Integer = McBreach.Out.nPeakQ
        If n < 1 Then
            MsgBox("There are no computed peak flows to plot.")
            Exit Sub
        End If
        Dim MinQ As Double = McBreach.Out.PeakQ(1)
        Dim MaxQ As Double = McBreach.Out.PeakQ(1)
        For i As Integer = 2 To n
            MinQ = Math.Min(MinQ, McBreach.Out.PeakQ(i))
            MaxQ = Math.Max(MaxQ, McBreach.Out.PeakQ(i))
        Next
        Dim BinWidth As Double = (MaxQ - MinQ) / NoBins
        ' All peaks equal: unit-wide bins, every peak in the first.
        If BinWidth = 0 Then BinWidth = 1
        Dim Counts(NoBins - 1) As Integer
        For i As Integer = 1 To n
            Counts(Math.Min(CInt(Math.Floor((McBreach.Out.PeakQ(i) - MinQ) / BinWidth)), NoBins - 1)) += 1
        Next

        Dim Bins As New Series("Peak Flow") With {.ChartType = SeriesChartType.Column, .ChartArea = "AREA"}
        NewChart(Bins, "Peak Flow (" & Unit(5) & ")", "Number of Realizations")

        Dim Table As New DataTable
        Table.Columns.Add("From", GetType(Double))
        Table.Columns.Add("To", GetType(Double))
        Table.Columns.Add("Count", GetType(Integer))
        For iBin As Integer = 0 To NoBins - 1
            Dim Low As Double = MinQ + iBin * BinWidth
            Bins.Points.AddXY(Low + BinWidth / 2, Counts(iBin))
            Table.Rows.Add(Math.Round(Low, 0), Math.Round(Low + BinWidth, 0), Counts(iBin))
        Next
        grdTable.DataSource = Table

        Text = "Peak Flow Distribution"
        Show()
    End Sub

    ''' <summary>
    ''' The computed peak flows, largest first, against the percent chance that a realization
    ''' exceeds them, 100 i / (n + 1) for the i-th largest. Shows the form.
    ''' </summary>
    Public Sub PlotPeakFlowExceedance()
        Dim n As Integer = McBreach.Out.nPeakQ
        If n < 1 Then
            MsgBox("There are no computed peak flows to plot.")
            Exit Sub
        End If
        Dim Sorted(n - 1) As Double
        Array.Copy(McBreach.Out.PeakQ, 1, Sorted, 0, n)
        Array.Sort(Sorted)
        Array.Reverse(Sorted)

        Dim Peaks As New Series("Peak Flow") With {.ChartType = SeriesChartType.Line, .ChartArea = "AREA"}
        NewChart(Peaks, "Exceedance Probability (%)", "Peak Flow (" & Unit(5) & ")")

        Dim Table As New DataTable
        Table.Columns.Add("Rank", GetType(Integer))
        Table.Columns.Add("Exceedance Probability (%)", GetType(Double))
        Table.Columns.Add("Peak Flow", GetType(Double))
        For i As Integer = 1 To n
            Dim Prob As Double = 100 * i / (n + 1)
            Peaks.Points.AddXY(Prob, Sorted(i - 1))
            Table.Rows.Add(i, Math.Round(Prob, 2), Math.Round(Sorted(i - 1), 3))
        Next
        grdTable.DataSource = Table

        NoBinsToolStripMenuItem.Visible = False
        Text = "Peak Flow Exceedance"
        Show()
    End Sub

    ''' <summary>
    ''' Empties the chart, then gives it the one area "AREA" with these axis titles, and the series.
    ''' </summary>
    Private Sub NewChart(ByVal Data As Series, ByVal XTitle As String, ByVal YTitle As String)
        Dim Area As New ChartArea("AREA")
        chrtPlot.ChartAreas.Clear()
        chrtPlot.Series.Clear()
        chrtPlot.Legends.Clear()
        chrtPlot.ChartAreas.Add(Area)
        chrtPlot.Series.Add(Data)
        Area.AxisX.Title = XTitle
        Area.AxisY.Title = YTitle
    End Sub

    Private Sub cboNoBins_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNoBins.SelectedIndexChanged
        NoBins = CInt(cboNoBins.Text)
        PlotPeakFlowHistogram()
    End Sub
End Class
