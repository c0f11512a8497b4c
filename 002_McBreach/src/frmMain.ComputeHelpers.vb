' Helpers the main form uses while and after a Monte Carlo breach run. They check the sampled
' breach parameters against two ratio limits, open and refresh a live plot of each realization's
' inflow hydrograph, and read the output interval from a plan file. They also write the running
' statistics to a text file, set up the peak-flow statistics chart, format a time left as text,
' and splice a hotstart run's results in front of the new ones. Most members read or resize the
' shared McBreach.Out structure. SetUpFlowHydrographPlot must run before
' PlotFlowHydrographWhileComputing, and the plotting call keeps its first-call flag through a
' ByRef argument.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds one ratio per realization and reports the percentage of realizations whose ratio is
	''' above 21 and below 1.6. It returns True when either share exceeds 5 percent and keeps the
	''' default False otherwise. For example, with 200 samples of which 12 are above 21,
	''' PercAboveThreshold is 6 and the result is True.
	''' </summary>
	Public Function CheckERHWRatio(ByRef PercAboveThreshold As Double, ByRef PercBelowThreshold As Double) As Boolean
		
		With McBreach.Out
			
			' Sized 0 to SampleSize, so slot 0 stays unused and Count - 1 below equals SampleSize.
			Dim RatioValues(.BOut.SampleSize) As Double
			Dim iCnt As Integer
			Dim TempValue As Double
			Dim nAbove As Integer
			Dim nBelow As Integer
			
			For iCnt = 1 To .BOut.SampleSize
				' With the multiplier option, the sampled B value is scaled by the height from the
				' sampled invert up to DamCrestEl before it enters the ratio.
				If (McBreach.UseMultBreachHeight) Then
					TempValue = .BOut.Sample(iCnt) * (McBreach.DamCrestEl - .InvOut.Sample(iCnt))
				Else
					TempValue = .BOut.Sample(iCnt)
				End If
				' In this mode the ratio is TfOut over (InitOut - InvOut), and TempValue is not
				' used.
				If (McBreach.TfProbType.UseErosionRateForFormationTime) Then
					RatioValues(iCnt) = .TfOut.Sample(iCnt) / (.InitOut.Sample(iCnt) - .InvOut.Sample(iCnt))
				Else
					RatioValues(iCnt) = TempValue / .TfOut.Sample(iCnt) / (.InitOut.Sample(iCnt) - .InvOut.Sample(iCnt))
				End If
			Next iCnt
			
			For iCnt = 1 To (RatioValues.Count - 1)
				If (RatioValues(iCnt) > 21) Then
					nAbove = nAbove + 1
				End If
			Next iCnt
			
			For iCnt = 1 To (RatioValues.Count - 1)
				If (RatioValues(iCnt) < 1.6) Then
					nBelow = nBelow + 1
				End If
			Next iCnt
			
			' The / operator gives a Double here, so a SampleSize of zero yields NaN, which fails
			' both > 5 tests below.
			PercAboveThreshold = 100 * (nAbove / (RatioValues.Count - 1))
			PercBelowThreshold = 100 * (nBelow / (RatioValues.Count - 1))
			
			If (PercAboveThreshold > 5) Then
				CheckERHWRatio = True
			End If
			
			If (PercBelowThreshold > 5) Then
				CheckERHWRatio = True
			End If
		End With
		
	End Function

	''' <summary>
	''' Clears every chart area, series and legend on the plot form, installs the caller's area, and
	''' shows the form without a control box while the run proceeds.
	''' </summary>
	Public Sub SetUpFlowHydrographPlot(ByVal xPlot As frmPlot, ByVal xArea As DataVisualization.Charting.ChartArea, ByVal ChartName As String)
		
		xPlot.NoBinsToolStripMenuItem.Visible = False
		xPlot.Text = ChartName
		xPlot.TabPage2.Text = ""
		xPlot.chrtPlot.ChartAreas.Clear()
		xPlot.chrtPlot.Series.Clear()
		xPlot.chrtPlot.Legends.Clear()
		xPlot.chrtPlot.ChartAreas.Add(xArea)
		xPlot.ControlBox = False
		xPlot.Show()
		
	End Sub

	''' <summary>
	''' Adds one red line series per realization, plotting flow against the step index 0 to nFlows -
	''' 1. The axis title carries the interval text, so the x values count steps rather than hold
	''' times.
	''' </summary>
	Public Sub PlotFlowHydrographWhileComputing(ByVal Hydrograph As InflowHydrographStruct, ByVal xPlot As frmPlot, ByVal xArea As DataVisualization.Charting.ChartArea, ByRef FirstTimeToPlot As Boolean, ByVal Realization As Integer)
		
		Dim iCnt As Integer
		Dim xSeries As System.Windows.Forms.DataVisualization.Charting.Series
		
		If (FirstTimeToPlot = False) Then
			' The last series is the previous realization's, as one series is added per call. It is
			' dimmed so only the newest hydrograph stays red.
			xPlot.chrtPlot.Series(xPlot.chrtPlot.Series.Count - 1).Color = Color.LightBlue
			xPlot.chrtPlot.Series(xPlot.chrtPlot.Series.Count - 1).BorderWidth = 1
		End If
		
		xSeries = New DataVisualization.Charting.Series("Realization " & Realization)
		xSeries.ChartType = DataVisualization.Charting.SeriesChartType.Line
		' The series binds to its area by the name AREA, so the area passed to
		' SetUpFlowHydrographPlot must carry that name.
		xSeries.ChartArea = "AREA"
		xPlot.chrtPlot.Series.Add(xSeries)
		xSeries.Color = Color.Red
		xSeries.BorderWidth = 2
		
		For iCnt = 0 To (Hydrograph.nFlows - 1)
			xSeries.Points.AddXY(iCnt, Hydrograph.Flows(iCnt))
		Next iCnt
		
		xArea.AxisX.Minimum = 0
		xArea.AxisX.Title = "Duration (" & Hydrograph.Interval & ")"
		xArea.AxisY.Title = "Flow"
		
		' Passed ByRef, so after the first call the caller's flag stays False and later calls dim
		' the previous series.
		FirstTimeToPlot = False
		
	End Sub

	''' <summary>
	''' Scans the plan file line by line and stops at the first line whose TrimEqAfter text is
	''' "Output Interval". It returns that same line's TrimEqBefore text. If no line matches, the
	''' function returns Nothing.
	''' </summary>
	Public Function GetHydrographOutputInterval(ByVal PlanFile As String) As String
		
		Dim xString As String
		Dim sr As StreamReader = New StreamReader(PlanFile)
		Dim cString As New clsStringEditors
		
		With cString
			
			xString = sr.ReadLine
			Do While xString IsNot Nothing
				
				If (.TrimEqAfter(xString) = "Output Interval") Then
					GetHydrographOutputInterval = .TrimEqBefore(xString)
					Exit Do
				End If
				xString = sr.ReadLine
				
			Loop
			
		End With
		
		cString = Nothing
		
		sr.Close()
		
	End Function

	''' <summary>
	''' Writes McBreachFile followed by "Stats.out", replacing any existing file because it opens in
	''' Output mode. It prints a title line, a column heading, and one row for each index from 1 to
	''' nPeakQ.
	''' </summary>
	Public Sub WriteStatsToFile()
		
		Dim iStats As Short
		Dim cEdit As New clsStringEditors
		Dim xString As String
		Dim iCnt As Integer
		Dim Number As Double
		Dim RunningMean As Double
		Dim MeanPerc As Double
		Dim RunningStdDev As Double
		Dim SDPerc As Double
		Dim RunningSkew As Double
		Dim SkewPerc As Double
		Dim RunningKurtosis As Double
		Dim KurtPerc As Double
		
		iStats = FreeFile()
		FileOpen(iStats, McBreachFile & "Stats.out", OpenMode.Output, OpenAccess.Write, OpenShare.Default)
		
		'Print headings and stats on worst to best.
		PrintLine(iStats, "McBreach.  Filename=  " & McBreachFile)
		xString = cEdit.PutInFields("Number", "PeakQ", "Mean", "%D", "StdDev", "%D", "Skew", "%D", "Kurt", "%D")
		PrintLine(iStats, xString)
		
		With McBreach.Out
			For iCnt = 1 To McBreach.Out.nPeakQ
				' Peak flow, mean and standard deviation are rounded to whole numbers, their
				' percent columns to 3 places, and skew, kurtosis and their percent columns to 5
				' places.
				Number = Math.Round(.PeakQ(iCnt), 0)
				RunningMean = Math.Round(.RunningMean(iCnt), 0)
				MeanPerc = Math.Round(.MeanPerc(iCnt), 3)
				RunningStdDev = Math.Round(.RunningStdDev(iCnt), 0)
				SDPerc = Math.Round(.SDPerc(iCnt), 3)
				RunningSkew = Math.Round(.RunningSkew(iCnt), 5)
				SkewPerc = Math.Round(.SkewPerc(iCnt), 5)
				RunningKurtosis = Math.Round(.RunningKurtosis(iCnt), 5)
				KurtPerc = Math.Round(.KurtPerc(iCnt), 5)
				xString = cEdit.PutInFields(iCnt, Number, RunningMean, MeanPerc, RunningStdDev, SDPerc, RunningSkew, SkewPerc, RunningKurtosis, KurtPerc)
				PrintLine(iStats, xString)
			Next iCnt
		End With
		
		FileClose(iStats)
		
	End Sub

	''' <summary>
	''' Resets the chart and attaches the given area and series. The series draws as a FastLine in
	''' Firebrick, the x labels and grid are hidden, and the y axis is titled with StatsType.
	''' </summary>
	Public Sub InitializePeakFlowChart(ByRef Chrt As DataVisualization.Charting.Chart, ByRef series As DataVisualization.Charting.Series, ByRef area As DataVisualization.Charting.ChartArea, ByVal ChartArea As String, ByVal StatsType As String)
		
		'Initialize the chart
		Chrt.Text = StatsType
		
		With Chrt
			.ChartAreas.Clear()
			.Series.Clear()
			.Legends.Clear()
			.ChartAreas.Add(area)
			series.ChartType = DataVisualization.Charting.SeriesChartType.FastLine
			series.ChartArea = ChartArea
			series.BorderWidth = 2
			series.Color = Drawing.Color.Firebrick
			.Series.Add(series)
			area.AxisX.LabelStyle.Enabled = False
			area.AxisX.MajorGrid.Enabled = False
			area.AxisY.Title = StatsType
			' The custom format "#####" shows whole numbers only, and a zero value prints as an
			' empty label.
			area.AxisY.LabelStyle.Format = "#####"
			area.AxisY.LabelAutoFitMaxFontSize = 6
			.Show()
		End With
		
	End Sub

	''' <summary>
	''' Picks the unit by size: under 60 gives seconds, under 3600 gives minutes to 1 place, and
	''' anything larger gives hours to 2 places. For example, 90 gives "1.5 min." and 5400 gives
	''' "1.5 hr.". Negative input falls into the seconds branch.
	''' </summary>
	Public Function GetTimeAndUnitsFromSeconds(ByVal SecondsRemaining As Double) As String
		If (SecondsRemaining) < 60 Then
			GetTimeAndUnitsFromSeconds = Math.Round(SecondsRemaining, 0) & " s."
		ElseIf (SecondsRemaining) < 3600 Then
			GetTimeAndUnitsFromSeconds = Math.Round(SecondsRemaining / 60, 1) & " min."
		Else
			GetTimeAndUnitsFromSeconds = Math.Round(SecondsRemaining / 3600, 2) & " hr."
		End If
	End Function

	''' <summary>
	''' Grows every output array to PrevNumber + NewNumber and moves the new run's values up by
	''' PrevNumber. It then copies the hotstart's values into indices 1 to PrevNumber, so the
	''' earlier run comes first.
	''' </summary>
	Public Sub MergePreviousRunWithNewRun(ByVal McBHotstart As McBreachOutputStruct, ByVal intStartingRealization As Integer)
				
		Dim PrevNumber As Integer = McBHotstart.nPeakQ
		' The new run's count is taken from InitOut.SampleSize, which must be read before the
		' sizes below are changed.
		Dim NewNumber As Integer = McBreach.Out.InitOut.SampleSize
		
		'Add bins to all arrays in McBreachOutputStruct
		With McBreach.Out
			.BOut.SampleSize = NewNumber + PrevNumber
			.CdOut.SampleSize = NewNumber + PrevNumber
			.CpipeOut.SampleSize = NewNumber + PrevNumber
			.ElPipeOut.SampleSize = NewNumber + PrevNumber
			.InitOut.SampleSize = NewNumber + PrevNumber
			.InvOut.SampleSize = NewNumber + PrevNumber
			.LSSOut.SampleSize = NewNumber + PrevNumber
			.nPeakQ = NewNumber + PrevNumber
			.ProgOut.SampleSize = NewNumber + PrevNumber
			.RSSOut.SampleSize = NewNumber + PrevNumber
			.TfOut.SampleSize = NewNumber + PrevNumber
			' The two inflow arrays are only resized and copied when their multiplier option is
			' on.
			If (McBreach.Flows.UseFlowMultiplier = True) Then
				.InflowMultOut.SampleSize = NewNumber + PrevNumber
			End If
			If (McBreach.Flows.UseDurationMultiplier = True) Then
				.InflowDurationOut.SampleSize = NewNumber + PrevNumber
			End If
			
			' ReDim Preserve keeps the existing values at their indices, which the shift loop
			' below relies on.
			ReDim Preserve .BOut.Sample(.BOut.SampleSize)
			ReDim Preserve .CdOut.Sample(.CdOut.SampleSize)
			ReDim Preserve .CpipeOut.Sample(.CpipeOut.SampleSize)
			ReDim Preserve .ElPipeOut.Sample(.ElPipeOut.SampleSize)
			ReDim Preserve .InitOut.Sample(.InitOut.SampleSize)
			ReDim Preserve .InvOut.Sample(.InvOut.SampleSize)
			ReDim Preserve .LSSOut.Sample(.LSSOut.SampleSize)
			ReDim Preserve .PeakQ(.nPeakQ)
			ReDim Preserve .RunningMean(NewNumber + PrevNumber)
			ReDim Preserve .RunningVariance(NewNumber + PrevNumber)
			ReDim Preserve .RunningStdDev(NewNumber + PrevNumber)
			ReDim Preserve .RunningSkew(NewNumber + PrevNumber)
			ReDim Preserve .RunningKurtosis(NewNumber + PrevNumber)
			ReDim Preserve .MeanPerc(NewNumber + PrevNumber)
			ReDim Preserve .SDPerc(NewNumber + PrevNumber)
			ReDim Preserve .SkewPerc(NewNumber + PrevNumber)
			ReDim Preserve .KurtPerc(NewNumber + PrevNumber)
			ReDim Preserve .ProgOut.Sample(.ProgOut.SampleSize)
			ReDim Preserve .RSSOut.Sample(.RSSOut.SampleSize)
			ReDim Preserve .TfOut.Sample(.TfOut.SampleSize)
			ReDim Preserve .TfOut.Sample(.TfOut.SampleSize)
			ReDim Preserve .TfOut.Sample(.TfOut.SampleSize)
			If (McBreach.Flows.UseFlowMultiplier = True) Then
				ReDim Preserve .InflowMultOut.Sample(.InflowMultOut.SampleSize)
			End If
			If (McBreach.Flows.UseDurationMultiplier = True) Then
				ReDim Preserve .InflowDurationOut.Sample(.InflowDurationOut.SampleSize)
			End If
			
			'Shift results into the new array spots
			For iCnt As Integer = (NewNumber + PrevNumber) To intStartingRealization Step -1
				.BOut.Sample(iCnt) = .BOut.Sample(iCnt - PrevNumber)
				.CdOut.Sample(iCnt) = .CdOut.Sample(iCnt - PrevNumber)
				.CpipeOut.Sample(iCnt) = .CpipeOut.Sample(iCnt - PrevNumber)
				.ElPipeOut.Sample(iCnt) = .ElPipeOut.Sample(iCnt - PrevNumber)
				.InitOut.Sample(iCnt) = .InitOut.Sample(iCnt - PrevNumber)
				.InvOut.Sample(iCnt) = .InvOut.Sample(iCnt - PrevNumber)
				.LSSOut.Sample(iCnt) = .LSSOut.Sample(iCnt - PrevNumber)
				.PeakQ(iCnt) = .PeakQ(iCnt - PrevNumber)
				.RunningMean(iCnt) = .RunningMean(iCnt - PrevNumber)
				.RunningVariance(iCnt) = .RunningVariance(iCnt - PrevNumber)
				.RunningStdDev(iCnt) = .RunningStdDev(iCnt - PrevNumber)
				.RunningSkew(iCnt) = .RunningSkew(iCnt - PrevNumber)
				.RunningKurtosis(iCnt) = .RunningKurtosis(iCnt - PrevNumber)
				.MeanPerc(iCnt) = .MeanPerc(iCnt - PrevNumber)
				.SDPerc(iCnt) = .SDPerc(iCnt - PrevNumber)
				.SkewPerc(iCnt) = .SkewPerc(iCnt - PrevNumber)
				.KurtPerc(iCnt) = .KurtPerc(iCnt - PrevNumber)
				.ProgOut.Sample(iCnt) = .ProgOut.Sample(iCnt - PrevNumber)
				.RSSOut.Sample(iCnt) = .RSSOut.Sample(iCnt - PrevNumber)
				.TfOut.Sample(iCnt) = .TfOut.Sample(iCnt - PrevNumber)
				If (McBreach.Flows.UseFlowMultiplier = True) Then
					.InflowMultOut.Sample(iCnt) = .InflowMultOut.Sample(iCnt - PrevNumber)
				End If
				If (McBreach.Flows.UseDurationMultiplier = True) Then
					.InflowDurationOut.Sample(iCnt) = .InflowDurationOut.Sample(iCnt - PrevNumber)
				End If
			Next iCnt
			
			'Write the results from the previous run in as an offset array
			For iCnt As Integer = 1 To PrevNumber
				' Updates the status label once for each copied realization.
				lblStatus.Text = "Writing previous run Realization # " & iCnt & " of " & PrevNumber & "."
				.BOut.Sample(iCnt) = McBHotstart.BOut.Sample(iCnt)
				.CdOut.Sample(iCnt) = McBHotstart.CdOut.Sample(iCnt)
				.CpipeOut.Sample(iCnt) = McBHotstart.CpipeOut.Sample(iCnt)
				.ElPipeOut.Sample(iCnt) = McBHotstart.ElPipeOut.Sample(iCnt)
				.InitOut.Sample(iCnt) = McBHotstart.InitOut.Sample(iCnt)
				.InvOut.Sample(iCnt) = McBHotstart.InvOut.Sample(iCnt)
				.LSSOut.Sample(iCnt) = McBHotstart.LSSOut.Sample(iCnt)
				.PeakQ(iCnt) = McBHotstart.PeakQ(iCnt)
				.RunningMean(iCnt) = McBHotstart.RunningMean(iCnt)
				.RunningVariance(iCnt) = McBHotstart.RunningVariance(iCnt)
				.RunningStdDev(iCnt) = McBHotstart.RunningStdDev(iCnt)
				.RunningSkew(iCnt) = McBHotstart.RunningSkew(iCnt)
				.RunningKurtosis(iCnt) = McBHotstart.RunningKurtosis(iCnt)
				.MeanPerc(iCnt) = McBHotstart.MeanPerc(iCnt)
				.SDPerc(iCnt) = McBHotstart.SDPerc(iCnt)
				.SkewPerc(iCnt) = McBHotstart.SkewPerc(iCnt)
				.KurtPerc(iCnt) = McBHotstart.KurtPerc(iCnt)
				.ProgOut.Sample(iCnt) = McBHotstart.ProgOut.Sample(iCnt)
				.RSSOut.Sample(iCnt) = McBHotstart.RSSOut.Sample(iCnt)
				.TfOut.Sample(iCnt) = McBHotstart.TfOut.Sample(iCnt)
				If (McBreach.Flows.UseFlowMultiplier = True) Then
					.InflowMultOut.Sample(iCnt) = McBHotstart.InflowMultOut.Sample(iCnt)
				End If
				If (McBreach.Flows.UseDurationMultiplier = True) Then
					.InflowDurationOut.Sample(iCnt) = McBHotstart.InflowDurationOut.Sample(iCnt)
				End If
			Next iCnt
		
		End With
		
	End Sub
	
End Class
