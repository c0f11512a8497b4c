''' <summary>
''' Text view: one multiline box fills the form, with both scroll bars and no word wrap.
''' </summary>
Public Class frmText
    Private Sub FrmText_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
