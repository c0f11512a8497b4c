' Runs a whole Monte Carlo breach simulation when Compute is pressed. It closes HEC-RAS and checks
' the inputs, then obtains one sampled set of breach and inflow values per realization, either
' read from a sample file or generated. For each realization it writes that set into the HEC-RAS
' plan and flow files, runs HEC-RAS, and reads the peak structure flow from the results HDF file.
' Those peaks drive running mean, deviation, skewness and kurtosis figures, which are shown on the
' progress form and its charts. The McBreach object carries the shared state, with every
' per-realization array indexed by realization number. Sampling must finish before the loop, and
' the flow file is copied aside before any rewrite and passed back after the loop.
Imports McBreach.clsStringEditors
Imports HDFPInvokeDotNet
Partial Friend Class frmMain
    Inherits Form


    ''' <summary>
    ''' Every exit path must turn the Compute button back on and reset the cursor, because the first
    ''' step disables it.
    ''' </summary>
    Private Sub btnCompute_Click(sender As Object, e As EventArgs) Handles btnCompute.Click
        ' Disabling the button keeps a second click from starting another run while DoEvents
        ' inside the loop lets clicks through.
        btnCompute.Enabled = False
        Me.Cursor = Cursors.AppStarting
        Dim clsRAS As New clsGetRAS
        If clsRAS.IsRASOpen Then
            ' The message only warns the user. CloseRAS is still called afterwards whether or not
            ' HEC-RAS was open, so unsaved HEC-RAS edits are lost once OK is pressed.
            MsgBox("It appears that HEC-RAS Is open.  Please save HEC-RAS, And Then press OK To Continue With computations.  McBreach closes all instances Of HEC-RAS When it begins computations.  If you Continue without saving HEC-RAS first, any unsaved updates To HEC-RAS will be lost And will Not be applied To this McBreach simulation.", Title:="Please save And close HEC-RAS first.")
        End If
        clsRAS.CloseRAS()
        ' Validation happens after HEC-RAS is closed, so a failed check still leaves HEC-RAS shut.
        If CheckForErrors() Then
            MsgBox("One Or more errors were found With the input data.")
            btnCompute.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' This instance is used for plan-string parsing here and for formatting the split and
        ' elapsed times later.
        Dim clsStringEditor As New clsStringEditors
        Dim RASPlanNum As String = ""

        Dim PlanToRun As String = ""
        Dim Results() As String = Nothing
        '---------------------------------------------------------------------------------

        Dim HECPlanPath As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt 'HEC-RAS Project Name without extension

        ' This is the full project file name that is handed to RunRAS for each realization.
        ' HECPlanPath, the path without an extension, goes to SetBreachData instead.
        Dim HECRASProjectFile As String = McBreach.RASProjectNamePath 'HEC-RAS Project file with path

        clsStringEditor.ParseString(McBreach.PlanSelect, Results) 'Parse the string to get the hdf geometry file name modified to save results as

        ' The second token of the parsed plan string is used as the suffix of the results file
        ' name, so the HDF file read later is RASProjectNameNoExt & RASPlanNum & ".hdf".
        RASPlanNum = Results(1)

        ' The plan is selected by name for RunRAS, while RASPlanNum is only used to build file
        ' names.
        PlanToRun = McBreach.PlanSelectName 'name of simulation to run

        Dim frmCompute As New frmCompute
        ' The progress form is created now but shown later, after the save prompt and, when
        ' continuing, after the previous log has been read.
        frmCompute.pbarComputeProgress.ForeColor = Color.DarkBlue

        ' Choosing Yes saves in memory and to file before computing. No computes with the unsaved
        ' state. Cancel, or any other result, abandons the run and restores the button and cursor.
        If McBreachSaved = False Then
            Dim rslt As MsgBoxResult = MsgBox("McBreach hasn't been saved.  Would you like to save changes before computing?", MsgBoxStyle.YesNoCancel)
            If rslt = vbYes Then
                Call SaveMcBreach()
                Call SaveMcBreachtoFile()
                McBreachSaved = True
                lblStatus.Text = "Saved."
            ElseIf rslt = vbNo Then
            Else
                btnCompute.Enabled = True
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If
        ' strtTime marks the start of the whole run, including sampling and file writing, and is
        ' used for the elapsed time reported at the end.
        Dim strtTime As Date = Now

        frmCompute.txtStartTime.Text = "Start: " & strtTime.ToString("MMM dd, yyyy  HH:mm")
        lblStatus.Text = "Computing..."

        ' When continuing from a previous run, these are handed to
        ' ReadLogOutputFileToOutputStructure. Of them, the loop only reads lastCompleteRun and
        ' lastRunningMeanSum. The variance, skew and kurtosis sums are set to zero and recomputed
        ' in every realization after the first.
        Dim lastCompleteRun As Integer
        Dim lastRunningMeanSum As Double
        Dim lastRunningVariance As Double
        Dim lastRunningSkew As Double
        Dim lastRunningKurtosis As Double
        Dim AvgRealTime As Double
        Dim prevStrtTime As Date = strtTime

        ' lastCompleteRun is the number of the first realization to compute. A fresh run uses 1,
        ' so the loop covers realizations 1 through SampleSize.
        lastCompleteRun = 1
        Dim prevOutputStruct As McBreachOutputStruct
        If chkContinueFromPrevious.Checked = True Then
            lblStatus.Text = "Reading previous simulation..."
            frmCompute.AddText("***Continue from previous simulation***")
            frmCompute.Show()
            ' The previous log is read from the McBreach file name with "Log.out" appended, before
            ' any new sampling takes place.
            ReadLogOutputFileToOutputStructure(frmCompute, prevOutputStruct, McBreachFile & "Log.out", lastCompleteRun, lastRunningMeanSum, lastRunningVariance, lastRunningSkew, lastRunningKurtosis)
        End If

        frmCompute.AddText("Simulation Begins at " & prevStrtTime & ".")

        frmCompute.Text = "Computing..."
        frmCompute.AddText("Beginning McBreach Computations")
        ' This is the grand total including earlier realizations. For example, lastCompleteRun =
        ' 51 and SampleSize = 50 give 50 + 50 = 100.
        frmCompute.AddText("Total Number of Realizations=" & lastCompleteRun - 1 + McBreach.SampleSize)
        frmCompute.lstMessages.Show()
        frmCompute.Show()
        frmCompute.AddText("Begin Generating Random Numbers.")
        frmCompute.AddText("")
        ' Index 1 of the sample-method list means the sampled values are read from a file, and any
        ' other index means they are generated.
        If cboSampleMethod.SelectedIndex = 1 Then
            lblStatus.Text = "Reading random numbers..."

            Dim strtMessage As String = Nothing
            Dim ErrorReadingSampleFile As Boolean = False
            Dim NumInFileLessThanNeeded As Boolean = False
            ' ReadFromSampleFile reports a read failure and a too-short file through its flag
            ' arguments, and strtMessage holds the text to show in the short case.
            ReadFromSampleFile(McBreach.SampleFileToRead, McBreach.SampleSize, ErrorReadingSampleFile, NumInFileLessThanNeeded, strtMessage)
            ' A read error ends the run before anything is written.
            If ErrorReadingSampleFile Then
                frmCompute.AddText("Error Reading Random Numbers.")
                btnCompute.Enabled = True
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf NumInFileLessThanNeeded Then
                MsgBox(strtMessage)
                txtSampleSize.Text = McBreach.SampleSize
            End If
            frmCompute.AddText("Finished Reading Random Numbers.")
        Else
            lblStatus.Text = "Generating random numbers..."

            GetRandomInputParameters(frmCompute)
            frmCompute.AddText("Finished Generating Random Numbers.")
        End If
        lblStatus.Text = "Writing Sample File..."
        frmCompute.AddText("Writing Sample File...")
        ' The sample file is written whether the values were read or generated, and this happens
        ' before any HEC-RAS run.
        WriteSampleFile()
        frmCompute.AddText("Finished Writing Sample File.")
        frmCompute.AddText("")
        frmCompute.lstMessages.ClearSelected()
        If chkContinueFromPrevious.Checked = True Then
            lblStatus.Text = "Merging previous run With current run..."
            ' Merging happens after the new samples exist, so the output structure holds the
            ' earlier realizations alongside the new ones. The chart back-fill and the delta
            ' percentages at the first new realization depend on this.
            Call MergePreviousRunWithNewRun(prevOutputStruct, lastCompleteRun)
        End If

        ' When computeSampleOnly is set, all HEC-RAS work is skipped. Control goes straight to the
        ' completion messages, the log file and the stats file.
        If computeSampleOnly = False Then
            lblStatus.Text = "Computing realizations..."

            Dim RasDamID As String
            With McBreach
                ' The dam ID is read once here and passed to SetBreachData in every realization.
                RasDamID = .RasDamID
            End With
            ' The bar runs from the count of already-finished realizations to the grand total. For
            ' example, lastCompleteRun = 51 and SampleSize = 50 give a range of 50 to 100, and the
            ' value is then set to each realization number.
            frmCompute.pbarComputeProgress.Maximum = lastCompleteRun - 1 + McBreach.SampleSize
            frmCompute.pbarComputeProgress.Minimum = lastCompleteRun - 1
            frmCompute.pbarComputeProgress.Value = lastCompleteRun - 1
            '
            ' Initialize computed value arrays here
            '
            Dim BotElev As Double
            Dim BotWd As Double
            Dim LSS As Double
            Dim RSS As Double
            Dim Tf As Double
            Dim Init As Double
            Dim Cd As Double
            Dim Prog As Double
            Dim Cpipe As Double
            Dim ElPipe As Double
            Dim PeakInflowValue As Double

            ' Both multipliers start at zero and are only overwritten when their option is on.
            ' When the option is off the log prints NA instead of these values.
            Dim InflowMultiplierValue As Double = 0
            Dim InflowDurationMultiplierValue As Double = 0
            ' MaxQ starts at this low value so the first flow read from the HDF dataset replaces
            ' it. It is set back after every realization. If no structure group matches the dam
            ' ID, this starting value is what gets stored as the peak.
            Dim MaxQ As Double = -901
            ' This flag records that the sampled piping elevation was raised to the breach bottom
            ' elevation, so the log can show both values.
            Dim pipingElevLimited As Boolean = False
            Dim PipElev As Double
            Dim RealizationLogStr As String

            ' These flags are passed to PlotFlowHydrographWhileComputing with each realization's
            ' hydrograph.
            Dim FirstTimeShowFlowHydrgraph As Boolean = True
            Dim FirstTimeShowBreachHydrgraph As Boolean = True

            '--------------------------------------------------------
            ' Set up the running statistics charts
            '--------------------------------------------------------
            Dim MeanSeries As New DataVisualization.Charting.Series("Mean")
            Dim MeanArea As New DataVisualization.Charting.ChartArea("AREAMean")
            ' Each statistic gets two charts, one for its running value and one for its percent
            ' change between successive realizations. The series and areas are kept here so the
            ' loop can add points and change the axes.
            InitializePeakFlowChart(frmCompute.chrtAvgPeakFlows, MeanSeries, MeanArea, "AREAMean", "Mean")
            Dim PercDeltaMeanSeries As New DataVisualization.Charting.Series("Percent Delta Mean")
            Dim PercDeltaMeanArea As New DataVisualization.Charting.ChartArea("DeltaAREAMean")
            InitializePeakFlowChart(frmCompute.chrtPercDeltaMean, PercDeltaMeanSeries, PercDeltaMeanArea, "DeltaAREAMean", "% Delta Mean")
            Dim SDSeries As New DataVisualization.Charting.Series("Std. Deviation")
            Dim SDArea As New DataVisualization.Charting.ChartArea("AREASD")
            InitializePeakFlowChart(frmCompute.Chart1, SDSeries, SDArea, "AREASD", "Std. Deviation")
            Dim PercDeltaSDSeries As New DataVisualization.Charting.Series("Percent Delta Std. Deviation")
            Dim PercDeltaSDArea As New DataVisualization.Charting.ChartArea("DeltaAREASD")
            InitializePeakFlowChart(frmCompute.chrtPercDeltaSD, PercDeltaSDSeries, PercDeltaSDArea, "DeltaAREASD", "% Delta Std. Deviation")
            Dim SkewSeries As New DataVisualization.Charting.Series("Skewness")
            Dim SkewArea As New DataVisualization.Charting.ChartArea("AREASkew")
            InitializePeakFlowChart(frmCompute.Chart2, SkewSeries, SkewArea, "AREASkew", "Skewness")
            Dim PercDeltaSkewSeries As New DataVisualization.Charting.Series("Percent Delta Skewness")
            Dim PercDeltaSkewArea As New DataVisualization.Charting.ChartArea("DeltaAREASkew")
            InitializePeakFlowChart(frmCompute.chrtPercDeltaSkew, PercDeltaSkewSeries, PercDeltaSkewArea, "DeltaAREASkew", "% Delta Skewness")
            Dim KurtSeries As New DataVisualization.Charting.Series("Kurtosis")
            Dim KurtArea As New DataVisualization.Charting.ChartArea("AREAKurt")
            InitializePeakFlowChart(frmCompute.Chart3, KurtSeries, KurtArea, "AREAKurt", "Kurtosis")
            Dim PercDeltaKurtSeries As New DataVisualization.Charting.Series("Percent Delta Kurtosis")
            Dim PercDeltaKurtArea As New DataVisualization.Charting.ChartArea("DeltaAREAKurt")
            InitializePeakFlowChart(frmCompute.chrtPercDeltaKurt, PercDeltaKurtSeries, PercDeltaKurtArea, "DeltaAREAKurt", "% Delta Kurtosis")

            '--------------------------------------------------------
            ' This copying must take place for all the multiplier algorithms so grouped to avoid duplication
            '--------------------------------------------------------

            FileCopy(McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile, McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile & ".scratch")
            ' The flow file is read only when a multiplier is in use, because only then is the
            ' inflow hydrograph rebuilt in each realization.
            If McBreach.Flows.UseFlowMultiplier = True Or McBreach.Flows.UseDurationMultiplier = True Then
                ReadFlowFile(McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile)
            End If

            Dim FlowHydroFormGood As New frmPlot
            Dim FlowHydroChartGood As New DataVisualization.Charting.ChartArea("AREA")

            ' Plot windows are created only when the matching menu item is checked. The same
            ' checks guard the per-realization plotting and the closing step.
            If mnuShowInflowHydrographWhileComputing.Checked = True Then
                SetUpFlowHydrographPlot(FlowHydroFormGood, FlowHydroChartGood, "Inflow Hydrographs")
            End If

            Dim FlowHydroFormBreach As New frmPlot
            Dim FlowHydroChartBreach As New DataVisualization.Charting.ChartArea("AREA")
            If mnuShowBreachHydrographWhileComputing.Checked = True Then
                SetUpFlowHydrographPlot(FlowHydroFormBreach, FlowHydroChartBreach, "Breach Outflow Hydrographs")
            End If

            '--------------------------------------------------------


            Dim LoopStartTime As Date = Now
            Dim TempSpan As TimeSpan
            Dim Times(2) As Double
            Dim AvgElapsedTime As String
            Dim EstTime As Double
            Dim RemTime As String

            Dim AvgPeakQChart As Integer
            ' Realization numbers continue from the previous run. Each one is the index into both
            ' the sample arrays and the output arrays.
            For imcb = lastCompleteRun To lastCompleteRun - 1 + McBreach.SampleSize
                RealizationLogStr = "Realization Computed Normally."
                lblStatus.Text = "Computing Realization #" & imcb
                frmCompute.pbarComputeProgress.Value = imcb
                ' DoEvents lets the window repaint and handle input during the long HEC-RAS runs,
                ' including anything that sets QuitTag.
                System.Windows.Forms.Application.DoEvents()
                '''''''''''''''''
                '''Run Program
                '''''''''''''''''

                'Return the value of the sampled values for the Breach Variables
                '==============================================================
                BotElev = Math.Round(McBreach.Out.InvOut.Sample(imcb), 2)

                Dim TempBreachWidth As Double

                ' In multiple-of-height mode the sample is a ratio to the breach height. For
                ' example, a sample of 2.5 with a crest at 100 and a bottom at 80 gives 2.5 * 20 =
                ' 50.
                If McBreach.BProbType.MultipleOfBreachHeight = True Then
                    TempBreachWidth = McBreach.Out.BOut.Sample(imcb) * (McBreach.BProbType.CrestElevation - BotElev)
                Else
                    TempBreachWidth = McBreach.Out.BOut.Sample(imcb)
                End If
                ' When the monolith width is undefined or not positive, the width is rounded to
                ' two decimals. Otherwise RoundToNearestMultiple applies the monolith width.
                If McBreach.BProbType.MonolithWidth = UndefinedDouble Or Not McBreach.BProbType.MonolithWidth > 0 Then
                    BotWd = Math.Round(TempBreachWidth, 2)
                Else
                    BotWd = RoundToNearestMultiple(TempBreachWidth, McBreach.BProbType.MonolithWidth)
                End If
                LSS = Math.Round(McBreach.Out.LSSOut.Sample(imcb), 2)
                RSS = Math.Round(McBreach.Out.RSSOut.Sample(imcb), 2)
                If McBreach.TfProbType.UseErosionRateForFormationTime = True Then
                    ' In erosion-rate mode the formation time is the unrounded width divided by
                    ' the sampled rate. For example, 50 / 10 = 5 hours.
                    Tf = Math.Round(TempBreachWidth / McBreach.Out.TfOut.Sample(imcb), 2)
                Else
                    Tf = Math.Round(McBreach.Out.TfOut.Sample(imcb), 2)
                End If
                Init = Math.Round(McBreach.Out.InitOut.Sample(imcb), 2)
                Cd = Math.Round(McBreach.Out.CdOut.Sample(imcb), 2)

                ' Only the threshold at 0.5 matters for the progression label written to the log.
                Prog = McBreach.Out.ProgOut.Sample(imcb)
                Cpipe = Math.Round(McBreach.Out.CpipeOut.Sample(imcb), 3)
                ElPipe = Math.Round(McBreach.Out.ElPipeOut.Sample(imcb), 2)

                If McBreach.Flows.UseFlowMultiplier = True Then
                    InflowMultiplierValue = Math.Round(McBreach.Out.InflowMultOut.Sample(imcb), 2)
                End If
                If McBreach.Flows.UseDurationMultiplier = True Then
                    InflowDurationMultiplierValue = Math.Round(McBreach.Out.InflowDurationOut.Sample(imcb), 2)
                End If
                ' When LimitPipingEl is on, a piping elevation below the breach bottom is raised
                ' to the bottom. The sampled value is kept in PipElev so it can be logged.
                If LimitPipingEl = True And ElPipe < BotElev Then
                    PipElev = ElPipe
                    ElPipe = BotElev
                    pipingElevLimited = True
                End If

                ' The breach parameters are written before RunRAS, so this realization's HEC-RAS
                ' run uses them.
                Call SetBreachData(HECPlanPath, RASPlanNum, RasDamID, BotElev, BotWd, LSS,
                                   RSS, Tf, Init, Cd, Prog, Cpipe, ElPipe)



                ' A new structure is made in every realization, so a hydrograph from an earlier
                ' realization is never carried over.
                Dim InflowHydroData As New InflowHydrographStruct

                ' The hydrograph is rebuilt and rewritten only when at least one multiplier is on.
                ' Otherwise HEC-RAS uses the flow file as it is.
                If McBreach.Flows.UseFlowMultiplier = True Or McBreach.Flows.UseDurationMultiplier = True Then
                    '''''''''''''''''''''''''''''''''''''
                    ' Apply Multiplier(s) If designated
                    '''''''''''''''''''''''''''''''''''''

                    '-------------------------------------------------------------------
                    ' Copy unmodified hydrograph to that hydrograph can be modified
                    '-------------------------------------------------------------------
                    SetOneHydrographStructToAnother(InflowHydroData, McBreach.Flows.InflowHydrograph(McBreach.Flows.SelectedHydrograph))

                    If McBreach.Flows.UseFlowMultiplier = True Then
                        '-------------------------------------------------------------------
                        ' Apply the inflow multiplier here
                        '-------------------------------------------------------------------
                        TransformInflowHydrographValues(McBreach.Out.InflowMultOut.Sample(imcb), InflowHydroData)
                    End If
                    If McBreach.Flows.UseDurationMultiplier = True Then
                        '-------------------------------------------------------------------
                        ' Apply the duration multiplier here
                        '-------------------------------------------------------------------
                        TransformInflowHydrographDurations(McBreach.Out.InflowDurationOut.Sample(imcb), InflowHydroData)
                    End If

                    '-------------------------------------------------------------------
                    ' Finally, write the inflow hydrograph to the .gXX file
                    '-------------------------------------------------------------------
                    ReWriteFlowFile(HECPlanPath, McBreach.Plans(McBreach.PlanSelectID).FlowFile, InflowHydroData)

                    ' The peak inflow is taken from the transformed hydrograph and is logged only
                    ' when a multiplier is on.
                    PeakInflowValue = GetPeakInflowValue(InflowHydroData)
                    '--------------------------------------------
                    '--------------------------------------------
                End If

                lblStatus.Text = "HEC-RAS Is computing realization #" & imcb & "..."
                frmCompute.Text = "HEC-RAS Is computing realization #" & imcb & "..."
                Me.Cursor = Cursors.AppStarting


                '''''''''''''''''''''''
                ' Run one realization
                '''''''''''''''''''''''

                clsRAS.RunRAS(HECRASProjectFile, PlanToRun)

                ' RunRAS returns before this line runs, so the results file can be read next.
                lblStatus.Text = "HEC-RAS finished computing realization #" & imcb & "."
                frmCompute.Text = "HEC-RAS finished computing realization #" & imcb & "."

                Dim BreachHydrograph As New InflowHydrographStruct

                '''''''''''''''''''''''''''''''''''''''''''
                ' Get maximum discharge form HDF file
                '''''''''''''''''''''''''''''''''''''''''''
                If McBreach.RasDamType = "IS" Then

                    '--------------------------------------------------------------------------------------------------
                    ' Get the maximum value from the faked up hydrograph, using the internal structure name as
                    ' the key.
                    '--------------------------------------------------------------------------------------------------

                    Dim InlineStructPathStart As String = "/Results/Unsteady/Output/Output Blocks/DSS Hydrograph Output/Unsteady Time Series/Inline Structures/"

                    ' The results file name is the project base name with the plan token and
                    ' ".hdf" appended.
                    Dim filename2 As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & RASPlanNum & ".hdf"


                    Using reader As New H5Reader(filename2)

                        Dim structs As List(Of String) = reader.GetGroupNames(InlineStructPathStart)

                        For Each structName As String In structs
                            ' Group names are compared with the dam ID as returned by
                            ' GetRSIDWithoutCommas.
                            If structName = GetRSIDWithoutCommas(McBreach.RasDamID) Then

                                Dim InlineStructPath As String = InlineStructPathStart & structName & "/Structure Variables"
                                Dim InlineStructOutput(,) As Single = New Single(0, 0) {}

                                'Read the dataset
                                reader.ReadDataset(Of Single)(InlineStructPath, InlineStructOutput)

                                ' The peak is the largest value in column 0 across all rows.
                                For i = 0 To InlineStructOutput.GetLength(0) - 1
                                    If InlineStructOutput(i, 0) > MaxQ Then
                                        MaxQ = InlineStructOutput(i, 0)
                                    End If
                                Next

                                ' The output interval is looked up from the same project-and-plan
                                ' base name, without the .hdf extension.
                                BreachHydrograph.Interval = GetHydrographOutputInterval(McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & RASPlanNum)
                                BreachHydrograph.IntervalInSeconds = GetInflowIntervalInSeconds(BreachHydrograph.Interval)

                                ' The flows array grows by one entry per row, and nFlows ends as
                                ' the last index. For example, three rows give nFlows = 2 and
                                ' Flows(0) to Flows(2).
                                For i = 0 To InlineStructOutput.GetLength(0) - 1
                                    BreachHydrograph.nFlows = i
                                    ReDim Preserve BreachHydrograph.Flows(i)
                                    BreachHydrograph.Flows(i) = InlineStructOutput(i, 0)
                                Next

                            End If
                        Next

                    End Using

                ElseIf McBreach.RasDamType = "LS" Then

                    '--------------------------------------------------------------------------------------------------
                    ' Get the maximum value from the faked up hydrograph, using the lateral structure name as
                    ' the key.
                    '--------------------------------------------------------------------------------------------------

                    Dim LatStructPathStart As String = "/Results/Unsteady/Output/Output Blocks/DSS Hydrograph Output/Unsteady Time Series/Lateral Structures/"

                    Dim filename2 As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & RASPlanNum & ".hdf"


                    Using reader As New H5Reader(filename2)

                        Dim structs As List(Of String) = reader.GetGroupNames(LatStructPathStart)

                        For Each structName As String In structs
                            ' The lateral-structure match uses the same comma-stripped dam ID as
                            ' the inline case.
                            If structName = GetRSIDWithoutCommas(McBreach.RasDamID) Then

                                Dim LatStructPath As String = LatStructPathStart & structName & "/Structure Variables"
                                Dim LatStructOutput(,) As Single = New Single(0, 0) {}

                                'Read the dataset
                                reader.ReadDataset(Of Single)(LatStructPath, LatStructOutput)

                                ' As in the inline case, the peak and the hydrograph both come
                                ' from column 0 of the dataset.
                                For i = 0 To LatStructOutput.GetLength(0) - 1
                                    If LatStructOutput(i, 0) > MaxQ Then
                                        MaxQ = LatStructOutput(i, 0)
                                    End If
                                Next

                                BreachHydrograph.Interval = GetHydrographOutputInterval(McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & RASPlanNum)
                                BreachHydrograph.IntervalInSeconds = GetInflowIntervalInSeconds(BreachHydrograph.Interval)

                                For i = 0 To LatStructOutput.GetLength(0) - 1
                                    BreachHydrograph.nFlows = i
                                    ReDim Preserve BreachHydrograph.Flows(i)
                                    BreachHydrograph.Flows(i) = LatStructOutput(i, 0)
                                Next

                            End If
                        Next

                    End Using

                ElseIf McBreach.RasDamType = "SA2D" Then


                    '--------------------------------------------------------------------------------------------------
                    ' Get the maximum value from the faked up hydrograph, using the SA/2D area connection name as
                    ' the key.
                    '--------------------------------------------------------------------------------------------------

                    Dim SA2DPathStart As String = "/Results/Unsteady/Output/Output Blocks/DSS Hydrograph Output/Unsteady Time Series/SA 2D Area Conn/"

                    Dim filename2 As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & RASPlanNum & ".hdf"


                    Using reader As New H5Reader(filename2)

                        Dim structs As List(Of String) = reader.GetGroupNames(SA2DPathStart)

                        For Each structName As String In structs

                            Dim RSID As String

                            ' For a connection inside a 2D area, the expected group name is the
                            ' trimmed upstream area name, a space and the trimmed dam ID. For
                            ' example, "Area1" and "Dam" give "Area1 Dam". Otherwise the trimmed
                            ' dam ID alone is used.
                            If McBreach.RASData.SA2D(McBreach.RASData.InlineSelectedIndex).Inside2DArea = True Then
                                RSID = Trim(McBreach.RASData.SA2D(McBreach.RASData.InlineSelectedIndex).UpStoArea) & " " & Trim(McBreach.RasDamID)
                            Else
                                RSID = Trim(McBreach.RasDamID)
                            End If

                            ' The group name is trimmed before the comparison, and the dam ID is
                            ' not stripped of commas as it is in the other two cases.
                            If Trim(structName) = RSID Then

                                Dim SA2DPath As String = SA2DPathStart & structName & "/Structure Variables"
                                Dim SA2DOutput(,) As Single = New Single(0, 0) {}

                                'Read the dataset
                                reader.ReadDataset(Of Single)(SA2DPath, SA2DOutput)

                                ' As in the other cases, the peak and the hydrograph both come
                                ' from column 0 of the dataset.
                                For i = 0 To SA2DOutput.GetLength(0) - 1
                                    If SA2DOutput(i, 0) > MaxQ Then
                                        MaxQ = SA2DOutput(i, 0)
                                    End If
                                Next

                                BreachHydrograph.Interval = GetHydrographOutputInterval(McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & RASPlanNum)
                                BreachHydrograph.IntervalInSeconds = GetInflowIntervalInSeconds(BreachHydrograph.Interval)

                                For i = 0 To SA2DOutput.GetLength(0) - 1
                                    BreachHydrograph.nFlows = i
                                    ReDim Preserve BreachHydrograph.Flows(i)
                                    BreachHydrograph.Flows(i) = SA2DOutput(i, 0)
                                Next

                            End If
                        Next

                    End Using

                End If



                ' Realization k's peak is stored at PeakQ(k), and nPeakQ holds the highest index
                ' filled. ReDim Preserve keeps the earlier realizations, including the merged
                ' ones.
                McBreach.Out.nPeakQ = imcb
                ReDim Preserve McBreach.Out.PeakQ(McBreach.Out.nPeakQ)
                McBreach.Out.PeakQ(McBreach.Out.nPeakQ) = MaxQ

                ' All statistics arrays are grown to the current realization number so that index
                ' k is valid for each of them.
                ReDim Preserve McBreach.Out.RunningMean(imcb)
                ReDim Preserve McBreach.Out.RunningVariance(imcb)
                ReDim Preserve McBreach.Out.RunningStdDev(imcb)
                ReDim Preserve McBreach.Out.RunningMedian(imcb)
                ReDim Preserve McBreach.Out.RunningSkew(imcb)
                ReDim Preserve McBreach.Out.RunningKurtosis(imcb)

                ReDim Preserve McBreach.Out.MeanPerc(imcb)
                ReDim Preserve McBreach.Out.SDPerc(imcb)
                ReDim Preserve McBreach.Out.SkewPerc(imcb)
                ReDim Preserve McBreach.Out.KurtPerc(imcb)


                '''''''''''''''''''''
                'Do Running Statistics
                '''''''''''''''''''''

                If imcb = 1 Then
                    ' A single peak has no spread, so the first realization sets the mean to that
                    ' peak and every other statistic and delta to zero. The mean sum also starts
                    ' from that peak.
                    McBreach.Out.RunningMean(imcb) = McBreach.Out.PeakQ(imcb)
                    McBreach.Out.MeanPerc(imcb) = 0

                    McBreach.Out.RunningVariance(imcb) = 0
                    McBreach.Out.RunningStdDev(imcb) = 0
                    McBreach.Out.SDPerc(imcb) = 0
                    McBreach.Out.RunningSkew(imcb) = 0
                    McBreach.Out.SkewPerc(imcb) = 0
                    McBreach.Out.RunningKurtosis(imcb) = 0
                    McBreach.Out.KurtPerc(imcb) = 0

                    lastRunningMeanSum = McBreach.Out.PeakQ(imcb)
                Else
                    ' Only the mean uses a carried sum, so when continuing, lastRunningMeanSum
                    ' must already hold the total of all earlier peaks.
                    lastRunningMeanSum = lastRunningMeanSum + McBreach.Out.PeakQ(imcb)
                    McBreach.Out.RunningMean(imcb) = lastRunningMeanSum / imcb
                    ' Every peak so far is taken again from the mean as it stands now, and the sums
                    ' are divided by n. For example, with peaks 100 then 200, the mean at n = 2 is
                    ' 150, the variance is (50^2 + 50^2) / 2 = 2500 and the SD is 50.
                    lastRunningVariance = 0 : lastRunningSkew = 0 : lastRunningKurtosis = 0
                    For k As Integer = 1 To imcb
                        lastRunningVariance += (McBreach.Out.PeakQ(k) - McBreach.Out.RunningMean(imcb)) ^ 2
                        lastRunningSkew += (McBreach.Out.PeakQ(k) - McBreach.Out.RunningMean(imcb)) ^ 3
                        lastRunningKurtosis += (McBreach.Out.PeakQ(k) - McBreach.Out.RunningMean(imcb)) ^ 4
                    Next

                    McBreach.Out.RunningVariance(imcb) = lastRunningVariance / imcb
                    McBreach.Out.RunningStdDev(imcb) = McBreach.Out.RunningVariance(imcb) ^ 0.5
                    ' Skewness = m3 / m2^1.5, and excess kurtosis = m4 / m2^2 - 3. With the same
                    ' two peaks, skew = 0 and kurtosis = 6250000 / 6250000 - 3 = -2.
                    McBreach.Out.RunningSkew(imcb) = (lastRunningSkew / imcb) / ((lastRunningVariance / imcb) ^ (3 / 2))
                    McBreach.Out.RunningKurtosis(imcb) = (lastRunningKurtosis / imcb) / ((lastRunningVariance / imcb) ^ 2) - 3

                    ' Each delta is the change from the previous realization as a percentage of
                    ' the current value. For example, means of 100 and then 150 give 100 * 50 /
                    ' 150 = 33.33.
                    McBreach.Out.MeanPerc(imcb) = 100 * ((McBreach.Out.RunningMean(imcb) - McBreach.Out.RunningMean(imcb - 1)) / McBreach.Out.RunningMean(imcb))
                    McBreach.Out.SDPerc(imcb) = 100 * ((McBreach.Out.RunningStdDev(imcb) - McBreach.Out.RunningStdDev(imcb - 1)) / McBreach.Out.RunningStdDev(imcb))
                    McBreach.Out.SkewPerc(imcb) = 100 * ((McBreach.Out.RunningSkew(imcb) - McBreach.Out.RunningSkew(imcb - 1)) / McBreach.Out.RunningSkew(imcb))
                    McBreach.Out.KurtPerc(imcb) = 100 * ((McBreach.Out.RunningKurtosis(imcb) - McBreach.Out.RunningKurtosis(imcb - 1)) / McBreach.Out.RunningKurtosis(imcb))
                End If

                ' Mean and deviation are shown to two decimals, and skew, kurtosis and the deltas
                ' to four.
                frmCompute.lblRunningMean.Text = "Mean = " & Math.Round(McBreach.Out.RunningMean(imcb), 2)
                frmCompute.lblRunningSD.Text = "Std. Deviation = " & Math.Round(McBreach.Out.RunningStdDev(imcb), 2)
                frmCompute.lblRunningSkew.Text = "Skewness = " & Math.Round(McBreach.Out.RunningSkew(imcb), 4)
                frmCompute.lblRunningKurt.Text = "Excess Kurtosis = " & Math.Round(McBreach.Out.RunningKurtosis(imcb), 4)

                frmCompute.lblMeanDelta.Text = "D% = " & Math.Round(McBreach.Out.MeanPerc(imcb), 4)
                frmCompute.lblSDDelta.Text = "D% = " & Math.Round(McBreach.Out.SDPerc(imcb), 4)
                frmCompute.lblSkewDelta.Text = "D% = " & Math.Round(McBreach.Out.SkewPerc(imcb), 4)
                frmCompute.lblKurtDelta.Text = "D% = " & Math.Round(McBreach.Out.KurtPerc(imcb), 4)


                'Statistics for loop time='
                '-----------------------------
                TempSpan = Now - LoopStartTime
                ' The first realization of this session sets the average split time directly. Each
                ' later split is folded into the average by count: with splits of 30 s and 40 s
                ' the average becomes (30 * 1 + 40) / 2 = 35 s.
                If imcb = lastCompleteRun Then
                    AvgRealTime = TempSpan.TotalSeconds
                    ' The timer is restarted after each split so the next one measures only one
                    ' realization.
                    LoopStartTime = Now
                ElseIf imcb > 1 Then
                    AvgRealTime = (AvgRealTime * (imcb - lastCompleteRun) + TempSpan.TotalSeconds) / (imcb - lastCompleteRun + 1)
                    LoopStartTime = Now
                End If

                ' The estimated total covers this session's SampleSize realizations, not the
                ' earlier ones. For example, 35 s * 50 gives 1750 s.
                EstTime = AvgRealTime * McBreach.SampleSize
                AvgElapsedTime = GetTimeAndUnitsFromSeconds(EstTime)


                'Display realization and information about breach
                '--------------------------------------------------
                frmCompute.AddText("Realization #" & imcb & " of " & lastCompleteRun - 1 + McBreach.SampleSize)
                frmCompute.Text = "Realization #" & imcb & " of " & lastCompleteRun - 1 + McBreach.SampleSize
                ' The split time is the span since the timer was last restarted, formatted by
                ' FormatLongDateTime.
                frmCompute.AddText("Split time = " & clsStringEditor.FormatLongDateTime(TempSpan.ToString, 2) & ".")
                frmCompute.AddText("Peak Q = " & Math.Round(MaxQ, 2))
                frmCompute.AddText("Final Bottom Elevation = " & BotElev)

                ' In multiple-of-height mode the raw ratio is logged next to the computed width.
                If McBreach.BProbType.MultipleOfBreachHeight = True Then
                    frmCompute.AddText("Final Bottom Width = " & BotWd & " Multiplier = " & Math.Round(McBreach.Out.BOut.Sample(imcb), 3))
                Else
                    frmCompute.AddText("Final Bottom Width = " & BotWd)
                End If
                frmCompute.AddText("Left Side Slope = " & LSS)
                frmCompute.AddText("Right Side Slope = " & RSS)
                If McBreach.TfProbType.UseErosionRateForFormationTime = True Then
                    ' In erosion-rate mode the raw rate is logged as well, with the length unit
                    ' taken from Unit(1).
                    frmCompute.AddText("Full Formation Time (hrs) = " & Tf & " Erosion Rate (" & Unit(1) & "/hr) = " & Math.Round(McBreach.Out.TfOut.Sample(imcb), 2))
                Else
                    frmCompute.AddText("Full Formation Time (hrs) = " & Tf)
                End If
                frmCompute.AddText("Trigger Failure Starting WS = " & Init)
                frmCompute.AddText("Breach Weir Coef = " & Cd)
                ' The label depends only on the sampled value. For example, 0.7 is reported as
                ' Sine and 0.5 as Linear.
                If Prog > 0.5 Then
                    frmCompute.AddText("Progression = Sine, Sampled Value = " & Math.Round(Prog, 3))
                Else
                    frmCompute.AddText("Progression = Linear, Sampled Value = " & Math.Round(Prog, 3))
                End If

                ' Failure mode 0 is reported as overtopping, and the piping values are still
                ' listed but marked as not used. Mode 1 is reported as piping.
                If McBreach.FailureMode = 0 Then
                    frmCompute.AddText("Failure Mode = Overtopping")
                    ' A value equal to UndefinedDouble is written as an empty field rather than as
                    ' a number.
                    If Cpipe = UndefinedDouble Then
                        frmCompute.AddText("Piping Coefficient (Not Used) = ")
                    Else
                        frmCompute.AddText("Piping Coefficient (Not Used) = " & Cpipe)
                    End If

                    If ElPipe = UndefinedDouble Then
                        frmCompute.AddText("Initial Piping Elev (Not Used) = ")
                    Else
                        frmCompute.AddText("Initial Piping Elev (Not Used) = " & ElPipe)
                    End If

                ElseIf McBreach.FailureMode = 1 Then
                    frmCompute.AddText("Failure Mode = Piping")
                    frmCompute.AddText("Piping Coefficient = " & Cpipe)
                    ' When the piping elevation was raised, both the sampled and the used
                    ' elevation are logged, and the flag is cleared here.
                    If pipingElevLimited = False Then
                        frmCompute.AddText("Initial Piping Elev = " & ElPipe)
                    Else
                        frmCompute.AddText("Computed Piping Elev = " & PipElev & ". Piping Elev used = " & ElPipe)
                        pipingElevLimited = False
                    End If
                End If

                If McBreach.Flows.UseFlowMultiplier = False Then
                    frmCompute.AddText("Flow Multiplier = NA")
                Else
                    frmCompute.AddText("Flow Multiplier = " & InflowMultiplierValue)
                End If
                If McBreach.Flows.UseDurationMultiplier = False Then
                    frmCompute.AddText("Flow Duration Multiplier = NA")
                Else
                    frmCompute.AddText("Flow Duration Multiplier = " & InflowDurationMultiplierValue)
                End If
                ' Peak inflow is reported only when at least one multiplier is on, because only
                ' then does PeakInflowValue come from this realization's rebuilt hydrograph.
                If McBreach.Flows.UseFlowMultiplier = False And McBreach.Flows.UseDurationMultiplier = False Then
                    frmCompute.AddText("Peak Inflow Value = NA")
                Else
                    frmCompute.AddText("Peak Inflow Value = " & Math.Round(PeakInflowValue, 0))

                End If
                frmCompute.AddText(RealizationLogStr)

                frmCompute.AddText("")
                frmCompute.lstMessages.ClearSelected()
                '
                '  Update Plot
                '
                If mnuShowInflowHydrographWhileComputing.Checked = True Then
                    ' The inflow plot receives InflowHydroData, which is filled only when a
                    ' multiplier is on.
                    PlotFlowHydrographWhileComputing(InflowHydroData, FlowHydroFormGood, FlowHydroChartGood, FirstTimeShowFlowHydrgraph, imcb)
                End If

                If mnuShowBreachHydrographWhileComputing.Checked = True Then
                    PlotFlowHydrographWhileComputing(BreachHydrograph, FlowHydroFormBreach, FlowHydroChartBreach, FirstTimeShowBreachHydrgraph, imcb)
                End If


                '======================================================================================================



                Times(2) = (McBreach.SampleSize - (imcb - lastCompleteRun + 1)) * AvgRealTime
                RemTime = GetTimeAndUnitsFromSeconds(Times(2))

                frmCompute.txtTotalTime.Text = "Approx. Total Time: " & AvgElapsedTime
                frmCompute.txtTimeRemaining.Text = "Approx. Time Remaining: " & RemTime
                frmCompute.txtSplitTime.Text = "Avg. Split Time: " & Math.Round(AvgRealTime, 2) & " s."
                ' The finish estimate adds the remaining seconds to the current time.
                Dim FinishTime As Date = Now + TimeSpan.FromSeconds(Times(2))
                frmCompute.txtEndTime.Text = "Approximate Finish: " & FinishTime.ToString("MMM dd, yyyy  HH:mm")
                '
                '  Add values to chart
                '
                If imcb = lastCompleteRun Then
                    For AvgPeakQChart = 1 To McBreach.Out.nPeakQ
                        MeanSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.RunningMean(AvgPeakQChart))
                        SDSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.RunningStdDev(AvgPeakQChart))
                        SkewSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.RunningSkew(AvgPeakQChart))
                        KurtSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.RunningKurtosis(AvgPeakQChart))

                        PercDeltaMeanSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.MeanPerc(AvgPeakQChart))
                        PercDeltaSDSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.SDPerc(AvgPeakQChart))
                        PercDeltaSkewSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.SkewPerc(AvgPeakQChart))
                        PercDeltaKurtSeries.Points.AddXY(AvgPeakQChart, McBreach.Out.KurtPerc(AvgPeakQChart))
                    Next
                Else

                    MeanSeries.Points.AddXY(imcb, McBreach.Out.RunningMean(imcb))

                    SDSeries.Points.AddXY(imcb, McBreach.Out.RunningStdDev(imcb))
                    SkewSeries.Points.AddXY(imcb, McBreach.Out.RunningSkew(imcb))
                    KurtSeries.Points.AddXY(imcb, McBreach.Out.RunningKurtosis(imcb))

                    PercDeltaMeanSeries.Points.AddXY(imcb, McBreach.Out.MeanPerc(imcb))
                    PercDeltaSDSeries.Points.AddXY(imcb, McBreach.Out.SDPerc(imcb))
                    PercDeltaSkewSeries.Points.AddXY(imcb, McBreach.Out.SkewPerc(imcb))
                    PercDeltaKurtSeries.Points.AddXY(imcb, McBreach.Out.KurtPerc(imcb))
                End If

                'Set the axis label format and range for the skewness, kurtosis and delta% charts
                '-------------------------------------------------
                If imcb > 1 Then
                    SkewArea.AxisY.LabelStyle.Format = "0.000"
                    KurtArea.AxisY.LabelStyle.Format = "0.000"

                    PercDeltaMeanArea.AxisY.LabelStyle.Format = "0.000"
                    PercDeltaSDArea.AxisY.LabelStyle.Format = "0.000"
                    PercDeltaSkewArea.AxisY.LabelStyle.Format = "0.000"
                    PercDeltaKurtArea.AxisY.LabelStyle.Format = "0.000"

                    PercDeltaMeanArea.AxisY.Minimum = -10
                    PercDeltaMeanArea.AxisY.Maximum = 10
                    PercDeltaMeanArea.AxisY.Interval = 5

                    PercDeltaSDArea.AxisY.Minimum = -10
                    PercDeltaSDArea.AxisY.Maximum = 10
                    PercDeltaSDArea.AxisY.Interval = 5

                    PercDeltaSkewArea.AxisY.Minimum = -10
                    PercDeltaSkewArea.AxisY.Maximum = 10
                    PercDeltaSkewArea.AxisY.Interval = 5

                    PercDeltaKurtArea.AxisY.Minimum = -10
                    PercDeltaKurtArea.AxisY.Maximum = 10
                    PercDeltaKurtArea.AxisY.Interval = 5

                End If

                ' The loop stops only after the current realization has been run, logged and
                ' charted. Clearing the flag means the next Compute does not stop at once.
                If QuitTag = True Then
                    QuitTag = False
                    Exit For
                End If

                frmCompute.lstMessages.ClearSelected()

                'Re-initialize variables
                MaxQ = -901
            Next imcb

            ' Overall statistics are computed after the loop, including when it was stopped early.
            Call GetOutputStatistics(frmCompute)

            If mnuShowInflowHydrographWhileComputing.Checked = True Then
                ' The plot windows get their control box once the loop is over, so the user can
                ' close them.
                FlowHydroFormGood.ControlBox = True
            End If
            If mnuShowBreachHydrographWhileComputing.Checked = True Then
                FlowHydroFormBreach.ControlBox = True
            End If
            '--------------------------------------------------------

            Dim scratchFile As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile & ".scratch"
            ' The scratch copy and the live flow file name are given to RenameDataFile.
            Dim flowFile As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile
            Call RenameDataFile(scratchFile, flowFile)
        End If

        Dim endTime As Date = Now
        lblStatus.Text = "Simulation Complete"
        ' TimeSpan converts to its standard day-and-clock text, which FormatLongDateTime then
        ' reformats.
        Dim ElapsedTime As String = Convert.ToString((endTime - strtTime))

        frmCompute.Text = ""
        frmCompute.Text = "Simulation Complete."
        frmCompute.AddText("")
        frmCompute.AddText("Simulation Complete at " & endTime.ToString("MMM dd, yyyy  HH:mm:ss"))
        frmCompute.AddText("Elapsed Time: " & clsStringEditor.FormatLongDateTime(ElapsedTime, 0) & ".")
        frmCompute.AddText("Average Split Time: " & Math.Round(AvgRealTime, 2) & ".s.")
        frmCompute.lstMessages.ClearSelected()
        ' The Close button on the progress form is shown only when the run has completed.
        frmCompute.btnClose.Visible = True
        frmCompute.btnClose.Text = "Close"

        Dim logFile As String = Nothing
        lblStatus.Text = "Writing progress window to file..."
        ' The progress window is written to the log before HEC-RAS is closed, so a close error
        ' added below appears only in the window.
        WriteProgressWindowToFile(frmCompute, logFile, True)
        ' Statistics are written to file whether realizations were computed or only samples were
        ' produced.
        Call WriteStatsToFile()


        Try
            ' A failure while closing HEC-RAS is reported in the progress window, and the button
            ' and cursor are still restored.
            clsRAS.CloseRAS()
        Catch ex As Exception
            frmCompute.AddText("Error closing HEC-RAS.  " & ex.ToString)
        End Try

        lblStatus.Text = "Finished!"
        Me.Cursor = Cursors.Default
        ' The button is turned back on last, after the files are written and HEC-RAS is closed.
        btnCompute.Enabled = True

    End Sub

End Class
