Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMonolithWidth As Label
    Friend WithEvents LogOutputFileToolStripMenuItem As ToolStripMenuItem
End Class
