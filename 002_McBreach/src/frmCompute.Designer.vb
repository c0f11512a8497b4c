<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompute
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea10 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend4 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend5 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea5 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend6 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea6 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend7 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series7 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea7 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend8 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series8 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompute))
        Me.lstMessages = New System.Windows.Forms.ListBox()
        Me.pbarComputeProgress = New System.Windows.Forms.ProgressBar()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtTimeRemaining = New System.Windows.Forms.TextBox()
        Me.txtStartTime = New System.Windows.Forms.TextBox()
        Me.txtEndTime = New System.Windows.Forms.TextBox()
        Me.txtTotalTime = New System.Windows.Forms.TextBox()
        Me.txtSplitTime = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnShowRAS = New System.Windows.Forms.Button()
        Me.grpStats = New System.Windows.Forms.GroupBox()
        Me.radAbsoluteStatistics = New System.Windows.Forms.RadioButton()
        Me.radPercentDifferenceStatistics = New System.Windows.Forms.RadioButton()
        Me.lblKurtDelta = New System.Windows.Forms.Label()
        Me.lblSkewDelta = New System.Windows.Forms.Label()
        Me.lblSDDelta = New System.Windows.Forms.Label()
        Me.lblMeanDelta = New System.Windows.Forms.Label()
        Me.lblRunningKurt = New System.Windows.Forms.Label()
        Me.lblRunningSkew = New System.Windows.Forms.Label()
        Me.lblRunningSD = New System.Windows.Forms.Label()
        Me.lblRunningMean = New System.Windows.Forms.Label()
        Me.Chart3 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chrtAvgPeakFlows = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chrtPercDeltaMean = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chrtPercDeltaSD = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chrtPercDeltaSkew = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chrtPercDeltaKurt = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.btnStats = New System.Windows.Forms.Button()
        Me.grpStats.SuspendLayout()
        CType(Me.Chart3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtAvgPeakFlows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtPercDeltaMean, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtPercDeltaSD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtPercDeltaSkew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtPercDeltaKurt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstMessages
        '
        Me.lstMessages.FormattingEnabled = True
        Me.lstMessages.Location = New System.Drawing.Point(2, 37)
        Me.lstMessages.Name = "lstMessages"
        Me.lstMessages.Size = New System.Drawing.Size(453, 433)
        Me.lstMessages.TabIndex = 0
        '
        'pbarComputeProgress
        '
        Me.pbarComputeProgress.ForeColor = System.Drawing.Color.SteelBlue
        Me.pbarComputeProgress.Location = New System.Drawing.Point(2, 470)
        Me.pbarComputeProgress.Name = "pbarComputeProgress"
        Me.pbarComputeProgress.Size = New System.Drawing.Size(453, 32)
        Me.pbarComputeProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbarComputeProgress.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(117, 551)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(221, 27)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtTimeRemaining
        '
        Me.txtTimeRemaining.BackColor = System.Drawing.SystemColors.Control
        Me.txtTimeRemaining.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTimeRemaining.Location = New System.Drawing.Point(152, 525)
        Me.txtTimeRemaining.Name = "txtTimeRemaining"
        Me.txtTimeRemaining.Size = New System.Drawing.Size(170, 20)
        Me.txtTimeRemaining.TabIndex = 3
        Me.txtTimeRemaining.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStartTime
        '
        Me.txtStartTime.BackColor = System.Drawing.SystemColors.Control
        Me.txtStartTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStartTime.Location = New System.Drawing.Point(2, 505)
        Me.txtStartTime.Name = "txtStartTime"
        Me.txtStartTime.Size = New System.Drawing.Size(195, 20)
        Me.txtStartTime.TabIndex = 4
        '
        'txtEndTime
        '
        Me.txtEndTime.BackColor = System.Drawing.SystemColors.Control
        Me.txtEndTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEndTime.Location = New System.Drawing.Point(197, 505)
        Me.txtEndTime.Name = "txtEndTime"
        Me.txtEndTime.Size = New System.Drawing.Size(258, 20)
        Me.txtEndTime.TabIndex = 5
        Me.txtEndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalTime
        '
        Me.txtTotalTime.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalTime.Location = New System.Drawing.Point(2, 525)
        Me.txtTotalTime.Name = "txtTotalTime"
        Me.txtTotalTime.Size = New System.Drawing.Size(150, 20)
        Me.txtTotalTime.TabIndex = 6
        '
        'txtSplitTime
        '
        Me.txtSplitTime.BackColor = System.Drawing.SystemColors.Control
        Me.txtSplitTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSplitTime.Location = New System.Drawing.Point(320, 525)
        Me.txtSplitTime.Name = "txtSplitTime"
        Me.txtSplitTime.Size = New System.Drawing.Size(135, 20)
        Me.txtSplitTime.TabIndex = 7
        Me.txtSplitTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnShowRAS
        '
        Me.btnShowRAS.Image = Global.McBreach.My.Resources.Resources.RAS503_Medium
        Me.btnShowRAS.Location = New System.Drawing.Point(2, 1)
        Me.btnShowRAS.Name = "btnShowRAS"
        Me.btnShowRAS.Size = New System.Drawing.Size(35, 35)
        Me.btnShowRAS.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnShowRAS, "Show HEC-RAS")
        Me.btnShowRAS.UseVisualStyleBackColor = True
        '
        'grpStats
        '
        Me.grpStats.Controls.Add(Me.radAbsoluteStatistics)
        Me.grpStats.Controls.Add(Me.radPercentDifferenceStatistics)
        Me.grpStats.Controls.Add(Me.lblKurtDelta)
        Me.grpStats.Controls.Add(Me.lblSkewDelta)
        Me.grpStats.Controls.Add(Me.lblSDDelta)
        Me.grpStats.Controls.Add(Me.lblMeanDelta)
        Me.grpStats.Controls.Add(Me.lblRunningKurt)
        Me.grpStats.Controls.Add(Me.lblRunningSkew)
        Me.grpStats.Controls.Add(Me.lblRunningSD)
        Me.grpStats.Controls.Add(Me.lblRunningMean)
        Me.grpStats.Controls.Add(Me.Chart3)
        Me.grpStats.Controls.Add(Me.Chart2)
        Me.grpStats.Controls.Add(Me.Chart1)
        Me.grpStats.Controls.Add(Me.chrtAvgPeakFlows)
        Me.grpStats.Controls.Add(Me.chrtPercDeltaMean)
        Me.grpStats.Controls.Add(Me.chrtPercDeltaSD)
        Me.grpStats.Controls.Add(Me.chrtPercDeltaSkew)
        Me.grpStats.Controls.Add(Me.chrtPercDeltaKurt)
        Me.grpStats.Location = New System.Drawing.Point(461, 1)
        Me.grpStats.Name = "grpStats"
        Me.grpStats.Size = New System.Drawing.Size(475, 577)
        Me.grpStats.TabIndex = 28
        Me.grpStats.TabStop = False
        '
        'radAbsoluteStatistics
        '
        Me.radAbsoluteStatistics.AutoSize = True
        Me.radAbsoluteStatistics.Location = New System.Drawing.Point(71, 19)
        Me.radAbsoluteStatistics.Name = "radAbsoluteStatistics"
        Me.radAbsoluteStatistics.Size = New System.Drawing.Size(111, 17)
        Me.radAbsoluteStatistics.TabIndex = 47
        Me.radAbsoluteStatistics.TabStop = True
        Me.radAbsoluteStatistics.Text = "Absolute Statistics"
        Me.radAbsoluteStatistics.UseVisualStyleBackColor = True
        '
        'radPercentDifferenceStatistics
        '
        Me.radPercentDifferenceStatistics.AutoSize = True
        Me.radPercentDifferenceStatistics.Location = New System.Drawing.Point(239, 19)
        Me.radPercentDifferenceStatistics.Name = "radPercentDifferenceStatistics"
        Me.radPercentDifferenceStatistics.Size = New System.Drawing.Size(159, 17)
        Me.radPercentDifferenceStatistics.TabIndex = 46
        Me.radPercentDifferenceStatistics.TabStop = True
        Me.radPercentDifferenceStatistics.Text = "Percent Difference Statistics"
        Me.radPercentDifferenceStatistics.UseVisualStyleBackColor = True
        '
        'lblKurtDelta
        '
        Me.lblKurtDelta.AutoSize = True
        Me.lblKurtDelta.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblKurtDelta.Location = New System.Drawing.Point(255, 537)
        Me.lblKurtDelta.Name = "lblKurtDelta"
        Me.lblKurtDelta.Size = New System.Drawing.Size(35, 13)
        Me.lblKurtDelta.TabIndex = 38
        Me.lblKurtDelta.Text = "D% = "
        '
        'lblSkewDelta
        '
        Me.lblSkewDelta.AutoSize = True
        Me.lblSkewDelta.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSkewDelta.Location = New System.Drawing.Point(255, 408)
        Me.lblSkewDelta.Name = "lblSkewDelta"
        Me.lblSkewDelta.Size = New System.Drawing.Size(35, 13)
        Me.lblSkewDelta.TabIndex = 37
        Me.lblSkewDelta.Text = "D% = "
        '
        'lblSDDelta
        '
        Me.lblSDDelta.AutoSize = True
        Me.lblSDDelta.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSDDelta.Location = New System.Drawing.Point(255, 279)
        Me.lblSDDelta.Name = "lblSDDelta"
        Me.lblSDDelta.Size = New System.Drawing.Size(35, 13)
        Me.lblSDDelta.TabIndex = 36
        Me.lblSDDelta.Text = "D% = "
        '
        'lblMeanDelta
        '
        Me.lblMeanDelta.AutoSize = True
        Me.lblMeanDelta.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblMeanDelta.Location = New System.Drawing.Point(255, 150)
        Me.lblMeanDelta.Name = "lblMeanDelta"
        Me.lblMeanDelta.Size = New System.Drawing.Size(35, 13)
        Me.lblMeanDelta.TabIndex = 35
        Me.lblMeanDelta.Text = "D% = "
        '
        'lblRunningKurt
        '
        Me.lblRunningKurt.AutoSize = True
        Me.lblRunningKurt.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblRunningKurt.Location = New System.Drawing.Point(86, 537)
        Me.lblRunningKurt.Name = "lblRunningKurt"
        Me.lblRunningKurt.Size = New System.Drawing.Size(90, 13)
        Me.lblRunningKurt.TabIndex = 34
        Me.lblRunningKurt.Text = "Excess Kurtosis ="
        '
        'lblRunningSkew
        '
        Me.lblRunningSkew.AutoSize = True
        Me.lblRunningSkew.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblRunningSkew.Location = New System.Drawing.Point(86, 408)
        Me.lblRunningSkew.Name = "lblRunningSkew"
        Me.lblRunningSkew.Size = New System.Drawing.Size(43, 13)
        Me.lblRunningSkew.TabIndex = 33
        Me.lblRunningSkew.Text = "Skew ="
        '
        'lblRunningSD
        '
        Me.lblRunningSD.AutoSize = True
        Me.lblRunningSD.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblRunningSD.Location = New System.Drawing.Point(86, 279)
        Me.lblRunningSD.Name = "lblRunningSD"
        Me.lblRunningSD.Size = New System.Drawing.Size(83, 13)
        Me.lblRunningSD.TabIndex = 32
        Me.lblRunningSD.Text = "Std. Deviation ="
        '
        'lblRunningMean
        '
        Me.lblRunningMean.AutoSize = True
        Me.lblRunningMean.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblRunningMean.Location = New System.Drawing.Point(86, 150)
        Me.lblRunningMean.Name = "lblRunningMean"
        Me.lblRunningMean.Size = New System.Drawing.Size(43, 13)
        Me.lblRunningMean.TabIndex = 31
        Me.lblRunningMean.Text = "Mean ="
        '
        'Chart3
        '
        Me.Chart3.BorderlineColor = System.Drawing.Color.LightGray
        Me.Chart3.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea10.Name = "ChartArea1"
        Me.Chart3.ChartAreas.Add(ChartArea10)
        Legend4.Name = "Legend1"
        Me.Chart3.Legends.Add(Legend4)
        Me.Chart3.Location = New System.Drawing.Point(8, 434)
        Me.Chart3.Name = "Chart3"
        Series4.ChartArea = "ChartArea1"
        Series4.Legend = "Legend1"
        Series4.Name = "Series1"
        Me.Chart3.Series.Add(Series4)
        Me.Chart3.Size = New System.Drawing.Size(458, 129)
        Me.Chart3.TabIndex = 30
        Me.Chart3.Text = "Chart3"
        '
        'Chart2
        '
        Me.Chart2.BorderlineColor = System.Drawing.Color.LightGray
        Me.Chart2.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea1.Name = "ChartArea1"
        Me.Chart2.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.Chart2.Legends.Add(Legend1)
        Me.Chart2.Location = New System.Drawing.Point(8, 305)
        Me.Chart2.Name = "Chart2"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Chart2.Series.Add(Series1)
        Me.Chart2.Size = New System.Drawing.Size(458, 129)
        Me.Chart2.TabIndex = 29
        Me.Chart2.Text = "Chart2"
        '
        'Chart1
        '
        Me.Chart1.BorderlineColor = System.Drawing.Color.LightGray
        Me.Chart1.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea2.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea2)
        Legend2.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend2)
        Me.Chart1.Location = New System.Drawing.Point(8, 176)
        Me.Chart1.Name = "Chart1"
        Series2.ChartArea = "ChartArea1"
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.Chart1.Series.Add(Series2)
        Me.Chart1.Size = New System.Drawing.Size(458, 129)
        Me.Chart1.TabIndex = 28
        Me.Chart1.Text = "Chart1"
        '
        'chrtAvgPeakFlows
        '
        Me.chrtAvgPeakFlows.BorderlineColor = System.Drawing.Color.LightGray
        Me.chrtAvgPeakFlows.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea3.Name = "ChartArea1"
        Me.chrtAvgPeakFlows.ChartAreas.Add(ChartArea3)
        Legend3.Name = "Legend1"
        Me.chrtAvgPeakFlows.Legends.Add(Legend3)
        Me.chrtAvgPeakFlows.Location = New System.Drawing.Point(8, 47)
        Me.chrtAvgPeakFlows.Name = "chrtAvgPeakFlows"
        Series3.ChartArea = "ChartArea1"
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        Me.chrtAvgPeakFlows.Series.Add(Series3)
        Me.chrtAvgPeakFlows.Size = New System.Drawing.Size(458, 129)
        Me.chrtAvgPeakFlows.TabIndex = 27
        Me.chrtAvgPeakFlows.Text = "Chart1"
        '
        'chrtPercDeltaMean
        '
        Me.chrtPercDeltaMean.BorderlineColor = System.Drawing.Color.LightGray
        Me.chrtPercDeltaMean.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea4.Name = "ChartArea1"
        Me.chrtPercDeltaMean.ChartAreas.Add(ChartArea4)
        Legend5.Name = "Legend1"
        Me.chrtPercDeltaMean.Legends.Add(Legend5)
        Me.chrtPercDeltaMean.Location = New System.Drawing.Point(8, 47)
        Me.chrtPercDeltaMean.Name = "chrtPercDeltaMean"
        Series5.ChartArea = "ChartArea1"
        Series5.Legend = "Legend1"
        Series5.Name = "Series1"
        Me.chrtPercDeltaMean.Series.Add(Series5)
        Me.chrtPercDeltaMean.Size = New System.Drawing.Size(458, 129)
        Me.chrtPercDeltaMean.TabIndex = 42
        Me.chrtPercDeltaMean.Text = "Chart1"
        '
        'chrtPercDeltaSD
        '
        Me.chrtPercDeltaSD.BorderlineColor = System.Drawing.Color.LightGray
        Me.chrtPercDeltaSD.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea5.Name = "ChartArea1"
        Me.chrtPercDeltaSD.ChartAreas.Add(ChartArea5)
        Legend6.Name = "Legend1"
        Me.chrtPercDeltaSD.Legends.Add(Legend6)
        Me.chrtPercDeltaSD.Location = New System.Drawing.Point(8, 176)
        Me.chrtPercDeltaSD.Name = "chrtPercDeltaSD"
        Series6.ChartArea = "ChartArea1"
        Series6.Legend = "Legend1"
        Series6.Name = "Series1"
        Me.chrtPercDeltaSD.Series.Add(Series6)
        Me.chrtPercDeltaSD.Size = New System.Drawing.Size(458, 129)
        Me.chrtPercDeltaSD.TabIndex = 43
        Me.chrtPercDeltaSD.Text = "Chart4"
        '
        'chrtPercDeltaSkew
        '
        Me.chrtPercDeltaSkew.BorderlineColor = System.Drawing.Color.LightGray
        Me.chrtPercDeltaSkew.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea6.Name = "ChartArea1"
        Me.chrtPercDeltaSkew.ChartAreas.Add(ChartArea6)
        Legend7.Name = "Legend1"
        Me.chrtPercDeltaSkew.Legends.Add(Legend7)
        Me.chrtPercDeltaSkew.Location = New System.Drawing.Point(8, 305)
        Me.chrtPercDeltaSkew.Name = "chrtPercDeltaSkew"
        Series7.ChartArea = "ChartArea1"
        Series7.Legend = "Legend1"
        Series7.Name = "Series1"
        Me.chrtPercDeltaSkew.Series.Add(Series7)
        Me.chrtPercDeltaSkew.Size = New System.Drawing.Size(458, 129)
        Me.chrtPercDeltaSkew.TabIndex = 44
        Me.chrtPercDeltaSkew.Text = "Chart4"
        '
        'chrtPercDeltaKurt
        '
        Me.chrtPercDeltaKurt.BorderlineColor = System.Drawing.Color.LightGray
        Me.chrtPercDeltaKurt.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea7.Name = "ChartArea1"
        Me.chrtPercDeltaKurt.ChartAreas.Add(ChartArea7)
        Legend8.Name = "Legend1"
        Me.chrtPercDeltaKurt.Legends.Add(Legend8)
        Me.chrtPercDeltaKurt.Location = New System.Drawing.Point(8, 434)
        Me.chrtPercDeltaKurt.Name = "chrtPercDeltaKurt"
        Series8.ChartArea = "ChartArea1"
        Series8.Legend = "Legend1"
        Series8.Name = "Series1"
        Me.chrtPercDeltaKurt.Series.Add(Series8)
        Me.chrtPercDeltaKurt.Size = New System.Drawing.Size(458, 129)
        Me.chrtPercDeltaKurt.TabIndex = 45
        Me.chrtPercDeltaKurt.Text = "Chart4"
        '
        'btnStats
        '
        Me.btnStats.Image = Global.McBreach.My.Resources.Resources.ShowStats1
        Me.btnStats.Location = New System.Drawing.Point(38, 1)
        Me.btnStats.Name = "btnStats"
        Me.btnStats.Size = New System.Drawing.Size(35, 35)
        Me.btnStats.TabIndex = 13
        Me.btnStats.UseVisualStyleBackColor = True
        '
        'frmCompute
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 583)
        Me.Controls.Add(Me.grpStats)
        Me.Controls.Add(Me.btnStats)
        Me.Controls.Add(Me.btnShowRAS)
        Me.Controls.Add(Me.txtSplitTime)
        Me.Controls.Add(Me.txtTotalTime)
        Me.Controls.Add(Me.txtEndTime)
        Me.Controls.Add(Me.txtStartTime)
        Me.Controls.Add(Me.txtTimeRemaining)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pbarComputeProgress)
        Me.Controls.Add(Me.lstMessages)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCompute"
        Me.Text = "Computing..."
        Me.ToolTip1.SetToolTip(Me, "Show HEC-RAS")
        Me.grpStats.ResumeLayout(False)
        Me.grpStats.PerformLayout()
        CType(Me.Chart3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtAvgPeakFlows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtPercDeltaMean, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtPercDeltaSD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtPercDeltaSkew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtPercDeltaKurt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstMessages As System.Windows.Forms.ListBox
    Friend WithEvents pbarComputeProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtTimeRemaining As System.Windows.Forms.TextBox
    Friend WithEvents txtStartTime As System.Windows.Forms.TextBox
    Friend WithEvents txtEndTime As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalTime As System.Windows.Forms.TextBox
    Friend WithEvents txtSplitTime As System.Windows.Forms.TextBox
    Friend WithEvents btnShowRAS As System.Windows.Forms.Button
    Friend WithEvents btnStats As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents grpStats As GroupBox
    Friend WithEvents lblKurtDelta As Label
    Friend WithEvents lblSkewDelta As Label
    Friend WithEvents lblSDDelta As Label
    Friend WithEvents lblMeanDelta As Label
    Friend WithEvents lblRunningKurt As Label
    Friend WithEvents lblRunningSkew As Label
    Friend WithEvents lblRunningSD As Label
    Friend WithEvents lblRunningMean As Label
    Friend WithEvents Chart3 As DataVisualization.Charting.Chart
    Friend WithEvents Chart2 As DataVisualization.Charting.Chart
    Friend WithEvents Chart1 As DataVisualization.Charting.Chart
    Friend WithEvents chrtAvgPeakFlows As DataVisualization.Charting.Chart
    Friend WithEvents chrtPercDeltaMean As DataVisualization.Charting.Chart
    Friend WithEvents chrtPercDeltaSD As DataVisualization.Charting.Chart
    Friend WithEvents chrtPercDeltaSkew As DataVisualization.Charting.Chart
    Friend WithEvents chrtPercDeltaKurt As DataVisualization.Charting.Chart
    Friend WithEvents radAbsoluteStatistics As RadioButton
    Friend WithEvents radPercentDifferenceStatistics As RadioButton
End Class
