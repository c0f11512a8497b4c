Imports System.Globalization

''' <summary>
''' Compute through btnCompute_Click and the menu on a copy of the test HEC-RAS
''' project run by the RAS507 stand-in, read back from the files the run writes; then the sampling,
''' log read-back and statistics rules the compute rests on.
''' </summary>
Public Class ComputeTests
    Implements IDisposable

    ''' <summary>
    ''' Kept so Dispose can put back the culture that the constructor replaces with the invariant
    ''' one.
    ''' </summary>
    Private ReadOnly _culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the user's own setting
    ''' before the constructor writes "False"; Dispose writes it back.
    ''' </summary>
    Private ReadOnly _openLast As String = GetSetting("McBreach", "Startup", "OpenLastFile", "False")
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test runs on its own copy of the study
    ''' data.
    ''' </summary>
    Private ReadOnly _dir As String = Study.CopyData()
    ''' <summary>
    ''' Set only by Start; tests that never call Start leave it Nothing, which Dispose allows for.
    ''' </summary>
    Private main As frmMain

    Public Sub New()
        ' The program writes and reads numbers with the current culture; HEC-RAS files want ".".
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        ' The user's value was saved in _openLast and is restored in Dispose.
        SaveSetting("McBreach", "Startup", "OpenLastFile", "False")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot first, because disposing a form changes Application.OpenForms
        ' while it is being walked.
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmCompute Or TypeOf x Is frmPlot).ToList()
            f.Dispose()
        Next
        main?.Dispose()
        SaveSetting("McBreach", "Startup", "OpenLastFile", _openLast)
        Threading.Thread.CurrentThread.CurrentCulture = _culture
    End Sub

    ''' <summary>
    ''' The program's main window with the test project linked, the given dam selected, the invert
    ''' uniform from 975 to 990 and every other parameter deterministic, as a user would set them.
    ''' </summary>
    Private Sub Start(dam As String, size As Integer)
        ' The shared project state is replaced so nothing set by an earlier test reaches this run.
        McBreach = New McBreachStruct
        McBreachFile = Nothing
        main = Global.McBreach.My.MyProject.Forms.frmMain
        main.Show()
        ' The run's output files are named from this path, e.g. Study.mcbLog.out,
        ' Study.mcbStats.out and Study.mcb.smp, as Logged and the assertions read them.
        McBreachFile = Path.Combine(_dir, "Study.mcb")
        main.LoadRASProjectVariables(New RAS507.HECRASController, Path.Combine(_dir, "DamTest.prj"))
        main.PopulatePlanCombo(McBreach.Plans)
        ' The dam ID is set before the dam list is filled, so it is already in place when
        ' PopulateDamCombo runs.
        McBreach.RasDamID = dam
        main.PopulateDamCombo()
        ' Index 0 of each mode combo is the deterministic mode; the other combos take their first
        ' entry.
        For Each c In {main.cboProbModeInv, main.cboProbModeB, main.cboProbModeLSS, main.cboProbModeRSS, main.cboProbModeTf, main.cboProbModeInit, main.cboProbModeCd, main.cboProbModeProg, main.cboProbModeCPipe, main.cboProbModeElPipe, main.cboFailureMode, main.cboSampleMethod, main.cboProgTypes}
            c.SelectedIndex = 0
        Next
        main.txtInvValue.Text = "980" : main.txtBValue.Text = "60" : main.txtLSSValue.Text = "1" : main.txtRSSValue.Text = "1" : main.txtTfValue.Text = "1"
        main.txtInitValue.Text = "1000" : main.txtCdValue.Text = "2.6" : main.txtCPipeValue.Text = "0.5" : main.txtElPipeValue.Text = "975"
        main.txtSampleSize.Text = CStr(size)
        ' Only the invert varies, so each realization breaches at a different elevation and gives
        ' its own peak.
        Uniform(main.cboProbModeInv, main.cboDistributionInv, main.txtInvMin, main.txtInvMax, "975", "990")
    End Sub

    ''' <summary>
    ''' Mode index 1 is probabilistic, and distribution index 0 is uniform with the given bounds.
    ''' </summary>
    Private Shared Sub Uniform(mode As ComboBox, dist As ComboBox, min As TextBox, max As TextBox, low As String, high As String)
        mode.SelectedIndex = 1 : dist.SelectedIndex = 0 : min.Text = low : max.Text = high
    End Sub

    ''' <summary>
    ''' PerformClick runs the compute handler to its end before returning, so every dialog it opens
    ''' has been answered, and its text kept, by the time Texts is read.
    ''' </summary>
    Private Function Compute(ParamArray answers() As String) As List(Of String)
        Using d As New Dialogs(answers)
            main.btnCompute.PerformClick()
            Return d.Texts
        End Using
    End Function

    ''' <summary>
    ''' Val reads only the leading number after "key = ", so "Final Bottom Width = 40 Multiplier =
    ''' 2" gives 40. Each matching line yields one value, in log order.
    ''' </summary>
    Private Shared Function Logged(key As String) As Double()
        Return File.ReadAllLines(McBreachFile & "Log.out").Where(Function(l) l.StartsWith(key & " = ")).
            Select(Function(l) Val(l.Substring(key.Length + 3))).ToArray()
    End Function

    ''' <summary>
    ''' The untouched file shipped beside the test binaries, used to check that a run leaves its
    ''' copy as it found it.
    ''' </summary>
    Private Shared Function Original(name As String) As String
        Return File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", name))
    End Function

    ''' <summary>
    ''' The plan file keeps a dam's breach geometry on the line right after its "Breach Loc=" line.
    ''' </summary>
    Private Function BreachGeom(loc As String) As String
        Dim plan = File.ReadAllLines(Path.Combine(_dir, "DamTest.p01")).ToList()
        Return plan(plan.IndexOf("Breach Loc=" & loc) + 1)
    End Function

    <Fact>
    Public Sub ComputeRunsEveryRealizationAndWritesTheResults()
        Start("Dam Creek, Main, 500", 5)
        ' Width is a multiple of height with 10-wide monoliths, which is why every logged width
        ' must be a multiple of 10.
        main.chkMultOfHeight.Checked = True : main.txtCrestEl.Text = "1000" : main.txtMonolithWidth.Text = "10"
        main.cboProbModeB.SelectedIndex = 1 : main.cboDistributionB.SelectedIndex = 1
        main.txtBMin.Text = "1" : main.txtBMax.Text = "4" : main.txtBMean.Text = "2.5" : main.txtBStdDev.Text = "0.5"
        ' With the erosion-rate box checked, 50 is taken as a rate, not as a formation time.
        main.chkErosionRate.Checked = True : main.txtTfValue.Text = "50"
        main.mnuPreservePeakForInflowDurationAdjustment.Checked = True
        With McBreach.Flows
            .SelectedHydrograph = 1 : .SelectedHydrographName = "Dam Creek, Main, 1000"
            ' The inflow multiplier is sampled uniformly between 0.8 and 1.2, and the duration
            ' multiplier is fixed at 1.5.
            .UseFlowMultiplier = True : .FlowMode = 1 : .FlowDist = 0 : .FlowMin = 0.8 : .FlowMax = 1.2
            .UseDurationMultiplier = True : .DurationMode = 0 : .DurationValue = 1.5
        End With

        Compute("No")

        Assert.Equal("Finished!", main.lblStatus.Text)
        Dim peaks = Logged("Peak Q"), inverts = Logged("Final Bottom Elevation"), widths = Logged("Final Bottom Width")
        Assert.Equal(5, peaks.Distinct().Count())
        Assert.All(widths, Sub(w) Assert.Equal(0, w Mod 10))
        Dim smp = File.ReadAllLines(McBreachFile & ".smp")
        ' Val stops at the first comma, so each sample row after the header gives its invert, the
        ' first column.
        Assert.Equal(inverts, smp.Skip(1).Select(Function(l) Val(l)))
        ' Column 11 is the inflow-duration multiplier, the last field in the sample header.
        Assert.All(smp.Skip(1), Sub(l) Assert.Equal("1.5", l.Split(","c)(11)))
        ' After the run, the plan holds the fifth (last) realization's width, invert and formation
        ' time, with 2.6 as the weir coefficient.
        Assert.Equal("Breach Geom=150," & widths(4) & "," & inverts(4) & ",1,1,False,,," & Logged("Full Formation Time (hrs)")(4) & ",2.6", BreachGeom("Dam Creek,Main,500,True,"))
        ' The other dam's breach line must come through the run unchanged.
        Assert.Equal("Breach Geom=450,100,960,1,1,False,,,1,2.6", BreachGeom("Dam Creek,Main,900,True,"))
        Assert.Equal(Original("DamTest.u01"), File.ReadAllText(Path.Combine(_dir, "DamTest.u01")))
        Assert.False(File.Exists(Path.Combine(_dir, "DamTest.u01.scratch")))
        Dim stats = File.ReadAllLines(McBreachFile & "Stats.out")
        Assert.Equal(7, stats.Length)
        ' Characters 16 to 23 of the seventh line hold the mean, printed rounded, hence the
        ' half-unit tolerance.
        Assert.InRange(Val(stats(6).Substring(16, 8)) - peaks.Average(), -0.51, 0.51)
        Dim q = McBreach.Out.PeakQ.Skip(1)
        ' This is the population deviation (it divides by n) over PeakQ from index 1, rounded to
        ' two places as the compute window shows it.
        Dim sd = Math.Sqrt(q.Select(Function(x) (x - q.Average()) ^ 2).Average())
        Assert.Equal("Std. Deviation = " & Math.Round(sd, 2), Application.OpenForms.OfType(Of frmCompute).Last().lblRunningSD.Text)
    End Sub

    <Fact>
    Public Sub ComputeSampleOnlyWritesTheSampleAndRunsNoRealization()
        Start("Dam Creek, Main, 500", 4)
        ' "Yes" goes to the first message box and "No" to the second.
        Using d As New Dialogs("Yes", "No")
            main.mnuComputeSampleOnly.PerformClick()
        End Using
        Assert.Equal("Finished!", main.lblStatus.Text)
        ' The sample file has a header plus one row per realization: 1 + 4 = 5 lines.
        Assert.Equal(5, File.ReadAllLines(McBreachFile & ".smp").Length)
        Assert.Empty(Logged("Peak Q"))
        Assert.Equal(Original("DamTest.p01"), File.ReadAllText(Path.Combine(_dir, "DamTest.p01")))
        Assert.False(File.Exists(Path.Combine(_dir, "DamTest.p01.hdf")))
        ' The sample-only flag must be cleared again once the menu action ends.
        Assert.False(ComputeSampleOnly)
    End Sub

    <Fact>
    Public Sub ContinuedRunCarriesOnFromThePreviousLog()
        Start("Levee Breach", 3)
        ' Failure mode index 1 with the piping elevation limit, so the piping coefficient below is
        ' used.
        main.cboFailureMode.SelectedIndex = 1 : main.mnuLimitPipingEl.Checked = True
        Uniform(main.cboProbModeCPipe, main.cboDistributionCPipe, main.txtCPipeMin, main.txtCPipeMax, "0.3", "0.7")
        main.mnuShowBreachHydrographWhileComputing.Checked = True
        Compute("No")
        Dim first = Logged("Peak Q")

        ' The second run numbers its realizations 4 to 6 of 6 and keeps the first three from the
        ' log.
        main.chkContinueFromPrevious.Checked = True
        Compute("No")

        Assert.Equal("Finished!", main.lblStatus.Text)
        Dim log = File.ReadAllLines(McBreachFile & "Log.out")
        Assert.Equal({"Realization #1 of 3", "Realization #2 of 3", "Realization #3 of 3", "Realization #4 of 6", "Realization #5 of 6", "Realization #6 of 6"},
                     log.Where(Function(l) l.StartsWith("Realization #")))
        Dim peaks = Logged("Peak Q")
        Assert.Equal(first, peaks.Take(3))
        ' The line after the statistics header is "Mean = ...", printed to two decimals, hence the
        ' 0.011 tolerance.
        Dim mean = log(Array.IndexOf(log, "Final Statistics of 6 Peak Flows") + 1)
        Assert.StartsWith("Mean = ", mean)
        Assert.InRange(Val(mean.Substring(7)) - peaks.Average(), -0.011, 0.011)
        Assert.Equal(8, File.ReadAllLines(McBreachFile & "Stats.out").Length)
        Dim plot = Application.OpenForms.OfType(Of frmPlot).Last()
        ' The breach-hydrograph chart holds only the realizations computed in this run, not those
        ' read back from the log.
        Assert.Equal({"Realization 4", "Realization 5", "Realization 6"}, plot.chrtPlot.Series.Select(Function(s) s.Name))
    End Sub

    <Fact>
    Public Sub ReadSampleFileRunsTheFileValuesAndTakesItsSize()
        Start("Dam Creek, Main, 500", 5)
        ' Twelve fields per row, in the header's order: Inv, B, LSS, RSS, Tf, Init, Cd, Prog,
        ' CPipe, ElPipe, InflowMult, InflowDur.
        Dim rows = {"981,50,1,1,1,1000,2.6,0,0.5,975,,", "982,70,1,1,1,1000,2.6,0,0.5,975,,"}
        McBreach.SampleFileToRead = Path.Combine(_dir, "In.smp")
        File.WriteAllLines(McBreach.SampleFileToRead, {"Inv, B, LSS, RSS, Tf, Init, Cd, Prog, CPipe, ElPipe, InflowMult, InflowDur"}.Concat(rows))
        ' Sample method index 1 reads the sample from McBreach.SampleFileToRead instead of
        ' generating it.
        main.cboSampleMethod.SelectedIndex = 1

        ' The second answer dismisses the notice that the sample size changed to match the file's
        ' two rows.
        Dim texts = Compute("No", "OK")

        Assert.Contains("The sample size has been changed", texts.Last())
        Assert.Equal("2", main.txtSampleSize.Text)
        Assert.Equal({981.0, 982.0}, Logged("Final Bottom Elevation"))
        ' The last row run, with invert 982 and width 70, is the one left in the plan.
        Assert.Equal("Breach Geom=150,70,982,1,1,False,,,1,2.6", BreachGeom("Dam Creek,Main,500,True,"))
        Assert.Equal(rows, File.ReadAllLines(McBreachFile & ".smp").Skip(1))
    End Sub

    <Fact>
    Public Sub ComputeWindowQuitsStatisticsPanelChartsAndHecRasToggle()
        Start("Dam Creek, Main, 900", 6)
        Dim w As frmCompute = Nothing
        ' The timer fires on this thread while the compute handler pumps messages, and it acts
        ' only once the second realization has been listed.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               w = Application.OpenForms.OfType(Of frmCompute).LastOrDefault()
                               If w Is Nothing OrElse Not w.lstMessages.Items.Contains("Realization #2 of 6") Then Return
                               t.Stop()
                               w.btnStats.PerformClick()
                               w.radPercentDifferenceStatistics.Checked = True
                               w.btnShowRAS.PerformClick()
                               w.btnClose.PerformClick()
                           End Sub
        t.Start()
        Dim texts = Compute("No", "OK")
        t.Dispose()

        Assert.Contains("Are you sure you want to terminate the simulation?  All computations will be lost!", texts)
        Dim n = Logged("Peak Q").Length
        ' Closing takes effect while the run goes on, so only a bounded number of realizations
        ' finish: three to five are accepted.
        Assert.InRange(n, 3, 5)
        Assert.Contains("Final Statistics of " & n & " Peak Flows", w.lstMessages.Items.Cast(Of String))
        Assert.Equal("Close", w.btnClose.Text)
        ' The width of the compute window once its statistics panel is open.
        Assert.Equal(947, w.Width)
        Assert.True(w.chrtPercDeltaMean.Visible And Not w.chrtAvgPeakFlows.Visible)
        ' btnShowRAS flips the global ShowRAS, which started False in this test.
        Assert.True(ShowRAS)
        Assert.False(QuitTag)
    End Sub

    <Fact>
    Public Sub GeneratedSamplesFollowTheirDistributions()
        ' Sample arrays are one-based, so index 0 is skipped in each check.
        SetVariableDefaults()
        Using w As New frmCompute
            Dim x() As Double = Nothing, mean, sd As Double
            GenerateRandomSample(0, 0, 3, 0, 0, 0, 0, 7, x, mean, sd, "Deterministic", w)
            Assert.Equal({7.0, 7.0, 7.0}, x.Skip(1))
            GenerateRandomSample(1, 0, 4000, 10, 20, 0, 0, 0, x, mean, sd, "Uniform", w)
            Assert.Equal(4000, x.Skip(1).Distinct().Count())
            Assert.All(x.Skip(1), Sub(v) Assert.InRange(v, 10, 20))
            Assert.InRange(mean, 14.7, 15.3)
            GenerateRandomSample(1, 1, 4000, UndefinedDouble, UndefinedDouble, 5, 2, 0, x, mean, sd, "Normal", w)
            Assert.InRange(mean, 4.85, 5.15)
            Assert.InRange(sd, 1.9, 2.1)
            ' Between 0 and 10 with 2, the expected mean is (0 + 10 + 2) / 3 = 4.
            GenerateRandomSample(1, 2, 4000, 0, 10, 2, 0, 0, x, mean, sd, "Triangular", w)
            Assert.InRange(mean, 3.85, 4.15)
            Assert.All(x.Skip(1), Sub(v) Assert.InRange(v, 0, 10))
            GenerateRandomSample(1, 3, 4000, UndefinedDouble, UndefinedDouble, 1, Math.E, 0, x, mean, sd, "Lognormal", w)
            Assert.InRange(mean, Math.E - 0.25, Math.E + 0.25)
        End Using
    End Sub

    <Fact>
    Public Sub LogReadBackRebuildsThePreviousRealizations()
        Dim log = Path.Combine(_dir, "Log.out")
        File.WriteAllLines(log, {"Simulation Begins at now.", "Realization #1 of 2", "Split time = 0.1 seconds.", "Peak Q = 100",
            "Final Bottom Elevation = 980.5", "Final Bottom Width = 40 Multiplier = 2", "Left Side Slope = 1", "Right Side Slope = 1.5",
            "Full Formation Time (hrs) = 0.8 Erosion Rate (ft/hr) = 50", "Trigger Failure Starting WS = 1000", "Breach Weir Coef = 2.6",
            "Progression = Sine, Sampled Value = 0.7", "Failure Mode = Piping", "Piping Coefficient = 0.5",
            "Computed Piping Elev = 974.65. Piping Elev used = 980.5", "Flow Multiplier = 1.1", "Flow Duration Multiplier = NA",
            "Realization Computed Normally.", "", "Realization #2 of 2", "Peak Q = 200", "Final Bottom Width = 60", "Full Formation Time (hrs) = 2",
            "Initial Piping Elev = 990", "", "Final Statistics of 2 Peak Flows", "Mean = 150"})
        Using w As New frmCompute, f As New frmMain
            Dim prev As McBreachOutputStruct, last As Integer, m, v, s, k As Double
            f.ReadLogOutputFileToOutputStructure(w, prev, log, last, m, v, s, k)
            ' last is the number the next realization takes: two were read, so it is 3.
            Assert.Equal(3, last)
            Assert.Equal(2, prev.nPeakQ)
            Assert.Equal({100.0, 200.0}, prev.PeakQ.Skip(1))
            ' Where a line has a second value, that one is stored: the width multiplier 2, the
            ' erosion rate 50, the sampled progression 0.7 and the computed piping elevation
            ' 974.65.
            Assert.Equal({980.5, 2, 1, 1.5, 50, 1000, 2.6, 0.7, 0.5, 974.65, 1.1},
                         {prev.InvOut, prev.BOut, prev.LSSOut, prev.RSSOut, prev.TfOut, prev.InitOut, prev.CdOut, prev.ProgOut, prev.CpipeOut, prev.ElPipeOut, prev.InflowMultOut}.Select(Function(o) o.Sample(1)))
            ' The second realization has only some lines; the width 60, the time 2 and "Initial
            ' Piping Elev" 990 are stored.
            Assert.Equal({60.0, 2, 990}, {prev.BOut, prev.TfOut, prev.ElPipeOut}.Select(Function(o) o.Sample(2)))
            ' The sums rebuilt from peaks 100 and 200 (mean 150): total 300, squared deviations
            ' 2500 + 2500 = 5000, cubed deviations 0, fourth powers 2 × 50⁴ = 12500000.
            Assert.Equal({300.0, 5000, 0, 12500000}, {m, v, s, k})
            ' Population deviation √(5000 / 2) = 50; excess kurtosis (12500000 / 2) / 50⁴ − 3 =
            ' −2.
            Assert.Equal({150.0, 50, 0, -2}, {prev.RunningMean(2), prev.RunningStdDev(2), prev.RunningSkew(2), prev.RunningKurtosis(2)})
            ' Every log line read is echoed to the window, followed by a closing message.
            Assert.Equal(25, w.lstMessages.Items.Count)
            Assert.Equal("Read 2 realizations of the previous simulation.", w.lstMessages.Items(24))
        End Using
    End Sub

    <Fact>
    Public Sub OutputStatisticsOfThePeakFlows()
        McBreach.ExceedanceTarget = 20
        Using w As New frmCompute, f As New frmMain
            ' Index 0 of PeakQ is unused; nPeakQ gives how many peaks follow it.
            McBreach.Out.PeakQ = {0, 10, 2, 4, 1, 3} : McBreach.Out.nPeakQ = 5
            f.GetOutputStatistics(w)
            McBreach.Out.PeakQ = {0, 4, 1, 3, 2} : McBreach.Out.nPeakQ = 4
            f.GetOutputStatistics(w)
            ' Both calls add to the same list, and each block ends with a blank line. For 10, 2,
            ' 4, 1, 3 the squared deviations from 4 total 50, and √(50 / 5) = 3.16. For 4, 1, 3, 2
            ' they total 5, and √(5 / 4) = 1.12.
            Assert.Equal({"Final Statistics of 5 Peak Flows", "Mean = 4", "Median = 3", "Std. Deviation = 3.16", "Skewness = 1.1384",
                          "Excess Kurtosis = -0.212", "Minimum = 1.  Maximum = 10.", "20% Exceedance Peak Flow = 4", "",
                          "Final Statistics of 4 Peak Flows", "Mean = 2.5", "Median = 2.5", "Std. Deviation = 1.12", "Skewness = 0",
                          "Excess Kurtosis = -1.36", "Minimum = 1.  Maximum = 4.", "20% Exceedance Peak Flow = 4", ""}, w.lstMessages.Items.Cast(Of String))
        End Using
    End Sub
End Class
