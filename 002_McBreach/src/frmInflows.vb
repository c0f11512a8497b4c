' Lets the user pick one inflow hydrograph from the selected plan's flow file and set how its flow
' values and durations vary, either as a single value or as the parameters of a distribution.
' Every choice is kept in the shared McBreach.Flows record. Load reads the flow file and lists its
' hydrographs in cboFlowHydrograph, and when McBreachFile names a file it pushes the stored
' settings back into the controls through LoadFlows. After that, each control's change handler
' writes straight into McBreach.Flows, and the mode, distribution, text and check box handlers
' also clear McBreachSaved. The mode and distribution combos choose which parameter boxes
' SetDistributionObjects shows, and the Plot button draws the original hydrograph beside its
' transformed variants in a chart and a table.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmInflows
    Public InflowSaved As Boolean

    ''' <summary>
    ''' Sets the main form to a fixed width whenever this form closes, including the close made by
    ''' ToolStripButton1_Click_1.
    ''' </summary>
    Private Sub frmInflows_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmMain.Width = 473
    End Sub

    Private Sub frmInflows_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The path joins the project folder, the project name without its extension and the
        ' selected plan's flow file suffix. PlotInflowHydrographs builds the same path the same
        ' way, so the two must change together.
        Dim FlowFilePath As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile
        Dim I As Integer = 0
        txtFlowFile.Text = McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile

        ' The count is cleared and the array shrunk to its single slot 0 before reading, so no
        ' hydrograph from an earlier load is listed. The loop below reads from 1 to
        ' nInflowHydrographs, so slot 0 is never listed.
        McBreach.Flows.nInflowHydrographs = 0
        ReDim McBreach.Flows.InflowHydrograph(McBreach.Flows.nInflowHydrographs)

        ReadFlowFile(FlowFilePath)
        With McBreach.Flows
            cboFlowHydrograph.Items.Clear()
            ' Combo item k-1 holds hydrograph k, so anywhere in this form a combo index plus one
            ' gives the array index. For example, item 2 is InflowHydrograph(3).
            For I = 1 To .nInflowHydrographs
                cboFlowHydrograph.Items.Add(.InflowHydrograph(I).Location)
            Next
            ' A stored selection of 2 with 4 hydrographs selects item 1. Setting SelectedIndex
            ' raises cboFlowHydrograph_SelectedIndexChanged, which writes the selection and its
            ' name back into McBreach.Flows.
            If .SelectedHydrograph > 0 And .SelectedHydrograph <= .nInflowHydrographs Then
                cboFlowHydrograph.SelectedIndex = .SelectedHydrograph - 1
            ElseIf cboFlowHydrograph.Items.Count > 0 Then
                ' Zero or less, or one past the list, means nothing is chosen, so the first
                ' hydrograph is taken. A flow file with no hydrographs leaves nothing to take.
                cboFlowHydrograph.SelectedIndex = 0
            End If
        End With
        ' With a saved file open, the stored settings go into the controls. LoadFlows sets the
        ' hydrograph combo again from SelectedHydrograph - 1, so an in-range stored selection
        ' replaces the default chosen above.
        If McBreachFile <> "" Then LoadFlows()
        ' This is set last on purpose. Filling the combos and text boxes raises their change
        ' handlers, which clear McBreachSaved, so resetting it here marks the freshly loaded state
        ' as unchanged.
        McBreachSaved = True
    End Sub

    ''' <summary>
    ''' Copies the current control state into McBreach.Flows in one pass. The hydrograph is stored
    ''' one-based, and a blank text box gives the undefined value.
    ''' </summary>
    Sub Inflows()
        Dim se As New clsStringEditors
        With McBreach.Flows
            ' The count comes from the combo, which Load filled with one item per hydrograph read.
            .nInflowHydrographs = cboFlowHydrograph.Items.Count()
            ' No selection (index -1) is stored as 0.
            .SelectedHydrograph = cboFlowHydrograph.SelectedIndex + 1
            .SelectedHydrographName = cboFlowHydrograph.Text
            ' Mode and distribution are stored as raw combo indices, and -1 is stored when nothing
            ' is selected. FlowValue, DurationValue and the two multiplier flags are not copied
            ' here, because their own change handlers write them.
            .FlowMode = cboFlowMode.SelectedIndex
            .FlowDist = cboFlowDist.SelectedIndex
            '
            .FlowMin = se.DoubleVal(txtFlowMin.Text)
            .FlowMax = se.DoubleVal(txtFlowMax.Text)
            .FlowMean = se.DoubleVal(txtFlowMean.Text)
            .FlowStdDev = se.DoubleVal(txtFlowSD.Text)
            '
            .DurationMode = cboDurationMode.SelectedIndex
            .DurationDist = cboDurationDist.SelectedIndex
            .DurationMin = se.DoubleVal(txtDurationMin.Text)
            .DurationMax = se.DoubleVal(txtDurationMax.Text)
            .DurationMean = se.DoubleVal(txtDurationMean.Text)
            .DurationStdDev = se.DoubleVal(txtDurationSD.Text)
        End With
    End Sub

    Private Sub cboFlowHydrograph_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFlowHydrograph.SelectedIndexChanged
        ' Runs on every selection change, including those made by Load and LoadFlows, so
        ' McBreach.Flows follows the combo. Unlike the other combo handlers, it leaves
        ' McBreachSaved as it is.
        McBreach.Flows.SelectedHydrograph = cboFlowHydrograph.SelectedIndex + 1
        McBreach.Flows.SelectedHydrographName = cboFlowHydrograph.Text
    End Sub

    Sub SetFormDefaults()
        ' Index 0 of each mode combo is the single-value layout, and index 0 of each distribution
        ' combo is the min-and-max layout. Where an index really changes, the matching handler
        ' runs, lays out the controls and clears McBreachSaved.
        cboFlowMode.SelectedIndex = 0
        cboFlowDist.SelectedIndex = 0
        cboDurationMode.SelectedIndex = 0
        cboDurationDist.SelectedIndex = 0
        '
        cboFlowDist.Visible = False
        cboDurationDist.Visible = False
        lblFlowDist.Visible = False
        lblDurationDist.Visible = False
        '
        txtFlowMin.Text = vbNullString
        txtFlowMax.Text = vbNullString
        txtFlowMean.Text = vbNullString
        txtFlowSD.Text = vbNullString
        txtDurationMin.Text = vbNullString
        txtDurationMax.Text = vbNullString
        txtDurationMean.Text = vbNullString
        txtDurationSD.Text = vbNullString
    End Sub

    Sub LoadCombo(ByRef cbo As ComboBox, ByVal index As Integer)
        Try
            ' An index below -1, or at or past the item count, makes the setter throw; the
            ' exception is dropped and the previous selection stays. For example, a stored
            ' hydrograph 5 gives index 4, which leaves a three-item combo untouched. A stored 0
            ' gives -1 and clears the selection.
            cbo.SelectedIndex = index
        Catch ex As Exception
        End Try
    End Sub

    Sub LoadFlows()
        Dim se As New clsStringEditors
        With McBreach.Flows
            ' The combos go first, and in this order. Setting the flow mode lays out the controls
            ' with whatever distribution index cboFlowDist already holds, and setting cboFlowDist
            ' next redoes the layout for the stored distribution when the mode is 1. Each setter
            ' that changes an index also writes the same value back into McBreach.Flows through
            ' its handler.
            Call LoadCombo(cboFlowHydrograph, .SelectedHydrograph - 1)
            Call LoadCombo(cboFlowMode, .FlowMode)
            Call LoadCombo(cboFlowDist, .FlowDist)
            Call LoadCombo(cboDurationMode, .DurationMode)
            Call LoadCombo(cboDurationDist, .DurationDist)
            ' Each text assignment that changes a box raises its TextChanged handler, which parses
            ' the text back into McBreach.Flows and clears McBreachSaved. Load resets that flag
            ' afterwards.
            txtFlowMin.Text = se.StringValFromDouble(.FlowMin)
            txtFlowMax.Text = se.StringValFromDouble(.FlowMax)
            txtFlowMean.Text = se.StringValFromDouble(.FlowMean)
            txtFlowSD.Text = se.StringValFromDouble(.FlowStdDev)
            txtFlowValue.Text = se.StringValFromDouble(.FlowValue)
            txtDurationMin.Text = se.StringValFromDouble(.DurationMin)
            txtDurationMax.Text = se.StringValFromDouble(.DurationMax)
            txtDurationMean.Text = se.StringValFromDouble(.DurationMean)
            txtDurationSD.Text = se.StringValFromDouble(.DurationStdDev)
            txtDurationValue.Text = se.StringValFromDouble(.DurationValue)
            ' The check boxes are set last. Their handlers copy Checked back into these same two
            ' flags and clear McBreachSaved.
            chkCalculateInflows.Checked = .UseFlowMultiplier
            chkCalculateFlowDurations.Checked = .UseDurationMultiplier
        End With
    End Sub

    Private Sub cboFlowMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFlowMode.SelectedIndexChanged
        McBreach.Flows.FlowMode = cboFlowMode.SelectedIndex
        ' Every flow control is hidden first and then only the chosen mode's controls are shown,
        ' so nothing from the previous layout stays visible.
        Call SetAllFlowControlsToInvisible()
        ' Index 0 shows only the single value box. Any other index shows the distribution combo
        ' and all four parameter boxes, and SetDistributionObjects then hides and relabels them
        ' for the distribution in cboFlowDist. With no distribution chosen (index -1) that call
        ' changes nothing, so all four boxes stay visible without the mean and deviation symbols.
        If cboFlowMode.SelectedIndex = 0 Then
            lblFlowValue.Visible = True
            txtFlowValue.Visible = True
        Else
            cboFlowDist.Visible = True
            lblFlowDist.Visible = True
            lblFlowMax.Visible = True
            lblFlowMin.Visible = True
            lblFlowMean.Visible = True
            lblFlowSD.Visible = True
            txtFlowMax.Visible = True
            txtFlowMean.Visible = True
            txtFlowMin.Visible = True
            txtFlowSD.Visible = True
            SetDistributionObjects(cboFlowDist.SelectedIndex, txtFlowMin, lblFlowMin, txtFlowMax, _
                                                              lblFlowMax, txtFlowMean, lblFlowMean, lblFlowMeanSymbol, txtFlowSD, lblFlowSD, lblFlowStdDevSymbol)
        End If
        McBreachSaved = False
    End Sub

    Sub SetAllFlowControlsToInvisible()
        ' Hides every flow control, including the symbol labels and the single value box, so the
        ' mode handler can show just its own set.
        cboFlowDist.Visible = False
        lblFlowDist.Visible = False
        lblFlowMax.Visible = False
        lblFlowMean.Visible = False
        lblFlowMin.Visible = False
        lblFlowSD.Visible = False
        lblFlowValue.Visible = False
        lblFlowMeanSymbol.Visible = False
        lblFlowStdDevSymbol.Visible = False
        txtFlowMax.Visible = False
        txtFlowMean.Visible = False
        txtFlowMin.Visible = False
        txtFlowSD.Visible = False
        txtFlowValue.Visible = False
    End Sub

    Sub SetAllDurationControlsToInvisible()
        ' Duration counterpart of SetAllFlowControlsToInvisible, called by
        ' cboDurationMode_SelectedIndexChanged before it shows the duration layout.
        cboDurationDist.Visible = False
        lblDurationDist.Visible = False
        lblDurationMax.Visible = False
        lblDurationMean.Visible = False
        lblDurationMin.Visible = False
        lblDurationSD.Visible = False
        lblDurationValue.Visible = False
        lblDurationMeanSymbol.Visible = False
        lblDurationStdDevSymbol.Visible = False
        txtDurationMax.Visible = False
        txtDurationMean.Visible = False
        txtDurationMin.Visible = False
        txtDurationSD.Visible = False
        txtDurationValue.Visible = False
    End Sub

    ''' <summary>
    ''' Shows, hides and relabels one group's parameter boxes for a distribution index, and the flow
    ''' and duration groups share it by passing their own controls. Index 0 uses only min and max.
    ''' Index 1 uses all four boxes with the mean and deviation symbols. Index 2 reuses the Mean box
    ''' for the mode. Index 3 uses Mean as mode and StdDev as mean. Any other index, including -1,
    ''' changes nothing.
    ''' </summary>
    Private Sub SetDistributionObjects(ByVal DistributionType As Integer, ByRef Min As TextBox, ByVal lblMin As Label, _
                                      ByRef Max As TextBox, ByVal lblMax As Label, ByRef Mean As TextBox, ByVal lblMean As Label, ByVal lblMeanSym As Label, ByRef StdDev As TextBox, ByVal lblStdDev As Label, ByVal lblStdDevSym As Label)
        If DistributionType = 0 Then
            lblMin.Visible = True
            lblMin.Text = "Minimum"
            lblMax.Visible = True
            lblMax.Text = "Maximum"
            Min.Visible = True
            Max.Visible = True
            ' Mean and StdDev are hidden, so only min and max are entered for this index.
            ' PlotInflowHydrographs treats index 0 as uniform and plots just those two values.
            Mean.Visible = False
            StdDev.Visible = False
            lblMean.Visible = False
            lblMeanSym.Visible = False
            lblStdDev.Visible = False
            lblStdDevSym.Visible = False
        ElseIf DistributionType = 1 Then 'Normal
            lblMin.Visible = True
            lblMin.Text = "Absolute Minimum"
            lblMax.Visible = True
            lblMax.Text = "Absolute Maximum"
            Min.Visible = True
            Max.Visible = True
            lblMean.Visible = True
            lblMean.Text = "Mean"
            lblMeanSym.Visible = True
            lblStdDev.Visible = True
            lblStdDev.Text = "Std. Deviation"
            lblStdDevSym.Visible = True
            Mean.Visible = True
            StdDev.Visible = True
        ElseIf DistributionType = 2 Then 'Triangular
            lblMin.Visible = True
            lblMin.Text = "Min"
            lblMax.Visible = True
            lblMax.Text = "Max"
            Min.Visible = True
            Max.Visible = True
            lblMean.Visible = True
            ' The Mean text box now takes the mode, so FlowMean or DurationMean holds a mode under
            ' this distribution. The plot labels that same value Mode Flow or Mode Duration.
            lblMean.Text = "Mode"
            lblMeanSym.Visible = False
            lblStdDev.Visible = False
            lblStdDevSym.Visible = False
            Mean.Visible = True
            StdDev.Visible = False
        ElseIf DistributionType = 3 Then 'Lognormal, Not used at time of coding
            lblMin.Visible = True
            lblMax.Visible = True
            Min.Visible = True
            Max.Visible = True
            lblMean.Visible = True
            lblMean.Text = "Mode"
            lblMeanSym.Visible = False
            lblStdDev.Visible = True
            ' Under this index the StdDev box takes a mean and the Mean box a mode, so the stored
            ' fields hold values other than their names suggest.
            lblStdDev.Text = "Mean"
            lblStdDevSym.Visible = False
            Mean.Visible = True
            StdDev.Visible = True
        End If
    End Sub

    Private Sub cboFlowDist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFlowDist.SelectedIndexChanged
        ' The layout is redone only when the flow mode index is 1. Under any other mode the
        ' controls are left as they are, and cboFlowMode_SelectedIndexChanged lays them out later
        ' from the current distribution index.
        McBreach.Flows.FlowDist = cboFlowDist.SelectedIndex
        If cboFlowMode.SelectedIndex = 1 Then
            SetDistributionObjects(cboFlowDist.SelectedIndex, txtFlowMin, lblFlowMin, txtFlowMax, _
                                                              lblFlowMax, txtFlowMean, lblFlowMean, lblFlowMeanSymbol, txtFlowSD, lblFlowSD, lblFlowStdDevSymbol)
        End If

        McBreachSaved = False
    End Sub

    Private Sub txtFlowMin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFlowMin.KeyPress
        ' Only digits, '.' and Backspace pass, because setting e.Handled drops any other key, so a
        ' minus sign cannot be typed. A '.' is also dropped when the text already holds one. For
        ' example, with 12.5 in the box, the count finds one period and a second '.' is discarded.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtFlowMin.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFlowMax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFlowMax.KeyPress
        ' Same filter as txtFlowMin_KeyPress: digits, Backspace and a single '.', with the period
        ' count taken from this box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtFlowMax.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFlowMean_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFlowMean.KeyPress
        ' Same digit, Backspace and single-period filter, applied to the mean box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtFlowMean.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFlowSD_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFlowSD.KeyPress
        ' Same filter, applied to the standard deviation box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtFlowSD.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub cboDurationMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDurationMode.SelectedIndexChanged
        ' Duration twin of cboFlowMode_SelectedIndexChanged. Index 0 shows only txtDurationValue,
        ' and any other index shows the distribution controls and lets SetDistributionObjects trim
        ' them to match cboDurationDist.
        McBreach.Flows.DurationMode = cboDurationMode.SelectedIndex
        Call SetAllDurationControlsToInvisible()
        If cboDurationMode.SelectedIndex = 0 Then
            lblDurationValue.Visible = True
            txtDurationValue.Visible = True
        Else
            cboDurationDist.Visible = True
            lblDurationDist.Visible = True
            lblDurationMax.Visible = True
            lblDurationMin.Visible = True
            lblDurationMean.Visible = True
            lblDurationSD.Visible = True
            txtDurationMax.Visible = True
            txtDurationMean.Visible = True
            txtDurationMin.Visible = True
            txtDurationSD.Visible = True
            SetDistributionObjects(cboDurationDist.SelectedIndex, txtDurationMin, lblDurationMin, txtDurationMax, _
                                                              lblDurationMax, txtDurationMean, lblDurationMean, lblDurationMeanSymbol, txtDurationSD, lblDurationSD, lblDurationStdDevSymbol)
        End If
        McBreachSaved = False
    End Sub

    Private Sub cboDurationDist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDurationDist.SelectedIndexChanged
        ' As for flows, the duration layout is redone only when the duration mode index is 1.
        McBreach.Flows.DurationDist = cboDurationDist.SelectedIndex
        If cboDurationMode.SelectedIndex = 1 Then
            SetDistributionObjects(cboDurationDist.SelectedIndex, txtDurationMin, lblDurationMin, txtDurationMax, _
                                                              lblDurationMax, txtDurationMean, lblDurationMean, lblDurationMeanSymbol, txtDurationSD, lblDurationSD, lblDurationStdDevSymbol)
        End If
        McBreachSaved = False
    End Sub

    Private Sub txtDurationMin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDurationMin.KeyPress
        ' Same digit, Backspace and single-period filter as the flow boxes.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtDurationMin.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDurationMax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDurationMax.KeyPress
        ' Same filter, with the period count taken from this box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtDurationMax.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDurationMean_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDurationMean.KeyPress
        ' Same filter, with the period count taken from this box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtDurationMean.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDurationSD_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDurationSD.KeyPress
        ' Same filter, with the period count taken from this box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtDurationSD.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDurationMax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDurationMax.TextChanged
        ' IsNumeric gates the implicit string-to-Double conversion. A blank box stores
        ' UndefinedDouble, while text that is neither numeric nor empty leaves both the field and
        ' McBreachSaved unchanged.
        If IsNumeric(txtDurationMax.Text) Then
            McBreach.Flows.DurationMax = txtDurationMax.Text
            McBreachSaved = False
        ElseIf txtDurationMax.Text = "" Then
            McBreach.Flows.DurationMax = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtDurationMean_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDurationMean.TextChanged
        ' Same rule: numeric text is stored, blank text stores UndefinedDouble, and anything else
        ' is ignored.
        If IsNumeric(txtDurationMean.Text) Then
            McBreach.Flows.DurationMean = txtDurationMean.Text
            McBreachSaved = False
        ElseIf txtDurationMean.Text = "" Then
            McBreach.Flows.DurationMean = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtDurationMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDurationMin.TextChanged
        ' Same numeric-or-blank rule, applied to DurationMin.
        If IsNumeric(txtDurationMin.Text) Then
            McBreach.Flows.DurationMin = txtDurationMin.Text
            McBreachSaved = False
        ElseIf txtDurationMin.Text = "" Then
            McBreach.Flows.DurationMin = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtDurationSD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDurationSD.TextChanged
        ' Same numeric-or-blank rule, applied to DurationStdDev.
        If IsNumeric(txtDurationSD.Text) Then
            McBreach.Flows.DurationStdDev = txtDurationSD.Text
            McBreachSaved = False
        ElseIf txtDurationSD.Text = "" Then
            McBreach.Flows.DurationStdDev = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtFlowMax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFlowMax.TextChanged
        ' Same numeric-or-blank rule, applied to FlowMax.
        If IsNumeric(txtFlowMax.Text) Then
            McBreach.Flows.FlowMax = txtFlowMax.Text
            McBreachSaved = False
        ElseIf txtFlowMax.Text = "" Then
            McBreach.Flows.FlowMax = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtFlowMean_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFlowMean.TextChanged
        ' Same numeric-or-blank rule, applied to FlowMean. Under the triangular distribution this
        ' field holds the mode.
        If IsNumeric(txtFlowMean.Text) Then
            McBreach.Flows.FlowMean = txtFlowMean.Text
            McBreachSaved = False
        ElseIf txtFlowMean.Text = "" Then
            McBreach.Flows.FlowMean = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtFlowMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFlowMin.TextChanged
        ' Same numeric-or-blank rule, applied to FlowMin.
        If IsNumeric(txtFlowMin.Text) Then
            McBreach.Flows.FlowMin = txtFlowMin.Text
            McBreachSaved = False
        ElseIf txtFlowMin.Text = "" Then
            McBreach.Flows.FlowMin = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtFlowSD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFlowSD.TextChanged
        ' Same numeric-or-blank rule, applied to FlowStdDev.
        If IsNumeric(txtFlowSD.Text) Then
            McBreach.Flows.FlowStdDev = txtFlowSD.Text
            McBreachSaved = False
        ElseIf txtFlowSD.Text = "" Then
            McBreach.Flows.FlowStdDev = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub btnHelpFlowSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iForm As frmSDHelp = New frmSDHelp
        frmSDHelp.Show()
    End Sub

    Private Sub btnHelpDurationSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iForm As frmSDHelp = New frmSDHelp
        frmSDHelp.Show()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iForm As frmSDHelp = New frmSDHelp
        frmSDHelp.Show()
    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iForm As frmSDHelp = New frmSDHelp
        frmSDHelp.Show()

    End Sub

    Private Sub chkCalculateInflows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCalculateInflows.CheckedChanged
        ' Copies Checked into UseFlowMultiplier. PlotInflowHydrographs reads the check box itself,
        ' not this flag, when deciding whether to draw the flow variants.
        If chkCalculateInflows.Checked Then
            McBreach.Flows.UseFlowMultiplier = True
        Else
            McBreach.Flows.UseFlowMultiplier = False
        End If
        McBreachSaved = False
    End Sub

    Private Sub chkCalculateFlowDurations_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCalculateFlowDurations.CheckedChanged
        ' Copies Checked into UseDurationMultiplier. The plot reads the check box directly in the
        ' same way.
        If chkCalculateFlowDurations.Checked Then
            McBreach.Flows.UseDurationMultiplier = True
        Else
            McBreach.Flows.UseDurationMultiplier = False
        End If
        McBreachSaved = False
    End Sub

    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Closing raises FormClosed, which sets the main form's width.
        Me.Close()
    End Sub

    Private Sub txtFlowValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFlowValue.KeyPress
        ' Same digit, Backspace and single-period filter, applied to the single flow value box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtFlowValue.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtFlowValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFlowValue.TextChanged
        ' Same numeric-or-blank rule, applied to FlowValue, which is used when the flow mode is 0.
        If IsNumeric(txtFlowValue.Text) Then
            McBreach.Flows.FlowValue = txtFlowValue.Text
            McBreachSaved = False
        ElseIf txtFlowValue.Text = "" Then
            McBreach.Flows.FlowValue = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub txtDurationValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDurationValue.KeyPress
        ' Same filter, applied to the single duration value box.
        Dim isNotANum As Boolean = (e.KeyChar <> ChrW(Keys.Back)) And _
                                                                "0123456789.".IndexOf(e.KeyChar) = -1
        Dim isNotFirstDecSep As Boolean = CStr(e.KeyChar) = "." And _
                                             txtDurationValue.Text.ToCharArray().Count(Function(c) CStr(c) = ".") > 0
        If (isNotANum Or isNotFirstDecSep) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDurationValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDurationValue.TextChanged
        ' Same numeric-or-blank rule, applied to DurationValue, which is used when the duration
        ' mode is 0.
        If IsNumeric(txtDurationValue.Text) Then
            McBreach.Flows.DurationValue = txtDurationValue.Text
            McBreachSaved = False
        ElseIf txtDurationValue.Text = "" Then
            McBreach.Flows.DurationValue = UndefinedDouble
            McBreachSaved = False
        End If
    End Sub

    Private Sub PlotInflowHydrographs()
        ' Builds one chart series and one table column per hydrograph. The original inflow comes
        ' first, then the flow variants when chkCalculateInflows is checked, then the duration
        ' variants when chkCalculateFlowDurations is checked. Parameters are read from the text
        ' boxes and combos, not from McBreach.Flows.
        Dim Message As String = Nothing
        Dim DataName As String = Nothing
        Dim FlowFilePath As String = McBreach.RASProjectPath & McBreach.RASProjectNameNoExt & "." & McBreach.Plans(McBreach.PlanSelectID).FlowFile
        ' InflowDataExists fills Message when it returns False. The user sees that text and
        ' nothing is plotted.
        If InflowDataExists(DataName, FlowFilePath, Message) = False Then
            MsgBox(Message, MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim CompleteHydrograph As HydrographCollection = Nothing

        Dim iForm As New frmPlot
        Dim innerIForm As New System.Data.DataTable
        ' The plot form's chart areas, series and legends are cleared, so only the single area
        ' AREA created below receives series.
        iForm.NoBinsToolStripMenuItem.Visible = False
        iForm.Text = "Inflow Hydrograph"
        iForm.chrtPlot.ChartAreas.Clear()
        iForm.chrtPlot.Series.Clear()
        iForm.chrtPlot.Legends.Clear()


        Dim ChartArea As New ChartArea("AREA")
        iForm.chrtPlot.ChartAreas.Add(ChartArea)

        ' Converts the combo index to the one-based array index, as in Load; for example, item 0
        ' is InflowHydrograph(1).
        Dim iHydrograph As Integer = cboFlowHydrograph.SelectedIndex + 1

        'Add base flow
        CompleteHydrograph.nHydrograph += 1
        ' With the increment above, this is the append pattern used throughout: raise nHydrograph,
        ' grow Hydrograph and PlottingName together with ReDim Preserve to the new last index
        ' nHydrograph - 1, then fill that slot. Both arrays must stay the same length, because the
        ' plot and table loops index them with the same i.
        ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
        ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

        CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = McBreach.Flows.InflowHydrograph(iHydrograph)
        CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Original Inflow Hydrograph"

        Dim se As New clsStringEditors

        Dim InflowDetFlows As New InflowHydrographStruct
        Dim InflowMinFlows As New InflowHydrographStruct
        Dim InflowMaxFlows As New InflowHydrographStruct
        Dim InflowMeanFlows As New InflowHydrographStruct
        Dim InflowMeanPlusStdDevFlows As New InflowHydrographStruct
        Dim InflowMeanMinusStdDevFlows As New InflowHydrographStruct
        '
        Dim InflowDetDurations As New InflowHydrographStruct
        Dim InflowMinDurations As New InflowHydrographStruct
        Dim InflowMaxDurations As New InflowHydrographStruct
        Dim InflowMeanDurations As New InflowHydrographStruct
        Dim InflowMeanPlusStdDevDurations As New InflowHydrographStruct
        Dim InflowMeanMinusStdDevDurations As New InflowHydrographStruct
        '
        SetOneHydrographStructToAnother(InflowDetFlows, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMinFlows, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMaxFlows, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMeanFlows, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMeanPlusStdDevFlows, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMeanMinusStdDevFlows, McBreach.Flows.InflowHydrograph(iHydrograph))
        '
        SetOneHydrographStructToAnother(InflowDetDurations, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMinDurations, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMaxDurations, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMeanDurations, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMeanPlusStdDevDurations, McBreach.Flows.InflowHydrograph(iHydrograph))
        SetOneHydrographStructToAnother(InflowMeanMinusStdDevDurations, McBreach.Flows.InflowHydrograph(iHydrograph))
        '
        If chkCalculateInflows.Checked Then
            ' All six flow variants are transformed whether or not they are plotted. The plus and
            ' minus cases use the sum and difference of the Mean and SD boxes; for example, 1.2
            ' and 0.1 give 1.3 and 1.1.
            TransformInflowHydrographValues(se.DoubleVal(txtFlowValue.Text), InflowDetFlows)
            TransformInflowHydrographValues(se.DoubleVal(txtFlowMin.Text), InflowMinFlows)
            TransformInflowHydrographValues(se.DoubleVal(txtFlowMax.Text), InflowMaxFlows)
            TransformInflowHydrographValues(se.DoubleVal(txtFlowMean.Text), InflowMeanFlows)
            TransformInflowHydrographValues(se.DoubleVal(txtFlowMean.Text) + se.DoubleVal(txtFlowSD.Text), InflowMeanPlusStdDevFlows)
            TransformInflowHydrographValues(se.DoubleVal(txtFlowMean.Text) - se.DoubleVal(txtFlowSD.Text), InflowMeanMinusStdDevFlows)
            'This only allows one mode to be plotted at a time. Note that for probabilistic distributions all the parameters must be plotted to reconstruct the distribution.
            If cboFlowMode.SelectedIndex = 0 Then 'Deterministic
                CompleteHydrograph.nHydrograph += 1
                ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowDetFlows
                CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Det. Flow"

            Else
                'Probabilistic
                If cboFlowDist.SelectedIndex = 0 Then 'Uniform
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMinFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Minimum Flow"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMaxFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Maximum Flow"
                ElseIf cboFlowDist.SelectedIndex = 1 Then 'Normal
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Mean Flow"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanPlusStdDevFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "+Std. Dev. Flow"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanMinusStdDevFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "-Std. Dev. Flow"

                ElseIf cboFlowDist.SelectedIndex = 2 Then 'Triangular
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Mode Flow"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMinFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Minimum Flow"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMaxFlows
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Maximum Flow"
                End If
            End If
        End If

        'Now do durations
        If chkCalculateFlowDurations.Checked Then
            ' Durations follow the same scheme through TransformInflowHydrographDurations. Their
            ' labels end in Duration, so no duration column name repeats a flow one.
            TransformInflowHydrographDurations(se.DoubleVal(txtDurationValue.Text), InflowDetDurations)
            TransformInflowHydrographDurations(se.DoubleVal(txtDurationMin.Text), InflowMinDurations)
            TransformInflowHydrographDurations(se.DoubleVal(txtDurationMax.Text), InflowMaxDurations)
            TransformInflowHydrographDurations(se.DoubleVal(txtDurationMean.Text), InflowMeanDurations)
            TransformInflowHydrographDurations(se.DoubleVal(txtDurationMean.Text) + se.DoubleVal(txtDurationSD.Text), InflowMeanPlusStdDevDurations)
            TransformInflowHydrographDurations(se.DoubleVal(txtDurationMean.Text) - se.DoubleVal(txtDurationSD.Text), InflowMeanMinusStdDevDurations)
            'This only allows one mode to be plotted at a time. Note that for probabilistic distributions all the parameters must be plotted to reconstruct the distribution.
            If cboDurationMode.SelectedIndex = 0 Then 'Deterministic
                CompleteHydrograph.nHydrograph += 1
                ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowDetDurations
                CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Deterministic Duration"


            Else
                'Probabilistic
                If cboDurationDist.SelectedIndex = 0 Then 'Uniform
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMinDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Minimum Duration"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMaxDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Maximum Duration"

                ElseIf cboDurationDist.SelectedIndex = 1 Then 'Normal
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)
                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Mean Duration"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanPlusStdDevDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "+Std. Dev. Duration"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanMinusStdDevDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "-Std. Dev. Duration"

                ElseIf cboDurationDist.SelectedIndex = 2 Then 'Triangular
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMeanDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Mode Duration"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMinDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Minimum Duration"
                    CompleteHydrograph.nHydrograph += 1
                    ReDim Preserve CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1)
                    ReDim Preserve CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1)

                    CompleteHydrograph.Hydrograph(CompleteHydrograph.nHydrograph - 1) = InflowMaxDurations
                    CompleteHydrograph.PlottingName(CompleteHydrograph.nHydrograph - 1) = "Maximum Duration"
                End If
            End If
        End If

        'Now Plot everything
        Dim i, x As Integer
        ' Each entry becomes one line series in the shared area. For example, the original plus
        ' uniform flows plus normal durations gives 1 + 2 + 3 = 6 series.
        For i = 0 To CompleteHydrograph.nHydrograph - 1
            SetUpInflowsSeries(iForm, CompleteHydrograph.Hydrograph(i).nFlows, CompleteHydrograph.Hydrograph(i).Flows, CompleteHydrograph.PlottingName(i), ChartArea, ChartArea.Name, CompleteHydrograph.Hydrograph(i).Interval)
        Next i
        ' The first table column is named after the first hydrograph's Interval text and holds the
        ' step number. The data columns that follow are named by PlottingName, and DataTable
        ' rejects a duplicate column name, so those labels must stay distinct.
        innerIForm.Columns.Add(CompleteHydrograph.Hydrograph(0).Interval, GetType(Integer))
        ' Rows are sized to the longest series so every variant fits. Shorter series leave empty
        ' cells at the bottom.
        Dim nRows As Integer = 0
        For i = 0 To CompleteHydrograph.nHydrograph - 1
            innerIForm.Columns.Add(CompleteHydrograph.PlottingName(i), GetType(Double))
            If CompleteHydrograph.Hydrograph(i).nFlows > nRows Then
                nRows = CompleteHydrograph.Hydrograph(i).nFlows
            End If
        Next i
        For i = 0 To nRows - 1
            innerIForm.Rows().Add()
        Next i
        iForm.grdTable.DataSource = innerIForm
        ' Column 0 gets the step index 0, 1, 2 and so on for each grid row, matching the X values
        ' used in SetUpInflowsSeries.
        For i = 0 To iForm.grdTable.RowCount - 1
            iForm.grdTable(0, i).Value = i
        Next i
        For i = 0 To CompleteHydrograph.nHydrograph - 1
            ' Series i goes to column i + 1 because column 0 holds the step. The table rounds
            ' values to whole numbers, so 1234.6 shows as 1235, while the chart keeps full
            ' precision.
            For x = 0 To CompleteHydrograph.Hydrograph(i).nFlows - 1
                iForm.grdTable(i + 1, x).Value = Math.Round(CompleteHydrograph.Hydrograph(i).Flows(x), 0)
            Next x
        Next i


        ' A single legend, docked below the chart, lists each series by its PlottingName. Show
        ' opens the plot form without waiting for it to close.
        iForm.chrtPlot.Legends.Add("Legend")
        iForm.chrtPlot.Legends("Legend").Docking = Docking.Bottom
        iForm.Show()
    End Sub

    Sub AddInflowSeriesToTable(ByRef iTable As DataTable, ByVal Interval As String, ByVal iFlows As Double(), ByVal ColumnName As String)
        Dim i As Integer
        iTable.Columns.Add(ColumnName, GetType(Double))
        Dim iRow As DataRow = iTable.NewRow
        For i = 0 To iFlows.Count - 1
            iRow(ColumnName) = iFlows(i)
        Next i
    End Sub

    Sub SetUpInflowsSeries(ByRef iPlot As frmPlot, ByVal inumFlows As Integer, ByVal iFlows As Double(), ByVal iSeriesName As String, ByVal iChartArea As ChartArea, ByVal iChartAreaName As String, ByVal Interval As String)
        ' Draws one hydrograph as a line series in the named chart area, with X as the step index
        ' from 0 to inumFlows - 1 and Y as the flow. iFlows must hold at least inumFlows values.
        Dim iSeries As New Series(iSeriesName)
        Dim i As Integer

        With iSeries
            .ChartType = SeriesChartType.Line
            .ChartArea = iChartAreaName
        End With

        iPlot.chrtPlot.Series.Add(iSeries)

        ' BorderWidth sets the drawn line thickness of a line series.
        iSeries.BorderWidth = 2
        For i = 0 To inumFlows - 1
            iSeries.Points.AddXY(i, iFlows(i))
        Next i

        ' These axis settings belong to the shared area and are rewritten on every call, so the X
        ' axis title shows the Interval of the last series added.
        iChartArea.AxisX.Minimum = 0
        iChartArea.AxisX.Title = "Duration (" & Interval & ")"
        iChartArea.AxisY.Title = "Flow"
    End Sub

    Private Sub btnPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlot.Click
        ' The plot reads the controls at click time, so edits not yet saved still appear in it.
        PlotInflowHydrographs()
    End Sub
End Class
