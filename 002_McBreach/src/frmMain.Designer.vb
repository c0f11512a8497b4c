Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'The plainest working layout of the main window: every control the code uses, with the shared
    'distribution inputs of all ten parameters stacked in grpDistribution (the code shows one set).
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New MenuStrip()
        Me.FileToolStripMenuItem = New ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New ToolStripMenuItem()
        Me.OutputToolStripMenuItem = New ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New ToolStripMenuItem()
        Me.mnuNew = New ToolStripMenuItem()
        Me.mnuOpen = New ToolStripMenuItem()
        Me.mnuSave = New ToolStripMenuItem()
        Me.mnuSaveAs = New ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New ToolStripSeparator()
        Me.mnuQuit = New ToolStripMenuItem()
        Me.mnuUnits = New ToolStripMenuItem()
        Me.mnuOpenLastProject = New ToolStripMenuItem()
        Me.mnuShowHECRASWhileComputing = New ToolStripMenuItem()
        Me.mnuShowInflowHydrographWhileComputing = New ToolStripMenuItem()
        Me.mnuShowBreachHydrographWhileComputing = New ToolStripMenuItem()
        Me.mnuLimitPipingEl = New ToolStripMenuItem()
        Me.mnuPreservePeakForInflowDurationAdjustment = New ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New ToolStripSeparator()
        Me.mnuComputeSampleOnly = New ToolStripMenuItem()
        Me.mnuSIUnits = New ToolStripMenuItem()
        Me.mnuUSUnits = New ToolStripMenuItem()
        Me.PlotsToolStripMenuItem = New ToolStripMenuItem()
        Me.TablesToolStripMenuItem = New ToolStripMenuItem()
        Me.ERHwToolStripMenuItem = New ToolStripMenuItem()
        Me.LogOutputFileToolStripMenuItem = New ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New ToolStripSeparator()
        Me.InflowHydrographToolStripMenuItem = New ToolStripMenuItem()
        Me.PeakFlowDistributionToolStripMenuItem = New ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New ToolStripSeparator()
        Me.PeakFlowExceedanceToolStripMenuItem = New ToolStripMenuItem()
        Me.EPBreachParameterSetsToolStripMenuItem = New ToolStripMenuItem()
        Me.BreachParameterDistributionToolStripMenuItem = New ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New ToolStripMenuItem()
        Me.UsersManualToolStripMenuItem = New ToolStripMenuItem()
        Me.ToolStrip1 = New ToolStrip()
        Me.btnNew = New ToolStripButton()
        Me.btnOpen = New ToolStripButton()
        Me.btnSave = New ToolStripButton()
        Me.btnSaveAs = New ToolStripButton()
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.btnSDHelp = New ToolStripButton()
        Me.btnInflows = New ToolStripButton()
        Me.btnShowRAS = New ToolStripButton()
        Me.Panel1 = New Panel()
        Me.lblStatus = New Label()
        Me.grpFileInfo = New GroupBox()
        Me.tabParam = New TabControl()
        Me.TabPage0 = New TabPage()
        Me.TabPage1 = New TabPage()
        Me.TabPage2 = New TabPage()
        Me.TabPage3 = New TabPage()
        Me.TabPage4 = New TabPage()
        Me.TabPage5 = New TabPage()
        Me.TabPage6 = New TabPage()
        Me.TabPage7 = New TabPage()
        Me.TabPage8 = New TabPage()
        Me.TabPage9 = New TabPage()
        Me.grpDistribution = New GroupBox()
        Me.grpComputation = New GroupBox()
        Me.lblMcBreachProject = New Label()
        Me.lblUnitSystem = New Label()
        Me.lblProject = New Label()
        Me.lblRasProject = New Label()
        Me.btnOpenRAS = New Button()
        Me.lblPlan = New Label()
        Me.cboRasPlan = New ComboBox()
        Me.lblDam = New Label()
        Me.cboDam = New ComboBox()
        Me.lblSampleMethod = New Label()
        Me.cboSampleMethod = New ComboBox()
        Me.lblSampleFiletoRead = New Label()
        Me.lblSampleFile = New Label()
        Me.btnSelectSampleFile = New Button()
        Me.lblSampleInputFile = New Label()
        Me.lstSampleFile = New ListBox()
        Me.btnSampleInputFile = New Button()
        Me.lblProbModeInv = New Label()
        Me.cboProbModeInv = New ComboBox()
        Me.lblDistributionInv = New Label()
        Me.cboDistributionInv = New ComboBox()
        Me.lblProbModeB = New Label()
        Me.cboProbModeB = New ComboBox()
        Me.lblDistributionB = New Label()
        Me.cboDistributionB = New ComboBox()
        Me.lblProbModeSS = New Label()
        Me.cboProbModeLSS = New ComboBox()
        Me.lblDistributionLSS = New Label()
        Me.cboDistributionLSS = New ComboBox()
        Me.Label2 = New Label()
        Me.cboProbModeRSS = New ComboBox()
        Me.lblDistributionRSS = New Label()
        Me.cboDistributionRSS = New ComboBox()
        Me.lblProbModeTf = New Label()
        Me.cboProbModeTf = New ComboBox()
        Me.lblDistributionTf = New Label()
        Me.cboDistributionTf = New ComboBox()
        Me.lblProbModeInit = New Label()
        Me.cboProbModeInit = New ComboBox()
        Me.lblDistributionInit = New Label()
        Me.cboDistributionInit = New ComboBox()
        Me.lblProbModeCd = New Label()
        Me.cboProbModeCd = New ComboBox()
        Me.lblDistributionCd = New Label()
        Me.cboDistributionCd = New ComboBox()
        Me.lblProbModeProg = New Label()
        Me.cboProbModeProg = New ComboBox()
        Me.lblDistributionProg = New Label()
        Me.cboDistributionProg = New ComboBox()
        Me.lblProbModeCPipe = New Label()
        Me.cboProbModeCPipe = New ComboBox()
        Me.lblDistributionCPipe = New Label()
        Me.cboDistributionCPipe = New ComboBox()
        Me.lblProbModeElPipe = New Label()
        Me.cboProbModeElPipe = New ComboBox()
        Me.lblDistributionElPipe = New Label()
        Me.cboDistributionElPipe = New ComboBox()
        Me.picSection_3 = New PictureBox()
        Me.lblValue = New Label()
        Me.lblMinimum = New Label()
        Me.lblMaximum = New Label()
        Me.lblMean = New Label()
        Me.lblMeanSymbol = New Label()
        Me.lblStdDev = New Label()
        Me.lblStdDevSymbol = New Label()
        Me.txtInvMin = New TextBox()
        Me.txtInvMax = New TextBox()
        Me.txtInvMean = New TextBox()
        Me.txtInvStdDev = New TextBox()
        Me.txtInvValue = New TextBox()
        Me.lblInvUnits = New Label()
        Me.txtBMin = New TextBox()
        Me.txtBMax = New TextBox()
        Me.txtBMean = New TextBox()
        Me.txtBStdDev = New TextBox()
        Me.txtBValue = New TextBox()
        Me.lblBUnits = New Label()
        Me.txtLSSMin = New TextBox()
        Me.txtLSSMax = New TextBox()
        Me.txtLSSMean = New TextBox()
        Me.txtLSSStdDev = New TextBox()
        Me.txtLSSValue = New TextBox()
        Me.lblLSSUnits = New Label()
        Me.txtRSSMin = New TextBox()
        Me.txtRSSMax = New TextBox()
        Me.txtRSSMean = New TextBox()
        Me.txtRSSStdDev = New TextBox()
        Me.txtRSSValue = New TextBox()
        Me.lblRSSUnits = New Label()
        Me.txtTfMin = New TextBox()
        Me.txtTfMax = New TextBox()
        Me.txtTfMean = New TextBox()
        Me.txtTfStdDev = New TextBox()
        Me.txtTfValue = New TextBox()
        Me.lblTfUnits = New Label()
        Me.txtInitMin = New TextBox()
        Me.txtInitMax = New TextBox()
        Me.txtInitMean = New TextBox()
        Me.txtInitStdDev = New TextBox()
        Me.txtInitValue = New TextBox()
        Me.lblInitUnits = New Label()
        Me.txtCdMin = New TextBox()
        Me.txtCdMax = New TextBox()
        Me.txtCdMean = New TextBox()
        Me.txtCdStdDev = New TextBox()
        Me.txtCdValue = New TextBox()
        Me.lblCdUnits = New Label()
        Me.txtProgMin = New TextBox()
        Me.txtProgMax = New TextBox()
        Me.txtProgMean = New TextBox()
        Me.txtProgStdDev = New TextBox()
        Me.lblProgUnits = New Label()
        Me.txtCPipeMin = New TextBox()
        Me.txtCPipeMax = New TextBox()
        Me.txtCPipeMean = New TextBox()
        Me.txtCPipeStdDev = New TextBox()
        Me.txtCPipeValue = New TextBox()
        Me.lblCpipeUnits = New Label()
        Me.txtElPipeMin = New TextBox()
        Me.txtElPipeMax = New TextBox()
        Me.txtElPipeMean = New TextBox()
        Me.txtElPipeStdDev = New TextBox()
        Me.txtElPipeValue = New TextBox()
        Me.lblElPipeUnits = New Label()
        Me.cboProgTypes = New ComboBox()
        Me.lblProgMin = New Label()
        Me.lblProgMax = New Label()
        Me.lblMinUnits = New Label()
        Me.lblMaxUnits = New Label()
        Me.Label3 = New Label()
        Me.Label4 = New Label()
        Me.chkMultOfHeight = New CheckBox()
        Me.chkErosionRate = New CheckBox()
        Me.lblCrestEl = New Label()
        Me.txtCrestEl = New TextBox()
        Me.lblMonolithWidth = New Label()
        Me.txtMonolithWidth = New TextBox()
        Me.lblFailureMode = New Label()
        Me.cboFailureMode = New ComboBox()
        Me.lblSampleSize = New Label()
        Me.txtSampleSize = New TextBox()
        Me.lblProbTarget = New Label()
        Me.txtProbTarget = New TextBox()
        Me.lblPercent = New Label()
        Me.chkContinueFromPrevious = New CheckBox()
        Me.btnCompute = New Button()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpFileInfo.SuspendLayout()
        Me.tabParam.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.grpDistribution.SuspendLayout()
        Me.grpComputation.SuspendLayout()
        CType(Me.picSection_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.OutputToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Location = New Point(0, 0)
        Me.MenuStrip1.Size = New Size(457, 24)
        Me.MenuStrip1.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.btnNew, Me.btnOpen, Me.btnSave, Me.btnSaveAs, Me.ToolStripSeparator1, Me.btnSDHelp, Me.btnInflows, Me.btnShowRAS})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Location = New Point(0, 24)
        Me.ToolStrip1.Size = New Size(457, 25)
        Me.ToolStrip1.TabIndex = 2
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.ToolStripMenuItem1, Me.mnuQuit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.mnuUnits, Me.mnuOpenLastProject, Me.mnuShowHECRASWhileComputing, Me.mnuShowInflowHydrographWhileComputing, Me.mnuShowBreachHydrographWhileComputing, Me.mnuLimitPipingEl, Me.mnuPreservePeakForInflowDurationAdjustment, Me.ToolStripMenuItem3, Me.mnuComputeSampleOnly})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'OutputToolStripMenuItem
        '
        Me.OutputToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.PlotsToolStripMenuItem, Me.TablesToolStripMenuItem, Me.ERHwToolStripMenuItem, Me.LogOutputFileToolStripMenuItem, Me.ToolStripMenuItem4, Me.InflowHydrographToolStripMenuItem})
        Me.OutputToolStripMenuItem.Name = "OutputToolStripMenuItem"
        Me.OutputToolStripMenuItem.Text = "Output"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.AboutToolStripMenuItem, Me.UsersManualToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "Open"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Text = "Save As"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'mnuQuit
        '
        Me.mnuQuit.Name = "mnuQuit"
        Me.mnuQuit.Text = "Quit"
        '
        'mnuUnits
        '
        Me.mnuUnits.DropDownItems.AddRange(New ToolStripItem() {Me.mnuSIUnits, Me.mnuUSUnits})
        Me.mnuUnits.Name = "mnuUnits"
        Me.mnuUnits.Text = "Units"
        '
        'mnuOpenLastProject
        '
        Me.mnuOpenLastProject.Name = "mnuOpenLastProject"
        Me.mnuOpenLastProject.Text = "Open Last Project on Startup"
        '
        'mnuShowHECRASWhileComputing
        '
        Me.mnuShowHECRASWhileComputing.Name = "mnuShowHECRASWhileComputing"
        Me.mnuShowHECRASWhileComputing.Text = "Show HEC-RAS While Computing"
        '
        'mnuShowInflowHydrographWhileComputing
        '
        Me.mnuShowInflowHydrographWhileComputing.Name = "mnuShowInflowHydrographWhileComputing"
        Me.mnuShowInflowHydrographWhileComputing.Text = "Show Inflow Hydrographs While Computing"
        '
        'mnuShowBreachHydrographWhileComputing
        '
        Me.mnuShowBreachHydrographWhileComputing.Name = "mnuShowBreachHydrographWhileComputing"
        Me.mnuShowBreachHydrographWhileComputing.Text = "Show Breach Hydrographs While Computing"
        '
        'mnuLimitPipingEl
        '
        Me.mnuLimitPipingEl.Name = "mnuLimitPipingEl"
        Me.mnuLimitPipingEl.Text = "Limit Piping Elevation"
        '
        'mnuPreservePeakForInflowDurationAdjustment
        '
        Me.mnuPreservePeakForInflowDurationAdjustment.Name = "mnuPreservePeakForInflowDurationAdjustment"
        Me.mnuPreservePeakForInflowDurationAdjustment.Text = "Preserve Peak for Inflow Duration Adjustment"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'mnuComputeSampleOnly
        '
        Me.mnuComputeSampleOnly.Name = "mnuComputeSampleOnly"
        Me.mnuComputeSampleOnly.Text = "Compute Sample Only"
        '
        'mnuSIUnits
        '
        Me.mnuSIUnits.Name = "mnuSIUnits"
        Me.mnuSIUnits.Text = "SI Units"
        '
        'mnuUSUnits
        '
        Me.mnuUSUnits.Name = "mnuUSUnits"
        Me.mnuUSUnits.Text = "US Units"
        Me.mnuUSUnits.Checked = True
        Me.mnuUSUnits.CheckState = CheckState.Checked
        '
        'PlotsToolStripMenuItem
        '
        Me.PlotsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.PeakFlowDistributionToolStripMenuItem, Me.ToolStripMenuItem2, Me.PeakFlowExceedanceToolStripMenuItem})
        Me.PlotsToolStripMenuItem.Name = "PlotsToolStripMenuItem"
        Me.PlotsToolStripMenuItem.Text = "Plots"
        '
        'TablesToolStripMenuItem
        '
        Me.TablesToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.EPBreachParameterSetsToolStripMenuItem, Me.BreachParameterDistributionToolStripMenuItem})
        Me.TablesToolStripMenuItem.Name = "TablesToolStripMenuItem"
        Me.TablesToolStripMenuItem.Text = "Tables"
        '
        'ERHwToolStripMenuItem
        '
        Me.ERHwToolStripMenuItem.Name = "ERHwToolStripMenuItem"
        Me.ERHwToolStripMenuItem.Text = "ER/Hw Ratio Check"
        '
        'LogOutputFileToolStripMenuItem
        '
        Me.LogOutputFileToolStripMenuItem.Name = "LogOutputFileToolStripMenuItem"
        Me.LogOutputFileToolStripMenuItem.Text = "Log Output File"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'InflowHydrographToolStripMenuItem
        '
        Me.InflowHydrographToolStripMenuItem.Name = "InflowHydrographToolStripMenuItem"
        Me.InflowHydrographToolStripMenuItem.Text = "Inflow Hydrographs"
        '
        'PeakFlowDistributionToolStripMenuItem
        '
        Me.PeakFlowDistributionToolStripMenuItem.Name = "PeakFlowDistributionToolStripMenuItem"
        Me.PeakFlowDistributionToolStripMenuItem.Text = "Peak Flow Distribution"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'PeakFlowExceedanceToolStripMenuItem
        '
        Me.PeakFlowExceedanceToolStripMenuItem.Name = "PeakFlowExceedanceToolStripMenuItem"
        Me.PeakFlowExceedanceToolStripMenuItem.Text = "Peak Flow Exceedance"
        '
        'EPBreachParameterSetsToolStripMenuItem
        '
        Me.EPBreachParameterSetsToolStripMenuItem.Name = "EPBreachParameterSetsToolStripMenuItem"
        Me.EPBreachParameterSetsToolStripMenuItem.Text = "EP Breach Parameter Sets"
        '
        'BreachParameterDistributionToolStripMenuItem
        '
        Me.BreachParameterDistributionToolStripMenuItem.Name = "BreachParameterDistributionToolStripMenuItem"
        Me.BreachParameterDistributionToolStripMenuItem.Text = "Breach Parameter Distribution"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'UsersManualToolStripMenuItem
        '
        Me.UsersManualToolStripMenuItem.Name = "UsersManualToolStripMenuItem"
        Me.UsersManualToolStripMenuItem.Text = "User's Manual"
        '
        'btnNew
        '
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Text = "New"
        Me.btnNew.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'btnOpen
        '
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Text = "Open"
        Me.btnOpen.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'btnSave
        '
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "Save"
        Me.btnSave.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Text = "Save As"
        Me.btnSaveAs.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'btnSDHelp
        '
        Me.btnSDHelp.Name = "btnSDHelp"
        Me.btnSDHelp.Text = "Std. Dev. Help"
        Me.btnSDHelp.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'btnInflows
        '
        Me.btnInflows.Name = "btnInflows"
        Me.btnInflows.Text = "Inflows"
        Me.btnInflows.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'btnShowRAS
        '
        Me.btnShowRAS.Name = "btnShowRAS"
        Me.btnShowRAS.Text = "HEC-RAS"
        Me.btnShowRAS.DisplayStyle = ToolStripItemDisplayStyle.Text
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.BorderStyle = BorderStyle.Fixed3D
        Me.Panel1.Dock = DockStyle.Bottom
        Me.Panel1.Location = New Point(0, 561)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Size(457, 24)
        Me.Panel1.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.Dock = DockStyle.Fill
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.TextAlign = ContentAlignment.MiddleLeft
        Me.lblStatus.Text = ""
        Me.lblStatus.TabIndex = 4
        '
        'grpFileInfo
        '
        Me.grpFileInfo.Controls.Add(Me.lblMcBreachProject)
        Me.grpFileInfo.Controls.Add(Me.lblUnitSystem)
        Me.grpFileInfo.Controls.Add(Me.lblProject)
        Me.grpFileInfo.Controls.Add(Me.lblRasProject)
        Me.grpFileInfo.Controls.Add(Me.btnOpenRAS)
        Me.grpFileInfo.Controls.Add(Me.lblPlan)
        Me.grpFileInfo.Controls.Add(Me.cboRasPlan)
        Me.grpFileInfo.Controls.Add(Me.lblDam)
        Me.grpFileInfo.Controls.Add(Me.cboDam)
        Me.grpFileInfo.Controls.Add(Me.lblSampleMethod)
        Me.grpFileInfo.Controls.Add(Me.cboSampleMethod)
        Me.grpFileInfo.Controls.Add(Me.lblSampleFiletoRead)
        Me.grpFileInfo.Controls.Add(Me.lblSampleFile)
        Me.grpFileInfo.Controls.Add(Me.btnSelectSampleFile)
        Me.grpFileInfo.Controls.Add(Me.lblSampleInputFile)
        Me.grpFileInfo.Controls.Add(Me.lstSampleFile)
        Me.grpFileInfo.Controls.Add(Me.btnSampleInputFile)
        Me.grpFileInfo.Location = New Point(6, 52)
        Me.grpFileInfo.Name = "grpFileInfo"
        Me.grpFileInfo.Size = New Size(445, 165)
        Me.grpFileInfo.Text = "McBreach Project"
        Me.grpFileInfo.TabIndex = 5
        '
        'tabParam
        '
        Me.tabParam.Controls.Add(Me.TabPage0)
        Me.tabParam.Controls.Add(Me.TabPage1)
        Me.tabParam.Controls.Add(Me.TabPage2)
        Me.tabParam.Controls.Add(Me.TabPage3)
        Me.tabParam.Controls.Add(Me.TabPage4)
        Me.tabParam.Controls.Add(Me.TabPage5)
        Me.tabParam.Controls.Add(Me.TabPage6)
        Me.tabParam.Controls.Add(Me.TabPage7)
        Me.tabParam.Controls.Add(Me.TabPage8)
        Me.tabParam.Controls.Add(Me.TabPage9)
        Me.tabParam.Location = New Point(6, 221)
        Me.tabParam.Name = "tabParam"
        Me.tabParam.SelectedIndex = 0
        Me.tabParam.ShowToolTips = True
        Me.tabParam.Size = New Size(445, 62)
        Me.tabParam.TabIndex = 6
        '
        'TabPage0
        '
        Me.TabPage0.Controls.Add(Me.lblProbModeInv)
        Me.TabPage0.Controls.Add(Me.cboProbModeInv)
        Me.TabPage0.Controls.Add(Me.lblDistributionInv)
        Me.TabPage0.Controls.Add(Me.cboDistributionInv)
        Me.TabPage0.Padding = New Padding(3)
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.Text = "Invert"
        Me.TabPage0.ToolTipText = "Breach bottom elevation"
        Me.TabPage0.UseVisualStyleBackColor = True
        Me.TabPage0.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblProbModeB)
        Me.TabPage1.Controls.Add(Me.cboProbModeB)
        Me.TabPage1.Controls.Add(Me.lblDistributionB)
        Me.TabPage1.Controls.Add(Me.cboDistributionB)
        Me.TabPage1.Padding = New Padding(3)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Width"
        Me.TabPage1.ToolTipText = "Breach bottom width"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.TabIndex = 8
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblProbModeSS)
        Me.TabPage2.Controls.Add(Me.cboProbModeLSS)
        Me.TabPage2.Controls.Add(Me.lblDistributionLSS)
        Me.TabPage2.Controls.Add(Me.cboDistributionLSS)
        Me.TabPage2.Padding = New Padding(3)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "LSS"
        Me.TabPage2.ToolTipText = "Left side slope"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.TabIndex = 9
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.cboProbModeRSS)
        Me.TabPage3.Controls.Add(Me.lblDistributionRSS)
        Me.TabPage3.Controls.Add(Me.cboDistributionRSS)
        Me.TabPage3.Padding = New Padding(3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "RSS"
        Me.TabPage3.ToolTipText = "Right side slope"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.TabIndex = 10
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lblProbModeTf)
        Me.TabPage4.Controls.Add(Me.cboProbModeTf)
        Me.TabPage4.Controls.Add(Me.lblDistributionTf)
        Me.TabPage4.Controls.Add(Me.cboDistributionTf)
        Me.TabPage4.Padding = New Padding(3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "Tf"
        Me.TabPage4.ToolTipText = "Full formation time"
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.TabPage4.TabIndex = 11
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lblProbModeInit)
        Me.TabPage5.Controls.Add(Me.cboProbModeInit)
        Me.TabPage5.Controls.Add(Me.lblDistributionInit)
        Me.TabPage5.Controls.Add(Me.cboDistributionInit)
        Me.TabPage5.Padding = New Padding(3)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "Trigger"
        Me.TabPage5.ToolTipText = "Trigger failure starting water surface"
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.TabPage5.TabIndex = 12
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.lblProbModeCd)
        Me.TabPage6.Controls.Add(Me.cboProbModeCd)
        Me.TabPage6.Controls.Add(Me.lblDistributionCd)
        Me.TabPage6.Controls.Add(Me.cboDistributionCd)
        Me.TabPage6.Padding = New Padding(3)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "Cd"
        Me.TabPage6.ToolTipText = "Breach weir coefficient"
        Me.TabPage6.UseVisualStyleBackColor = True
        Me.TabPage6.TabIndex = 13
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.lblProbModeProg)
        Me.TabPage7.Controls.Add(Me.cboProbModeProg)
        Me.TabPage7.Controls.Add(Me.lblDistributionProg)
        Me.TabPage7.Controls.Add(Me.cboDistributionProg)
        Me.TabPage7.Padding = New Padding(3)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Text = "Progr."
        Me.TabPage7.ToolTipText = "Breach progression"
        Me.TabPage7.UseVisualStyleBackColor = True
        Me.TabPage7.TabIndex = 14
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.lblProbModeCPipe)
        Me.TabPage8.Controls.Add(Me.cboProbModeCPipe)
        Me.TabPage8.Controls.Add(Me.lblDistributionCPipe)
        Me.TabPage8.Controls.Add(Me.cboDistributionCPipe)
        Me.TabPage8.Padding = New Padding(3)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Text = "Cpipe"
        Me.TabPage8.ToolTipText = "Piping coefficient"
        Me.TabPage8.UseVisualStyleBackColor = True
        Me.TabPage8.TabIndex = 15
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.lblProbModeElPipe)
        Me.TabPage9.Controls.Add(Me.cboProbModeElPipe)
        Me.TabPage9.Controls.Add(Me.lblDistributionElPipe)
        Me.TabPage9.Controls.Add(Me.cboDistributionElPipe)
        Me.TabPage9.Padding = New Padding(3)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Text = "El Pipe"
        Me.TabPage9.ToolTipText = "Initial piping elevation"
        Me.TabPage9.UseVisualStyleBackColor = True
        Me.TabPage9.TabIndex = 16
        '
        'grpDistribution
        '
        Me.grpDistribution.Controls.Add(Me.picSection_3)
        Me.grpDistribution.Controls.Add(Me.lblValue)
        Me.grpDistribution.Controls.Add(Me.lblMinimum)
        Me.grpDistribution.Controls.Add(Me.lblMaximum)
        Me.grpDistribution.Controls.Add(Me.lblMean)
        Me.grpDistribution.Controls.Add(Me.lblMeanSymbol)
        Me.grpDistribution.Controls.Add(Me.lblStdDev)
        Me.grpDistribution.Controls.Add(Me.lblStdDevSymbol)
        Me.grpDistribution.Controls.Add(Me.txtInvMin)
        Me.grpDistribution.Controls.Add(Me.txtInvMax)
        Me.grpDistribution.Controls.Add(Me.txtInvMean)
        Me.grpDistribution.Controls.Add(Me.txtInvStdDev)
        Me.grpDistribution.Controls.Add(Me.txtInvValue)
        Me.grpDistribution.Controls.Add(Me.lblInvUnits)
        Me.grpDistribution.Controls.Add(Me.txtBMin)
        Me.grpDistribution.Controls.Add(Me.txtBMax)
        Me.grpDistribution.Controls.Add(Me.txtBMean)
        Me.grpDistribution.Controls.Add(Me.txtBStdDev)
        Me.grpDistribution.Controls.Add(Me.txtBValue)
        Me.grpDistribution.Controls.Add(Me.lblBUnits)
        Me.grpDistribution.Controls.Add(Me.txtLSSMin)
        Me.grpDistribution.Controls.Add(Me.txtLSSMax)
        Me.grpDistribution.Controls.Add(Me.txtLSSMean)
        Me.grpDistribution.Controls.Add(Me.txtLSSStdDev)
        Me.grpDistribution.Controls.Add(Me.txtLSSValue)
        Me.grpDistribution.Controls.Add(Me.lblLSSUnits)
        Me.grpDistribution.Controls.Add(Me.txtRSSMin)
        Me.grpDistribution.Controls.Add(Me.txtRSSMax)
        Me.grpDistribution.Controls.Add(Me.txtRSSMean)
        Me.grpDistribution.Controls.Add(Me.txtRSSStdDev)
        Me.grpDistribution.Controls.Add(Me.txtRSSValue)
        Me.grpDistribution.Controls.Add(Me.lblRSSUnits)
        Me.grpDistribution.Controls.Add(Me.txtTfMin)
        Me.grpDistribution.Controls.Add(Me.txtTfMax)
        Me.grpDistribution.Controls.Add(Me.txtTfMean)
        Me.grpDistribution.Controls.Add(Me.txtTfStdDev)
        Me.grpDistribution.Controls.Add(Me.txtTfValue)
        Me.grpDistribution.Controls.Add(Me.lblTfUnits)
        Me.grpDistribution.Controls.Add(Me.txtInitMin)
        Me.grpDistribution.Controls.Add(Me.txtInitMax)
        Me.grpDistribution.Controls.Add(Me.txtInitMean)
        Me.grpDistribution.Controls.Add(Me.txtInitStdDev)
        Me.grpDistribution.Controls.Add(Me.txtInitValue)
        Me.grpDistribution.Controls.Add(Me.lblInitUnits)
        Me.grpDistribution.Controls.Add(Me.txtCdMin)
        Me.grpDistribution.Controls.Add(Me.txtCdMax)
        Me.grpDistribution.Controls.Add(Me.txtCdMean)
        Me.grpDistribution.Controls.Add(Me.txtCdStdDev)
        Me.grpDistribution.Controls.Add(Me.txtCdValue)
        Me.grpDistribution.Controls.Add(Me.lblCdUnits)
        Me.grpDistribution.Controls.Add(Me.txtProgMin)
        Me.grpDistribution.Controls.Add(Me.txtProgMax)
        Me.grpDistribution.Controls.Add(Me.txtProgMean)
        Me.grpDistribution.Controls.Add(Me.txtProgStdDev)
        Me.grpDistribution.Controls.Add(Me.lblProgUnits)
        Me.grpDistribution.Controls.Add(Me.txtCPipeMin)
        Me.grpDistribution.Controls.Add(Me.txtCPipeMax)
        Me.grpDistribution.Controls.Add(Me.txtCPipeMean)
        Me.grpDistribution.Controls.Add(Me.txtCPipeStdDev)
        Me.grpDistribution.Controls.Add(Me.txtCPipeValue)
        Me.grpDistribution.Controls.Add(Me.lblCpipeUnits)
        Me.grpDistribution.Controls.Add(Me.txtElPipeMin)
        Me.grpDistribution.Controls.Add(Me.txtElPipeMax)
        Me.grpDistribution.Controls.Add(Me.txtElPipeMean)
        Me.grpDistribution.Controls.Add(Me.txtElPipeStdDev)
        Me.grpDistribution.Controls.Add(Me.txtElPipeValue)
        Me.grpDistribution.Controls.Add(Me.lblElPipeUnits)
        Me.grpDistribution.Controls.Add(Me.cboProgTypes)
        Me.grpDistribution.Controls.Add(Me.lblProgMin)
        Me.grpDistribution.Controls.Add(Me.lblProgMax)
        Me.grpDistribution.Controls.Add(Me.lblMinUnits)
        Me.grpDistribution.Controls.Add(Me.lblMaxUnits)
        Me.grpDistribution.Controls.Add(Me.Label3)
        Me.grpDistribution.Controls.Add(Me.Label4)
        Me.grpDistribution.Controls.Add(Me.chkMultOfHeight)
        Me.grpDistribution.Controls.Add(Me.chkErosionRate)
        Me.grpDistribution.Controls.Add(Me.lblCrestEl)
        Me.grpDistribution.Controls.Add(Me.txtCrestEl)
        Me.grpDistribution.Controls.Add(Me.lblMonolithWidth)
        Me.grpDistribution.Controls.Add(Me.txtMonolithWidth)
        Me.grpDistribution.Location = New Point(6, 287)
        Me.grpDistribution.Name = "grpDistribution"
        Me.grpDistribution.Size = New Size(445, 170)
        Me.grpDistribution.Text = "Deterministic"
        Me.grpDistribution.TabIndex = 17
        '
        'grpComputation
        '
        Me.grpComputation.Controls.Add(Me.lblFailureMode)
        Me.grpComputation.Controls.Add(Me.cboFailureMode)
        Me.grpComputation.Controls.Add(Me.lblSampleSize)
        Me.grpComputation.Controls.Add(Me.txtSampleSize)
        Me.grpComputation.Controls.Add(Me.lblProbTarget)
        Me.grpComputation.Controls.Add(Me.txtProbTarget)
        Me.grpComputation.Controls.Add(Me.lblPercent)
        Me.grpComputation.Controls.Add(Me.chkContinueFromPrevious)
        Me.grpComputation.Controls.Add(Me.btnCompute)
        Me.grpComputation.Location = New Point(6, 461)
        Me.grpComputation.Name = "grpComputation"
        Me.grpComputation.Size = New Size(445, 96)
        Me.grpComputation.Text = "Computation"
        Me.grpComputation.TabIndex = 18
        '
        'lblMcBreachProject
        '
        Me.lblMcBreachProject.AutoEllipsis = True
        Me.lblMcBreachProject.AutoSize = False
        Me.lblMcBreachProject.Location = New Point(8, 16)
        Me.lblMcBreachProject.Name = "lblMcBreachProject"
        Me.lblMcBreachProject.Size = New Size(340, 15)
        Me.lblMcBreachProject.Text = ""
        '
        'lblUnitSystem
        '
        Me.lblUnitSystem.AutoSize = False
        Me.lblUnitSystem.Location = New Point(355, 16)
        Me.lblUnitSystem.Name = "lblUnitSystem"
        Me.lblUnitSystem.Size = New Size(83, 15)
        Me.lblUnitSystem.Text = "US Units"
        Me.lblUnitSystem.TextAlign = ContentAlignment.TopRight
        '
        'lblProject
        '
        Me.lblProject.AutoSize = False
        Me.lblProject.Location = New Point(8, 41)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New Size(95, 15)
        Me.lblProject.Text = "HEC-RAS Project:"
        '
        'lblRasProject
        '
        Me.lblRasProject.AutoEllipsis = True
        Me.lblRasProject.AutoSize = False
        Me.lblRasProject.BorderStyle = BorderStyle.Fixed3D
        Me.lblRasProject.Location = New Point(105, 38)
        Me.lblRasProject.Name = "lblRasProject"
        Me.lblRasProject.Size = New Size(300, 21)
        Me.lblRasProject.Text = ""
        Me.lblRasProject.TextAlign = ContentAlignment.MiddleLeft
        '
        'btnOpenRAS
        '
        Me.btnOpenRAS.Location = New Point(410, 37)
        Me.btnOpenRAS.Name = "btnOpenRAS"
        Me.btnOpenRAS.Size = New Size(28, 23)
        Me.btnOpenRAS.TabIndex = 19
        Me.btnOpenRAS.Text = "..."
        Me.btnOpenRAS.UseVisualStyleBackColor = True
        '
        'lblPlan
        '
        Me.lblPlan.AutoSize = False
        Me.lblPlan.Location = New Point(8, 66)
        Me.lblPlan.Name = "lblPlan"
        Me.lblPlan.Size = New Size(95, 15)
        Me.lblPlan.Text = "Plan:"
        '
        'cboRasPlan
        '
        Me.cboRasPlan.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboRasPlan.FormattingEnabled = True
        Me.cboRasPlan.Location = New Point(105, 63)
        Me.cboRasPlan.Name = "cboRasPlan"
        Me.cboRasPlan.Size = New Size(333, 21)
        Me.cboRasPlan.TabIndex = 20
        '
        'lblDam
        '
        Me.lblDam.AutoSize = False
        Me.lblDam.Location = New Point(8, 91)
        Me.lblDam.Name = "lblDam"
        Me.lblDam.Size = New Size(95, 15)
        Me.lblDam.Text = "Dam:"
        '
        'cboDam
        '
        Me.cboDam.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDam.FormattingEnabled = True
        Me.cboDam.Location = New Point(105, 88)
        Me.cboDam.Name = "cboDam"
        Me.cboDam.Size = New Size(333, 21)
        Me.cboDam.TabIndex = 21
        '
        'lblSampleMethod
        '
        Me.lblSampleMethod.AutoSize = False
        Me.lblSampleMethod.Location = New Point(8, 116)
        Me.lblSampleMethod.Name = "lblSampleMethod"
        Me.lblSampleMethod.Size = New Size(95, 15)
        Me.lblSampleMethod.Text = "Sample:"
        '
        'cboSampleMethod
        '
        Me.cboSampleMethod.Items.AddRange(New Object() {"Generate Random Sample", "Read Sample From File"})
        Me.cboSampleMethod.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboSampleMethod.FormattingEnabled = True
        Me.cboSampleMethod.Location = New Point(105, 113)
        Me.cboSampleMethod.Name = "cboSampleMethod"
        Me.cboSampleMethod.Size = New Size(333, 21)
        Me.cboSampleMethod.TabIndex = 22
        '
        'lblSampleFiletoRead
        '
        Me.lblSampleFiletoRead.AutoSize = False
        Me.lblSampleFiletoRead.Location = New Point(8, 141)
        Me.lblSampleFiletoRead.Name = "lblSampleFiletoRead"
        Me.lblSampleFiletoRead.Size = New Size(95, 15)
        Me.lblSampleFiletoRead.Text = "Sample File:"
        Me.lblSampleFiletoRead.Visible = False
        '
        'lblSampleFile
        '
        Me.lblSampleFile.AutoEllipsis = True
        Me.lblSampleFile.AutoSize = False
        Me.lblSampleFile.BorderStyle = BorderStyle.Fixed3D
        Me.lblSampleFile.Location = New Point(105, 138)
        Me.lblSampleFile.Name = "lblSampleFile"
        Me.lblSampleFile.Size = New Size(300, 21)
        Me.lblSampleFile.Text = ""
        Me.lblSampleFile.TextAlign = ContentAlignment.MiddleLeft
        Me.lblSampleFile.Visible = False
        '
        'btnSelectSampleFile
        '
        Me.btnSelectSampleFile.Location = New Point(410, 137)
        Me.btnSelectSampleFile.Name = "btnSelectSampleFile"
        Me.btnSelectSampleFile.Size = New Size(28, 23)
        Me.btnSelectSampleFile.TabIndex = 23
        Me.btnSelectSampleFile.Text = "..."
        Me.btnSelectSampleFile.UseVisualStyleBackColor = True
        Me.btnSelectSampleFile.Visible = False
        '
        'lblSampleInputFile
        '
        Me.lblSampleInputFile.AutoSize = False
        Me.lblSampleInputFile.Location = New Point(8, 141)
        Me.lblSampleInputFile.Name = "lblSampleInputFile"
        Me.lblSampleInputFile.Size = New Size(95, 15)
        Me.lblSampleInputFile.Text = "Sample Input File:"
        Me.lblSampleInputFile.Visible = False
        '
        'lstSampleFile
        '
        Me.lstSampleFile.FormattingEnabled = True
        Me.lstSampleFile.Location = New Point(105, 138)
        Me.lstSampleFile.Name = "lstSampleFile"
        Me.lstSampleFile.Size = New Size(300, 17)
        Me.lstSampleFile.TabIndex = 24
        Me.lstSampleFile.Visible = False
        '
        'btnSampleInputFile
        '
        Me.btnSampleInputFile.Location = New Point(410, 137)
        Me.btnSampleInputFile.Name = "btnSampleInputFile"
        Me.btnSampleInputFile.Size = New Size(28, 23)
        Me.btnSampleInputFile.TabIndex = 25
        Me.btnSampleInputFile.Text = "..."
        Me.btnSampleInputFile.UseVisualStyleBackColor = True
        Me.btnSampleInputFile.Visible = False
        '
        'lblProbModeInv
        '
        Me.lblProbModeInv.AutoSize = False
        Me.lblProbModeInv.Location = New Point(6, 9)
        Me.lblProbModeInv.Name = "lblProbModeInv"
        Me.lblProbModeInv.Size = New Size(42, 15)
        Me.lblProbModeInv.Text = "Mode:"
        '
        'cboProbModeInv
        '
        Me.cboProbModeInv.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeInv.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeInv.FormattingEnabled = True
        Me.cboProbModeInv.Location = New Point(50, 6)
        Me.cboProbModeInv.Name = "cboProbModeInv"
        Me.cboProbModeInv.Size = New Size(120, 21)
        Me.cboProbModeInv.TabIndex = 26
        '
        'lblDistributionInv
        '
        Me.lblDistributionInv.AutoSize = False
        Me.lblDistributionInv.Location = New Point(185, 9)
        Me.lblDistributionInv.Name = "lblDistributionInv"
        Me.lblDistributionInv.Size = New Size(70, 15)
        Me.lblDistributionInv.Text = "Distribution:"
        Me.lblDistributionInv.Visible = False
        '
        'cboDistributionInv
        '
        Me.cboDistributionInv.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionInv.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionInv.FormattingEnabled = True
        Me.cboDistributionInv.Location = New Point(258, 6)
        Me.cboDistributionInv.Name = "cboDistributionInv"
        Me.cboDistributionInv.Size = New Size(170, 21)
        Me.cboDistributionInv.TabIndex = 27
        Me.cboDistributionInv.Visible = False
        '
        'lblProbModeB
        '
        Me.lblProbModeB.AutoSize = False
        Me.lblProbModeB.Location = New Point(6, 9)
        Me.lblProbModeB.Name = "lblProbModeB"
        Me.lblProbModeB.Size = New Size(42, 15)
        Me.lblProbModeB.Text = "Mode:"
        '
        'cboProbModeB
        '
        Me.cboProbModeB.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeB.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeB.FormattingEnabled = True
        Me.cboProbModeB.Location = New Point(50, 6)
        Me.cboProbModeB.Name = "cboProbModeB"
        Me.cboProbModeB.Size = New Size(120, 21)
        Me.cboProbModeB.TabIndex = 28
        '
        'lblDistributionB
        '
        Me.lblDistributionB.AutoSize = False
        Me.lblDistributionB.Location = New Point(185, 9)
        Me.lblDistributionB.Name = "lblDistributionB"
        Me.lblDistributionB.Size = New Size(70, 15)
        Me.lblDistributionB.Text = "Distribution:"
        Me.lblDistributionB.Visible = False
        '
        'cboDistributionB
        '
        Me.cboDistributionB.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionB.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionB.FormattingEnabled = True
        Me.cboDistributionB.Location = New Point(258, 6)
        Me.cboDistributionB.Name = "cboDistributionB"
        Me.cboDistributionB.Size = New Size(170, 21)
        Me.cboDistributionB.TabIndex = 29
        Me.cboDistributionB.Visible = False
        '
        'lblProbModeSS
        '
        Me.lblProbModeSS.AutoSize = False
        Me.lblProbModeSS.Location = New Point(6, 9)
        Me.lblProbModeSS.Name = "lblProbModeSS"
        Me.lblProbModeSS.Size = New Size(42, 15)
        Me.lblProbModeSS.Text = "Mode:"
        '
        'cboProbModeLSS
        '
        Me.cboProbModeLSS.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeLSS.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeLSS.FormattingEnabled = True
        Me.cboProbModeLSS.Location = New Point(50, 6)
        Me.cboProbModeLSS.Name = "cboProbModeLSS"
        Me.cboProbModeLSS.Size = New Size(120, 21)
        Me.cboProbModeLSS.TabIndex = 30
        '
        'lblDistributionLSS
        '
        Me.lblDistributionLSS.AutoSize = False
        Me.lblDistributionLSS.Location = New Point(185, 9)
        Me.lblDistributionLSS.Name = "lblDistributionLSS"
        Me.lblDistributionLSS.Size = New Size(70, 15)
        Me.lblDistributionLSS.Text = "Distribution:"
        Me.lblDistributionLSS.Visible = False
        '
        'cboDistributionLSS
        '
        Me.cboDistributionLSS.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionLSS.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionLSS.FormattingEnabled = True
        Me.cboDistributionLSS.Location = New Point(258, 6)
        Me.cboDistributionLSS.Name = "cboDistributionLSS"
        Me.cboDistributionLSS.Size = New Size(170, 21)
        Me.cboDistributionLSS.TabIndex = 31
        Me.cboDistributionLSS.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = False
        Me.Label2.Location = New Point(6, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New Size(42, 15)
        Me.Label2.Text = "Mode:"
        '
        'cboProbModeRSS
        '
        Me.cboProbModeRSS.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeRSS.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeRSS.FormattingEnabled = True
        Me.cboProbModeRSS.Location = New Point(50, 6)
        Me.cboProbModeRSS.Name = "cboProbModeRSS"
        Me.cboProbModeRSS.Size = New Size(120, 21)
        Me.cboProbModeRSS.TabIndex = 32
        '
        'lblDistributionRSS
        '
        Me.lblDistributionRSS.AutoSize = False
        Me.lblDistributionRSS.Location = New Point(185, 9)
        Me.lblDistributionRSS.Name = "lblDistributionRSS"
        Me.lblDistributionRSS.Size = New Size(70, 15)
        Me.lblDistributionRSS.Text = "Distribution:"
        Me.lblDistributionRSS.Visible = False
        '
        'cboDistributionRSS
        '
        Me.cboDistributionRSS.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionRSS.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionRSS.FormattingEnabled = True
        Me.cboDistributionRSS.Location = New Point(258, 6)
        Me.cboDistributionRSS.Name = "cboDistributionRSS"
        Me.cboDistributionRSS.Size = New Size(170, 21)
        Me.cboDistributionRSS.TabIndex = 33
        Me.cboDistributionRSS.Visible = False
        '
        'lblProbModeTf
        '
        Me.lblProbModeTf.AutoSize = False
        Me.lblProbModeTf.Location = New Point(6, 9)
        Me.lblProbModeTf.Name = "lblProbModeTf"
        Me.lblProbModeTf.Size = New Size(42, 15)
        Me.lblProbModeTf.Text = "Mode:"
        '
        'cboProbModeTf
        '
        Me.cboProbModeTf.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeTf.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeTf.FormattingEnabled = True
        Me.cboProbModeTf.Location = New Point(50, 6)
        Me.cboProbModeTf.Name = "cboProbModeTf"
        Me.cboProbModeTf.Size = New Size(120, 21)
        Me.cboProbModeTf.TabIndex = 34
        '
        'lblDistributionTf
        '
        Me.lblDistributionTf.AutoSize = False
        Me.lblDistributionTf.Location = New Point(185, 9)
        Me.lblDistributionTf.Name = "lblDistributionTf"
        Me.lblDistributionTf.Size = New Size(70, 15)
        Me.lblDistributionTf.Text = "Distribution:"
        Me.lblDistributionTf.Visible = False
        '
        'cboDistributionTf
        '
        Me.cboDistributionTf.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionTf.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionTf.FormattingEnabled = True
        Me.cboDistributionTf.Location = New Point(258, 6)
        Me.cboDistributionTf.Name = "cboDistributionTf"
        Me.cboDistributionTf.Size = New Size(170, 21)
        Me.cboDistributionTf.TabIndex = 35
        Me.cboDistributionTf.Visible = False
        '
        'lblProbModeInit
        '
        Me.lblProbModeInit.AutoSize = False
        Me.lblProbModeInit.Location = New Point(6, 9)
        Me.lblProbModeInit.Name = "lblProbModeInit"
        Me.lblProbModeInit.Size = New Size(42, 15)
        Me.lblProbModeInit.Text = "Mode:"
        '
        'cboProbModeInit
        '
        Me.cboProbModeInit.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeInit.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeInit.FormattingEnabled = True
        Me.cboProbModeInit.Location = New Point(50, 6)
        Me.cboProbModeInit.Name = "cboProbModeInit"
        Me.cboProbModeInit.Size = New Size(120, 21)
        Me.cboProbModeInit.TabIndex = 36
        '
        'lblDistributionInit
        '
        Me.lblDistributionInit.AutoSize = False
        Me.lblDistributionInit.Location = New Point(185, 9)
        Me.lblDistributionInit.Name = "lblDistributionInit"
        Me.lblDistributionInit.Size = New Size(70, 15)
        Me.lblDistributionInit.Text = "Distribution:"
        Me.lblDistributionInit.Visible = False
        '
        'cboDistributionInit
        '
        Me.cboDistributionInit.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionInit.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionInit.FormattingEnabled = True
        Me.cboDistributionInit.Location = New Point(258, 6)
        Me.cboDistributionInit.Name = "cboDistributionInit"
        Me.cboDistributionInit.Size = New Size(170, 21)
        Me.cboDistributionInit.TabIndex = 37
        Me.cboDistributionInit.Visible = False
        '
        'lblProbModeCd
        '
        Me.lblProbModeCd.AutoSize = False
        Me.lblProbModeCd.Location = New Point(6, 9)
        Me.lblProbModeCd.Name = "lblProbModeCd"
        Me.lblProbModeCd.Size = New Size(42, 15)
        Me.lblProbModeCd.Text = "Mode:"
        '
        'cboProbModeCd
        '
        Me.cboProbModeCd.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeCd.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeCd.FormattingEnabled = True
        Me.cboProbModeCd.Location = New Point(50, 6)
        Me.cboProbModeCd.Name = "cboProbModeCd"
        Me.cboProbModeCd.Size = New Size(120, 21)
        Me.cboProbModeCd.TabIndex = 38
        '
        'lblDistributionCd
        '
        Me.lblDistributionCd.AutoSize = False
        Me.lblDistributionCd.Location = New Point(185, 9)
        Me.lblDistributionCd.Name = "lblDistributionCd"
        Me.lblDistributionCd.Size = New Size(70, 15)
        Me.lblDistributionCd.Text = "Distribution:"
        Me.lblDistributionCd.Visible = False
        '
        'cboDistributionCd
        '
        Me.cboDistributionCd.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionCd.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionCd.FormattingEnabled = True
        Me.cboDistributionCd.Location = New Point(258, 6)
        Me.cboDistributionCd.Name = "cboDistributionCd"
        Me.cboDistributionCd.Size = New Size(170, 21)
        Me.cboDistributionCd.TabIndex = 39
        Me.cboDistributionCd.Visible = False
        '
        'lblProbModeProg
        '
        Me.lblProbModeProg.AutoSize = False
        Me.lblProbModeProg.Location = New Point(6, 9)
        Me.lblProbModeProg.Name = "lblProbModeProg"
        Me.lblProbModeProg.Size = New Size(42, 15)
        Me.lblProbModeProg.Text = "Mode:"
        '
        'cboProbModeProg
        '
        Me.cboProbModeProg.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeProg.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeProg.FormattingEnabled = True
        Me.cboProbModeProg.Location = New Point(50, 6)
        Me.cboProbModeProg.Name = "cboProbModeProg"
        Me.cboProbModeProg.Size = New Size(120, 21)
        Me.cboProbModeProg.TabIndex = 40
        '
        'lblDistributionProg
        '
        Me.lblDistributionProg.AutoSize = False
        Me.lblDistributionProg.Location = New Point(185, 9)
        Me.lblDistributionProg.Name = "lblDistributionProg"
        Me.lblDistributionProg.Size = New Size(70, 15)
        Me.lblDistributionProg.Text = "Distribution:"
        Me.lblDistributionProg.Visible = False
        '
        'cboDistributionProg
        '
        Me.cboDistributionProg.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionProg.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionProg.FormattingEnabled = True
        Me.cboDistributionProg.Location = New Point(258, 6)
        Me.cboDistributionProg.Name = "cboDistributionProg"
        Me.cboDistributionProg.Size = New Size(170, 21)
        Me.cboDistributionProg.TabIndex = 41
        Me.cboDistributionProg.Visible = False
        '
        'lblProbModeCPipe
        '
        Me.lblProbModeCPipe.AutoSize = False
        Me.lblProbModeCPipe.Location = New Point(6, 9)
        Me.lblProbModeCPipe.Name = "lblProbModeCPipe"
        Me.lblProbModeCPipe.Size = New Size(42, 15)
        Me.lblProbModeCPipe.Text = "Mode:"
        '
        'cboProbModeCPipe
        '
        Me.cboProbModeCPipe.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeCPipe.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeCPipe.FormattingEnabled = True
        Me.cboProbModeCPipe.Location = New Point(50, 6)
        Me.cboProbModeCPipe.Name = "cboProbModeCPipe"
        Me.cboProbModeCPipe.Size = New Size(120, 21)
        Me.cboProbModeCPipe.TabIndex = 42
        '
        'lblDistributionCPipe
        '
        Me.lblDistributionCPipe.AutoSize = False
        Me.lblDistributionCPipe.Location = New Point(185, 9)
        Me.lblDistributionCPipe.Name = "lblDistributionCPipe"
        Me.lblDistributionCPipe.Size = New Size(70, 15)
        Me.lblDistributionCPipe.Text = "Distribution:"
        Me.lblDistributionCPipe.Visible = False
        '
        'cboDistributionCPipe
        '
        Me.cboDistributionCPipe.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionCPipe.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionCPipe.FormattingEnabled = True
        Me.cboDistributionCPipe.Location = New Point(258, 6)
        Me.cboDistributionCPipe.Name = "cboDistributionCPipe"
        Me.cboDistributionCPipe.Size = New Size(170, 21)
        Me.cboDistributionCPipe.TabIndex = 43
        Me.cboDistributionCPipe.Visible = False
        '
        'lblProbModeElPipe
        '
        Me.lblProbModeElPipe.AutoSize = False
        Me.lblProbModeElPipe.Location = New Point(6, 9)
        Me.lblProbModeElPipe.Name = "lblProbModeElPipe"
        Me.lblProbModeElPipe.Size = New Size(42, 15)
        Me.lblProbModeElPipe.Text = "Mode:"
        '
        'cboProbModeElPipe
        '
        Me.cboProbModeElPipe.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboProbModeElPipe.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProbModeElPipe.FormattingEnabled = True
        Me.cboProbModeElPipe.Location = New Point(50, 6)
        Me.cboProbModeElPipe.Name = "cboProbModeElPipe"
        Me.cboProbModeElPipe.Size = New Size(120, 21)
        Me.cboProbModeElPipe.TabIndex = 44
        '
        'lblDistributionElPipe
        '
        Me.lblDistributionElPipe.AutoSize = False
        Me.lblDistributionElPipe.Location = New Point(185, 9)
        Me.lblDistributionElPipe.Name = "lblDistributionElPipe"
        Me.lblDistributionElPipe.Size = New Size(70, 15)
        Me.lblDistributionElPipe.Text = "Distribution:"
        Me.lblDistributionElPipe.Visible = False
        '
        'cboDistributionElPipe
        '
        Me.cboDistributionElPipe.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular", "Lognormal"})
        Me.cboDistributionElPipe.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDistributionElPipe.FormattingEnabled = True
        Me.cboDistributionElPipe.Location = New Point(258, 6)
        Me.cboDistributionElPipe.Name = "cboDistributionElPipe"
        Me.cboDistributionElPipe.Size = New Size(170, 21)
        Me.cboDistributionElPipe.TabIndex = 45
        Me.cboDistributionElPipe.Visible = False
        '
        'picSection_3
        '
        Me.picSection_3.BackgroundImageLayout = ImageLayout.Center
        Me.picSection_3.BorderStyle = BorderStyle.FixedSingle
        Me.picSection_3.Location = New Point(304, 16)
        Me.picSection_3.Name = "picSection_3"
        Me.picSection_3.Size = New Size(134, 92)
        Me.picSection_3.TabStop = False
        '
        'lblValue
        '
        Me.lblValue.AutoSize = False
        Me.lblValue.Location = New Point(8, 48)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New Size(138, 15)
        Me.lblValue.Text = "Value"
        Me.lblValue.Visible = False
        '
        'lblMinimum
        '
        Me.lblMinimum.AutoSize = False
        Me.lblMinimum.Location = New Point(8, 25)
        Me.lblMinimum.Name = "lblMinimum"
        Me.lblMinimum.Size = New Size(138, 15)
        Me.lblMinimum.Text = "Minimum"
        Me.lblMinimum.Visible = False
        '
        'lblMaximum
        '
        Me.lblMaximum.AutoSize = False
        Me.lblMaximum.Location = New Point(8, 51)
        Me.lblMaximum.Name = "lblMaximum"
        Me.lblMaximum.Size = New Size(138, 15)
        Me.lblMaximum.Text = "Maximum"
        Me.lblMaximum.Visible = False
        '
        'lblMean
        '
        Me.lblMean.AutoSize = False
        Me.lblMean.Location = New Point(8, 77)
        Me.lblMean.Name = "lblMean"
        Me.lblMean.Size = New Size(138, 15)
        Me.lblMean.Text = "Mean"
        Me.lblMean.Visible = False
        '
        'lblMeanSymbol
        '
        Me.lblMeanSymbol.AutoSize = False
        Me.lblMeanSymbol.Font = New Font("Symbol", 9.0!)
        Me.lblMeanSymbol.Location = New Point(146, 77)
        Me.lblMeanSymbol.Name = "lblMeanSymbol"
        Me.lblMeanSymbol.Size = New Size(18, 15)
        Me.lblMeanSymbol.Text = "m"
        Me.lblMeanSymbol.Visible = False
        '
        'lblStdDev
        '
        Me.lblStdDev.AutoSize = False
        Me.lblStdDev.Location = New Point(8, 103)
        Me.lblStdDev.Name = "lblStdDev"
        Me.lblStdDev.Size = New Size(138, 15)
        Me.lblStdDev.Text = "Standard Deviation"
        Me.lblStdDev.Visible = False
        '
        'lblStdDevSymbol
        '
        Me.lblStdDevSymbol.AutoSize = False
        Me.lblStdDevSymbol.Font = New Font("Symbol", 9.0!)
        Me.lblStdDevSymbol.Location = New Point(146, 103)
        Me.lblStdDevSymbol.Name = "lblStdDevSymbol"
        Me.lblStdDevSymbol.Size = New Size(18, 15)
        Me.lblStdDevSymbol.Text = "s"
        Me.lblStdDevSymbol.Visible = False
        '
        'txtInvMin
        '
        Me.txtInvMin.Location = New Point(166, 22)
        Me.txtInvMin.Name = "txtInvMin"
        Me.txtInvMin.Size = New Size(78, 20)
        Me.txtInvMin.TabIndex = 46
        Me.txtInvMin.Visible = False
        '
        'txtInvMax
        '
        Me.txtInvMax.Location = New Point(166, 48)
        Me.txtInvMax.Name = "txtInvMax"
        Me.txtInvMax.Size = New Size(78, 20)
        Me.txtInvMax.TabIndex = 47
        Me.txtInvMax.Visible = False
        '
        'txtInvMean
        '
        Me.txtInvMean.Location = New Point(166, 74)
        Me.txtInvMean.Name = "txtInvMean"
        Me.txtInvMean.Size = New Size(78, 20)
        Me.txtInvMean.TabIndex = 48
        Me.txtInvMean.Visible = False
        '
        'txtInvStdDev
        '
        Me.txtInvStdDev.Location = New Point(166, 100)
        Me.txtInvStdDev.Name = "txtInvStdDev"
        Me.txtInvStdDev.Size = New Size(78, 20)
        Me.txtInvStdDev.TabIndex = 49
        Me.txtInvStdDev.Visible = False
        '
        'txtInvValue
        '
        Me.txtInvValue.Location = New Point(166, 45)
        Me.txtInvValue.Name = "txtInvValue"
        Me.txtInvValue.Size = New Size(78, 20)
        Me.txtInvValue.TabIndex = 50
        Me.txtInvValue.Visible = False
        '
        'lblInvUnits
        '
        Me.lblInvUnits.AutoSize = False
        Me.lblInvUnits.Location = New Point(249, 45)
        Me.lblInvUnits.Name = "lblInvUnits"
        Me.lblInvUnits.Size = New Size(52, 15)
        Me.lblInvUnits.Text = ""
        Me.lblInvUnits.Visible = False
        '
        'txtBMin
        '
        Me.txtBMin.Location = New Point(166, 22)
        Me.txtBMin.Name = "txtBMin"
        Me.txtBMin.Size = New Size(78, 20)
        Me.txtBMin.TabIndex = 51
        Me.txtBMin.Visible = False
        '
        'txtBMax
        '
        Me.txtBMax.Location = New Point(166, 48)
        Me.txtBMax.Name = "txtBMax"
        Me.txtBMax.Size = New Size(78, 20)
        Me.txtBMax.TabIndex = 52
        Me.txtBMax.Visible = False
        '
        'txtBMean
        '
        Me.txtBMean.Location = New Point(166, 74)
        Me.txtBMean.Name = "txtBMean"
        Me.txtBMean.Size = New Size(78, 20)
        Me.txtBMean.TabIndex = 53
        Me.txtBMean.Visible = False
        '
        'txtBStdDev
        '
        Me.txtBStdDev.Location = New Point(166, 100)
        Me.txtBStdDev.Name = "txtBStdDev"
        Me.txtBStdDev.Size = New Size(78, 20)
        Me.txtBStdDev.TabIndex = 54
        Me.txtBStdDev.Visible = False
        '
        'txtBValue
        '
        Me.txtBValue.Location = New Point(166, 45)
        Me.txtBValue.Name = "txtBValue"
        Me.txtBValue.Size = New Size(78, 20)
        Me.txtBValue.TabIndex = 55
        Me.txtBValue.Visible = False
        '
        'lblBUnits
        '
        Me.lblBUnits.AutoSize = False
        Me.lblBUnits.Location = New Point(249, 45)
        Me.lblBUnits.Name = "lblBUnits"
        Me.lblBUnits.Size = New Size(52, 15)
        Me.lblBUnits.Text = ""
        Me.lblBUnits.Visible = False
        '
        'txtLSSMin
        '
        Me.txtLSSMin.Location = New Point(166, 22)
        Me.txtLSSMin.Name = "txtLSSMin"
        Me.txtLSSMin.Size = New Size(78, 20)
        Me.txtLSSMin.TabIndex = 56
        Me.txtLSSMin.Visible = False
        '
        'txtLSSMax
        '
        Me.txtLSSMax.Location = New Point(166, 48)
        Me.txtLSSMax.Name = "txtLSSMax"
        Me.txtLSSMax.Size = New Size(78, 20)
        Me.txtLSSMax.TabIndex = 57
        Me.txtLSSMax.Visible = False
        '
        'txtLSSMean
        '
        Me.txtLSSMean.Location = New Point(166, 74)
        Me.txtLSSMean.Name = "txtLSSMean"
        Me.txtLSSMean.Size = New Size(78, 20)
        Me.txtLSSMean.TabIndex = 58
        Me.txtLSSMean.Visible = False
        '
        'txtLSSStdDev
        '
        Me.txtLSSStdDev.Location = New Point(166, 100)
        Me.txtLSSStdDev.Name = "txtLSSStdDev"
        Me.txtLSSStdDev.Size = New Size(78, 20)
        Me.txtLSSStdDev.TabIndex = 59
        Me.txtLSSStdDev.Visible = False
        '
        'txtLSSValue
        '
        Me.txtLSSValue.Location = New Point(166, 45)
        Me.txtLSSValue.Name = "txtLSSValue"
        Me.txtLSSValue.Size = New Size(78, 20)
        Me.txtLSSValue.TabIndex = 60
        Me.txtLSSValue.Visible = False
        '
        'lblLSSUnits
        '
        Me.lblLSSUnits.AutoSize = False
        Me.lblLSSUnits.Location = New Point(249, 45)
        Me.lblLSSUnits.Name = "lblLSSUnits"
        Me.lblLSSUnits.Size = New Size(52, 15)
        Me.lblLSSUnits.Text = ""
        Me.lblLSSUnits.Visible = False
        '
        'txtRSSMin
        '
        Me.txtRSSMin.Location = New Point(166, 22)
        Me.txtRSSMin.Name = "txtRSSMin"
        Me.txtRSSMin.Size = New Size(78, 20)
        Me.txtRSSMin.TabIndex = 61
        Me.txtRSSMin.Visible = False
        '
        'txtRSSMax
        '
        Me.txtRSSMax.Location = New Point(166, 48)
        Me.txtRSSMax.Name = "txtRSSMax"
        Me.txtRSSMax.Size = New Size(78, 20)
        Me.txtRSSMax.TabIndex = 62
        Me.txtRSSMax.Visible = False
        '
        'txtRSSMean
        '
        Me.txtRSSMean.Location = New Point(166, 74)
        Me.txtRSSMean.Name = "txtRSSMean"
        Me.txtRSSMean.Size = New Size(78, 20)
        Me.txtRSSMean.TabIndex = 63
        Me.txtRSSMean.Visible = False
        '
        'txtRSSStdDev
        '
        Me.txtRSSStdDev.Location = New Point(166, 100)
        Me.txtRSSStdDev.Name = "txtRSSStdDev"
        Me.txtRSSStdDev.Size = New Size(78, 20)
        Me.txtRSSStdDev.TabIndex = 64
        Me.txtRSSStdDev.Visible = False
        '
        'txtRSSValue
        '
        Me.txtRSSValue.Location = New Point(166, 45)
        Me.txtRSSValue.Name = "txtRSSValue"
        Me.txtRSSValue.Size = New Size(78, 20)
        Me.txtRSSValue.TabIndex = 65
        Me.txtRSSValue.Visible = False
        '
        'lblRSSUnits
        '
        Me.lblRSSUnits.AutoSize = False
        Me.lblRSSUnits.Location = New Point(249, 45)
        Me.lblRSSUnits.Name = "lblRSSUnits"
        Me.lblRSSUnits.Size = New Size(52, 15)
        Me.lblRSSUnits.Text = ""
        Me.lblRSSUnits.Visible = False
        '
        'txtTfMin
        '
        Me.txtTfMin.Location = New Point(166, 22)
        Me.txtTfMin.Name = "txtTfMin"
        Me.txtTfMin.Size = New Size(78, 20)
        Me.txtTfMin.TabIndex = 66
        Me.txtTfMin.Visible = False
        '
        'txtTfMax
        '
        Me.txtTfMax.Location = New Point(166, 48)
        Me.txtTfMax.Name = "txtTfMax"
        Me.txtTfMax.Size = New Size(78, 20)
        Me.txtTfMax.TabIndex = 67
        Me.txtTfMax.Visible = False
        '
        'txtTfMean
        '
        Me.txtTfMean.Location = New Point(166, 74)
        Me.txtTfMean.Name = "txtTfMean"
        Me.txtTfMean.Size = New Size(78, 20)
        Me.txtTfMean.TabIndex = 68
        Me.txtTfMean.Visible = False
        '
        'txtTfStdDev
        '
        Me.txtTfStdDev.Location = New Point(166, 100)
        Me.txtTfStdDev.Name = "txtTfStdDev"
        Me.txtTfStdDev.Size = New Size(78, 20)
        Me.txtTfStdDev.TabIndex = 69
        Me.txtTfStdDev.Visible = False
        '
        'txtTfValue
        '
        Me.txtTfValue.Location = New Point(166, 45)
        Me.txtTfValue.Name = "txtTfValue"
        Me.txtTfValue.Size = New Size(78, 20)
        Me.txtTfValue.TabIndex = 70
        Me.txtTfValue.Visible = False
        '
        'lblTfUnits
        '
        Me.lblTfUnits.AutoSize = False
        Me.lblTfUnits.Location = New Point(249, 45)
        Me.lblTfUnits.Name = "lblTfUnits"
        Me.lblTfUnits.Size = New Size(52, 15)
        Me.lblTfUnits.Text = ""
        Me.lblTfUnits.Visible = False
        '
        'txtInitMin
        '
        Me.txtInitMin.Location = New Point(166, 22)
        Me.txtInitMin.Name = "txtInitMin"
        Me.txtInitMin.Size = New Size(78, 20)
        Me.txtInitMin.TabIndex = 71
        Me.txtInitMin.Visible = False
        '
        'txtInitMax
        '
        Me.txtInitMax.Location = New Point(166, 48)
        Me.txtInitMax.Name = "txtInitMax"
        Me.txtInitMax.Size = New Size(78, 20)
        Me.txtInitMax.TabIndex = 72
        Me.txtInitMax.Visible = False
        '
        'txtInitMean
        '
        Me.txtInitMean.Location = New Point(166, 74)
        Me.txtInitMean.Name = "txtInitMean"
        Me.txtInitMean.Size = New Size(78, 20)
        Me.txtInitMean.TabIndex = 73
        Me.txtInitMean.Visible = False
        '
        'txtInitStdDev
        '
        Me.txtInitStdDev.Location = New Point(166, 100)
        Me.txtInitStdDev.Name = "txtInitStdDev"
        Me.txtInitStdDev.Size = New Size(78, 20)
        Me.txtInitStdDev.TabIndex = 74
        Me.txtInitStdDev.Visible = False
        '
        'txtInitValue
        '
        Me.txtInitValue.Location = New Point(166, 45)
        Me.txtInitValue.Name = "txtInitValue"
        Me.txtInitValue.Size = New Size(78, 20)
        Me.txtInitValue.TabIndex = 75
        Me.txtInitValue.Visible = False
        '
        'lblInitUnits
        '
        Me.lblInitUnits.AutoSize = False
        Me.lblInitUnits.Location = New Point(249, 45)
        Me.lblInitUnits.Name = "lblInitUnits"
        Me.lblInitUnits.Size = New Size(52, 15)
        Me.lblInitUnits.Text = ""
        Me.lblInitUnits.Visible = False
        '
        'txtCdMin
        '
        Me.txtCdMin.Location = New Point(166, 22)
        Me.txtCdMin.Name = "txtCdMin"
        Me.txtCdMin.Size = New Size(78, 20)
        Me.txtCdMin.TabIndex = 76
        Me.txtCdMin.Visible = False
        '
        'txtCdMax
        '
        Me.txtCdMax.Location = New Point(166, 48)
        Me.txtCdMax.Name = "txtCdMax"
        Me.txtCdMax.Size = New Size(78, 20)
        Me.txtCdMax.TabIndex = 77
        Me.txtCdMax.Visible = False
        '
        'txtCdMean
        '
        Me.txtCdMean.Location = New Point(166, 74)
        Me.txtCdMean.Name = "txtCdMean"
        Me.txtCdMean.Size = New Size(78, 20)
        Me.txtCdMean.TabIndex = 78
        Me.txtCdMean.Visible = False
        '
        'txtCdStdDev
        '
        Me.txtCdStdDev.Location = New Point(166, 100)
        Me.txtCdStdDev.Name = "txtCdStdDev"
        Me.txtCdStdDev.Size = New Size(78, 20)
        Me.txtCdStdDev.TabIndex = 79
        Me.txtCdStdDev.Visible = False
        '
        'txtCdValue
        '
        Me.txtCdValue.Location = New Point(166, 45)
        Me.txtCdValue.Name = "txtCdValue"
        Me.txtCdValue.Size = New Size(78, 20)
        Me.txtCdValue.TabIndex = 80
        Me.txtCdValue.Visible = False
        '
        'lblCdUnits
        '
        Me.lblCdUnits.AutoSize = False
        Me.lblCdUnits.Location = New Point(249, 45)
        Me.lblCdUnits.Name = "lblCdUnits"
        Me.lblCdUnits.Size = New Size(52, 15)
        Me.lblCdUnits.Text = ""
        Me.lblCdUnits.Visible = False
        '
        'txtProgMin
        '
        Me.txtProgMin.Location = New Point(166, 22)
        Me.txtProgMin.Name = "txtProgMin"
        Me.txtProgMin.Size = New Size(78, 20)
        Me.txtProgMin.TabIndex = 81
        Me.txtProgMin.Visible = False
        '
        'txtProgMax
        '
        Me.txtProgMax.Location = New Point(166, 48)
        Me.txtProgMax.Name = "txtProgMax"
        Me.txtProgMax.Size = New Size(78, 20)
        Me.txtProgMax.TabIndex = 82
        Me.txtProgMax.Visible = False
        '
        'txtProgMean
        '
        Me.txtProgMean.Location = New Point(166, 74)
        Me.txtProgMean.Name = "txtProgMean"
        Me.txtProgMean.Size = New Size(78, 20)
        Me.txtProgMean.TabIndex = 83
        Me.txtProgMean.Visible = False
        '
        'txtProgStdDev
        '
        Me.txtProgStdDev.Location = New Point(166, 100)
        Me.txtProgStdDev.Name = "txtProgStdDev"
        Me.txtProgStdDev.Size = New Size(78, 20)
        Me.txtProgStdDev.TabIndex = 84
        Me.txtProgStdDev.Visible = False
        '
        'lblProgUnits
        '
        Me.lblProgUnits.AutoSize = False
        Me.lblProgUnits.Location = New Point(249, 45)
        Me.lblProgUnits.Name = "lblProgUnits"
        Me.lblProgUnits.Size = New Size(52, 15)
        Me.lblProgUnits.Text = ""
        Me.lblProgUnits.Visible = False
        '
        'txtCPipeMin
        '
        Me.txtCPipeMin.Location = New Point(166, 22)
        Me.txtCPipeMin.Name = "txtCPipeMin"
        Me.txtCPipeMin.Size = New Size(78, 20)
        Me.txtCPipeMin.TabIndex = 85
        Me.txtCPipeMin.Visible = False
        '
        'txtCPipeMax
        '
        Me.txtCPipeMax.Location = New Point(166, 48)
        Me.txtCPipeMax.Name = "txtCPipeMax"
        Me.txtCPipeMax.Size = New Size(78, 20)
        Me.txtCPipeMax.TabIndex = 86
        Me.txtCPipeMax.Visible = False
        '
        'txtCPipeMean
        '
        Me.txtCPipeMean.Location = New Point(166, 74)
        Me.txtCPipeMean.Name = "txtCPipeMean"
        Me.txtCPipeMean.Size = New Size(78, 20)
        Me.txtCPipeMean.TabIndex = 87
        Me.txtCPipeMean.Visible = False
        '
        'txtCPipeStdDev
        '
        Me.txtCPipeStdDev.Location = New Point(166, 100)
        Me.txtCPipeStdDev.Name = "txtCPipeStdDev"
        Me.txtCPipeStdDev.Size = New Size(78, 20)
        Me.txtCPipeStdDev.TabIndex = 88
        Me.txtCPipeStdDev.Visible = False
        '
        'txtCPipeValue
        '
        Me.txtCPipeValue.Location = New Point(166, 45)
        Me.txtCPipeValue.Name = "txtCPipeValue"
        Me.txtCPipeValue.Size = New Size(78, 20)
        Me.txtCPipeValue.TabIndex = 89
        Me.txtCPipeValue.Visible = False
        '
        'lblCpipeUnits
        '
        Me.lblCpipeUnits.AutoSize = False
        Me.lblCpipeUnits.Location = New Point(249, 45)
        Me.lblCpipeUnits.Name = "lblCpipeUnits"
        Me.lblCpipeUnits.Size = New Size(52, 15)
        Me.lblCpipeUnits.Text = ""
        Me.lblCpipeUnits.Visible = False
        '
        'txtElPipeMin
        '
        Me.txtElPipeMin.Location = New Point(166, 22)
        Me.txtElPipeMin.Name = "txtElPipeMin"
        Me.txtElPipeMin.Size = New Size(78, 20)
        Me.txtElPipeMin.TabIndex = 90
        Me.txtElPipeMin.Visible = False
        '
        'txtElPipeMax
        '
        Me.txtElPipeMax.Location = New Point(166, 48)
        Me.txtElPipeMax.Name = "txtElPipeMax"
        Me.txtElPipeMax.Size = New Size(78, 20)
        Me.txtElPipeMax.TabIndex = 91
        Me.txtElPipeMax.Visible = False
        '
        'txtElPipeMean
        '
        Me.txtElPipeMean.Location = New Point(166, 74)
        Me.txtElPipeMean.Name = "txtElPipeMean"
        Me.txtElPipeMean.Size = New Size(78, 20)
        Me.txtElPipeMean.TabIndex = 92
        Me.txtElPipeMean.Visible = False
        '
        'txtElPipeStdDev
        '
        Me.txtElPipeStdDev.Location = New Point(166, 100)
        Me.txtElPipeStdDev.Name = "txtElPipeStdDev"
        Me.txtElPipeStdDev.Size = New Size(78, 20)
        Me.txtElPipeStdDev.TabIndex = 93
        Me.txtElPipeStdDev.Visible = False
        '
        'txtElPipeValue
        '
        Me.txtElPipeValue.Location = New Point(166, 45)
        Me.txtElPipeValue.Name = "txtElPipeValue"
        Me.txtElPipeValue.Size = New Size(78, 20)
        Me.txtElPipeValue.TabIndex = 94
        Me.txtElPipeValue.Visible = False
        '
        'lblElPipeUnits
        '
        Me.lblElPipeUnits.AutoSize = False
        Me.lblElPipeUnits.Location = New Point(249, 45)
        Me.lblElPipeUnits.Name = "lblElPipeUnits"
        Me.lblElPipeUnits.Size = New Size(52, 15)
        Me.lblElPipeUnits.Text = ""
        Me.lblElPipeUnits.Visible = False
        '
        'cboProgTypes
        '
        Me.cboProgTypes.Items.AddRange(New Object() {"Linear", "Sine"})
        Me.cboProgTypes.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProgTypes.FormattingEnabled = True
        Me.cboProgTypes.Location = New Point(166, 45)
        Me.cboProgTypes.Name = "cboProgTypes"
        Me.cboProgTypes.Size = New Size(78, 21)
        Me.cboProgTypes.TabIndex = 95
        Me.cboProgTypes.Visible = False
        '
        'lblProgMin
        '
        Me.lblProgMin.AutoSize = False
        Me.lblProgMin.Location = New Point(249, 25)
        Me.lblProgMin.Name = "lblProgMin"
        Me.lblProgMin.Size = New Size(52, 15)
        Me.lblProgMin.Text = "(Linear)"
        Me.lblProgMin.Visible = False
        '
        'lblProgMax
        '
        Me.lblProgMax.AutoSize = False
        Me.lblProgMax.Location = New Point(249, 51)
        Me.lblProgMax.Name = "lblProgMax"
        Me.lblProgMax.Size = New Size(52, 15)
        Me.lblProgMax.Text = "(Sine)"
        Me.lblProgMax.Visible = False
        '
        'lblMinUnits
        '
        Me.lblMinUnits.AutoSize = False
        Me.lblMinUnits.Location = New Point(249, 25)
        Me.lblMinUnits.Name = "lblMinUnits"
        Me.lblMinUnits.Size = New Size(52, 15)
        Me.lblMinUnits.Text = ""
        Me.lblMinUnits.Visible = False
        '
        'lblMaxUnits
        '
        Me.lblMaxUnits.AutoSize = False
        Me.lblMaxUnits.Location = New Point(249, 51)
        Me.lblMaxUnits.Name = "lblMaxUnits"
        Me.lblMaxUnits.Size = New Size(52, 15)
        Me.lblMaxUnits.Text = ""
        Me.lblMaxUnits.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = False
        Me.Label3.Location = New Point(249, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New Size(52, 15)
        Me.Label3.Text = ""
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.Location = New Point(249, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New Size(52, 15)
        Me.Label4.Text = ""
        Me.Label4.Visible = False
        '
        'chkMultOfHeight
        '
        Me.chkMultOfHeight.Location = New Point(8, 146)
        Me.chkMultOfHeight.Name = "chkMultOfHeight"
        Me.chkMultOfHeight.Size = New Size(290, 20)
        Me.chkMultOfHeight.TabIndex = 96
        Me.chkMultOfHeight.Text = "Width as a multiple of breach height"
        Me.chkMultOfHeight.UseVisualStyleBackColor = True
        Me.chkMultOfHeight.Visible = False
        '
        'chkErosionRate
        '
        Me.chkErosionRate.Location = New Point(8, 146)
        Me.chkErosionRate.Name = "chkErosionRate"
        Me.chkErosionRate.Size = New Size(290, 20)
        Me.chkErosionRate.TabIndex = 97
        Me.chkErosionRate.Text = "Erosion rate instead of formation time"
        Me.chkErosionRate.UseVisualStyleBackColor = True
        Me.chkErosionRate.Visible = False
        '
        'lblCrestEl
        '
        Me.lblCrestEl.AutoSize = False
        Me.lblCrestEl.Location = New Point(304, 121)
        Me.lblCrestEl.Name = "lblCrestEl"
        Me.lblCrestEl.Size = New Size(72, 15)
        Me.lblCrestEl.Text = "Crest Elev."
        Me.lblCrestEl.Visible = False
        '
        'txtCrestEl
        '
        Me.txtCrestEl.Location = New Point(378, 118)
        Me.txtCrestEl.Name = "txtCrestEl"
        Me.txtCrestEl.Size = New Size(60, 20)
        Me.txtCrestEl.TabIndex = 98
        Me.txtCrestEl.Visible = False
        '
        'lblMonolithWidth
        '
        Me.lblMonolithWidth.AutoSize = False
        Me.lblMonolithWidth.Location = New Point(304, 147)
        Me.lblMonolithWidth.Name = "lblMonolithWidth"
        Me.lblMonolithWidth.Size = New Size(72, 15)
        Me.lblMonolithWidth.Text = "Monolith Width"
        Me.lblMonolithWidth.Visible = False
        '
        'txtMonolithWidth
        '
        Me.txtMonolithWidth.Location = New Point(378, 144)
        Me.txtMonolithWidth.Name = "txtMonolithWidth"
        Me.txtMonolithWidth.Size = New Size(60, 20)
        Me.txtMonolithWidth.TabIndex = 99
        Me.txtMonolithWidth.Visible = False
        '
        'lblFailureMode
        '
        Me.lblFailureMode.AutoSize = False
        Me.lblFailureMode.Location = New Point(8, 21)
        Me.lblFailureMode.Name = "lblFailureMode"
        Me.lblFailureMode.Size = New Size(90, 15)
        Me.lblFailureMode.Text = "Failure Mode:"
        '
        'cboFailureMode
        '
        Me.cboFailureMode.Items.AddRange(New Object() {"Overtopping", "Piping"})
        Me.cboFailureMode.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboFailureMode.FormattingEnabled = True
        Me.cboFailureMode.Location = New Point(100, 18)
        Me.cboFailureMode.Name = "cboFailureMode"
        Me.cboFailureMode.Size = New Size(110, 21)
        Me.cboFailureMode.TabIndex = 100
        '
        'lblSampleSize
        '
        Me.lblSampleSize.AutoSize = False
        Me.lblSampleSize.Location = New Point(230, 21)
        Me.lblSampleSize.Name = "lblSampleSize"
        Me.lblSampleSize.Size = New Size(92, 15)
        Me.lblSampleSize.Text = "Sample Size:"
        '
        'txtSampleSize
        '
        Me.txtSampleSize.Location = New Point(325, 18)
        Me.txtSampleSize.Name = "txtSampleSize"
        Me.txtSampleSize.Size = New Size(80, 20)
        Me.txtSampleSize.TabIndex = 101
        '
        'lblProbTarget
        '
        Me.lblProbTarget.AutoSize = False
        Me.lblProbTarget.Location = New Point(8, 47)
        Me.lblProbTarget.Name = "lblProbTarget"
        Me.lblProbTarget.Size = New Size(110, 15)
        Me.lblProbTarget.Text = "Exceedance Target:"
        '
        'txtProbTarget
        '
        Me.txtProbTarget.Location = New Point(120, 44)
        Me.txtProbTarget.Name = "txtProbTarget"
        Me.txtProbTarget.Size = New Size(70, 20)
        Me.txtProbTarget.TabIndex = 102
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = False
        Me.lblPercent.Location = New Point(193, 47)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New Size(20, 15)
        Me.lblPercent.Text = "%"
        '
        'chkContinueFromPrevious
        '
        Me.chkContinueFromPrevious.Location = New Point(8, 68)
        Me.chkContinueFromPrevious.Name = "chkContinueFromPrevious"
        Me.chkContinueFromPrevious.Size = New Size(250, 20)
        Me.chkContinueFromPrevious.TabIndex = 103
        Me.chkContinueFromPrevious.Text = "Continue from previous simulation"
        Me.chkContinueFromPrevious.UseVisualStyleBackColor = True
        '
        'btnCompute
        '
        Me.btnCompute.Location = New Point(325, 62)
        Me.btnCompute.Name = "btnCompute"
        Me.btnCompute.Size = New Size(110, 26)
        Me.btnCompute.TabIndex = 104
        Me.btnCompute.Text = "Compute"
        Me.btnCompute.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(457, 585)
        Me.Controls.Add(Me.grpComputation)
        Me.Controls.Add(Me.grpDistribution)
        Me.Controls.Add(Me.tabParam)
        Me.Controls.Add(Me.grpFileInfo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "McBreach"
        CType(Me.picSection_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpComputation.ResumeLayout(False)
        Me.grpComputation.PerformLayout()
        Me.grpDistribution.ResumeLayout(False)
        Me.grpDistribution.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage0.ResumeLayout(False)
        Me.TabPage0.PerformLayout()
        Me.tabParam.ResumeLayout(False)
        Me.grpFileInfo.ResumeLayout(False)
        Me.grpFileInfo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuNew As ToolStripMenuItem
    Friend WithEvents mnuOpen As ToolStripMenuItem
    Friend WithEvents mnuSave As ToolStripMenuItem
    Friend WithEvents mnuSaveAs As ToolStripMenuItem
    Friend WithEvents mnuQuit As ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuUnits As ToolStripMenuItem
    Friend WithEvents mnuSIUnits As ToolStripMenuItem
    Friend WithEvents mnuUSUnits As ToolStripMenuItem
    Friend WithEvents mnuOpenLastProject As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents mnuShowHECRASWhileComputing As ToolStripMenuItem
    Friend WithEvents mnuComputeSampleOnly As ToolStripMenuItem
    Friend WithEvents mnuLimitPipingEl As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UsersManualToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents OutputToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PlotsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PeakFlowDistributionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents InflowHydrographToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PeakFlowExceedanceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnNew As ToolStripButton
    Friend WithEvents btnOpen As ToolStripButton
    Friend WithEvents btnSave As ToolStripButton
    Friend WithEvents btnSaveAs As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnSDHelp As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblStatus As Label
    Friend WithEvents grpFileInfo As GroupBox
    Friend WithEvents cboDam As ComboBox
    Friend WithEvents btnOpenRAS As Button
    Friend WithEvents cboRasPlan As ComboBox
    Friend WithEvents lblRasProject As Label
    Friend WithEvents lblDam As Label
    Friend WithEvents lblPlan As Label
    Friend WithEvents lblProject As Label
    Friend WithEvents cboSampleMethod As ComboBox
    Friend WithEvents lstSampleFile As ListBox
    Friend WithEvents lblSampleMethod As Label
    Friend WithEvents lblSampleInputFile As Label
    Friend WithEvents grpDistribution As GroupBox
    Friend WithEvents chkMultOfHeight As CheckBox
    Friend WithEvents chkErosionRate As CheckBox
    Friend WithEvents lblProgMax As System.Windows.Forms.Label
    Friend WithEvents lblProgMin As System.Windows.Forms.Label
    Friend WithEvents lblStdDevSymbol As System.Windows.Forms.Label
    Friend WithEvents lblMeanSymbol As System.Windows.Forms.Label
    Friend WithEvents txtElPipeStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtElPipeMax As System.Windows.Forms.TextBox
    Friend WithEvents txtElPipeMean As System.Windows.Forms.TextBox
    Friend WithEvents txtCPipeMax As System.Windows.Forms.TextBox
    Friend WithEvents txtCPipeStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtCPipeMean As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblStdDev As System.Windows.Forms.Label
    Friend WithEvents lblMean As System.Windows.Forms.Label
    Public WithEvents picSection_3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMaxUnits As System.Windows.Forms.Label
    Friend WithEvents lblMinUnits As System.Windows.Forms.Label
    Friend WithEvents lblMaximum As System.Windows.Forms.Label
    Friend WithEvents lblMinimum As System.Windows.Forms.Label
    Friend WithEvents txtBMax As System.Windows.Forms.TextBox
    Friend WithEvents txtProgMax As System.Windows.Forms.TextBox
    Friend WithEvents txtCdMax As System.Windows.Forms.TextBox
    Friend WithEvents txtInitMax As System.Windows.Forms.TextBox
    Friend WithEvents txtTfMax As System.Windows.Forms.TextBox
    Friend WithEvents txtRSSMax As System.Windows.Forms.TextBox
    Friend WithEvents txtLSSMax As System.Windows.Forms.TextBox
    Friend WithEvents txtInvMax As System.Windows.Forms.TextBox
    Friend WithEvents txtBStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtBMean As System.Windows.Forms.TextBox
    Friend WithEvents txtInvStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtInvMean As System.Windows.Forms.TextBox
    Friend WithEvents txtLSSStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtLSSMean As System.Windows.Forms.TextBox
    Friend WithEvents txtRSSStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtRSSMean As System.Windows.Forms.TextBox
    Friend WithEvents txtTfStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtTfMean As System.Windows.Forms.TextBox
    Friend WithEvents txtInitStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtInitMean As System.Windows.Forms.TextBox
    Friend WithEvents txtCdStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtCdMean As System.Windows.Forms.TextBox
    Friend WithEvents txtProgStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtProgMean As System.Windows.Forms.TextBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txtCdValue As System.Windows.Forms.TextBox
    Friend WithEvents txtInitValue As System.Windows.Forms.TextBox
    Friend WithEvents txtTfValue As System.Windows.Forms.TextBox
    Friend WithEvents txtRSSValue As System.Windows.Forms.TextBox
    Friend WithEvents cboProgTypes As System.Windows.Forms.ComboBox
    Friend WithEvents txtElPipeMin As TextBox
    Friend WithEvents txtCPipeMin As TextBox
    Friend WithEvents txtCPipeValue As TextBox
    Friend WithEvents txtElPipeValue As TextBox
    Friend WithEvents txtLSSValue As TextBox
    Friend WithEvents txtInvValue As TextBox
    Friend WithEvents txtBValue As TextBox
    Friend WithEvents txtBMin As TextBox
    Friend WithEvents txtProgMin As TextBox
    Friend WithEvents txtCdMin As TextBox
    Friend WithEvents txtInitMin As TextBox
    Friend WithEvents txtTfMin As TextBox
    Friend WithEvents txtRSSMin As TextBox
    Friend WithEvents txtLSSMin As TextBox
    Friend WithEvents txtInvMin As TextBox
    Friend WithEvents lblMcBreachProject As Label
    Friend WithEvents btnSampleInputFile As Button
    Friend WithEvents lblUnitSystem As Label
    Friend WithEvents tabParam As TabControl
    Friend WithEvents TabPage0 As TabPage
    Friend WithEvents lblDistributionInv As Label
    Friend WithEvents lblProbModeInv As Label
    Friend WithEvents cboDistributionInv As ComboBox
    Friend WithEvents cboProbModeInv As ComboBox
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents lblDistributionB As Label
    Friend WithEvents lblProbModeB As Label
    Friend WithEvents cboDistributionB As ComboBox
    Friend WithEvents cboProbModeB As ComboBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lblDistributionLSS As Label
    Friend WithEvents lblProbModeSS As Label
    Friend WithEvents cboDistributionLSS As ComboBox
    Friend WithEvents cboProbModeLSS As ComboBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents lblDistributionRSS As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboDistributionRSS As ComboBox
    Friend WithEvents cboProbModeRSS As ComboBox
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents lblDistributionTf As Label
    Friend WithEvents lblProbModeTf As Label
    Friend WithEvents cboDistributionTf As ComboBox
    Friend WithEvents cboProbModeTf As ComboBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents lblDistributionInit As Label
    Friend WithEvents lblProbModeInit As Label
    Friend WithEvents cboDistributionInit As ComboBox
    Friend WithEvents cboProbModeInit As ComboBox
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents lblDistributionCd As Label
    Friend WithEvents lblProbModeCd As Label
    Friend WithEvents cboDistributionCd As System.Windows.Forms.ComboBox
    Friend WithEvents cboProbModeCd As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents lblDistributionProg As System.Windows.Forms.Label
    Friend WithEvents lblProbModeProg As System.Windows.Forms.Label
    Friend WithEvents cboDistributionProg As System.Windows.Forms.ComboBox
    Friend WithEvents cboProbModeProg As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents lblDistributionCPipe As System.Windows.Forms.Label
    Friend WithEvents lblProbModeCPipe As System.Windows.Forms.Label
    Friend WithEvents cboDistributionCPipe As System.Windows.Forms.ComboBox
    Friend WithEvents cboProbModeCPipe As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents lblDistributionElPipe As System.Windows.Forms.Label
    Friend WithEvents lblProbModeElPipe As System.Windows.Forms.Label
    Friend WithEvents cboDistributionElPipe As System.Windows.Forms.ComboBox
    Friend WithEvents cboProbModeElPipe As System.Windows.Forms.ComboBox
    Friend WithEvents cboFailureMode As System.Windows.Forms.ComboBox
    Friend WithEvents grpComputation As System.Windows.Forms.GroupBox
    Friend WithEvents chkContinueFromPrevious As System.Windows.Forms.CheckBox
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents btnCompute As System.Windows.Forms.Button
    Friend WithEvents lblProbTarget As System.Windows.Forms.Label
    Friend WithEvents lblSampleSize As System.Windows.Forms.Label
    Friend WithEvents txtSampleSize As System.Windows.Forms.TextBox
    Friend WithEvents txtProbTarget As System.Windows.Forms.TextBox
    Friend WithEvents lblFailureMode As System.Windows.Forms.Label
    Friend WithEvents lblCrestEl As System.Windows.Forms.Label
    Friend WithEvents txtCrestEl As System.Windows.Forms.TextBox
    Friend WithEvents btnInflows As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuShowInflowHydrographWhileComputing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowBreachHydrographWhileComputing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnShowRAS As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPreservePeakForInflowDurationAdjustment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInvUnits As System.Windows.Forms.Label
    Friend WithEvents lblElPipeUnits As System.Windows.Forms.Label
    Friend WithEvents lblBUnits As System.Windows.Forms.Label
    Friend WithEvents lblCdUnits As System.Windows.Forms.Label
    Friend WithEvents lblInitUnits As System.Windows.Forms.Label
    Friend WithEvents lblTfUnits As System.Windows.Forms.Label
    Friend WithEvents lblRSSUnits As System.Windows.Forms.Label
    Friend WithEvents lblLSSUnits As System.Windows.Forms.Label
    Friend WithEvents lblCpipeUnits As System.Windows.Forms.Label
    Friend WithEvents lblProgUnits As System.Windows.Forms.Label
    Friend WithEvents ERHwToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As Windows.Forms.ToolStripSeparator
    Friend WithEvents TablesToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents EPBreachParameterSetsToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents BreachParameterDistributionToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSelectSampleFile As Windows.Forms.Button
    Friend WithEvents lblSampleFile As Windows.Forms.Label
    Friend WithEvents lblSampleFiletoRead As Windows.Forms.Label
    Friend WithEvents txtMonolithWidth As Windows.Forms.TextBox
    Friend WithEvents lblMonolithWidth As Label
    Friend WithEvents LogOutputFileToolStripMenuItem As ToolStripMenuItem
End Class
