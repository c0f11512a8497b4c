Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that a handler opens, from a timer on the test's own thread, as a
''' user would: a message box by the button named in the next answer (its first button when none
''' fits), a file dialog by typing the next answer as the file name. Each message box text is kept
''' in Texts. The click is posted, so a dialog that the click opens is answered on a later tick.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private ReadOnly _answers As Queue(Of String)
    Private ReadOnly _answered As New HashSet(Of Form)
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(ParamArray answers() As String)
        _answers = New Queue(Of String)(answers)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Not _answered.Add(f) Then Continue For
            Dim reply As String = If(_answers.Count > 0, _answers.Dequeue(), "OK")
            Dim buttons = AllControls(f).OfType(Of Button)
            Dim button As Button
            If f.GetType().Name = "MessageBoxForm" Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = reply), buttons.First())
            Else
                AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = reply
                button = CType(f.AcceptButton, Button)
            End If
            f.BeginInvoke(New Action(AddressOf button.PerformClick))
        Next
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
