<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblSoftwareName = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lnklblValvaTo = New System.Windows.Forms.LinkLabel()
        Me.lnklblDalbenor = New System.Windows.Forms.LinkLabel()
        Me.lblDesciption = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSoftwareName
        '
        Me.lblSoftwareName.AutoSize = True
        Me.lblSoftwareName.Location = New System.Drawing.Point(144, 110)
        Me.lblSoftwareName.Name = "lblSoftwareName"
        Me.lblSoftwareName.Size = New System.Drawing.Size(56, 13)
        Me.lblSoftwareName.TabIndex = 0
        Me.lblSoftwareName.Text = "McBreach"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(206, 110)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(69, 13)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version 5.0.7"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.Location = New System.Drawing.Point(59, 133)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(177, 13)
        Me.lblCopyright.TabIndex = 2
        Me.lblCopyright.Text = "Copyright 2019, All Rights Reserved"
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Location = New System.Drawing.Point(242, 133)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(120, 13)
        Me.lblCompany.TabIndex = 3
        Me.lblCompany.Text = "Dalbenor Associates"
        '
        'lnklblValvaTo
        '
        Me.lnklblValvaTo.AutoSize = True
        Me.lnklblValvaTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblValvaTo.LinkColor = System.Drawing.Color.DarkSlateGray
        Me.lnklblValvaTo.Location = New System.Drawing.Point(294, 224)
        Me.lnklblValvaTo.Name = "lnklblValvaTo"
        Me.lnklblValvaTo.Size = New System.Drawing.Size(108, 13)
        Me.lnklblValvaTo.TabIndex = 8
        Me.lnklblValvaTo.TabStop = True
        Me.lnklblValvaTo.Text = "The RAS Solution"
        '
        'lnklblDalbenor
        '
        Me.lnklblDalbenor.AutoSize = True
        Me.lnklblDalbenor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblDalbenor.LinkColor = System.Drawing.Color.DarkSlateGray
        Me.lnklblDalbenor.Location = New System.Drawing.Point(12, 224)
        Me.lnklblDalbenor.Name = "lnklblDalbenor"
        Me.lnklblDalbenor.Size = New System.Drawing.Size(143, 13)
        Me.lnklblDalbenor.TabIndex = 9
        Me.lnklblDalbenor.TabStop = True
        Me.lnklblDalbenor.Text = "Dalbenor Associates"
        '
        'lblDesciption
        '
        Me.lblDesciption.Location = New System.Drawing.Point(15, 166)
        Me.lblDesciption.Name = "lblDesciption"
        Me.lblDesciption.Size = New System.Drawing.Size(387, 58)
        Me.lblDesciption.TabIndex = 10
        Me.lblDesciption.Text = "McBreach Probabilistic Dam Breach Modeling.  Performs Monte Carlo simulations of " &
    "HEC-RAS dam breach models with user-defined statistical distributions of breach " &
    "parameters.  "
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Image = My.Resources.Resources.McBreach_Logo1
        Me.PictureBox1.Location = New System.Drawing.Point(15, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(387, 85)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(414, 246)
        Me.Controls.Add(Me.lblDesciption)
        Me.Controls.Add(Me.lnklblDalbenor)
        Me.Controls.Add(Me.lnklblValvaTo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblSoftwareName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About McBreach"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSoftwareName As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lnklblValvaTo As LinkLabel
    Friend WithEvents lnklblDalbenor As LinkLabel
    Friend WithEvents lblDesciption As Label
End Class
