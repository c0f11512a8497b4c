Imports System.Globalization
Imports System.Threading

''' <summary>
''' The main window's menu items, buttons and inputs, driven through its own
''' handlers on a fresh default instance (the one SetUnitsInForms addresses), dialogs answered by
''' Dialogs. The settings, the culture and the other forms are put back after each test.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' Set once per test to a newly created default instance of frmMain.
    ''' </summary>
    Private ReadOnly main As frmMain
    Private ReadOnly dir As String = Study.CopyData()
    ''' <summary>
    ''' Read by the field initializers before the constructor overwrites the setting; Dispose writes
    ''' both values back.
    ''' </summary>
    Private ReadOnly keep As String() = {GetSetting("McBreach", "Startup", "OpenLastFile", "False"), GetSetting("McBreach", "Startup", "LastFileOpened", "")}
    Private ReadOnly culture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        SaveSetting("McBreach", "Startup", "OpenLastFile", "False")
        McBreach = New McBreachStruct
        McBreachFile = Nothing
        ' Global option flags start False, which the toggle test relies on for its first click to
        ' turn each one on.
        OpenLastFile = False : ShowRAS = False : LimitPipingEl = False
        ' Setting a My.Forms default instance to Nothing drops the old form, so the next read
        ' creates a new one.
        Global.McBreach.My.MyProject.Forms.frmMain = Nothing
        main = Global.McBreach.My.MyProject.Forms.frmMain
        main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Marked saved so that closing the forms below is not held up by the unsaved-changes
        ' question.
        McBreachSaved = True
        ' Newest forms close first, so the main window closes last; ToList snapshots the
        ' collection, which shrinks as forms close.
        For Each f In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            f.Close()
        Next
        SaveSetting("McBreach", "Startup", "OpenLastFile", keep(0))
        SaveSetting("McBreach", "Startup", "LastFileOpened", keep(1))
        Thread.CurrentThread.CurrentCulture = culture
    End Sub

    ''' <summary>Clicks the item, answers its dialogs and returns the texts of its message boxes.</summary>
    Private Shared Function Click(item As Object, ParamArray answers() As String) As String
        ' The dialogs are answered while PerformClick runs, so Texts is complete when it returns;
        ' it joins to "" when no message box appeared.
        Using d As New Dialogs(answers)
            If TypeOf item Is ToolStripItem Then CType(item, ToolStripItem).PerformClick() Else CType(item, Button).PerformClick()
            Return String.Join("|", d.Texts)
        End Using
    End Function

    Private Shared Function Opened(Of T As Form)() As T
        ' The most recently opened form of that type, or Nothing if none is open.
        Return Application.OpenForms.OfType(Of T).LastOrDefault()
    End Function

    Private Function Project() As String
        Return Path.Combine(dir, "DamTest.prj")
    End Function

    ''' <summary>The inputs a project file keeps, as the form shows them.</summary>
    Private Function Inputs() As String
        With main
            Return String.Join("|", .txtSampleSize.Text, .txtProbTarget.Text, .cboFailureMode.SelectedIndex, .cboProbModeTf.SelectedIndex,
                .cboDistributionTf.SelectedIndex, .txtTfMean.Text, .txtTfStdDev.Text, .chkErosionRate.Checked, .cboProgTypes.SelectedIndex,
                .txtElPipeValue.Text, .mnuLimitPipingEl.Checked, .lblUnitSystem.Text, .lblRasProject.Text, .cboRasPlan.Text, .cboDam.Text)
        End With
    End Function

    <Fact>
    Public Sub NewClearsTheProjectAndItsHecRasLink()
        ' The answer is typed as the file name in the open-project dialog.
        Click(main.btnOpenRAS, Project())
        main.txtSampleSize.Text = "9"
        McBreachFile = Path.Combine(dir, "Old.mcb")
        Click(main.btnNew)
        ' Sample size 0 and no project, plans, dams or project file; a Nothing McBreachFile joins
        ' as an empty string.
        Assert.Equal("0||0|0|", String.Join("|", main.txtSampleSize.Text, main.lblRasProject.Text, main.cboRasPlan.Items.Count, main.cboDam.Items.Count, McBreachFile))
        Assert.Null(McBreach.RASProjectName)
    End Sub

    <Fact>
    Public Sub OpenShowsEverySavedValueAndTheLinkedDam()
        With main
            .txtSampleSize.Text = "7" : .cboProbModeInv.SelectedIndex = 1 : .cboDistributionInv.SelectedIndex = 2
            .txtInvMin.Text = "975" : .txtInvMax.Text = "990" : .txtInvMean.Text = "982"
            .cboProbModeB.SelectedIndex = 1 : .chkMultOfHeight.Checked = True : .txtCrestEl.Text = "1000"
            ' Values set on the form are saved before New clears the form, so whatever Open shows
            ' can only come from the file.
            .SaveMcBreach()
        End With
        McBreach.RASProjectName = "DamTest.prj"
        McBreach.RASProjectPath = dir & Path.DirectorySeparatorChar
        McBreach.PlanSelectID = "0"
        McBreach.RasDamID = "Dam Creek, Main, 500"
        McBreach.McBreachProject = "Saved.mcb"
        McBreach.McBreachPath = dir & Path.DirectorySeparatorChar
        SIUnits = True
        McBreachFile = Path.Combine(dir, "Saved.mcb")
        SaveMcBreachtoFile()
        Click(main.btnNew)

        Click(main.btnOpen, Path.Combine(dir, "Saved.mcb"))
        With main
            ' Opening sets the dam type to LS for this dam and leaves the project marked saved.
            Assert.Equal("7|1|2|975|990|982|True|1000|SI Units|.p01, Breach Plan|Dam Creek, Main, 500|LS|True",
                String.Join("|", .txtSampleSize.Text, .cboProbModeInv.SelectedIndex, .cboDistributionInv.SelectedIndex, .txtInvMin.Text, .txtInvMax.Text,
                    .txtInvMean.Text, .chkMultOfHeight.Checked, .txtCrestEl.Text, .lblUnitSystem.Text, .cboRasPlan.Text, .cboDam.Text, McBreach.RasDamType, McBreachSaved))
            Assert.Equal(Project(), .lblRasProject.Text)
            Assert.Equal(Path.Combine(dir, "Saved.mcb"), .lblMcBreachProject.Text)
        End With
    End Sub

    <Fact>
    Public Sub SaveAsThenOpenGivesTheSameValuesAndQuitAsksOnce()
        Dim file = Path.Combine(dir, "AsSaved.mcb")
        Click(main.btnOpenRAS, Project())
        ' Index 2 is "Levee Breach" in the dam list.
        main.cboDam.SelectedIndex = 2
        Click(main.mnuSIUnits)
        Click(main.mnuLimitPipingEl)
        With main
            .txtSampleSize.Text = "12" : .txtProbTarget.Text = "5" : .cboFailureMode.SelectedIndex = 1
            .cboProbModeTf.SelectedIndex = 1 : .cboDistributionTf.SelectedIndex = 3 : .txtTfMean.Text = "1.5" : .txtTfStdDev.Text = "2"
            .chkErosionRate.Checked = True : .cboProgTypes.SelectedIndex = 1 : .txtElPipeValue.Text = "975"
        End With
        Dim saved = Inputs()

        ' Save on a project without a file goes to Save As.
        Click(main.btnSave, file)
        Assert.Equal("Saved.|" & file & "|AsSaved.mcb|" & dir & Path.DirectorySeparatorChar & "|" & file,
            String.Join("|", main.lblStatus.Text, McBreachFile, McBreach.McBreachProject, McBreach.McBreachPath, McBreach.McBreachPathProject))
        Click(main.mnuNew)
        ' New must change the inputs, or the check after Open would pass without Open restoring
        ' anything.
        Assert.NotEqual(saved, Inputs())
        Click(main.mnuOpen, file)
        Assert.Equal(saved, Inputs())

        main.txtSampleSize.Text = "13"
        Click(main.mnuSave)
        Assert.Contains("Sample Size=13", IO.File.ReadAllLines(file))

        main.txtSampleSize.Text = "14"
        ' Cancel keeps the main window open and the file still says 13.
        Assert.Equal("McBreach hasn't been saved.  Would you like to save changes before exiting?", Click(main.mnuQuit, "Cancel"))
        Assert.True(main.Visible)
        ' Answering "No" raises no further message, closes the window and leaves the file at the
        ' last saved value.
        Assert.Single(Click(main.mnuQuit, "No").Split("|"c))
        Assert.True(main.IsDisposed)
        Assert.Contains("Sample Size=13", IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub LinkingTheHecRasProjectListsItsPlanAndDamsAndEachDamSetsItsType()
        Click(main.btnOpenRAS, Project())
        Assert.Equal(Project(), main.lblRasProject.Text)
        Assert.Equal({".p01, Breach Plan"}, main.cboRasPlan.Items.Cast(Of String))
        Assert.Equal(0, main.cboRasPlan.SelectedIndex)
        ' A plan picked before any dam lists the dams and selects none.
        main.cboRasPlan.SelectedIndex = -1 : main.cboRasPlan.SelectedIndex = 0
        Assert.Equal(-1, main.cboDam.SelectedIndex)
        Assert.Equal({"Dam Creek, Main, 900", "Dam Creek, Main, 500", "Levee Breach"}, main.cboDam.Items.Cast(Of String))
        Dim seen As New List(Of String)
        ' Indices are picked in the order 1, 2, 0, so each assignment changes the selection and
        ' its handler runs.
        For Each i In {1, 2, 0}
            main.cboDam.SelectedIndex = i
            seen.Add(String.Join(",", main.cboDam.SelectedIndex, McBreach.RasDamID, McBreach.RasDamType, McBreach.RASData.InlineSelectedIndex, McBreach.RASData.LateralSelectedIndex))
        Next
        ' Each dam sets its own type: LS, SA2D and IS.
        Assert.Equal({"1,Dam Creek, Main, 500,LS,0,0", "2,Levee Breach,SA2D,0,0", "0,Dam Creek, Main, 900,IS,0,0"}, seen)
    End Sub

    <Fact>
    Public Sub EachParameterTabShowsItsOwnInputsInEitherMode()
        With main
            Dim modes = {.cboProbModeInv, .cboProbModeB, .cboProbModeLSS, .cboProbModeRSS, .cboProbModeTf, .cboProbModeInit, .cboProbModeCd, .cboProbModeProg, .cboProbModeCPipe, .cboProbModeElPipe}
            Dim dists = {.cboDistributionInv, .cboDistributionB, .cboDistributionLSS, .cboDistributionRSS, .cboDistributionTf, .cboDistributionInit, .cboDistributionCd, .cboDistributionProg, .cboDistributionCPipe, .cboDistributionElPipe}
            Dim values As Control() = {.txtInvValue, .txtBValue, .txtLSSValue, .txtRSSValue, .txtTfValue, .txtInitValue, .txtCdValue, .cboProgTypes, .txtCPipeValue, .txtElPipeValue}
            Dim mins = {.txtInvMin, .txtBMin, .txtLSSMin, .txtRSSMin, .txtTfMin, .txtInitMin, .txtCdMin, .txtProgMin, .txtCPipeMin, .txtElPipeMin}
            ' What shows for tab k: its value box in mode 0, its distribution and minimum in mode 1.
            Dim shown = Function(k As Integer) String.Join("", Enumerable.Range(0, 10).Select(Function(j) If(values(j).Visible, "v", "") & If(mins(j).Visible, "m", "") & If(dists(j).Visible, "d", "") & j))
            For Each mode In {1, 0}
                For k = 0 To 9
                    ' The distribution is reset before the mode so mode 1 shows the same minimum
                    ' box on every tab.
                    dists(k).SelectedIndex = 0
                    modes(k).SelectedIndex = mode
                Next
                ' Tab 9 is selected first, so selecting tab 0 next is a change and updates what is
                ' shown.
                .tabParam.SelectedIndex = 9
                For k = 0 To 9
                    .tabParam.SelectedIndex = k
                    ' On tab k, only tab k's own controls may be visible: "v" in mode 0, "md" in
                    ' mode 1, and none of another tab's.
                    Dim expect = Function(m As Integer) String.Join("", Enumerable.Range(0, 10).Select(Function(j) If(j = k, If(m = 0, "v", "md"), "") & j))
                    Assert.Equal(expect(mode), shown(k))
                    modes(k).SelectedIndex = 1 - mode
                    Assert.Equal(expect(1 - mode), shown(k))
                    modes(k).SelectedIndex = mode
                Next
            Next

            ' Width as a multiple of height: crest input shown, width unitless; erosion rate: length per hour.
            .tabParam.SelectedIndex = 1
            .cboProbModeB.SelectedIndex = 1
            .chkMultOfHeight.Checked = True
            ' When width is a multiple of height, the units label is empty.
            Assert.Equal("True|", .txtCrestEl.Visible & "|" & .lblBUnits.Text)
            .chkMultOfHeight.Checked = False
            Assert.Equal("False|ft", .txtCrestEl.Visible & "|" & .lblBUnits.Text)
            .tabParam.SelectedIndex = 4
            .cboProbModeTf.SelectedIndex = 1
            .chkErosionRate.Checked = True
            Assert.Equal("ft/hour", .lblTfUnits.Text)
            .chkErosionRate.Checked = False
            Assert.Equal("Hours", .lblTfUnits.Text)

            ' A crest below the maximum invert is refused when the box is left.
            .tabParam.SelectedIndex = 1
            .chkMultOfHeight.Checked = True
            .txtInvMax.Text = "990"
            .txtCrestEl.Text = "1000"
            ' The form is activated and the box focused so that moving focus away validates the
            ' box.
            .Activate()
            .txtCrestEl.Focus()
            .txtCrestEl.Text = "980"
            Using d As New Dialogs()
                .txtMonolithWidth.Focus()
                ' DoEvents lets the focus change and the Dialogs timer run before the message text
                ' is checked.
                Application.DoEvents()
                Assert.StartsWith("You have entered a crest elevation of 980", String.Join("|", d.Texts))
            End Using
            ' The refused entry is replaced by the previous crest of 1000.
            Assert.Equal("1000", .txtCrestEl.Text)

            For Each box In {.txtCrestEl, .txtCPipeStdDev, .txtElPipeMean}
                McBreachSaved = True
                box.Text = "1"
                ' Editing any of these boxes marks the project unsaved.
                Assert.False(McBreachSaved)
            Next
        End With
    End Sub

    <Fact>
    Public Sub UnitsRelabelTheForm()
        Click(main.mnuSIUnits)
        Assert.Equal("SI Units|m|m|True|False", String.Join("|", main.lblUnitSystem.Text, main.lblInvUnits.Text, main.lblElPipeUnits.Text, main.mnuSIUnits.Checked, main.mnuUSUnits.Checked))
        Click(main.mnuUSUnits)
        Assert.Equal("US Units|ft|ft|False|True", String.Join("|", main.lblUnitSystem.Text, main.lblInvUnits.Text, main.lblElPipeUnits.Text, main.mnuSIUnits.Checked, main.mnuUSUnits.Checked))
    End Sub

    <Fact>
    Public Sub OptionTogglesFlipTheirMarkAndWhatTheComputeReads()
        With main
            ' Each entry pairs the clicked item, the menu item showing the check mark and the
            ' state the compute reads; btnShowRAS shares the menu item's mark.
            Dim toggles As (Item As ToolStripItem, Mark As ToolStripMenuItem, Flag As Func(Of Boolean))() = {
                (.mnuOpenLastProject, .mnuOpenLastProject, Function() OpenLastFile),
                (.mnuShowHECRASWhileComputing, .mnuShowHECRASWhileComputing, Function() ShowRAS),
                (.btnShowRAS, .mnuShowHECRASWhileComputing, Function() ShowRAS),
                (.mnuLimitPipingEl, .mnuLimitPipingEl, Function() LimitPipingEl),
                (.mnuPreservePeakForInflowDurationAdjustment, .mnuPreservePeakForInflowDurationAdjustment, Function() McBreach.PreservePeakFlow),
                (.mnuShowInflowHydrographWhileComputing, .mnuShowInflowHydrographWhileComputing, Function() .mnuShowInflowHydrographWhileComputing.Checked),
                (.mnuShowBreachHydrographWhileComputing, .mnuShowBreachHydrographWhileComputing, Function() .mnuShowBreachHydrographWhileComputing.Checked)}
            For Each t In toggles
                ' Two clicks per toggle: the first turns it on from the False set in the
                ' constructor, and the second turns it off.
                For Each expected In {True, False}
                    Click(t.Item)
                    Assert.Equal(expected & "|" & expected, t.Mark.Checked & "|" & t.Flag())
                Next
            Next
        End With
    End Sub

    <Fact>
    Public Sub InflowsWindowNeedsAProjectThenListsItsInflowHydrographs()
        ' Without a linked project the window does not open.
        Assert.StartsWith("You must first select an HEC-RAS project", Click(main.btnInflows))
        Assert.Null(Opened(Of frmInflows)())
        Click(main.btnOpenRAS, Project())
        Click(main.btnInflows)
        Assert.Equal({"Dam Creek, Main, 1000"}, Opened(Of frmInflows).cboFlowHydrograph.Items.Cast(Of String))
        ' The chosen hydrograph is kept one-based by its location; blank boxes give the undefined value.
        Opened(Of frmInflows).Inflows()
        Assert.Equal({1.0, UndefinedDouble, UndefinedDouble}, {McBreach.Flows.SelectedHydrograph, McBreach.Flows.FlowMin, McBreach.Flows.DurationStdDev})
        Assert.Equal("Dam Creek, Main, 1000", McBreach.Flows.SelectedHydrographName)
        Opened(Of frmInflows).Close()
        ' A flow file with no inflow hydrograph opens the window with an empty list.
        IO.File.WriteAllText(Path.Combine(dir, "DamTest.u01"), "Flow Title=Dry" & vbLf)
        Click(main.btnInflows)
        Assert.Empty(Opened(Of frmInflows).cboFlowHydrograph.Items)
    End Sub

    <Fact>
    Public Sub StdDevHelpGivesTheStandardDeviation()
        Click(main.btnSDHelp)
        Dim f = Opened(Of frmSDHelp)()
        f.txtMean.Text = "10" : f.txtSDFactor.Text = "2" : f.txtMeanPlusSD.Text = "16"
        f.btnCompute.PerformClick()
        ' (16 − 10) / 2 = 3.
        Assert.Equal("3", f.txtStdDev.Text)
        f.txtMean.Text = ""
        Assert.Equal("Please enter a number in each of the three boxes.", Click(f.btnCompute))
    End Sub

    <Fact>
    Public Sub SampleFileIsChosenWhenTheSampleIsRead()
        ' A path longer than the box is cut to the file name.
        Dim file = Path.Combine(Directory.CreateDirectory(Path.Combine(dir, New String("x"c, 80))).FullName, "Chosen.smp")
        IO.File.WriteAllText(file, "")
        main.cboSampleMethod.SelectedIndex = 1
        Click(main.btnSelectSampleFile, file)
        Assert.Equal(file, McBreach.SampleFileToRead)
        ' The label keeps the path's first three characters, then "...\" and the file name.
        Assert.Equal(file.Substring(0, 3) & "...\Chosen.smp", main.lblSampleFile.Text)
        ' The parameter tabs are disabled while the sample comes from a file.
        Assert.False(main.tabParam.Enabled)
    End Sub

    Private Shared Function Sample(ParamArray x() As Double) As StatsOutput
        ' Index 0 is a filler so the sample is one-based, matching how the program's arrays are
        ' read.
        Return New StatsOutput With {.SampleSize = x.Length, .Sample = {0.0}.Concat(x).ToArray()}
    End Function

    ''' <summary>Four realizations: one ER/Hw ratio above 21 (the 4th), one below 1.6 (the 2nd).</summary>
    Private Shared Sub PutResults()
        With McBreach.Out
            .nPeakQ = 4
            .PeakQ = {0, 300, 100, 400, 200}
            .InvOut = Sample(980, 985, 975, 990) : .BOut = Sample(40, 10, 60, 300) : .LSSOut = Sample(1, 1, 1, 1) : .RSSOut = Sample(2, 2, 2, 2)
            .TfOut = Sample(1, 2, 1, 0.5) : .InitOut = Sample(1000, 1000, 1000, 1000) : .CdOut = Sample(2.6, 2.6, 2.6, 2.6)
            .ProgOut = Sample(0.2, 0.4, 0.6, 0.8) : .CpipeOut = Sample(0.5, 0.5, 0.5, 0.5) : .ElPipeOut = Sample(980, 980, 980, 980)
        End With
    End Sub

    Private Shared Function Rows(grid As DataGridView) As String()
        ' Each row's values joined by commas, in column order.
        Return CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub EachOutputViewShowsTheResultsInMemory()
        PutResults()
        ' One of four sets lies above 21 and one below 1.6, giving 25% each.
        Assert.Equal("25% of the breach parameter sets have an ER/Hw ratio above 21 and 25% below 1.6.  More than 5% lie outside this range; review the breach parameter distributions.",
            Click(main.ERHwToolStripMenuItem))

        Click(main.PeakFlowDistributionToolStripMenuItem)
        Dim counts = Rows(Opened(Of frmPlot).grdTable).Select(Function(r) r.Split(","c)(2)).ToArray()
        ' With ten bins of 30 from 100 to 400, the peaks fall as 100 → bin 0, 200 → floor(3.33) =
        ' 3, 300 → 6, and 400 → 10, capped to the last bin, 9.
        Assert.Equal("1,0,0,1,0,0,1,0,0,1", String.Join(",", counts))

        Click(main.PeakFlowExceedanceToolStripMenuItem)
        ' Exceedance is 100 i / (n + 1) with n = 4: 20, 40, 60, 80 for the peaks largest first.
        Assert.Equal({"1,20,400", "2,40,300", "3,60,200", "4,80,100"}, Rows(Opened(Of frmPlot).grdTable))

        Click(main.EPBreachParameterSetsToolStripMenuItem)
        Dim table = Opened(Of frmTable).grdTable
        Assert.Equal("Breach bottom elevation", table.Columns(3).HeaderText)
        ' Rows are ordered by peak, largest first, and each begins with its realization number and
        ' exceedance.
        Assert.Equal({"3,20,400,975,60,1,2,1,1000,2.6,0.6,0.5,980", "1,40,300,980,40,1,2,1,1000,2.6,0.2,0.5,980",
                      "4,60,200,990,300,1,2,0.5,1000,2.6,0.8,0.5,980", "2,80,100,985,10,1,2,2,1000,2.6,0.4,0.5,980"}, Rows(table))

        Click(main.BreachParameterDistributionToolStripMenuItem)
        Dim dist = Rows(Opened(Of frmTable).grdTable)
        Assert.Equal(10, dist.Length)
        ' The deviation divides by n − 1: the squared deviations from 982.5 total 125, and √(125 /
        ' 3) = 6.455.
        Assert.Equal("Breach bottom elevation,4,982.5,6.455,975,990", dist(0))
        Assert.Equal("Breach progression,4,0.5,0.258,0.2,0.8", dist(7))

        McBreachFile = Path.Combine(dir, "Study.mcb")
        ' The log is named from McBreachFile, so setting it here points the viewer at this file.
        IO.File.WriteAllText(McBreachFile & "Log.out", "Realization #1 of 4" & vbCrLf & "Peak Q = 300" & vbCrLf)
        Click(main.LogOutputFileToolStripMenuItem)
        Assert.Equal("Realization #1 of 4" & vbCrLf & "Peak Q = 300" & vbCrLf, Opened(Of frmText).txtText.Text)
    End Sub

    <Fact>
    Public Sub EachOutputViewSaysSoWhenThereAreNoResults()
        For Each item In {main.ERHwToolStripMenuItem, main.PeakFlowDistributionToolStripMenuItem, main.PeakFlowExceedanceToolStripMenuItem,
                          main.EPBreachParameterSetsToolStripMenuItem, main.BreachParameterDistributionToolStripMenuItem, main.LogOutputFileToolStripMenuItem}
            ' With no results, each item shows a message containing "no " and opens no window
            ' besides the main one.
            Assert.Contains("no ", Click(item))
            Assert.Equal(1, Application.OpenForms.Count)
        Next
    End Sub

    <Fact>
    Public Sub HelpShowsAboutAndTheUsersManual()
        Click(main.AboutToolStripMenuItem)
        Assert.True(Opened(Of frmAbout).Visible)
        Click(main.UsersManualToolStripMenuItem)
        Dim manual = Opened(Of frmText)()
        Assert.StartsWith("McBreach User's Manual", manual.txtText.Text)
        Assert.Contains("ER/Hw Ratio Check", manual.txtText.Text)
    End Sub
End Class
