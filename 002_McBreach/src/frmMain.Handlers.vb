' Event handlers for the main window of a tool that samples ten breach parameters. They switch
' each parameter's input panel between a single deterministic value and a probability
' distribution, and they manage the project file and the HEC-RAS link. They also turn the last
' run's samples and peak flows into tables. Every panel update follows the same order:
' SetAllTabControlsToInvisible, then a SetXObjects routine that mostly only turns controls on, and
' then, for a distribution, SetDistributionObjects, which relabels the shared distribution group
' for that parameter's own boxes. Almost every edit handler ends in InputChanged, which clears the
' McBreachSaved flag. FormClosing reads that flag, and Save, Open and Save As set it.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changing the probability mode rebuilds the panel from both of the parameter's combos, so the
    ''' distribution kept in cboDistributionLSS is applied again when the mode turns probabilistic.
    ''' All controls are hidden first because SetLSSObjects mostly only sets Visible to True.
    ''' Without the hide, controls from the previous layout would stay beside the new ones. The
    ''' other mode and distribution handlers use the same three steps.
    ''' </summary>
    Private Sub cboProbModeLSS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeLSS.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetLSSObjects(cboProbModeLSS.SelectedIndex, cboDistributionLSS.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' The Prog panel is rebuilt the same way. In deterministic mode it shows the cboProgTypes list
    ''' rather than a value box.
    ''' </summary>
    Private Sub cboProbModeProg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeProg.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetProgObjects(cboProbModeProg.SelectedIndex, cboDistributionProg.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' The RSS panel is rebuilt like the LSS panel, and it also shows no unit text.
    ''' </summary>
    Private Sub cboProbModeRSS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeRSS.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetRSSObjects(cboProbModeRSS.SelectedIndex, cboDistributionRSS.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' For Tf, the unit text depends on both the mode and chkErosionRate, so the whole panel is
    ''' rebuilt here rather than only its distribution part.
    ''' </summary>
    Private Sub cboProbModeTf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeTf.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetTfObjects(cboProbModeTf.SelectedIndex, cboDistributionTf.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' Each of these wrappers pairs the shared distribution layout with one parameter's own Min,
    ''' Max, Mean and StdDev boxes and unit label. One layout routine then serves all ten
    ''' parameters.
    ''' </summary>
    Private Sub SetInvDistribution(Index As Integer)
        SetDistributionObjects(Index, txtInvMin, txtInvMax, txtInvMean, txtInvStdDev, lblInvUnits)
    End Sub

    Private Sub SetBDistribution(Index As Integer)
        SetDistributionObjects(Index, txtBMin, txtBMax, txtBMean, txtBStdDev, lblBUnits)
    End Sub

    Private Sub SetLSSDistribution(Index As Integer)
        SetDistributionObjects(Index, txtLSSMin, txtLSSMax, txtLSSMean, txtLSSStdDev, lblLSSUnits)
    End Sub

    Private Sub SetRSSDistribution(Index As Integer)
        SetDistributionObjects(Index, txtRSSMin, txtRSSMax, txtRSSMean, txtRSSStdDev, lblRSSUnits)
    End Sub

    Private Sub SetTfDistribution(Index As Integer)
        SetDistributionObjects(Index, txtTfMin, txtTfMax, txtTfMean, txtTfStdDev, lblTfUnits)
    End Sub

    Private Sub SetInitDistribution(Index As Integer)
        SetDistributionObjects(Index, txtInitMin, txtInitMax, txtInitMean, txtInitStdDev, lblInitUnits)
    End Sub

    Private Sub SetCdDistribution(Index As Integer)
        SetDistributionObjects(Index, txtCdMin, txtCdMax, txtCdMean, txtCdStdDev, lblCdUnits)
    End Sub

    Private Sub SetProgDistribution(Index As Integer)
        SetDistributionObjects(Index, txtProgMin, txtProgMax, txtProgMean, txtProgStdDev, lblProgUnits)
    End Sub

    Private Sub SetCpipeDistribution(Index As Integer)
        SetDistributionObjects(Index, txtCPipeMin, txtCPipeMax, txtCPipeMean, txtCPipeStdDev, lblCpipeUnits)
    End Sub

    Private Sub SetElPipeDistribution(Index As Integer)
        SetDistributionObjects(Index, txtElPipeMin, txtElPipeMax, txtElPipeMean, txtElPipeStdDev, lblElPipeUnits)
    End Sub

    ''' <summary>Sets up the distribution objects for the all distributions for all input variables.</summary>
    ''' <param name="DistributionType">The ComboBox index for the type of probability distribution.</param>
    ''' <param name="Min">frmMain's txtmin Textbox.</param>
    ''' <param name="Max">"</param>
    ''' <param name="Mean">"</param>
    ''' <param name="StdDev">"</param>
    ''' <param name="UnitLabel">Label to display the units.</param>
    Private Sub SetDistributionObjects(ByVal DistributionType As Integer, ByRef Min As TextBox, ByRef Max As TextBox, ByRef Mean As TextBox, ByRef StdDev As TextBox, ByRef UnitLabel As Label)
        ' Index 0 (uniform) needs only the two bounds, so the Mean and StdDev boxes and the shared
        ' mean and deviation labels are hidden. The four cases differ only in the shared labels,
        ' the group title and the curve picture; only the passed boxes and unit label belong to
        ' the parameter. Any index outside 0 to 3, such as -1 when no distribution is selected,
        ' falls through and changes nothing, not even the unit label's visibility.
        If DistributionType = 0 Then
            lblMinimum.Visible = True
            lblMinimum.Text = "Minimum"
            lblMaximum.Visible = True
            lblMaximum.Text = "Maximum"
            Min.Visible = True
            Max.Visible = True
            Mean.Visible = False
            StdDev.Visible = False
            lblMean.Visible = False
            lblMeanSymbol.Visible = False
            lblStdDev.Visible = False
            lblStdDevSymbol.Visible = False
            grpDistribution.Text = "Uniform"
            UnitLabel.Visible = True
            picSection_3.BackgroundImage = My.Resources.UniformCurve_Small
        ElseIf DistributionType = 1 Then
            ' In the normal case the bounds are labelled as optional, and both the Mean and StdDev
            ' boxes are shown together with their symbol labels.
            lblMinimum.Visible = True
            lblMinimum.Text = "Abs. Minimum (Option)"
            lblMaximum.Visible = True
            lblMaximum.Text = "Abs. Maximum (Option)"
            Min.Visible = True
            Max.Visible = True
            lblMean.Visible = True
            lblMean.Text = "Mean"
            lblMeanSymbol.Visible = True
            lblStdDev.Visible = True
            lblStdDevSymbol.Visible = True
            lblStdDev.Text = "Standard Deviation"
            Mean.Visible = True
            StdDev.Visible = True
            grpDistribution.Text = "Normal"
            picSection_3.BackgroundImage = My.Resources.NormalCurve3_Small
            UnitLabel.Visible = True
        ElseIf DistributionType = 2 Then
            ' The triangular case reuses the Mean box for the mode by relabelling lblMean as
            ' "mode", and it hides the StdDev box. Three values are entered: min, mode and max.
            lblMinimum.Visible = True
            lblMinimum.Text = "min"
            lblMaximum.Visible = True
            lblMaximum.Text = "max"
            Min.Visible = True
            Max.Visible = True
            lblMean.Visible = True
            lblMean.Text = "mode"
            lblMeanSymbol.Visible = False
            lblStdDev.Visible = False
            lblStdDevSymbol.Visible = False
            Mean.Visible = True
            StdDev.Visible = False
            grpDistribution.Text = "Triangular"
            picSection_3.BackgroundImage = My.Resources.TriangleCurve_Small
            UnitLabel.Visible = True
        ElseIf DistributionType = 3 Then
            ' In the lognormal case the labels move, not the boxes. The Mean box sits under "Mode"
            ' and the StdDev box under "Mean", so for index 3 the Mean box holds the mode and the
            ' StdDev box holds the mean. Both symbol labels are hidden here.
            lblMinimum.Visible = True
            lblMinimum.Text = "Abs. Minimum (Option)"
            lblMaximum.Visible = True
            lblMaximum.Text = "Abs. Maximum (Option)"
            Min.Visible = True
            Max.Visible = True
            lblMean.Visible = True
            lblMeanSymbol.Visible = False
            lblMean.Text = "Mode"
            lblStdDev.Visible = True
            lblStdDevSymbol.Visible = False
            lblStdDev.Text = "Mean"
            Mean.Visible = True
            StdDev.Visible = True
            grpDistribution.Text = "Lognormal"
            picSection_3.BackgroundImage = My.Resources.LogNormalCurve
            UnitLabel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Mode 0 is deterministic: one value box, with its unit label moved up to Top 45, and the
    ''' Deterministic title and curve. Any other mode index shows the distribution combo and lays
    ''' out the distribution inputs, and the unit label moves down to Top 122 beside them. The unit
    ''' text is set before the branch, so both modes show mUnits.Unit(1).
    ''' </summary>
    Private Sub SetInvObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblInvUnits.Text = mUnits.Unit(1)
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtInvValue.Visible = True
            lblInvUnits.Visible = True
            lblInvUnits.Top = 45 'Reposition the units if distribution input is not shown.
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionInv.Visible = True
            lblDistributionInv.Visible = True
            ' In this branch the unit label's visibility comes from SetDistributionObjects, which
            ' shows it for distribution indices 0 to 3.
            SetInvDistribution(DistributionIndex)
            lblInvUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' Unlike most panels, B sets its unit text inside the branches. Deterministic mode always
    ''' shows mUnits.Unit(1) and hides the crest elevation and monolith width inputs, which appear
    ''' only in probabilistic mode.
    ''' </summary>
    Private Sub SetBObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtBValue.Visible = True
            lblBUnits.Visible = True
            lblBUnits.Top = 45
            lblBUnits.Text = mUnits.Unit(1)
            lblCrestEl.Visible = False
            txtCrestEl.Visible = False
            lblMonolithWidth.Visible = False
            txtMonolithWidth.Visible = False
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionB.Visible = True
            lblDistributionB.Visible = True
            chkMultOfHeight.Visible = True
            SetBDistribution(DistributionIndex)
            lblBUnits.Top = 122
            ' With chkMultOfHeight checked, the unit label is emptied and txtCrestEl is shown. The
            ' Leave checks on txtCrestEl and txtInvMax compare crest with maximum invert only in
            ' this state. Unchecked, the label shows mUnits.Unit(1) as in deterministic mode.
            If chkMultOfHeight.Checked Then
                lblCrestEl.Visible = True
                txtCrestEl.Visible = True
                lblBUnits.Text = ""
            Else
                lblCrestEl.Visible = False
                txtCrestEl.Visible = False
                lblBUnits.Text = mUnits.Unit(1)
            End If
            lblMonolithWidth.Visible = True
            txtMonolithWidth.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The LSS, RSS, Prog and CPipe panels empty their unit label before the branch and then only
    ''' position it, so these parameters never show unit text.
    ''' </summary>
    Private Sub SetLSSObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblLSSUnits.Text = ""
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtLSSValue.Visible = True
            lblLSSUnits.Visible = True
            lblLSSUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionLSS.Visible = True
            lblDistributionLSS.Visible = True
            SetLSSDistribution(DistributionIndex)
            lblLSSUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' Deterministic mode shows cboProgTypes in place of a value box. Probabilistic mode shows
    ''' lblProgMax and lblProgMin in addition to the distribution inputs.
    ''' </summary>
    Private Sub SetProgObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblProgUnits.Text = ""
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            cboProgTypes.Visible = True
            lblProgUnits.Visible = True
            lblProgUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionProg.Visible = True
            lblDistributionProg.Visible = True
            lblProgMax.Visible = True
            lblProgMin.Visible = True
            SetProgDistribution(DistributionIndex)
            lblProgUnits.Top = 122
        End If
    End Sub

    Private Sub SetRSSObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblRSSUnits.Text = ""
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtRSSValue.Visible = True
            lblRSSUnits.Visible = True
            lblRSSUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionRSS.Visible = True
            lblDistributionRSS.Visible = True
            SetRSSDistribution(DistributionIndex)
            lblRSSUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' Init follows the Inv layout exactly, also with mUnits.Unit(1) in both modes.
    ''' </summary>
    Private Sub SetInitObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblInitUnits.Text = mUnits.Unit(1)
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtInitValue.Visible = True
            lblInitUnits.Visible = True
            lblInitUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionInit.Visible = True
            lblDistributionInit.Visible = True
            SetInitDistribution(DistributionIndex)
            lblInitUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' The Cd panel takes its unit text from mUnits.Unit(17), set before the branch so both modes
    ''' show it.
    ''' </summary>
    Private Sub SetCdObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblCdUnits.Text = mUnits.Unit(17)
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtCdValue.Visible = True
            lblCdUnits.Visible = True
            lblCdUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionCd.Visible = True
            lblDistributionCd.Visible = True
            SetCdDistribution(DistributionIndex)
            lblCdUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' The Tf unit text is set inside each branch. Deterministic values always use unit 18, while
    ''' the probabilistic branch lets chkErosionRate choose.
    ''' </summary>
    Private Sub SetTfObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtTfValue.Visible = True
            lblTfUnits.Visible = True
            lblTfUnits.Text = mUnits.Unit(18)
            lblTfUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionTf.Visible = True
            lblDistributionTf.Visible = True
            chkErosionRate.Visible = True
            SetTfDistribution(DistributionIndex)
            ' Unchecked gives the text of unit 18 alone. Checked joins the text of unit 1, a slash
            ' and the text of unit 18.
            If chkErosionRate.Checked = False Then
                lblTfUnits.Text = mUnits.Unit(18)
            Else
                lblTfUnits.Text = mUnits.Unit(1) & "/" & mUnits.Unit(18)
            End If
            lblTfUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' CPipe follows the LSS pattern, with an empty unit label in both modes.
    ''' </summary>
    Private Sub SetCPipeObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblCpipeUnits.Text = ""
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtCPipeValue.Visible = True
            lblCpipeUnits.Visible = True
            lblCpipeUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionCPipe.Visible = True
            lblDistributionCPipe.Visible = True
            SetCpipeDistribution(DistributionIndex)
            lblCpipeUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' ElPipe, like Inv and Init, carries mUnits.Unit(1) in both modes.
    ''' </summary>
    Private Sub SetElPipeObjects(ProbModeIndex As Integer, DistributionIndex As Integer)
        lblElPipeUnits.Text = mUnits.Unit(1)
        If ProbModeIndex = 0 Then
            lblValue.Visible = True
            txtElPipeValue.Visible = True
            lblElPipeUnits.Visible = True
            lblElPipeUnits.Top = 45
            grpDistribution.Text = "Deterministic"
            picSection_3.BackgroundImage = My.Resources.DeterministicCurve_Small
        Else
            cboDistributionElPipe.Visible = True
            lblDistributionElPipe.Visible = True
            SetElPipeDistribution(DistributionIndex)
            lblElPipeUnits.Top = 122
        End If
    End Sub

    ''' <summary>
    ''' A distribution change rebuilds the whole panel, not only the distribution inputs, because
    ''' SetInvObjects uses the mode to decide whether those inputs are shown at all.
    ''' </summary>
    Private Sub cboDistributionInv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionInv.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetInvObjects(cboProbModeInv.SelectedIndex, cboDistributionInv.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionB.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetBObjects(cboProbModeB.SelectedIndex, cboDistributionB.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionLSS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionLSS.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetLSSObjects(cboProbModeLSS.SelectedIndex, cboDistributionLSS.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionRSS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionRSS.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetRSSObjects(cboProbModeRSS.SelectedIndex, cboDistributionRSS.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionTf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionTf.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetTfObjects(cboProbModeTf.SelectedIndex, cboDistributionTf.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionInit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionInit.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetInitObjects(cboProbModeInit.SelectedIndex, cboDistributionInit.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionCd_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionCd.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetCdObjects(cboProbModeCd.SelectedIndex, cboDistributionCd.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionProg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionProg.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetProgObjects(cboProbModeProg.SelectedIndex, cboDistributionProg.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' The check mark and mStructures.OpenLastFile are flipped together, so the menu always matches
    ''' the stored value. InputChanged then marks the project unsaved.
    ''' </summary>
    Private Sub mnuOpenLastProject_Click(sender As Object, e As EventArgs) Handles mnuOpenLastProject.Click
        If mnuOpenLastProject.Checked Then
            mnuOpenLastProject.Checked = False
            mStructures.OpenLastFile = False
        Else
            mnuOpenLastProject.Checked = True
            mStructures.OpenLastFile = True
        End If
        InputChanged()
    End Sub

    ''' <summary>
    ''' TextChanged also fires when code sets the label, so linking a HEC-RAS project counts as an
    ''' edit.
    ''' </summary>
    Private Sub lblRasProject_TextChanged(sender As Object, e As EventArgs) Handles lblRasProject.TextChanged
        InputChanged()
    End Sub

    ''' <summary>
    ''' This handler is separate from cboDam_SelectedIndexChanged further down; this one only marks
    ''' the project unsaved.
    ''' </summary>
    Private Sub cboDam_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDam.SelectedValueChanged
        InputChanged()
    End Sub

    Private Sub cboFailureMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFailureMode.SelectedIndexChanged
        InputChanged()
    End Sub

    ''' <summary>
    ''' Every text box's TextChanged runs InputChanged, including changes made by code. Each
    ''' keystroke therefore clears the saved flag and the status text.
    ''' </summary>
    Private Sub txtBMax_TextChanged(sender As Object, e As EventArgs) Handles txtBMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtBMean_TextChanged(sender As Object, e As EventArgs) Handles txtBMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtBMin_TextChanged(sender As Object, e As EventArgs) Handles txtBMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtBStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtBStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtBValue_TextChanged(sender As Object, e As EventArgs) Handles txtBValue.TextChanged
        InputChanged()
    End Sub

    Private Sub txtCdMax_TextChanged(sender As Object, e As EventArgs) Handles txtCdMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtCdMean_TextChanged(sender As Object, e As EventArgs) Handles txtCdMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtCdMin_TextChanged(sender As Object, e As EventArgs) Handles txtCdMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtCdStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtCdStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtCdValue_TextChanged(sender As Object, e As EventArgs) Handles txtCdValue.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInitMax_TextChanged(sender As Object, e As EventArgs) Handles txtInitMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInitMean_TextChanged(sender As Object, e As EventArgs) Handles txtInitMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInitMin_TextChanged(sender As Object, e As EventArgs) Handles txtInitMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInitStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtInitStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInitValue_TextChanged(sender As Object, e As EventArgs) Handles txtInitValue.TextChanged
        InputChanged()
    End Sub

    ''' <summary>
    ''' The text on entry is kept in tmpInvMax so that a rejected value can be put back when focus
    ''' leaves.
    ''' </summary>
    Private Sub txtInvMax_Enter(sender As Object, e As EventArgs) Handles txtInvMax.Enter
        tmpInvMax = txtInvMax.Text
    End Sub

    Private Sub txtInvMax_Leave(sender As Object, e As EventArgs) Handles txtInvMax.Leave
        ' The check matters only when chkMultOfHeight is checked, but And evaluates both sides, so
        ' CheckCrestElToInvertMax is called either way. Putting tmpInvMax back raises TextChanged,
        ' which marks the project unsaved again.
        If CheckCrestElToInvertMax() = False And chkMultOfHeight.Checked Then
            MsgBox("You have entered an absolute maximum invert elevation of " & txtInvMax.Text & ", and the crest elevation is " & txtCrestEl.Text & ". The dam crest elevation must be greater than or equal to the absolute maximum invert elevation.")
            txtInvMax.Text = tmpInvMax
        End If
    End Sub

    Private Sub txtInvMax_TextChanged(sender As Object, e As EventArgs) Handles txtInvMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInvMean_TextChanged(sender As Object, e As EventArgs) Handles txtInvMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInvMin_TextChanged(sender As Object, e As EventArgs) Handles txtInvMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInvStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtInvStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtInvValue_TextChanged(sender As Object, e As EventArgs) Handles txtInvValue.TextChanged
        InputChanged()
    End Sub

    Private Sub txtLSSMax_TextChanged(sender As Object, e As EventArgs) Handles txtLSSMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtLSSMean_TextChanged(sender As Object, e As EventArgs) Handles txtLSSMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtLSSMin_TextChanged(sender As Object, e As EventArgs) Handles txtLSSMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtLSSStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtLSSStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtLSSValue_TextChanged(sender As Object, e As EventArgs) Handles txtLSSValue.TextChanged
        InputChanged()
    End Sub

    Private Sub txtOutputFile_TextChanged(sender As Object, e As EventArgs)
        InputChanged()
    End Sub

    ''' <summary>
    ''' The probability target and the sample size below are single values with no panel, so they
    ''' only mark the project unsaved.
    ''' </summary>
    Private Sub txtProbTarget_TextChanged(sender As Object, e As EventArgs) Handles txtProbTarget.TextChanged
        InputChanged()
    End Sub

    Private Sub txtProgMax_TextChanged(sender As Object, e As EventArgs) Handles txtProgMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtProgMean_TextChanged(sender As Object, e As EventArgs) Handles txtProgMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtProgMin_TextChanged(sender As Object, e As EventArgs) Handles txtProgMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtProgStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtProgStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtProgValue_LostFocus(sender As Object, e As EventArgs)
        InputChanged()
    End Sub

    Private Sub txtRSSMax_TextChanged(sender As Object, e As EventArgs) Handles txtRSSMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtRSSMean_TextChanged(sender As Object, e As EventArgs) Handles txtRSSMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtRSSMin_TextChanged(sender As Object, e As EventArgs) Handles txtRSSMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtRSSStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtRSSStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtRSSValue_TextChanged(sender As Object, e As EventArgs) Handles txtRSSValue.TextChanged
        InputChanged()
    End Sub

    Private Sub txtSampleSize_TextChanged(sender As Object, e As EventArgs) Handles txtSampleSize.TextChanged
        InputChanged()
    End Sub

    Private Sub txtTfMax_TextChanged(sender As Object, e As EventArgs) Handles txtTfMax.TextChanged
        InputChanged()
    End Sub

    Private Sub txtTfMean_TextChanged(sender As Object, e As EventArgs) Handles txtTfMean.TextChanged
        InputChanged()
    End Sub

    Private Sub txtTfMin_TextChanged(sender As Object, e As EventArgs) Handles txtTfMin.TextChanged
        InputChanged()
    End Sub

    Private Sub txtTfStdDev_TextChanged(sender As Object, e As EventArgs) Handles txtTfStdDev.TextChanged
        InputChanged()
    End Sub

    Private Sub txtTfValue_TextChanged(sender As Object, e As EventArgs) Handles txtTfValue.TextChanged
        InputChanged()
    End Sub

    Private Sub cboSampleMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSampleMethod.SelectedIndexChanged
        ' Index 1 reads samples from a file. The parameter tabs and the distribution group are
        ' disabled, and the sample file label, file name and select button are shown. Any other
        ' index, including -1, reverses this. The inflow form checks the same index 1.
        If cboSampleMethod.SelectedIndex = 1 Then
            tabParam.Enabled = False
            grpDistribution.Enabled = False
            lblSampleFile.Visible = True
            lblSampleFiletoRead.Visible = True
            btnSelectSampleFile.Visible = True
        Else
            tabParam.Enabled = True
            grpDistribution.Enabled = True
            lblSampleFile.Visible = False
            lblSampleFiletoRead.Visible = False
            btnSelectSampleFile.Visible = False
        End If
        InputChanged()
    End Sub

    ''' <summary>
    ''' The CPipe and ElPipe combos rebuild their panels in the same way as the other parameters.
    ''' </summary>
    Private Sub cboProbModeCPipe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeCPipe.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetCPipeObjects(cboProbModeCPipe.SelectedIndex, cboDistributionCPipe.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboProbModeElPipe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeElPipe.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetElPipeObjects(cboProbModeElPipe.SelectedIndex, cboDistributionElPipe.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionElPipe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionElPipe.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetElPipeObjects(cboProbModeElPipe.SelectedIndex, cboDistributionElPipe.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboDistributionCPipe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDistributionCPipe.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetCPipeObjects(cboProbModeCPipe.SelectedIndex, cboDistributionCPipe.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' Closing the window, by this item or by its close box, asks about unsaved changes once, in
    ''' frmMain_FormClosing.
    ''' </summary>
    Private Sub mnuQuit_Click(sender As Object, e As EventArgs) Handles mnuQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Yes saves and then closes, and No closes without saving. Cancel, dismissing the message
    ''' box, or cancelling the Save As that a project without a file goes to, leaves the form open.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Nothing is asked when the project is already saved, so the window closes at once.
        If mStructures.McBreachSaved = False Then
            Dim YesNo As MsgBoxResult
            YesNo = MsgBox("McBreach hasn't been saved.  Would you like to save changes before exiting?", MsgBoxStyle.YesNoCancel)
            If YesNo = vbYes Then
                ' mnuSave_Click may go on to Save As. Only the flag it leaves behind decides
                ' whether the close goes ahead.
                mnuSave_Click(mnuSave, e)
                e.Cancel = Not mStructures.McBreachSaved
            ElseIf YesNo = vbNo Then
                'Do nothing, just exit.
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A project without a file goes to Save As, which comes back here once the file is named.
    ''' </summary>
    Private Sub mnuSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click, btnSave.Click
        ' VB's = treats Nothing and an empty string as equal. A project cleared by mnuNew, which
        ' sets McBreachFile to Nothing, and one never named both go to Save As.
        If McBreachFile = vbNullString Then
            mnuSaveAs_Click(sender, e)
            Exit Sub
        End If
        SaveMcBreach()
        mProcedures.SaveMcBreachtoFile()
        ' The flag and the status text are set only after both save steps return. An exception in
        ' either step leaves the project marked unsaved.
        mStructures.McBreachSaved = True
        lblStatus.Text = "Saved."
    End Sub

    Public Sub InputChanged()
        ' FormClosing reads this flag. Clearing lblStatus removes the "Saved." text that
        ' mnuSave_Click writes, so the status never claims a save that later edits have undone.
        mStructures.McBreachSaved = False
        lblStatus.Text = ""
    End Sub


    ''' <summary>
    ''' This handles both the menu item and btnShowRAS. The menu's Checked state is the one read, so
    ''' either control flips the same setting, and mStructures.ShowRAS follows it.
    ''' </summary>
    Private Sub mnuShowHECRASWhileComputing_Click(sender As Object, e As EventArgs) Handles mnuShowHECRASWhileComputing.Click, btnShowRAS.Click
        If mnuShowHECRASWhileComputing.Checked Then
            mnuShowHECRASWhileComputing.Checked = False
            mStructures.ShowRAS = False
        Else
            mnuShowHECRASWhileComputing.Checked = True
            mStructures.ShowRAS = True
        End If
        InputChanged()
    End Sub

    Private Sub mnuComputeSampleOnly_Click(sender As Object, e As EventArgs) Handles mnuComputeSampleOnly.Click
        ' MsgBoxResult 6 is Yes. No, Cancel and closing the box all leave without computing.
        Dim result As MsgBoxResult = MsgBox("Caution.  This will rewrite your mcbLog.out file.  Do you wish to continue?", MsgBoxStyle.YesNoCancel, "Caution")
        If result = 6 Then 'Yes
            ' ComputeSampleOnly is True only while btnCompute_Click runs and is reset when that
            ' call returns, so a later compute runs in full.
            mStructures.ComputeSampleOnly = True
            ' Continuing from a previous simulation is unchecked before the compute, and the
            ' message tells the user that it was.
            If chkContinueFromPrevious.Checked Then
                chkContinueFromPrevious.Checked = False
                MsgBox("Cannot Continue from a Previous Simulation when only computing the sample set.  This feature has been unchecked.  Press OK to continue computing the sample set.")
            End If
            btnCompute_Click(mnuComputeSampleOnly, e)
            mStructures.ComputeSampleOnly = False
        Else
            'Do nothing
        End If
    End Sub

    ''' <summary>
    ''' This uses the same toggle pattern: the check mark and mStructures.LimitPipingEl are flipped
    ''' together, then the project is marked unsaved.
    ''' </summary>
    Private Sub mnuLimitPipingEl_Click(sender As Object, e As EventArgs) Handles mnuLimitPipingEl.Click
        If mnuLimitPipingEl.Checked Then
            mnuLimitPipingEl.Checked = False
            mStructures.LimitPipingEl = False
        Else
            mnuLimitPipingEl.Checked = True
            mStructures.LimitPipingEl = True
        End If
        InputChanged()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.Show()
    End Sub

    Private Sub PeakFlowDistributionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeakFlowDistributionToolStripMenuItem.Click
        Dim frmPlot As New frmPlot
        frmPlot.PlotPeakFlowHistogram()
    End Sub

    Private Sub InflowHydrographToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InflowHydrographToolStripMenuItem.Click, btnInflows.Click
        ' vbNullString also compares equal to an empty name, so a project with no HEC-RAS link
        ' stops here.
        If mStructures.McBreach.RASProjectName = vbNullString Then
            MsgBox("You must first select an HEC-RAS project before you can edit your inflow hydrograph statistics.")
        Else
            Dim frmInflow As New frmInflows
            ' With sample method 1, the inflow form opens with its multiplier groups, plot button
            ' and hydrograph list disabled, so those inputs cannot be changed there.
            If cboSampleMethod.SelectedIndex = 1 Then
                'Disable all input options for analyses specifying a 
                'sample size from a file.
                frmInflow.grpDurationMultiplier.Enabled = False
                frmInflow.grpFlowMultiplier.Enabled = False
                frmInflow.btnPlot.Enabled = False
                frmInflow.cboFlowHydrograph.Enabled = False
            End If
            frmInflow.Show()
        End If
    End Sub

    ''' <summary>
    ''' A fresh project: no file, no HEC-RAS project, the defaults in every input and the unit
    ''' system they bring, as at a start without a last project.
    ''' </summary>
    Private Sub mnuNew_Click(sender As Object, e As EventArgs) Handles mnuNew.Click, btnNew.Click
        ClearRASProject()
        SetVariableDefaults()
        McBreachFile = Nothing
        ' Both lists are emptied so that no plan or dam from the previous HEC-RAS project stays
        ' selectable.
        cboRasPlan.Items.Clear()
        cboDam.Items.Clear()
        Populatetxtboxes()
        LoadMcBreachObjects()
        ' Running the units menu handler for the current SIUnits value applies that unit system
        ' again to the inputs just filled.
        If SIUnits Then mnuSIUnits_Click(mnuSIUnits, e) Else mnuUSUnits_Click(mnuUSUnits, e)
        ' LoadMcBreachObjects leaves the Invert inputs shown, whichever tab is selected.
        tabParam_SelectedIndexChanged(tabParam, e)
    End Sub

    ''' <summary>
    ''' Loads the chosen project file as frmMain_Load loads the last one, with its HEC-RAS project,
    ''' plans and dam. A freshly opened project counts as saved.
    ''' </summary>
    Private Sub mnuOpen_Click(sender As Object, e As EventArgs) Handles mnuOpen.Click, btnOpen.Click
        ' Cancelling the dialog leaves the current project loaded and its saved flag unchanged.
        Dim dlg As New OpenFileDialog With {.Filter = McBreachFileFilter, .Title = "Open McBreach Project"}
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        McBreachFile = dlg.FileName
        ' The steps match mnuNew's fill sequence, with the file read in place of the defaults and
        ' the HEC-RAS project kept rather than cleared.
        LoadMcBreachToMemory()
        cboRasPlan.Items.Clear()
        cboDam.Items.Clear()
        Populatetxtboxes()
        LoadMcBreachObjects()
        If SIUnits Then mnuSIUnits_Click(mnuSIUnits, e) Else mnuUSUnits_Click(mnuUSUnits, e)
        ' As in mnuNew, raising the tab handler again shows the inputs of whichever tab is
        ' selected.
        tabParam_SelectedIndexChanged(tabParam, e)
        ' Each call to FillInRASInfo gets a newly created HEC-RAS controller.
        FillInRASInfo(New RAS507.HECRASController)
        ' This is set last, so that any InputChanged raised while the controls are filled does not
        ' leave the opened project marked unsaved.
        McBreachSaved = True
    End Sub

    ''' <summary>
    ''' Open and Save As share this filter. The first entry, *.mcb, is the one a file dialog selects
    ''' by default.
    ''' </summary>
    Private Const McBreachFileFilter As String = "McBreach Projects (*.mcb)|*.mcb|All Files (*.*)|*.*"

    ''' <summary>
    ''' Names the project file, the project name and path that the file records, then saves.
    ''' </summary>
    Private Sub mnuSaveAs_Click(sender As Object, e As EventArgs) Handles mnuSaveAs.Click, btnSaveAs.Click
        Dim SE As New clsStringEditors
        ' DefaultExt adds .mcb when the typed name has no extension.
        Dim dlg As New SaveFileDialog With {.Filter = McBreachFileFilter, .DefaultExt = "mcb", .Title = "Save McBreach Project As"}
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        McBreachFile = dlg.FileName
        McBreach.McBreachProject = SE.GetFileNameAndExtOnly(McBreachFile)
        McBreach.McBreachPath = SE.GetPathOnly(McBreachFile)
        McBreach.McBreachPathProject = McBreachFile
        ' The label shows the path shortened to McBreachTextBoxLength, while McBreachFile keeps
        ' the full path.
        lblMcBreachProject.Text = SE.TrimFileName(McBreachFile, McBreachTextBoxLength)
        ' McBreachFile is now set, so mnuSave_Click saves directly instead of coming back here.
        mnuSave_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Links a HEC-RAS project: its current plan is selected afresh, and its plans and dams are
    ''' listed.
    ''' </summary>
    Private Sub btnOpenRAS_Click(sender As Object, e As EventArgs) Handles btnOpenRAS.Click
        Dim SE As New clsStringEditors
        Dim dlg As New OpenFileDialog With {.Filter = "HEC-RAS Projects (*.prj)|*.prj|All Files (*.*)|*.*", .Title = "Select HEC-RAS Project"}
        ' Cancelling leaves the linked project, its plan and its dam as they were.
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        With McBreach
            .RASProjectNamePath = dlg.FileName
            .RASProjectName = SE.GetFileNameAndExtOnly(dlg.FileName)
            .RASProjectPath = SE.GetPathOnly(dlg.FileName)
            ' Clearing the plan ID and plan keeps the previous project's selection from carrying
            ' over to the new one.
            .PlanSelectID = Nothing
            .PlanSelect = Nothing
        End With
        FillInRASInfo(New RAS507.HECRASController)
    End Sub

    ''' <summary>
    ''' The chosen dam becomes RasDamID; PopulateDamCombo then sets its type and index and selects it
    ''' again, which returns here at once.
    ''' </summary>
    Private Sub cboDam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDam.SelectedIndexChanged
        ' An index of -1 comes when the list is cleared. A name equal to RasDamID means
        ' PopulateDamCombo's own reselection raised the event again. Without this test, each
        ' reselection would call PopulateDamCombo again without end.
        If cboDam.SelectedIndex < 0 OrElse cboDam.Text = McBreach.RasDamID Then Exit Sub
        McBreach.RasDamID = cboDam.Text
        PopulateDamCombo()
    End Sub

    Private Sub cboProbModeInv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeInv.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetInvObjects(cboProbModeInv.SelectedIndex, cboDistributionInv.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboProbModeB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeB.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetBObjects(cboProbModeB.SelectedIndex, cboDistributionB.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboProbModeInit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeInit.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetInitObjects(cboProbModeInit.SelectedIndex, cboDistributionInit.SelectedIndex)
        InputChanged()
    End Sub

    Private Sub cboProbModeCd_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProbModeCd.SelectedIndexChanged
        SetAllTabControlsToInvisible()
        SetCdObjects(cboProbModeCd.SelectedIndex, cboDistributionCd.SelectedIndex)
        InputChanged()
    End Sub

    ''' <summary>
    ''' Shows the inputs of the selected tab's parameter, whether the tab is picked by hand or by
    ''' code.
    ''' </summary>
    Private Sub tabParam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabParam.SelectedIndexChanged
        ' The Case numbers are tab indices, in the same order as the SampledParameters array,
        ' which the output tables use for their column names. Any other index only hides the
        ' controls.
        SetAllTabControlsToInvisible()
        Select Case tabParam.SelectedIndex
            Case 0 : SetInvObjects(cboProbModeInv.SelectedIndex, cboDistributionInv.SelectedIndex)
            Case 1 : SetBObjects(cboProbModeB.SelectedIndex, cboDistributionB.SelectedIndex)
            Case 2 : SetLSSObjects(cboProbModeLSS.SelectedIndex, cboDistributionLSS.SelectedIndex)
            Case 3 : SetRSSObjects(cboProbModeRSS.SelectedIndex, cboDistributionRSS.SelectedIndex)
            Case 4 : SetTfObjects(cboProbModeTf.SelectedIndex, cboDistributionTf.SelectedIndex)
            Case 5 : SetInitObjects(cboProbModeInit.SelectedIndex, cboDistributionInit.SelectedIndex)
            Case 6 : SetCdObjects(cboProbModeCd.SelectedIndex, cboDistributionCd.SelectedIndex)
            Case 7 : SetProgObjects(cboProbModeProg.SelectedIndex, cboDistributionProg.SelectedIndex)
            Case 8 : SetCPipeObjects(cboProbModeCPipe.SelectedIndex, cboDistributionCPipe.SelectedIndex)
            Case 9 : SetElPipeObjects(cboProbModeElPipe.SelectedIndex, cboDistributionElPipe.SelectedIndex)
        End Select
    End Sub

    Private Sub chkMultOfHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chkMultOfHeight.CheckedChanged
        ' Toggling this box changes which B inputs and which unit text apply, so the B panel is
        ' rebuilt before SetUnitsInForms(SIUnits) runs.
        SetAllTabControlsToInvisible()
        SetBObjects(cboProbModeB.SelectedIndex, cboDistributionB.SelectedIndex)
        SetUnitsInForms(SIUnits)
        InputChanged()
    End Sub

    Private Sub chkErosionRate_CheckedChanged(sender As Object, e As EventArgs) Handles chkErosionRate.CheckedChanged
        ' The erosion rate box changes the Tf unit text, so the Tf panel is rebuilt and the units
        ' are applied again in the same order as for chkMultOfHeight.
        SetAllTabControlsToInvisible()
        SetTfObjects(cboProbModeTf.SelectedIndex, cboDistributionTf.SelectedIndex)
        SetUnitsInForms(SIUnits)
        InputChanged()
    End Sub

    Private Sub txtCrestEl_Enter(sender As Object, e As EventArgs) Handles txtCrestEl.Enter
        ' This mirrors txtInvMax_Enter: the crest value on entry is kept in case the Leave check
        ' rejects the new one.
        tmpCrestEl = txtCrestEl.Text
    End Sub

    Private Sub txtCrestEl_Leave(sender As Object, e As EventArgs) Handles txtCrestEl.Leave
        ' This runs the same comparison as txtInvMax_Leave, with the crest value put back from
        ' tmpCrestEl. Putting it back also marks the project unsaved.
        If CheckCrestElToInvertMax() = False And chkMultOfHeight.Checked Then
            MsgBox("You have entered a crest elevation of " & txtCrestEl.Text & ", and the absolute maximum invert elevation is " & txtInvMax.Text & ". The dam crest elevation must be greater than or equal to the absolute maximum invert elevation.")
            txtCrestEl.Text = tmpCrestEl
        End If
    End Sub

    Private Sub txtCrestEl_TextChanged(sender As Object, e As EventArgs) Handles txtCrestEl.TextChanged
        InputChanged()
    End Sub

    ''' <summary>
    ''' One handler covers all ten CPipe and ElPipe text boxes.
    ''' </summary>
    Private Sub txtPiping_TextChanged(sender As Object, e As EventArgs) Handles txtCPipeMin.TextChanged, txtCPipeMax.TextChanged, txtCPipeMean.TextChanged, txtCPipeStdDev.TextChanged, txtCPipeValue.TextChanged,
            txtElPipeMin.TextChanged, txtElPipeMax.TextChanged, txtElPipeMean.TextChanged, txtElPipeStdDev.TextChanged, txtElPipeValue.TextChanged
        InputChanged()
    End Sub

    Private Sub btnSelectSampleFile_Click(sender As Object, e As EventArgs) Handles btnSelectSampleFile.Click
        Dim dlg As New OpenFileDialog With {.Filter = "McBreach Samples (*.smp)|*.smp|All Files (*.*)|*.*", .Title = "Select Sample File"}
        ' Cancelling leaves the sample file unchanged. The full path is stored in
        ' McBreach.SampleFileToRead, and the label shows it trimmed to SampleFileTextBoxLength.
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        McBreach.SampleFileToRead = dlg.FileName
        lblSampleFile.Text = New clsStringEditors().TrimFileName(McBreach.SampleFileToRead, SampleFileTextBoxLength)
        InputChanged()
    End Sub

    Private Sub mnuPreservePeakForInflowDurationAdjustment_Click(sender As Object, e As EventArgs) Handles mnuPreservePeakForInflowDurationAdjustment.Click
        ' The check mark is flipped first and then copied into McBreach.PreservePeakFlow, so the
        ' two agree after every click.
        mnuPreservePeakForInflowDurationAdjustment.Checked = Not mnuPreservePeakForInflowDurationAdjustment.Checked
        McBreach.PreservePeakFlow = mnuPreservePeakForInflowDurationAdjustment.Checked
        InputChanged()
    End Sub

    ''' <summary>
    ''' The compute reads these two marks; they are not saved with the project.
    ''' </summary>
    Private Sub mnuShowInflowHydrographWhileComputing_Click(sender As Object, e As EventArgs) Handles mnuShowInflowHydrographWhileComputing.Click
        mnuShowInflowHydrographWhileComputing.Checked = Not mnuShowInflowHydrographWhileComputing.Checked
    End Sub

    Private Sub mnuShowBreachHydrographWhileComputing_Click(sender As Object, e As EventArgs) Handles mnuShowBreachHydrographWhileComputing.Click
        mnuShowBreachHydrographWhileComputing.Checked = Not mnuShowBreachHydrographWhileComputing.Checked
    End Sub

    Private Sub btnSDHelp_Click(sender As Object, e As EventArgs) Handles btnSDHelp.Click
        frmSDHelp.Show()
    End Sub

    ''' <summary>
    ''' The share of the sampled breach parameter sets whose erosion rate over head lies above 21 or
    ''' below 1.6.
    ''' </summary>
    Private Sub ERHwToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ERHwToolStripMenuItem.Click
        Dim PercAbove, PercBelow As Double
        ' BOut's sample size is the test for a finished run; below one there is nothing to count.
        If McBreach.Out.BOut.SampleSize < 1 Then
            MsgBox("There are no sampled breach parameters to check.  Compute first.")
            Exit Sub
        End If
        ' The message rounds PercAbove and PercBelow to one decimal, using their values after the
        ' call. The review advice is added only when CheckERHWRatio returns True.
        Dim Outside As Boolean = CheckERHWRatio(PercAbove, PercBelow)
        MsgBox(Math.Round(PercAbove, 1) & "% of the breach parameter sets have an ER/Hw ratio above 21 and " & Math.Round(PercBelow, 1) & "% below 1.6." &
               If(Outside, "  More than 5% lie outside this range; review the breach parameter distributions.", ""), Title:="ER/Hw Ratio Check")
    End Sub

    Private Sub PeakFlowExceedanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeakFlowExceedanceToolStripMenuItem.Click
        Dim frmPlot As New frmPlot
        frmPlot.PlotPeakFlowExceedance()
    End Sub

    ''' <summary>
    ''' The ten sampled breach parameters of the last run, in the order of the tabs that name them.
    ''' </summary>
    Private Function SampledParameters() As StatsOutput()
        With McBreach.Out
            ' Array position k matches tab k of tabParam, so the tables below name column k after
            ' that tab's ToolTipText.
            Return {.InvOut, .BOut, .LSSOut, .RSSOut, .TfOut, .InitOut, .CdOut, .ProgOut, .CpipeOut, .ElPipeOut}
        End With
    End Function

    ''' <summary>
    ''' One row per realization with its peak flow and sampled breach parameters to three decimals,
    ''' largest peak first with its exceedance probability, as the exceedance plot ranks them.
    ''' </summary>
    Private Sub EPBreachParameterSetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EPBreachParameterSetsToolStripMenuItem.Click
        ' nPeakQ counts the peak flows. PeakQ and every Sample are read from index 1 to n, so slot
        ' 0 is not read here.
        Dim n As Integer = McBreach.Out.nPeakQ
        If n < 1 Then
            MsgBox("There are no computed peak flows yet.  Compute first.")
            Exit Sub
        End If
        Dim P() As StatsOutput = SampledParameters()
        Dim Table As New DataTable
        Table.Columns.Add("Realization", GetType(Integer))
        Table.Columns.Add("Exceedance Probability (%)", GetType(Double))
        Table.Columns.Add("Peak Flow (" & Unit(5) & ")", GetType(Double))
        For k As Integer = 0 To P.Length - 1
            ' The tab tooltips become column names, so they must differ from each other and from
            ' the first three headings. DataTable rejects a duplicate column name with an
            ' exception.
            Table.Columns.Add(tabParam.TabPages(k).ToolTipText, GetType(Double))
        Next
        ' Realization numbers 1 to n are sorted by peak flow, largest first. OrderByDescending is
        ' a stable sort, so equal peaks keep ascending realization order.
        Dim Order() As Integer = Enumerable.Range(1, n).OrderByDescending(Function(i) McBreach.Out.PeakQ(i)).ToArray()
        For r As Integer = 1 To n
            ' Rank r gets an exceedance of 100 * r / (n + 1) percent. With n = 4 the rows read 20,
            ' 40, 60 and 80, so no row reaches 0 or 100. VB's / divides as Double, so 100 * 1 / 5
            ' gives 20, not an integer quotient.
            Dim Row As DataRow = Table.Rows.Add(Order(r - 1), Math.Round(100 * r / (n + 1), 2), Math.Round(McBreach.Out.PeakQ(Order(r - 1)), 3))
            For k As Integer = 0 To P.Length - 1
                ' Columns 0 to 2 are fixed, so parameter k goes to column 3 + k. It is read at the
                ' same realization as the row's peak flow.
                Row(3 + k) = Math.Round(P(k).Sample(Order(r - 1)), 3)
            Next
        Next
        Dim frmTable As New frmTable With {.Text = "EP Breach Parameter Sets"}
        frmTable.grdTable.DataSource = Table
        frmTable.Show()
    End Sub

    ''' <summary>
    ''' For each breach parameter, the count, mean, standard deviation (n - 1), minimum and maximum
    ''' of its sample, slot 0 left out, to three decimals.
    ''' </summary>
    Private Sub BreachParameterDistributionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BreachParameterDistributionToolStripMenuItem.Click
        ' InvOut's sample size stands for the run; below one there is nothing to summarize.
        If McBreach.Out.InvOut.SampleSize < 1 Then
            MsgBox("There are no sampled breach parameters yet.  Compute first.")
            Exit Sub
        End If
        Dim P() As StatsOutput = SampledParameters()
        Dim Table As New DataTable
        Table.Columns.Add("Breach Parameter", GetType(String))
        For Each Name As String In {"Count", "Mean", "Standard Deviation", "Minimum", "Maximum"}
            Table.Columns.Add(Name, GetType(Double))
        Next
        For k As Integer = 0 To P.Length - 1
            ' Skip(1) drops slot 0 and Take(SampleSize) keeps the next SampleSize values. Any
            ' array entries beyond the sample are left out of the statistics.
            Dim x() As Double = P(k).Sample.Skip(1).Take(P(k).SampleSize).ToArray()
            Dim Mean As Double = x.Average()
            ' This is the sample standard deviation with divisor n - 1. For 2, 4 and 6 the mean is
            ' 4 and the SD is sqrt((4 + 0 + 4) / 2) = 2. A single value gives 0 rather than a
            ' division by zero.
            Dim SD As Double = If(x.Length > 1, Math.Sqrt(x.Sum(Function(v) (v - Mean) ^ 2) / (x.Length - 1)), 0)
            Table.Rows.Add(tabParam.TabPages(k).ToolTipText, x.Length, Math.Round(Mean, 3), Math.Round(SD, 3), Math.Round(x.Min(), 3), Math.Round(x.Max(), 3))
        Next
        Dim frmTable As New frmTable With {.Text = "Breach Parameter Distribution"}
        frmTable.grdTable.DataSource = Table
        frmTable.Show()
    End Sub

    Private Sub LogOutputFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogOutputFileToolStripMenuItem.Click
        ' The log's name is the whole project file name with "Log.out" appended, so dam.mcb has
        ' dam.mcbLog.out. An unnamed project has no log to show.
        If McBreachFile = vbNullString OrElse Not FileExists(McBreachFile & "Log.out") Then
            MsgBox("There is no log output file yet.  Compute first.")
            Exit Sub
        End If
        Dim frmText As New frmText
        frmText.ShowFile(McBreachFile & "Log.out")
    End Sub

    ''' <summary>
    ''' The user's manual is a plain text file beside the program.
    ''' </summary>
    Private Sub UsersManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsersManualToolStripMenuItem.Click
        Dim frmText As New frmText
        ' BaseDirectory is the folder the program runs from, so the manual is found there whatever
        ' the current working directory is.
        frmText.ShowFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "McBreachUsersManual.txt"))
    End Sub

End Class
