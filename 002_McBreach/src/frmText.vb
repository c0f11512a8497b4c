''' <summary>
''' Text view: one multiline box fills the form, with both scroll bars and no word wrap.
''' </summary>
Public Class frmText
    Private Sub FrmText_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Shows the whole text file, titled with its name.
    ''' </summary>
    Public Sub ShowFile(ByVal FileName As String)
        txtText.Text = IO.File.ReadAllText(FileName)
        txtText.Select(0, 0)
        Text = IO.Path.GetFileName(FileName)
        Show()
    End Sub
End Class
