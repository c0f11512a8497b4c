<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSDHelp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSDHelp))
        Me._picSection_3 = New System.Windows.Forms.PictureBox()
        Me.lblSDSymbol2 = New System.Windows.Forms.Label()
        Me.lblMeanSymbol = New System.Windows.Forms.Label()
        Me.txtStdDev = New System.Windows.Forms.TextBox()
        Me.txtMean = New System.Windows.Forms.TextBox()
        Me.txtCPipeStdDev = New System.Windows.Forms.TextBox()
        Me.txtCPipeMean = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblStdDev = New System.Windows.Forms.Label()
        Me.lblMean = New System.Windows.Forms.Label()
        Me.lblMaxUnits = New System.Windows.Forms.Label()
        Me.txtBStdDev = New System.Windows.Forms.TextBox()
        Me.txtBMean = New System.Windows.Forms.TextBox()
        Me.txtInvStdDev = New System.Windows.Forms.TextBox()
        Me.txtInvMean = New System.Windows.Forms.TextBox()
        Me.txtLSSStdDev = New System.Windows.Forms.TextBox()
        Me.txtLSSMean = New System.Windows.Forms.TextBox()
        Me.txtRSSStdDev = New System.Windows.Forms.TextBox()
        Me.txtRSSMean = New System.Windows.Forms.TextBox()
        Me.txtTfStdDev = New System.Windows.Forms.TextBox()
        Me.txtTfMean = New System.Windows.Forms.TextBox()
        Me.txtInitStdDev = New System.Windows.Forms.TextBox()
        Me.txtInitMean = New System.Windows.Forms.TextBox()
        Me.txtCdStdDev = New System.Windows.Forms.TextBox()
        Me.txtCdMean = New System.Windows.Forms.TextBox()
        Me.txtProgStdDev = New System.Windows.Forms.TextBox()
        Me.txtProgMean = New System.Windows.Forms.TextBox()
        Me.lblMeanSymbol2 = New System.Windows.Forms.Label()
        Me.txtSDFactor = New System.Windows.Forms.TextBox()
        Me.lblSDSymbol1 = New System.Windows.Forms.Label()
        Me.txtMeanPlusSD = New System.Windows.Forms.TextBox()
        Me.btnCompute = New System.Windows.Forms.Button()
        CType(Me._picSection_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_picSection_3
        '
        Me._picSection_3.BackColor = System.Drawing.SystemColors.Control
        Me._picSection_3.BackgroundImage = My.Resources.Resources.NormalCurve3_Small
        Me._picSection_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._picSection_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._picSection_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._picSection_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._picSection_3.Location = New System.Drawing.Point(3, 3)
        Me._picSection_3.Name = "_picSection_3"
        Me._picSection_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picSection_3.Size = New System.Drawing.Size(203, 136)
        Me._picSection_3.TabIndex = 51
        Me._picSection_3.TabStop = False
        '
        'lblSDSymbol2
        '
        Me.lblSDSymbol2.AutoSize = True
        Me.lblSDSymbol2.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSDSymbol2.Location = New System.Drawing.Point(92, 252)
        Me.lblSDSymbol2.Name = "lblSDSymbol2"
        Me.lblSDSymbol2.Size = New System.Drawing.Size(33, 15)
        Me.lblSDSymbol2.TabIndex = 138
        Me.lblSDSymbol2.Text = ",  s ="
        '
        'lblMeanSymbol
        '
        Me.lblMeanSymbol.AutoSize = True
        Me.lblMeanSymbol.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblMeanSymbol.Location = New System.Drawing.Point(38, 162)
        Me.lblMeanSymbol.Name = "lblMeanSymbol"
        Me.lblMeanSymbol.Size = New System.Drawing.Size(24, 15)
        Me.lblMeanSymbol.TabIndex = 137
        Me.lblMeanSymbol.Text = ",  m"
        '
        'txtStdDev
        '
        Me.txtStdDev.Enabled = False
        Me.txtStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtStdDev.Name = "txtStdDev"
        Me.txtStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtStdDev.TabIndex = 136
        Me.txtStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMean
        '
        Me.txtMean.Location = New System.Drawing.Point(131, 161)
        Me.txtMean.Name = "txtMean"
        Me.txtMean.Size = New System.Drawing.Size(75, 20)
        Me.txtMean.TabIndex = 135
        Me.txtMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCPipeStdDev
        '
        Me.txtCPipeStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtCPipeStdDev.Name = "txtCPipeStdDev"
        Me.txtCPipeStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtCPipeStdDev.TabIndex = 134
        Me.txtCPipeStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCPipeStdDev.Visible = False
        '
        'txtCPipeMean
        '
        Me.txtCPipeMean.Location = New System.Drawing.Point(131, 161)
        Me.txtCPipeMean.Name = "txtCPipeMean"
        Me.txtCPipeMean.Size = New System.Drawing.Size(75, 20)
        Me.txtCPipeMean.TabIndex = 133
        Me.txtCPipeMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCPipeMean.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(170, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 118
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(206, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 117
        Me.Label4.Visible = False
        '
        'lblStdDev
        '
        Me.lblStdDev.AutoSize = True
        Me.lblStdDev.Location = New System.Drawing.Point(-2, 253)
        Me.lblStdDev.Name = "lblStdDev"
        Me.lblStdDev.Size = New System.Drawing.Size(98, 13)
        Me.lblStdDev.TabIndex = 114
        Me.lblStdDev.Text = "Standard Deviation"
        '
        'lblMean
        '
        Me.lblMean.AutoSize = True
        Me.lblMean.Location = New System.Drawing.Point(7, 164)
        Me.lblMean.Name = "lblMean"
        Me.lblMean.Size = New System.Drawing.Size(34, 13)
        Me.lblMean.TabIndex = 113
        Me.lblMean.Text = "Mean"
        '
        'lblMaxUnits
        '
        Me.lblMaxUnits.AutoSize = True
        Me.lblMaxUnits.Enabled = False
        Me.lblMaxUnits.Location = New System.Drawing.Point(170, 163)
        Me.lblMaxUnits.Name = "lblMaxUnits"
        Me.lblMaxUnits.Size = New System.Drawing.Size(0, 13)
        Me.lblMaxUnits.TabIndex = 112
        Me.lblMaxUnits.Visible = False
        '
        'txtBStdDev
        '
        Me.txtBStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtBStdDev.Name = "txtBStdDev"
        Me.txtBStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtBStdDev.TabIndex = 120
        Me.txtBStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBStdDev.Visible = False
        '
        'txtBMean
        '
        Me.txtBMean.Location = New System.Drawing.Point(131, 161)
        Me.txtBMean.Name = "txtBMean"
        Me.txtBMean.Size = New System.Drawing.Size(75, 20)
        Me.txtBMean.TabIndex = 119
        Me.txtBMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBMean.Visible = False
        '
        'txtInvStdDev
        '
        Me.txtInvStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtInvStdDev.Name = "txtInvStdDev"
        Me.txtInvStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtInvStdDev.TabIndex = 132
        Me.txtInvStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInvStdDev.Visible = False
        '
        'txtInvMean
        '
        Me.txtInvMean.Location = New System.Drawing.Point(131, 161)
        Me.txtInvMean.Name = "txtInvMean"
        Me.txtInvMean.Size = New System.Drawing.Size(75, 20)
        Me.txtInvMean.TabIndex = 131
        Me.txtInvMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInvMean.Visible = False
        '
        'txtLSSStdDev
        '
        Me.txtLSSStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtLSSStdDev.Name = "txtLSSStdDev"
        Me.txtLSSStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtLSSStdDev.TabIndex = 130
        Me.txtLSSStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtLSSStdDev.Visible = False
        '
        'txtLSSMean
        '
        Me.txtLSSMean.Location = New System.Drawing.Point(131, 161)
        Me.txtLSSMean.Name = "txtLSSMean"
        Me.txtLSSMean.Size = New System.Drawing.Size(75, 20)
        Me.txtLSSMean.TabIndex = 129
        Me.txtLSSMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtLSSMean.Visible = False
        '
        'txtRSSStdDev
        '
        Me.txtRSSStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtRSSStdDev.Name = "txtRSSStdDev"
        Me.txtRSSStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtRSSStdDev.TabIndex = 128
        Me.txtRSSStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRSSStdDev.Visible = False
        '
        'txtRSSMean
        '
        Me.txtRSSMean.Location = New System.Drawing.Point(131, 161)
        Me.txtRSSMean.Name = "txtRSSMean"
        Me.txtRSSMean.Size = New System.Drawing.Size(75, 20)
        Me.txtRSSMean.TabIndex = 127
        Me.txtRSSMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRSSMean.Visible = False
        '
        'txtTfStdDev
        '
        Me.txtTfStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtTfStdDev.Name = "txtTfStdDev"
        Me.txtTfStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtTfStdDev.TabIndex = 126
        Me.txtTfStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTfStdDev.Visible = False
        '
        'txtTfMean
        '
        Me.txtTfMean.Location = New System.Drawing.Point(131, 161)
        Me.txtTfMean.Name = "txtTfMean"
        Me.txtTfMean.Size = New System.Drawing.Size(75, 20)
        Me.txtTfMean.TabIndex = 125
        Me.txtTfMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTfMean.Visible = False
        '
        'txtInitStdDev
        '
        Me.txtInitStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtInitStdDev.Name = "txtInitStdDev"
        Me.txtInitStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtInitStdDev.TabIndex = 124
        Me.txtInitStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInitStdDev.Visible = False
        '
        'txtInitMean
        '
        Me.txtInitMean.Location = New System.Drawing.Point(131, 161)
        Me.txtInitMean.Name = "txtInitMean"
        Me.txtInitMean.Size = New System.Drawing.Size(75, 20)
        Me.txtInitMean.TabIndex = 123
        Me.txtInitMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInitMean.Visible = False
        '
        'txtCdStdDev
        '
        Me.txtCdStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtCdStdDev.Name = "txtCdStdDev"
        Me.txtCdStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtCdStdDev.TabIndex = 122
        Me.txtCdStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCdStdDev.Visible = False
        '
        'txtCdMean
        '
        Me.txtCdMean.Location = New System.Drawing.Point(131, 161)
        Me.txtCdMean.Name = "txtCdMean"
        Me.txtCdMean.Size = New System.Drawing.Size(75, 20)
        Me.txtCdMean.TabIndex = 121
        Me.txtCdMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCdMean.Visible = False
        '
        'txtProgStdDev
        '
        Me.txtProgStdDev.Location = New System.Drawing.Point(131, 250)
        Me.txtProgStdDev.Name = "txtProgStdDev"
        Me.txtProgStdDev.Size = New System.Drawing.Size(75, 20)
        Me.txtProgStdDev.TabIndex = 116
        Me.txtProgStdDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProgStdDev.Visible = False
        '
        'txtProgMean
        '
        Me.txtProgMean.Location = New System.Drawing.Point(131, 161)
        Me.txtProgMean.Name = "txtProgMean"
        Me.txtProgMean.Size = New System.Drawing.Size(75, 20)
        Me.txtProgMean.TabIndex = 115
        Me.txtProgMean.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProgMean.Visible = False
        '
        'lblMeanSymbol2
        '
        Me.lblMeanSymbol2.AutoSize = True
        Me.lblMeanSymbol2.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblMeanSymbol2.Location = New System.Drawing.Point(7, 190)
        Me.lblMeanSymbol2.Name = "lblMeanSymbol2"
        Me.lblMeanSymbol2.Size = New System.Drawing.Size(24, 15)
        Me.lblMeanSymbol2.TabIndex = 139
        Me.lblMeanSymbol2.Text = "m +"
        '
        'txtSDFactor
        '
        Me.txtSDFactor.Location = New System.Drawing.Point(30, 188)
        Me.txtSDFactor.Name = "txtSDFactor"
        Me.txtSDFactor.Size = New System.Drawing.Size(32, 20)
        Me.txtSDFactor.TabIndex = 140
        Me.txtSDFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSDSymbol1
        '
        Me.lblSDSymbol1.AutoSize = True
        Me.lblSDSymbol1.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSDSymbol1.Location = New System.Drawing.Point(59, 190)
        Me.lblSDSymbol1.Name = "lblSDSymbol1"
        Me.lblSDSymbol1.Size = New System.Drawing.Size(13, 15)
        Me.lblSDSymbol1.TabIndex = 141
        Me.lblSDSymbol1.Text = "s"
        '
        'txtMeanPlusSD
        '
        Me.txtMeanPlusSD.Location = New System.Drawing.Point(131, 188)
        Me.txtMeanPlusSD.Name = "txtMeanPlusSD"
        Me.txtMeanPlusSD.Size = New System.Drawing.Size(75, 20)
        Me.txtMeanPlusSD.TabIndex = 142
        Me.txtMeanPlusSD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCompute
        '
        Me.btnCompute.Location = New System.Drawing.Point(58, 223)
        Me.btnCompute.Name = "btnCompute"
        Me.btnCompute.Size = New System.Drawing.Size(75, 23)
        Me.btnCompute.TabIndex = 143
        Me.btnCompute.Text = "Compute"
        Me.btnCompute.UseVisualStyleBackColor = True
        '
        'frmSDHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(210, 278)
        Me.Controls.Add(Me.btnCompute)
        Me.Controls.Add(Me.txtMeanPlusSD)
        Me.Controls.Add(Me.lblSDSymbol1)
        Me.Controls.Add(Me.txtSDFactor)
        Me.Controls.Add(Me.lblMeanSymbol2)
        Me.Controls.Add(Me.lblSDSymbol2)
        Me.Controls.Add(Me.lblMeanSymbol)
        Me.Controls.Add(Me.txtStdDev)
        Me.Controls.Add(Me.txtMean)
        Me.Controls.Add(Me.txtCPipeStdDev)
        Me.Controls.Add(Me.txtCPipeMean)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblStdDev)
        Me.Controls.Add(Me.lblMean)
        Me.Controls.Add(Me.lblMaxUnits)
        Me.Controls.Add(Me.txtBStdDev)
        Me.Controls.Add(Me.txtBMean)
        Me.Controls.Add(Me.txtInvStdDev)
        Me.Controls.Add(Me.txtInvMean)
        Me.Controls.Add(Me.txtLSSStdDev)
        Me.Controls.Add(Me.txtLSSMean)
        Me.Controls.Add(Me.txtRSSStdDev)
        Me.Controls.Add(Me.txtRSSMean)
        Me.Controls.Add(Me.txtTfStdDev)
        Me.Controls.Add(Me.txtTfMean)
        Me.Controls.Add(Me.txtInitStdDev)
        Me.Controls.Add(Me.txtInitMean)
        Me.Controls.Add(Me.txtCdStdDev)
        Me.Controls.Add(Me.txtCdMean)
        Me.Controls.Add(Me.txtProgStdDev)
        Me.Controls.Add(Me.txtProgMean)
        Me.Controls.Add(Me._picSection_3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSDHelp"
        Me.Text = "Std. Deviation"
        CType(Me._picSection_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _picSection_3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSDSymbol2 As System.Windows.Forms.Label
    Friend WithEvents lblMeanSymbol As System.Windows.Forms.Label
    Friend WithEvents txtStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtMean As System.Windows.Forms.TextBox
    Friend WithEvents txtCPipeStdDev As System.Windows.Forms.TextBox
    Friend WithEvents txtCPipeMean As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblStdDev As System.Windows.Forms.Label
    Friend WithEvents lblMean As System.Windows.Forms.Label
    Friend WithEvents lblMaxUnits As System.Windows.Forms.Label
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
    Friend WithEvents lblMeanSymbol2 As System.Windows.Forms.Label
    Friend WithEvents txtSDFactor As System.Windows.Forms.TextBox
    Friend WithEvents lblSDSymbol1 As System.Windows.Forms.Label
    Friend WithEvents txtMeanPlusSD As System.Windows.Forms.TextBox
    Friend WithEvents btnCompute As System.Windows.Forms.Button
End Class
