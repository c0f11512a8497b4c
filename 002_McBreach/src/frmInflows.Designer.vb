<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInflows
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInflows))
        Me.cboFlowHydrograph = New System.Windows.Forms.ComboBox()
        Me.lblInflowHydrograph = New System.Windows.Forms.Label()
        Me.grpFlowMultiplier = New System.Windows.Forms.GroupBox()
        Me.lblFlowStdDevSymbol = New System.Windows.Forms.Label()
        Me.lblFlowMeanSymbol = New System.Windows.Forms.Label()
        Me.txtFlowValue = New System.Windows.Forms.TextBox()
        Me.chkCalculateInflows = New System.Windows.Forms.CheckBox()
        Me.txtFlowSD = New System.Windows.Forms.TextBox()
        Me.txtFlowMean = New System.Windows.Forms.TextBox()
        Me.txtFlowMax = New System.Windows.Forms.TextBox()
        Me.txtFlowMin = New System.Windows.Forms.TextBox()
        Me.cboFlowDist = New System.Windows.Forms.ComboBox()
        Me.cboFlowMode = New System.Windows.Forms.ComboBox()
        Me.lblFlowSD = New System.Windows.Forms.Label()
        Me.lblFlowMean = New System.Windows.Forms.Label()
        Me.lblFlowMax = New System.Windows.Forms.Label()
        Me.lblFlowDist = New System.Windows.Forms.Label()
        Me.lblFlowMode = New System.Windows.Forms.Label()
        Me.lblFlowValue = New System.Windows.Forms.Label()
        Me.lblFlowMin = New System.Windows.Forms.Label()
        Me.grpDurationMultiplier = New System.Windows.Forms.GroupBox()
        Me.lblDurationStdDevSymbol = New System.Windows.Forms.Label()
        Me.lblDurationMeanSymbol = New System.Windows.Forms.Label()
        Me.txtDurationValue = New System.Windows.Forms.TextBox()
        Me.lblDurationValue = New System.Windows.Forms.Label()
        Me.chkCalculateFlowDurations = New System.Windows.Forms.CheckBox()
        Me.txtDurationSD = New System.Windows.Forms.TextBox()
        Me.txtDurationMean = New System.Windows.Forms.TextBox()
        Me.txtDurationMax = New System.Windows.Forms.TextBox()
        Me.txtDurationMin = New System.Windows.Forms.TextBox()
        Me.cboDurationDist = New System.Windows.Forms.ComboBox()
        Me.cboDurationMode = New System.Windows.Forms.ComboBox()
        Me.lblDurationSD = New System.Windows.Forms.Label()
        Me.lblDurationMean = New System.Windows.Forms.Label()
        Me.lblDurationMax = New System.Windows.Forms.Label()
        Me.lblDurationMin = New System.Windows.Forms.Label()
        Me.lblDurationDist = New System.Windows.Forms.Label()
        Me.lblDurationMode = New System.Windows.Forms.Label()
        Me.lblFlowFile = New System.Windows.Forms.Label()
        Me.txtFlowFile = New System.Windows.Forms.TextBox()
        Me.lblInflowHydrographTitle = New System.Windows.Forms.Label()
        Me.btnPlot = New System.Windows.Forms.Button()
        Me.grpFlowMultiplier.SuspendLayout()
        Me.grpDurationMultiplier.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboFlowHydrograph
        '
        Me.cboFlowHydrograph.FormattingEnabled = True
        Me.cboFlowHydrograph.Location = New System.Drawing.Point(190, 62)
        Me.cboFlowHydrograph.Name = "cboFlowHydrograph"
        Me.cboFlowHydrograph.Size = New System.Drawing.Size(261, 21)
        Me.cboFlowHydrograph.TabIndex = 0
        '
        'lblInflowHydrograph
        '
        Me.lblInflowHydrograph.AutoSize = True
        Me.lblInflowHydrograph.Location = New System.Drawing.Point(93, 65)
        Me.lblInflowHydrograph.Name = "lblInflowHydrograph"
        Me.lblInflowHydrograph.Size = New System.Drawing.Size(90, 13)
        Me.lblInflowHydrograph.TabIndex = 1
        Me.lblInflowHydrograph.Text = "InflowHydrograph"
        '
        'grpFlowMultiplier
        '
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowStdDevSymbol)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowMeanSymbol)
        Me.grpFlowMultiplier.Controls.Add(Me.txtFlowValue)
        Me.grpFlowMultiplier.Controls.Add(Me.chkCalculateInflows)
        Me.grpFlowMultiplier.Controls.Add(Me.txtFlowSD)
        Me.grpFlowMultiplier.Controls.Add(Me.txtFlowMean)
        Me.grpFlowMultiplier.Controls.Add(Me.txtFlowMax)
        Me.grpFlowMultiplier.Controls.Add(Me.txtFlowMin)
        Me.grpFlowMultiplier.Controls.Add(Me.cboFlowDist)
        Me.grpFlowMultiplier.Controls.Add(Me.cboFlowMode)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowSD)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowMean)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowMax)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowDist)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowMode)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowValue)
        Me.grpFlowMultiplier.Controls.Add(Me.lblFlowMin)
        Me.grpFlowMultiplier.Location = New System.Drawing.Point(5, 89)
        Me.grpFlowMultiplier.Name = "grpFlowMultiplier"
        Me.grpFlowMultiplier.Size = New System.Drawing.Size(214, 233)
        Me.grpFlowMultiplier.TabIndex = 2
        Me.grpFlowMultiplier.TabStop = False
        Me.grpFlowMultiplier.Text = "Flow Multiplier"
        '
        'lblFlowStdDevSymbol
        '
        Me.lblFlowStdDevSymbol.AutoSize = True
        Me.lblFlowStdDevSymbol.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblFlowStdDevSymbol.Location = New System.Drawing.Point(105, 208)
        Me.lblFlowStdDevSymbol.Name = "lblFlowStdDevSymbol"
        Me.lblFlowStdDevSymbol.Size = New System.Drawing.Size(23, 15)
        Me.lblFlowStdDevSymbol.TabIndex = 112
        Me.lblFlowStdDevSymbol.Text = ",  s"
        '
        'lblFlowMeanSymbol
        '
        Me.lblFlowMeanSymbol.AutoSize = True
        Me.lblFlowMeanSymbol.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblFlowMeanSymbol.Location = New System.Drawing.Point(65, 181)
        Me.lblFlowMeanSymbol.Name = "lblFlowMeanSymbol"
        Me.lblFlowMeanSymbol.Size = New System.Drawing.Size(24, 15)
        Me.lblFlowMeanSymbol.TabIndex = 111
        Me.lblFlowMeanSymbol.Text = ",  m"
        '
        'txtFlowValue
        '
        Me.txtFlowValue.Location = New System.Drawing.Point(136, 127)
        Me.txtFlowValue.Name = "txtFlowValue"
        Me.txtFlowValue.Size = New System.Drawing.Size(72, 20)
        Me.txtFlowValue.TabIndex = 15
        '
        'chkCalculateInflows
        '
        Me.chkCalculateInflows.AutoSize = True
        Me.chkCalculateInflows.Location = New System.Drawing.Point(10, 28)
        Me.chkCalculateInflows.Name = "chkCalculateInflows"
        Me.chkCalculateInflows.Size = New System.Drawing.Size(112, 17)
        Me.chkCalculateInflows.TabIndex = 13
        Me.chkCalculateInflows.Text = "Use Flow Multplier"
        Me.chkCalculateInflows.UseVisualStyleBackColor = True
        '
        'txtFlowSD
        '
        Me.txtFlowSD.Location = New System.Drawing.Point(136, 205)
        Me.txtFlowSD.Name = "txtFlowSD"
        Me.txtFlowSD.Size = New System.Drawing.Size(72, 20)
        Me.txtFlowSD.TabIndex = 11
        '
        'txtFlowMean
        '
        Me.txtFlowMean.Location = New System.Drawing.Point(136, 179)
        Me.txtFlowMean.Name = "txtFlowMean"
        Me.txtFlowMean.Size = New System.Drawing.Size(72, 20)
        Me.txtFlowMean.TabIndex = 10
        '
        'txtFlowMax
        '
        Me.txtFlowMax.Location = New System.Drawing.Point(136, 153)
        Me.txtFlowMax.Name = "txtFlowMax"
        Me.txtFlowMax.Size = New System.Drawing.Size(72, 20)
        Me.txtFlowMax.TabIndex = 9
        '
        'txtFlowMin
        '
        Me.txtFlowMin.Location = New System.Drawing.Point(136, 127)
        Me.txtFlowMin.Name = "txtFlowMin"
        Me.txtFlowMin.Size = New System.Drawing.Size(72, 20)
        Me.txtFlowMin.TabIndex = 8
        '
        'cboFlowDist
        '
        Me.cboFlowDist.FormattingEnabled = True
        Me.cboFlowDist.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular"})
        Me.cboFlowDist.Location = New System.Drawing.Point(87, 89)
        Me.cboFlowDist.Name = "cboFlowDist"
        Me.cboFlowDist.Size = New System.Drawing.Size(121, 21)
        Me.cboFlowDist.TabIndex = 7
        '
        'cboFlowMode
        '
        Me.cboFlowMode.FormattingEnabled = True
        Me.cboFlowMode.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboFlowMode.Location = New System.Drawing.Point(87, 62)
        Me.cboFlowMode.Name = "cboFlowMode"
        Me.cboFlowMode.Size = New System.Drawing.Size(121, 21)
        Me.cboFlowMode.TabIndex = 6
        '
        'lblFlowSD
        '
        Me.lblFlowSD.AutoSize = True
        Me.lblFlowSD.Location = New System.Drawing.Point(34, 209)
        Me.lblFlowSD.Name = "lblFlowSD"
        Me.lblFlowSD.Size = New System.Drawing.Size(74, 13)
        Me.lblFlowSD.TabIndex = 5
        Me.lblFlowSD.Text = "Std. Deviation"
        '
        'lblFlowMean
        '
        Me.lblFlowMean.AutoSize = True
        Me.lblFlowMean.Location = New System.Drawing.Point(34, 182)
        Me.lblFlowMean.Name = "lblFlowMean"
        Me.lblFlowMean.Size = New System.Drawing.Size(34, 13)
        Me.lblFlowMean.TabIndex = 4
        Me.lblFlowMean.Text = "Mean"
        '
        'lblFlowMax
        '
        Me.lblFlowMax.AutoSize = True
        Me.lblFlowMax.Location = New System.Drawing.Point(34, 156)
        Me.lblFlowMax.Name = "lblFlowMax"
        Me.lblFlowMax.Size = New System.Drawing.Size(27, 13)
        Me.lblFlowMax.TabIndex = 3
        Me.lblFlowMax.Text = "Max"
        '
        'lblFlowDist
        '
        Me.lblFlowDist.AutoSize = True
        Me.lblFlowDist.Location = New System.Drawing.Point(22, 89)
        Me.lblFlowDist.Name = "lblFlowDist"
        Me.lblFlowDist.Size = New System.Drawing.Size(59, 13)
        Me.lblFlowDist.TabIndex = 1
        Me.lblFlowDist.Text = "Distribution"
        '
        'lblFlowMode
        '
        Me.lblFlowMode.AutoSize = True
        Me.lblFlowMode.Location = New System.Drawing.Point(47, 62)
        Me.lblFlowMode.Name = "lblFlowMode"
        Me.lblFlowMode.Size = New System.Drawing.Size(34, 13)
        Me.lblFlowMode.TabIndex = 0
        Me.lblFlowMode.Text = "Mode"
        '
        'lblFlowValue
        '
        Me.lblFlowValue.AutoSize = True
        Me.lblFlowValue.Location = New System.Drawing.Point(34, 130)
        Me.lblFlowValue.Name = "lblFlowValue"
        Me.lblFlowValue.Size = New System.Drawing.Size(48, 13)
        Me.lblFlowValue.TabIndex = 14
        Me.lblFlowValue.Text = "Multiplier"
        Me.lblFlowValue.Visible = False
        '
        'lblFlowMin
        '
        Me.lblFlowMin.AutoSize = True
        Me.lblFlowMin.Location = New System.Drawing.Point(34, 130)
        Me.lblFlowMin.Name = "lblFlowMin"
        Me.lblFlowMin.Size = New System.Drawing.Size(24, 13)
        Me.lblFlowMin.TabIndex = 2
        Me.lblFlowMin.Text = "Min"
        '
        'grpDurationMultiplier
        '
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationStdDevSymbol)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationMeanSymbol)
        Me.grpDurationMultiplier.Controls.Add(Me.txtDurationValue)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationValue)
        Me.grpDurationMultiplier.Controls.Add(Me.chkCalculateFlowDurations)
        Me.grpDurationMultiplier.Controls.Add(Me.txtDurationSD)
        Me.grpDurationMultiplier.Controls.Add(Me.txtDurationMean)
        Me.grpDurationMultiplier.Controls.Add(Me.txtDurationMax)
        Me.grpDurationMultiplier.Controls.Add(Me.txtDurationMin)
        Me.grpDurationMultiplier.Controls.Add(Me.cboDurationDist)
        Me.grpDurationMultiplier.Controls.Add(Me.cboDurationMode)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationSD)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationMean)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationMax)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationMin)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationDist)
        Me.grpDurationMultiplier.Controls.Add(Me.lblDurationMode)
        Me.grpDurationMultiplier.Location = New System.Drawing.Point(235, 89)
        Me.grpDurationMultiplier.Name = "grpDurationMultiplier"
        Me.grpDurationMultiplier.Size = New System.Drawing.Size(214, 233)
        Me.grpDurationMultiplier.TabIndex = 3
        Me.grpDurationMultiplier.TabStop = False
        Me.grpDurationMultiplier.Text = "Duration Multiplier"
        '
        'lblDurationStdDevSymbol
        '
        Me.lblDurationStdDevSymbol.AutoSize = True
        Me.lblDurationStdDevSymbol.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblDurationStdDevSymbol.Location = New System.Drawing.Point(105, 208)
        Me.lblDurationStdDevSymbol.Name = "lblDurationStdDevSymbol"
        Me.lblDurationStdDevSymbol.Size = New System.Drawing.Size(23, 15)
        Me.lblDurationStdDevSymbol.TabIndex = 113
        Me.lblDurationStdDevSymbol.Text = ",  s"
        '
        'lblDurationMeanSymbol
        '
        Me.lblDurationMeanSymbol.AutoSize = True
        Me.lblDurationMeanSymbol.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblDurationMeanSymbol.Location = New System.Drawing.Point(65, 182)
        Me.lblDurationMeanSymbol.Name = "lblDurationMeanSymbol"
        Me.lblDurationMeanSymbol.Size = New System.Drawing.Size(24, 15)
        Me.lblDurationMeanSymbol.TabIndex = 112
        Me.lblDurationMeanSymbol.Text = ",  m"
        '
        'txtDurationValue
        '
        Me.txtDurationValue.Location = New System.Drawing.Point(136, 127)
        Me.txtDurationValue.Name = "txtDurationValue"
        Me.txtDurationValue.Size = New System.Drawing.Size(72, 20)
        Me.txtDurationValue.TabIndex = 25
        '
        'lblDurationValue
        '
        Me.lblDurationValue.AutoSize = True
        Me.lblDurationValue.Location = New System.Drawing.Point(34, 130)
        Me.lblDurationValue.Name = "lblDurationValue"
        Me.lblDurationValue.Size = New System.Drawing.Size(48, 13)
        Me.lblDurationValue.TabIndex = 15
        Me.lblDurationValue.Text = "Multiplier"
        '
        'chkCalculateFlowDurations
        '
        Me.chkCalculateFlowDurations.AutoSize = True
        Me.chkCalculateFlowDurations.Location = New System.Drawing.Point(15, 28)
        Me.chkCalculateFlowDurations.Name = "chkCalculateFlowDurations"
        Me.chkCalculateFlowDurations.Size = New System.Drawing.Size(132, 17)
        Me.chkCalculateFlowDurations.TabIndex = 24
        Me.chkCalculateFlowDurations.Text = "Use Duration Multiplier"
        Me.chkCalculateFlowDurations.UseVisualStyleBackColor = True
        '
        'txtDurationSD
        '
        Me.txtDurationSD.Location = New System.Drawing.Point(136, 205)
        Me.txtDurationSD.Name = "txtDurationSD"
        Me.txtDurationSD.Size = New System.Drawing.Size(72, 20)
        Me.txtDurationSD.TabIndex = 23
        '
        'txtDurationMean
        '
        Me.txtDurationMean.Location = New System.Drawing.Point(136, 179)
        Me.txtDurationMean.Name = "txtDurationMean"
        Me.txtDurationMean.Size = New System.Drawing.Size(72, 20)
        Me.txtDurationMean.TabIndex = 22
        '
        'txtDurationMax
        '
        Me.txtDurationMax.Location = New System.Drawing.Point(136, 153)
        Me.txtDurationMax.Name = "txtDurationMax"
        Me.txtDurationMax.Size = New System.Drawing.Size(72, 20)
        Me.txtDurationMax.TabIndex = 21
        '
        'txtDurationMin
        '
        Me.txtDurationMin.Location = New System.Drawing.Point(136, 127)
        Me.txtDurationMin.Name = "txtDurationMin"
        Me.txtDurationMin.Size = New System.Drawing.Size(72, 20)
        Me.txtDurationMin.TabIndex = 20
        '
        'cboDurationDist
        '
        Me.cboDurationDist.FormattingEnabled = True
        Me.cboDurationDist.Items.AddRange(New Object() {"Uniform", "Normal", "Triangular"})
        Me.cboDurationDist.Location = New System.Drawing.Point(87, 89)
        Me.cboDurationDist.Name = "cboDurationDist"
        Me.cboDurationDist.Size = New System.Drawing.Size(121, 21)
        Me.cboDurationDist.TabIndex = 19
        '
        'cboDurationMode
        '
        Me.cboDurationMode.FormattingEnabled = True
        Me.cboDurationMode.Items.AddRange(New Object() {"Deterministic", "Probabilistic"})
        Me.cboDurationMode.Location = New System.Drawing.Point(87, 62)
        Me.cboDurationMode.Name = "cboDurationMode"
        Me.cboDurationMode.Size = New System.Drawing.Size(121, 21)
        Me.cboDurationMode.TabIndex = 18
        '
        'lblDurationSD
        '
        Me.lblDurationSD.AutoSize = True
        Me.lblDurationSD.Location = New System.Drawing.Point(34, 208)
        Me.lblDurationSD.Name = "lblDurationSD"
        Me.lblDurationSD.Size = New System.Drawing.Size(74, 13)
        Me.lblDurationSD.TabIndex = 17
        Me.lblDurationSD.Text = "Std. Deviation"
        '
        'lblDurationMean
        '
        Me.lblDurationMean.AutoSize = True
        Me.lblDurationMean.Location = New System.Drawing.Point(34, 183)
        Me.lblDurationMean.Name = "lblDurationMean"
        Me.lblDurationMean.Size = New System.Drawing.Size(34, 13)
        Me.lblDurationMean.TabIndex = 16
        Me.lblDurationMean.Text = "Mean"
        '
        'lblDurationMax
        '
        Me.lblDurationMax.AutoSize = True
        Me.lblDurationMax.Location = New System.Drawing.Point(34, 156)
        Me.lblDurationMax.Name = "lblDurationMax"
        Me.lblDurationMax.Size = New System.Drawing.Size(27, 13)
        Me.lblDurationMax.TabIndex = 15
        Me.lblDurationMax.Text = "Max"
        '
        'lblDurationMin
        '
        Me.lblDurationMin.AutoSize = True
        Me.lblDurationMin.Location = New System.Drawing.Point(34, 130)
        Me.lblDurationMin.Name = "lblDurationMin"
        Me.lblDurationMin.Size = New System.Drawing.Size(24, 13)
        Me.lblDurationMin.TabIndex = 14
        Me.lblDurationMin.Text = "Min"
        '
        'lblDurationDist
        '
        Me.lblDurationDist.AutoSize = True
        Me.lblDurationDist.Location = New System.Drawing.Point(22, 92)
        Me.lblDurationDist.Name = "lblDurationDist"
        Me.lblDurationDist.Size = New System.Drawing.Size(59, 13)
        Me.lblDurationDist.TabIndex = 13
        Me.lblDurationDist.Text = "Distribution"
        '
        'lblDurationMode
        '
        Me.lblDurationMode.AutoSize = True
        Me.lblDurationMode.Location = New System.Drawing.Point(47, 65)
        Me.lblDurationMode.Name = "lblDurationMode"
        Me.lblDurationMode.Size = New System.Drawing.Size(34, 13)
        Me.lblDurationMode.TabIndex = 12
        Me.lblDurationMode.Text = "Mode"
        '
        'lblFlowFile
        '
        Me.lblFlowFile.AutoSize = True
        Me.lblFlowFile.Location = New System.Drawing.Point(135, 39)
        Me.lblFlowFile.Name = "lblFlowFile"
        Me.lblFlowFile.Size = New System.Drawing.Size(48, 13)
        Me.lblFlowFile.TabIndex = 8
        Me.lblFlowFile.Text = "Flow File"
        '
        'txtFlowFile
        '
        Me.txtFlowFile.Enabled = False
        Me.txtFlowFile.Location = New System.Drawing.Point(190, 36)
        Me.txtFlowFile.Name = "txtFlowFile"
        Me.txtFlowFile.Size = New System.Drawing.Size(261, 20)
        Me.txtFlowFile.TabIndex = 9
        '
        'lblInflowHydrographTitle
        '
        Me.lblInflowHydrographTitle.AutoSize = True
        Me.lblInflowHydrographTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblInflowHydrographTitle.Location = New System.Drawing.Point(6, 9)
        Me.lblInflowHydrographTitle.Name = "lblInflowHydrographTitle"
        Me.lblInflowHydrographTitle.Size = New System.Drawing.Size(93, 13)
        Me.lblInflowHydrographTitle.TabIndex = 11
        Me.lblInflowHydrographTitle.Text = "Inflow Hydrograph"
        '
        'btnPlot
        '
        Me.btnPlot.Location = New System.Drawing.Point(190, 328)
        Me.btnPlot.Name = "btnPlot"
        Me.btnPlot.Size = New System.Drawing.Size(75, 23)
        Me.btnPlot.TabIndex = 12
        Me.btnPlot.Text = "Plot"
        Me.btnPlot.UseVisualStyleBackColor = True
        '
        'frmInflows
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 358)
        Me.Controls.Add(Me.btnPlot)
        Me.Controls.Add(Me.lblInflowHydrographTitle)
        Me.Controls.Add(Me.txtFlowFile)
        Me.Controls.Add(Me.lblFlowFile)
        Me.Controls.Add(Me.grpDurationMultiplier)
        Me.Controls.Add(Me.grpFlowMultiplier)
        Me.Controls.Add(Me.lblInflowHydrograph)
        Me.Controls.Add(Me.cboFlowHydrograph)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInflows"
        Me.Text = "Inflow Hydrographs"
        Me.grpFlowMultiplier.ResumeLayout(False)
        Me.grpFlowMultiplier.PerformLayout()
        Me.grpDurationMultiplier.ResumeLayout(False)
        Me.grpDurationMultiplier.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboFlowHydrograph As ComboBox
    Friend WithEvents lblInflowHydrograph As Label
    Friend WithEvents grpFlowMultiplier As GroupBox
    Friend WithEvents grpDurationMultiplier As GroupBox
    Friend WithEvents cboFlowDist As ComboBox
    Friend WithEvents cboFlowMode As ComboBox
    Friend WithEvents lblFlowSD As Label
    Friend WithEvents lblFlowMean As Label
    Friend WithEvents lblFlowMax As Label
    Friend WithEvents lblFlowMin As Label
    Friend WithEvents lblFlowDist As Label
    Friend WithEvents lblFlowMode As Label
    Friend WithEvents txtFlowSD As TextBox
    Friend WithEvents txtFlowMean As TextBox
    Friend WithEvents txtFlowMax As TextBox
    Friend WithEvents txtFlowMin As TextBox
    Friend WithEvents txtDurationSD As TextBox
    Friend WithEvents txtDurationMean As TextBox
    Friend WithEvents txtDurationMax As TextBox
    Friend WithEvents txtDurationMin As TextBox
    Friend WithEvents cboDurationDist As ComboBox
    Friend WithEvents cboDurationMode As ComboBox
    Friend WithEvents lblDurationSD As Label
    Friend WithEvents lblDurationMean As Label
    Friend WithEvents lblDurationMax As Label
    Friend WithEvents lblDurationMin As Label
    Friend WithEvents lblDurationDist As Label
    Friend WithEvents lblDurationMode As Label
    Friend WithEvents lblFlowFile As Label
    Friend WithEvents txtFlowFile As TextBox
    Friend WithEvents chkCalculateInflows As CheckBox
    Friend WithEvents chkCalculateFlowDurations As CheckBox
    Friend WithEvents lblInflowHydrographTitle As Label
    Friend WithEvents lblFlowValue As Label
    Friend WithEvents lblDurationValue As Label
    Friend WithEvents txtFlowValue As TextBox
    Friend WithEvents txtDurationValue As TextBox
    Friend WithEvents lblFlowMeanSymbol As Label
    Friend WithEvents lblDurationMeanSymbol As Label
    Friend WithEvents lblFlowStdDevSymbol As Label
    Friend WithEvents lblDurationStdDevSymbol As Label
    Friend WithEvents btnPlot As Button
End Class
