''' <summary>
''' Works out a standard deviation from a mean, a multiplier, and the value that lies that many
''' deviations above the mean. The three KeyPress handlers share one filter that allows only digits,
''' backspace and a single period. Each keystroke also blanks txtStdDev, so an old result never sits
''' beside edited inputs. btnCompute_Click checks all three boxes, solves for the deviation and
''' shows it rounded.
''' </summary>
Public Class frmSDHelp
    Private Sub txtSDFactor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSDFactor.KeyPress
        ' Backspace and the listed characters pass this test. Anything else, including a minus
        ' sign, is rejected below.
        Dim notIntegerKey As Boolean = e.KeyChar <> ControlChars.Back And "0123456789.".IndexOf(e.KeyChar) = -1
        Dim notPeriodOkay As Boolean = e.KeyChar = "."
        Dim chars() As Char = txtSDFactor.Text.ToCharArray
        Dim periodCount As Integer = (From c As Char In chars Where c = ".").Count  'figure out how many periods have already been typed
        ' A period is refused only when the box already holds one, so "1.5" can be typed but not
        ' "1.5.".
        If notIntegerKey Or (notPeriodOkay And periodCount > 0) Then
            e.Handled = True
        End If
        ' Runs whether or not the key was accepted.
        txtStdDev.Text = ""
    End Sub

    Private Sub txtMean_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMean.KeyPress
        Dim notIntegerKey As Boolean = e.KeyChar <> ControlChars.Back And "0123456789.".IndexOf(e.KeyChar) = -1
        Dim notPeriodOkay As Boolean = e.KeyChar = "."
        Dim chars() As Char = txtMean.Text.ToCharArray
        Dim periodCount As Integer = (From c As Char In chars Where c = ".").Count  'figure out how many periods have already been typed
        If notIntegerKey Or (notPeriodOkay And periodCount > 0) Then
            e.Handled = True
        End If
        txtStdDev.Text = ""
    End Sub

    Private Sub txtMeanPlusSD_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMeanPlusSD.KeyPress
        Dim notIntegerKey As Boolean = e.KeyChar <> ControlChars.Back And "0123456789.".IndexOf(e.KeyChar) = -1
        Dim notPeriodOkay As Boolean = e.KeyChar = "."
        Dim chars() As Char = txtMeanPlusSD.Text.ToCharArray
        Dim periodCount As Integer = (From c As Char In chars Where c = ".").Count  'figure out how many periods have already been typed
        If notIntegerKey Or (notPeriodOkay And periodCount > 0) Then
            e.Handled = True
        End If
        txtStdDev.Text = ""
    End Sub

    Private Sub btnCompute_Click(sender As System.Object, e As System.EventArgs) Handles btnCompute.Click
        ' Text that did not arrive through KeyPress, such as pasted text, is checked here as well.
        If Not (IsNumeric(txtMean.Text) And IsNumeric(txtSDFactor.Text) And IsNumeric(txtMeanPlusSD.Text)) Then
            MsgBox("Please enter a number in each of the three boxes.")
            Exit Sub
        End If
        Dim mean As Double = CDbl(txtMean.Text)
        Dim sdMult As Double = CDbl(txtSDFactor.Text)
        Dim meanSDValue As Double = CDbl(txtMeanPlusSD.Text)
        ' Rearranges meanSDValue = mean + sdMult × stdDev. For example, mean 10, factor 2 and
        ' value 16 give (16 − 10) / 2 = 3.
        Dim stdDev As Double = (meanSDValue - mean) / sdMult
        txtStdDev.Text = CStr(Math.Round(stdDev, 2))
    End Sub
End Class
