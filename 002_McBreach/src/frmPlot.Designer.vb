<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlot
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.NoBinsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboNoBins = New System.Windows.Forms.ToolStripComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chrtPlot = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grdTable = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.chrtPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.grdTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoBinsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(640, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'NoBinsToolStripMenuItem
        '
        Me.NoBinsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboNoBins})
        Me.NoBinsToolStripMenuItem.Name = "NoBinsToolStripMenuItem"
        Me.NoBinsToolStripMenuItem.Text = "Number of Bins"
        '
        'cboNoBins
        '
        Me.cboNoBins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNoBins.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30", "40", "50"})
        Me.cboNoBins.Name = "cboNoBins"
        Me.cboNoBins.Size = New System.Drawing.Size(75, 23)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(640, 426)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chrtPlot)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Plot"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chrtPlot
        '
        ChartArea1.Name = "ChartArea1"
        Me.chrtPlot.ChartAreas.Add(ChartArea1)
        Me.chrtPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chrtPlot.Name = "chrtPlot"
        Me.chrtPlot.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grdTable)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Table"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grdTable
        '
        Me.grdTable.AllowUserToAddRows = False
        Me.grdTable.AllowUserToDeleteRows = False
        Me.grdTable.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTable.Name = "grdTable"
        Me.grdTable.TabIndex = 0
        '
        'frmPlot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 450)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmPlot"
        Me.Text = "Plot"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.chrtPlot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents NoBinsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cboNoBins As ToolStripComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents chrtPlot As DataVisualization.Charting.Chart
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents grdTable As DataGridView
End Class
