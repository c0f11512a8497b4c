''' <summary>
''' InitializeComponent in the designer partial builds all controls.
''' </summary>
Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Clicking this label passes its fixed address to Process.Start; the click arguments are
    ''' ignored, so any link area in the label opens the same address.
    ''' </summary>
    Private Sub lnklblValvaTo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblValvaTo.LinkClicked
        System.Diagnostics.Process.Start("www.consulting.example")
    End Sub

    ''' <summary>
    ''' Works like the handler above, but with its own fixed address.
    ''' </summary>
    Private Sub lnklblDalbenor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblDalbenor.LinkClicked
        System.Diagnostics.Process.Start("www.engineering.example")
    End Sub

End Class
