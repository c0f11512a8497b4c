<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
  Inherits System.Windows.Forms.Form

#Region "  Main Form Declarations "

  ' Public declarations
  Public GetRAS As clsGetRAS
  ''' <summary>
  ''' The single As Long applies to all four names, so each one is a Long. If this line is split,
  ''' the type has to be repeated on every new line.
  ''' </summary>
  Public McBreachTextBoxLength, RASProjectTextBoxLength, SampleInputFileTextBoxLength, SampleFileTextBoxLength As Long
  ''' <summary>
  ''' This field is Nothing until it is assigned, so any code that reads it earlier must allow for
  ''' Nothing.
  ''' </summary>
  Public ActiveRASProject As String    ' Path to the active HEC-RAS project file
  ''' <summary>
  ''' This field starts at 0 until it is assigned, and that starting value cannot be told apart from
  ''' a stored 0.
  ''' </summary>
  Public PreviousTabParamSelected As Integer
  ''' <summary>
  ''' Both names are declared as String under the one As clause, so they hold text rather than
  ''' numbers.
  ''' </summary>
  Public tmpInvMax, tmpCrestEl As String

#End Region 'Main Form Declarations

  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Starts the window with the defaults, and with "Open last project on startup" set, reopens the
  ''' last project with its values and its HEC-RAS project. A freshly opened project counts as
  ''' saved, so the flag is set only after the loads have changed the boxes.
  ''' </summary>
  Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ProjName = "McBreach"
    ' Each path box holds as many characters as its width takes in its own font's average letter.
    McBreachTextBoxLength = BoxCharacters(lblMcBreachProject)
    RASProjectTextBoxLength = BoxCharacters(lblRasProject)
    SampleFileTextBoxLength = BoxCharacters(lblSampleFile)
    SetVariableDefaults()
    GetLastFileSetting()
    If FileExists(McBreachFile) Then LoadMcBreachToMemory() Else McBreachFile = Nothing
    LoadMcBreachObjects()
    If SIUnits Then mnuSIUnits_Click(mnuSIUnits, e) Else mnuUSUnits_Click(mnuUSUnits, e)
    If McBreachFile <> vbNullString Then
      FillInRASInfo(New RAS507.HECRASController)
      McBreachSaved = True
    End If
  End Sub

  Private Shared Function BoxCharacters(ByVal box As Label) As Long
    Const Letters = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Return box.ClientSize.Width * Letters.Length \ TextRenderer.MeasureText(Letters, box.Font, Size.Empty, TextFormatFlags.NoPadding).Width
  End Function

  ''' <summary>
  ''' An index out of range is swallowed and leaves the earlier selection, as in frmInflows.
  ''' </summary>
  Sub LoadCombo(ByRef cbo As ComboBox, ByVal index As Integer)
    Try
      cbo.SelectedIndex = index
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Hides every control that a Set*Objects routine can show, so that routine shows only its own.
  ''' </summary>
  Public Sub SetAllTabControlsToInvisible()
    For Each c As Control In New Control() {lblValue, lblMinimum, lblMaximum, lblMean, lblMeanSymbol, lblStdDev, lblStdDevSymbol,
        chkMultOfHeight, chkErosionRate, lblCrestEl, txtCrestEl, lblMonolithWidth, txtMonolithWidth, cboProgTypes, lblProgMin, lblProgMax,
        txtInvMin, txtInvMax, txtInvMean, txtInvStdDev, txtInvValue, lblInvUnits, cboDistributionInv, lblDistributionInv,
        txtBMin, txtBMax, txtBMean, txtBStdDev, txtBValue, lblBUnits, cboDistributionB, lblDistributionB,
        txtLSSMin, txtLSSMax, txtLSSMean, txtLSSStdDev, txtLSSValue, lblLSSUnits, cboDistributionLSS, lblDistributionLSS,
        txtRSSMin, txtRSSMax, txtRSSMean, txtRSSStdDev, txtRSSValue, lblRSSUnits, cboDistributionRSS, lblDistributionRSS,
        txtTfMin, txtTfMax, txtTfMean, txtTfStdDev, txtTfValue, lblTfUnits, cboDistributionTf, lblDistributionTf,
        txtInitMin, txtInitMax, txtInitMean, txtInitStdDev, txtInitValue, lblInitUnits, cboDistributionInit, lblDistributionInit,
        txtCdMin, txtCdMax, txtCdMean, txtCdStdDev, txtCdValue, lblCdUnits, cboDistributionCd, lblDistributionCd,
        txtProgMin, txtProgMax, txtProgMean, txtProgStdDev, lblProgUnits, cboDistributionProg, lblDistributionProg,
        txtCPipeMin, txtCPipeMax, txtCPipeMean, txtCPipeStdDev, txtCPipeValue, lblCpipeUnits, cboDistributionCPipe, lblDistributionCPipe,
        txtElPipeMin, txtElPipeMax, txtElPipeMean, txtElPipeStdDev, txtElPipeValue, lblElPipeUnits, cboDistributionElPipe, lblDistributionElPipe}
      c.Visible = False
    Next
  End Sub

  ''' <summary>
  ''' Shows the linked HEC-RAS project and the McBreach project, cut to their box lengths.
  ''' </summary>
  Public Sub Populatetxtboxes()
    Dim SE As New clsStringEditors
    lblRasProject.Text = SE.TrimFileName(McBreach.RASProjectNamePath, RASProjectTextBoxLength)
    lblMcBreachProject.Text = SE.TrimFileName(McBreach.McBreachPathProject, McBreachTextBoxLength)
  End Sub

  ''' <summary>
  ''' Lists each plan as ".pNN, title": btnCompute_Click parses ".pNN" for the plan and HDF file
  ''' names, and cboRasPlan_SelectedIndexChanged keeps the title after the first six characters.
  ''' Selecting PlanSelectID reads that plan's geometry and lists its dams.
  ''' </summary>
  Public Sub PopulatePlanCombo(ByVal Plans() As RASPlans)
    cboRasPlan.Items.Clear()
    For i As Integer = 0 To McBreach.nPlans - 1
      cboRasPlan.Items.Add("." & Plans(i).PlanName & ", " & Plans(i).PlanTitle)
    Next
    LoadCombo(cboRasPlan, Val(McBreach.PlanSelectID))
  End Sub

  ''' <summary>
  ''' Lists the inline structures, then the lateral structures, as "River, Reach, RS", then the SA/2D
  ''' connections by name: the texts SetBreachData finds on the plan's Breach Loc line. The entry
  ''' equal to RasDamID is selected, and its type and index are set for the compute, which reads a
  ''' connection through InlineSelectedIndex.
  ''' </summary>
  Public Sub PopulateDamCombo()
    Dim i As Integer
    cboDam.Items.Clear()
    With McBreach.RASData
      For i = 0 To .nInline - 1
        cboDam.Items.Add(.Inline(i).River & ", " & .Inline(i).Reach & ", " & .Inline(i).Station)
      Next
      For i = 0 To .nLateral - 1
        cboDam.Items.Add(.Lateral(i).River & ", " & .Lateral(i).Reach & ", " & .Lateral(i).Station)
      Next
      For i = 0 To .nSA2D - 1
        cboDam.Items.Add(.SA2D(i).Name)
      Next
      ' With no dam chosen yet the list stays unselected.
      If McBreach.RasDamID Is Nothing Then Exit Sub
      i = cboDam.Items.IndexOf(McBreach.RasDamID)
      If i < .nInline Then
        McBreach.RasDamType = "IS"
        .InlineSelectedIndex = i
      ElseIf i < .nInline + .nLateral Then
        McBreach.RasDamType = "LS"
        .LateralSelectedIndex = i - .nInline
      Else
        McBreach.RasDamType = "SA2D"
        .InlineSelectedIndex = i - .nInline - .nLateral
      End If
    End With
    LoadCombo(cboDam, i)
  End Sub

  ''' <summary>
  ''' Copies the form into McBreach, the reverse of LoadMcBreachObjects. An empty or non-numeric box
  ''' is held as UndefinedDouble, which loads back as an empty box. The deterministic progression
  ''' value is the curve index, so the compute logs 1 as Sine and 0 as Linear.
  ''' </summary>
  Public Sub SaveMcBreach()
    Dim SE As New clsStringEditors
    OpenLastFile = mnuOpenLastProject.Checked
    LimitPipingEl = mnuLimitPipingEl.Checked
    ShowRAS = mnuShowHECRASWhileComputing.Checked
    With McBreach
      .PreservePeakFlow = mnuPreservePeakForInflowDurationAdjustment.Checked
      .FailureMode = cboFailureMode.SelectedIndex
      .SampleMethod = cboSampleMethod.SelectedIndex
      .ExceedanceTarget = SE.DoubleVal(SE.RemovePercentSignFromString(txtProbTarget.Text))
      .SampleSize = SE.IntegerVal(txtSampleSize.Text)
      .DamCrestEl = SE.DoubleVal(txtCrestEl.Text)
      .MonolithWidth = SE.DoubleVal(txtMonolithWidth.Text)
      .UseMultBreachHeight = chkMultOfHeight.Checked
      SaveProbType(.InvProbType, cboProbModeInv, cboDistributionInv, txtInvMin, txtInvMax, txtInvMean, txtInvStdDev, txtInvValue.Text)
      SaveProbType(.BProbType, cboProbModeB, cboDistributionB, txtBMin, txtBMax, txtBMean, txtBStdDev, txtBValue.Text)
      SaveProbType(.LSSProbType, cboProbModeLSS, cboDistributionLSS, txtLSSMin, txtLSSMax, txtLSSMean, txtLSSStdDev, txtLSSValue.Text)
      SaveProbType(.RSSProbType, cboProbModeRSS, cboDistributionRSS, txtRSSMin, txtRSSMax, txtRSSMean, txtRSSStdDev, txtRSSValue.Text)
      SaveProbType(.TfProbType, cboProbModeTf, cboDistributionTf, txtTfMin, txtTfMax, txtTfMean, txtTfStdDev, txtTfValue.Text)
      SaveProbType(.InitProbType, cboProbModeInit, cboDistributionInit, txtInitMin, txtInitMax, txtInitMean, txtInitStdDev, txtInitValue.Text)
      SaveProbType(.CdProbType, cboProbModeCd, cboDistributionCd, txtCdMin, txtCdMax, txtCdMean, txtCdStdDev, txtCdValue.Text)
      SaveProbType(.ProgProbType, cboProbModeProg, cboDistributionProg, txtProgMin, txtProgMax, txtProgMean, txtProgStdDev, cboProgTypes.SelectedIndex)
      SaveProbType(.CpipeProbType, cboProbModeCPipe, cboDistributionCPipe, txtCPipeMin, txtCPipeMax, txtCPipeMean, txtCPipeStdDev, txtCPipeValue.Text)
      SaveProbType(.ElPipeProbType, cboProbModeElPipe, cboDistributionElPipe, txtElPipeMin, txtElPipeMax, txtElPipeMean, txtElPipeStdDev, txtElPipeValue.Text)
      .BProbType.MultipleOfBreachHeight = chkMultOfHeight.Checked
      .BProbType.CrestElevation = .DamCrestEl
      .BProbType.MonolithWidth = .MonolithWidth
      .TfProbType.UseErosionRateForFormationTime = chkErosionRate.Checked
      .ProgProbType.Type = cboProgTypes.SelectedIndex
    End With
  End Sub

  Private Sub SaveProbType(ByRef P As ProbType, ByVal Mode As ComboBox, ByVal Dist As ComboBox, ByVal Min As TextBox, ByVal Max As TextBox, ByVal Mean As TextBox, ByVal StdDev As TextBox, ByVal Value As String)
    Dim SE As New clsStringEditors
    P.Mode = Mode.SelectedIndex
    P.ProbFunc = Dist.SelectedIndex
    P.MinRange = SE.DoubleVal(Min.Text)
    P.MaxRange = SE.DoubleVal(Max.Text)
    P.Mean = SE.DoubleVal(Mean.Text)
    P.StdDev = SE.DoubleVal(StdDev.Text)
    P.Value = SE.DoubleVal(Value)
  End Sub

  ''' <summary>
  ''' Copies the form into McBreach and checks what a run needs: the HEC-RAS project, plan and dam,
  ''' the sample size, the sample file or the inputs of each parameter's mode (the piping ones only
  ''' for piping), and the selected inflow when a multiplier is on. All problems are shown in one
  ''' message; True stops the compute.
  ''' </summary>
  Public Function CheckForErrors() As Boolean
    Dim Msg As String = ""
    Dim Location As String = Nothing
    SaveMcBreach()
    With McBreach
      If .RASProjectNamePath = vbNullString Then Msg &= "Select a HEC-RAS project." & vbNewLine
      If cboRasPlan.SelectedIndex < 0 Then Msg &= "Select a HEC-RAS plan." & vbNewLine
      If cboDam.SelectedIndex < 0 Then Msg &= "Select the dam to breach." & vbNewLine
      If .SampleSize < 1 Then Msg &= "The sample size must be a whole number of at least 1." & vbNewLine
      If .SampleMethod = 1 Then
        If Not FileExists(.SampleFileToRead) Then Msg &= "Select the sample file to read." & vbNewLine
      Else
        Msg &= ProbTypeError("Invert elevation", .InvProbType) & ProbTypeError("Breach width", .BProbType) &
          ProbTypeError("Left side slope", .LSSProbType) & ProbTypeError("Right side slope", .RSSProbType) &
          ProbTypeError("Formation time", .TfProbType) & ProbTypeError("Trigger water surface", .InitProbType) &
          ProbTypeError("Weir coefficient", .CdProbType) & ProbTypeError("Progression", .ProgProbType)
        If .FailureMode = 1 Then Msg &= ProbTypeError("Piping coefficient", .CpipeProbType) & ProbTypeError("Piping elevation", .ElPipeProbType)
        If .UseMultBreachHeight And Not CheckCrestElToInvertMax() Then Msg &= "The dam crest elevation must be greater than or equal to the absolute maximum invert elevation." & vbNewLine
      End If
      If Msg = "" And (.Flows.UseFlowMultiplier Or .Flows.UseDurationMultiplier) Then
        InflowDataExists(Location, .RASProjectPath & .RASProjectNameNoExt & "." & .Plans(.PlanSelectID).FlowFile, Msg)
      End If
    End With
    If Msg <> "" Then MsgBox(Msg)
    Return Msg <> ""
  End Function

  ''' <summary>
  ''' Deterministic needs its value; uniform and triangular a minimum no greater than the maximum,
  ''' triangular its mode between them; normal and lognormal both values of the Mean and StdDev
  ''' boxes.
  ''' </summary>
  Private Function ProbTypeError(ByVal Name As String, ByVal P As ProbType) As String
    If P.Mode = 0 Then
      If P.Value = UndefinedDouble Then Return Name & ": enter a value." & vbNewLine
    ElseIf P.ProbFunc = 0 Or P.ProbFunc = 2 Then
      If P.MinRange = UndefinedDouble Or P.MaxRange = UndefinedDouble OrElse P.MinRange > P.MaxRange Then Return Name & ": enter a minimum no greater than the maximum." & vbNewLine
      If P.ProbFunc = 2 And (P.Mean < P.MinRange Or P.Mean > P.MaxRange) Then Return Name & ": the mode must lie between the minimum and the maximum." & vbNewLine
    ElseIf P.Mean = UndefinedDouble Or P.StdDev = UndefinedDouble Then
      Return Name & ": enter both values of the distribution." & vbNewLine
    End If
    Return ""
  End Function

  ''' <summary>
  ''' False when the crest elevation is below the absolute maximum invert elevation; an empty box
  ''' counts as 0.
  ''' </summary>
  Public Function CheckCrestElToInvertMax() As Boolean
    Return Val(txtCrestEl.Text) >= Val(txtInvMax.Text)
  End Function

  ''' <summary>
  ''' Draws McBreach.SampleSize values of each of the ten breach parameters, and of each inflow
  ''' multiplier that is on, into McBreach.Out with their names, means and standard deviations.
  ''' </summary>
  Public Sub GetRandomInputParameters(ByVal ProgWind As frmCompute)
    With McBreach
      GetRandomParameter(.InvProbType, .Out.InvOut, "Breach Invert Elevation", ProgWind)
      GetRandomParameter(.BProbType, .Out.BOut, "Breach Width", ProgWind)
      GetRandomParameter(.LSSProbType, .Out.LSSOut, "Breach Left Side Slope", ProgWind)
      GetRandomParameter(.RSSProbType, .Out.RSSOut, "Breach Right Side Slope", ProgWind)
      GetRandomParameter(.TfProbType, .Out.TfOut, "Breach Development Time", ProgWind)
      GetRandomParameter(.InitProbType, .Out.InitOut, "Breach Initiation Elevation", ProgWind)
      GetRandomParameter(.CdProbType, .Out.CdOut, "Breach Discharge Coefficient", ProgWind)
      GetRandomParameter(.ProgProbType, .Out.ProgOut, "Breach Progression", ProgWind)
      GetRandomParameter(.CpipeProbType, .Out.CpipeOut, "Piping Coefficient", ProgWind)
      GetRandomParameter(.ElPipeProbType, .Out.ElPipeOut, "Piping Elevation", ProgWind)
      If .Flows.UseFlowMultiplier Then
        GetRandomParameter(New ProbType With {.Mode = McBreach.Flows.FlowMode, .ProbFunc = McBreach.Flows.FlowDist, .MinRange = McBreach.Flows.FlowMin,
          .MaxRange = McBreach.Flows.FlowMax, .Mean = McBreach.Flows.FlowMean, .StdDev = McBreach.Flows.FlowStdDev, .Value = McBreach.Flows.FlowValue},
          .Out.InflowMultOut, "Inflow Multiplier", ProgWind)
      End If
      If .Flows.UseDurationMultiplier Then
        GetRandomParameter(New ProbType With {.Mode = McBreach.Flows.DurationMode, .ProbFunc = McBreach.Flows.DurationDist, .MinRange = McBreach.Flows.DurationMin,
          .MaxRange = McBreach.Flows.DurationMax, .Mean = McBreach.Flows.DurationMean, .StdDev = McBreach.Flows.DurationStdDev, .Value = McBreach.Flows.DurationValue},
          .Out.InflowDurationOut, "Inflow Duration Multiplier", ProgWind)
      End If
    End With
  End Sub

  Private Sub GetRandomParameter(ByVal P As ProbType, ByRef X As StatsOutput, ByVal Name As String, ByVal ProgWind As frmCompute)
    X.Name = Name
    X.SampleSize = McBreach.SampleSize
    GenerateRandomSample(CInt(P.Mode), CInt(P.ProbFunc), X.SampleSize, P.MinRange, P.MaxRange, P.Mean, P.StdDev, P.Value, X.Sample, X.Mean, X.StdDev, Name, ProgWind)
  End Sub

  ''' <summary>
  ''' Shows the final statistics of the peak flows Out.PeakQ(1..nPeakQ), a previous run included:
  ''' the moments as the running statistics take them, the median, the range, and the peak flow
  ''' exceeded with the exceedance target's percent chance.
  ''' </summary>
  Public Sub GetOutputStatistics(ByVal ProgWind As frmCompute)
    Dim i As Integer
    Dim Mean, M2, M3, M4 As Double
    With McBreach.Out
      If .nPeakQ < 1 Then Exit Sub
      Dim Sorted() As Double = CType(.PeakQ.Clone, Double())
      ' Slot 0 is unused; it has to sort first, as GetMedian reads the values from index 1.
      Sorted(0) = Double.MinValue
      SortArray(Sorted)
      For i = 1 To .nPeakQ
        Mean += .PeakQ(i) / .nPeakQ
      Next
      For i = 1 To .nPeakQ
        M2 += (.PeakQ(i) - Mean) ^ 2 / .nPeakQ
        M3 += (.PeakQ(i) - Mean) ^ 3 / .nPeakQ
        M4 += (.PeakQ(i) - Mean) ^ 4 / .nPeakQ
      Next
      i = Math.Min(.nPeakQ, Math.Max(1, Math.Ceiling((100 - McBreach.ExceedanceTarget) / 100 * .nPeakQ)))
      ProgWind.AddText("Final Statistics of " & .nPeakQ & " Peak Flows")
      ProgWind.AddText("Mean = " & Math.Round(Mean, 2))
      ProgWind.AddText("Median = " & Math.Round(GetMedian(Sorted), 2))
      ProgWind.AddText("Std. Deviation = " & Math.Round(M2 ^ 0.5, 2))
      ProgWind.AddText("Skewness = " & Math.Round(M3 / M2 ^ 1.5, 4))
      ProgWind.AddText("Excess Kurtosis = " & Math.Round(M4 / M2 ^ 2 - 3, 4))
      ProgWind.AddText("Minimum = " & Math.Round(Sorted(1), 2) & ".  Maximum = " & Math.Round(Sorted(.nPeakQ), 2) & ".")
      ProgWind.AddText(McBreach.ExceedanceTarget & "% Exceedance Peak Flow = " & Math.Round(Sorted(i), 2))
      ProgWind.AddText("")
    End With
  End Sub

  ''' <summary>
  ''' Writes the compute window's messages, one a line, to FileName; when it is Nothing, to the
  ''' project's Log.out, whose name is handed back.
  ''' </summary>
  Public Sub WriteProgressWindowToFile(ByVal ProgWind As frmCompute, ByRef FileName As String, ByVal Overwrite As Boolean)
    Dim FN As Short = FreeFile()
    If FileName Is Nothing Then FileName = McBreachFile & "Log.out"
    FileOpen(FN, FileName, If(Overwrite, OpenMode.Output, OpenMode.Append), OpenAccess.Write)
    For Each Item As Object In ProgWind.lstMessages.Items
      PrintLine(FN, Item)
    Next
    FileClose(FN)
  End Sub

  ''' <summary>
  ''' Reads back the realizations of a previous run, from the lines btnCompute_Click writes for each
  ''' ("Realization #n of m" through the blank line that ends it), into Prev with samples and peaks
  ''' from index 1, and copies those lines to the compute window so that the new Log.out holds both
  ''' runs. The running statistics and their four sums are rebuilt as the compute accumulates them,
  ''' and LastCompleteRun returns the number of the next realization.
  ''' </summary>
  Public Sub ReadLogOutputFileToOutputStructure(ByVal ProgWind As frmCompute, ByRef Prev As McBreachOutputStruct, ByVal LogFile As String, ByRef LastCompleteRun As Integer, ByRef MeanSum As Double, ByRef VarSum As Double, ByRef SkewSum As Double, ByRef KurtSum As Double)
    Dim SE As New clsStringEditors
    Dim SR As New System.IO.StreamReader(LogFile)
    Dim st As String = SR.ReadLine
    Dim n, k, j As Integer
    Dim InBlock As Boolean
    Dim First, Last As Double
    With Prev
      Do While st IsNot Nothing
        If st.StartsWith("Realization #") Then
          n = Val(Mid(st, 14))
          InBlock = True
          ReDim Preserve .PeakQ(n), .InvOut.Sample(n), .BOut.Sample(n), .LSSOut.Sample(n), .RSSOut.Sample(n), .TfOut.Sample(n), .InitOut.Sample(n),
            .CdOut.Sample(n), .ProgOut.Sample(n), .CpipeOut.Sample(n), .ElPipeOut.Sample(n), .InflowMultOut.Sample(n), .InflowDurationOut.Sample(n)
        ElseIf InBlock And InStr(st, " = ") > 0 Then
          ' The sample is the first number after " = " (less the period that ends a computed
          ' piping elevation), or the last one where the line also gives the multiplier, the
          ' erosion rate or the sampled progression.
          First = SE.DoubleVal(Split(Mid(st, InStr(st, " = ") + 3), " ")(0).TrimEnd("."c))
          Last = SE.DoubleVal(Mid(st, InStrRev(st, " = ") + 3))
          Select Case Microsoft.VisualBasic.Left(st, InStr(st, " = ") - 1)
            Case "Peak Q" : .PeakQ(n) = First
            Case "Final Bottom Elevation" : .InvOut.Sample(n) = First
            Case "Final Bottom Width" : .BOut.Sample(n) = Last
            Case "Left Side Slope" : .LSSOut.Sample(n) = First
            Case "Right Side Slope" : .RSSOut.Sample(n) = First
            Case "Full Formation Time (hrs)" : .TfOut.Sample(n) = Last
            Case "Trigger Failure Starting WS" : .InitOut.Sample(n) = First
            Case "Breach Weir Coef" : .CdOut.Sample(n) = First
            Case "Progression" : .ProgOut.Sample(n) = Last
            Case "Piping Coefficient", "Piping Coefficient (Not Used)" : .CpipeOut.Sample(n) = First
            Case "Initial Piping Elev", "Initial Piping Elev (Not Used)", "Computed Piping Elev" : .ElPipeOut.Sample(n) = First
            Case "Flow Multiplier" : .InflowMultOut.Sample(n) = First
            Case "Flow Duration Multiplier" : .InflowDurationOut.Sample(n) = First
          End Select
        End If
        If InBlock Then ProgWind.AddText(st)
        If st = "" Then InBlock = False
        st = SR.ReadLine
      Loop
      SR.Close()

      .nPeakQ = n
      ReDim .RunningMean(n), .RunningVariance(n), .RunningStdDev(n), .RunningSkew(n), .RunningKurtosis(n), .MeanPerc(n), .SDPerc(n), .SkewPerc(n), .KurtPerc(n)
      MeanSum = 0
      VarSum = 0
      SkewSum = 0
      KurtSum = 0
      For k = 1 To n
        MeanSum += .PeakQ(k)
        .RunningMean(k) = MeanSum / k
        If k > 1 Then
          VarSum = 0 : SkewSum = 0 : KurtSum = 0
          For j = 1 To k
            VarSum += (.PeakQ(j) - .RunningMean(k)) ^ 2
            SkewSum += (.PeakQ(j) - .RunningMean(k)) ^ 3
            KurtSum += (.PeakQ(j) - .RunningMean(k)) ^ 4
          Next
          .RunningVariance(k) = VarSum / k
          .RunningStdDev(k) = .RunningVariance(k) ^ 0.5
          .RunningSkew(k) = (SkewSum / k) / ((VarSum / k) ^ (3 / 2))
          .RunningKurtosis(k) = (KurtSum / k) / ((VarSum / k) ^ 2) - 3
          .MeanPerc(k) = 100 * ((.RunningMean(k) - .RunningMean(k - 1)) / .RunningMean(k))
          .SDPerc(k) = 100 * ((.RunningStdDev(k) - .RunningStdDev(k - 1)) / .RunningStdDev(k))
          .SkewPerc(k) = 100 * ((.RunningSkew(k) - .RunningSkew(k - 1)) / .RunningSkew(k))
          .KurtPerc(k) = 100 * ((.RunningKurtosis(k) - .RunningKurtosis(k - 1)) / .RunningKurtosis(k))
        End If
      Next
    End With
    LastCompleteRun = n + 1
    ProgWind.AddText("Read " & n & " realizations of the previous simulation.")
  End Sub

End Class
