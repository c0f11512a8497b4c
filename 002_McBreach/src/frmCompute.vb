''' <summary>
''' Shows a running simulation's progress: a message log, timing fields and statistics charts, plus
''' a button to stop the run. Other code appends log lines through AddText and reads the QuitTag
''' flag that the Quit button sets. The same button then closes the form once its caption has
''' changed to "Close". The form switches between a narrow layout and a wider one that reveals the
''' charts. A radio button swaps between absolute and percent-difference chart sets and bolds the
''' matching labels.
''' </summary>
Public Class frmCompute

    ''' <summary>
    ''' Appends a line and selects it, so the list scrolls to the newest entry. Update repaints the
    ''' list immediately instead of waiting for the message loop.
    ''' </summary>
    Public Sub AddText(strText As String)
        With Me.lstMessages
            .Items.Add(strText)
            Dim intCount As Integer = .Items.Count
            ' Count - 1 is the last index; after the first Add, a count of 1 selects index 0.
            .SelectedIndex = intCount - 1
            .Update()
        End With
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' The caption doubles as state: it is "Quit" from load until a quit is confirmed, after
        ' which the next click closes the form.
        If btnClose.Text = "Close" Then
            Me.Close()
        Else
            Dim intReply As Microsoft.VisualBasic.MsgBoxResult = MsgBox("Are you sure you want to terminate the simulation?  All computations will be lost!", MsgBoxStyle.OkCancel, "Quit")
            If intReply = MsgBoxResult.Ok Then
                ' Confirming only raises the flag for the computation to see; the window stays
                ' open.
                QuitTag = True
                btnClose.Text = "Close"
            End If
        End If
    End Sub

    Private Sub frmCompute_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' 480 is the narrow layout width, and btnStats_Click compares against exactly this value,
        ' so the two must change together.
        Me.Width = 480

        btnClose.Text = "Quit"
        Me.txtTimeRemaining.BorderStyle = BorderStyle.None
        Me.txtStartTime.BorderStyle = BorderStyle.None
        Me.txtEndTime.BorderStyle = BorderStyle.None
        Me.txtTotalTime.BorderStyle = BorderStyle.None
        Me.txtSplitTime.BorderStyle = BorderStyle.None

        ' If the button was not already checked, this raises CheckedChanged, which applies the
        ' absolute-chart visibility and fonts.
        radAbsoluteStatistics.Checked = True

        'fonts
        lblRunningMean.Font = New Font(lblRunningMean.Font, FontStyle.Bold)
        lblRunningSD.Font = New Font(lblRunningSD.Font, FontStyle.Bold)
        lblRunningSkew.Font = New Font(lblRunningSkew.Font, FontStyle.Bold)
        lblRunningKurt.Font = New Font(lblRunningKurt.Font, FontStyle.Bold)

    End Sub

    Private Sub btnShowRAS_Click(sender As Object, e As EventArgs) Handles btnShowRAS.Click
        ' ShowRAS is shown by button style: Flat means on, Popup means off.
        If ShowRAS Then

            ShowRAS = False
            btnShowRAS.FlatStyle = FlatStyle.Popup

        Else

            ShowRAS = True
            btnShowRAS.FlatStyle = FlatStyle.Flat

        End If
    End Sub

    Private Sub btnStats_Click(sender As Object, e As EventArgs) Handles btnStats.Click

        ' Any width other than exactly 480, such as after the user resizes the form, falls to the
        ' Else branch and resets to the narrow layout.
        If Me.Width = 480 Then

            Me.Width = 947
            btnStats.FlatStyle = FlatStyle.Flat

        Else

            Me.Width = 480
            btnStats.FlatStyle = FlatStyle.Popup

        End If

    End Sub

    Private Sub lstMessages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMessages.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' This runs on both check and uncheck, and the Else branch handles the unchecked case. Each
    ''' font line builds a new Font from the control's current one, changing only the style.
    ''' </summary>
    Private Sub radAbsoluteStatistics_CheckedChanged(sender As Object, e As EventArgs) Handles radAbsoluteStatistics.CheckedChanged

        If radAbsoluteStatistics.Checked = True Then

            chrtAvgPeakFlows.Visible = True
            Chart1.Visible = True
            Chart2.Visible = True
            Chart3.Visible = True

            chrtPercDeltaMean.Visible = False
            chrtPercDeltaSD.Visible = False
            chrtPercDeltaSkew.Visible = False
            chrtPercDeltaKurt.Visible = False

            'fonts
            lblRunningMean.Font = New Font(lblRunningMean.Font, FontStyle.Bold)
            lblRunningSD.Font = New Font(lblRunningSD.Font, FontStyle.Bold)
            lblRunningSkew.Font = New Font(lblRunningSkew.Font, FontStyle.Bold)
            lblRunningKurt.Font = New Font(lblRunningKurt.Font, FontStyle.Bold)
            lblMeanDelta.Font = New Font(lblMeanDelta.Font, FontStyle.Regular)
            lblSDDelta.Font = New Font(lblSDDelta.Font, FontStyle.Regular)
            lblSkewDelta.Font = New Font(lblSkewDelta.Font, FontStyle.Regular)
            lblKurtDelta.Font = New Font(lblKurtDelta.Font, FontStyle.Regular)

            radAbsoluteStatistics.Font = New Font(radAbsoluteStatistics.Font, FontStyle.Bold)
            radPercentDifferenceStatistics.Font = New Font(radPercentDifferenceStatistics.Font, FontStyle.Regular)

        Else

            chrtAvgPeakFlows.Visible = False
            Chart1.Visible = False
            Chart2.Visible = False
            Chart3.Visible = False

            chrtPercDeltaMean.Visible = True
            chrtPercDeltaSD.Visible = True
            chrtPercDeltaSkew.Visible = True
            chrtPercDeltaKurt.Visible = True

            'fonts
            lblRunningMean.Font = New Font(lblRunningMean.Font, FontStyle.Regular)
            lblRunningSD.Font = New Font(lblRunningSD.Font, FontStyle.Regular)
            lblRunningSkew.Font = New Font(lblRunningSkew.Font, FontStyle.Regular)
            lblRunningKurt.Font = New Font(lblRunningKurt.Font, FontStyle.Regular)
            lblMeanDelta.Font = New Font(lblMeanDelta.Font, FontStyle.Bold)
            lblSDDelta.Font = New Font(lblSDDelta.Font, FontStyle.Bold)
            lblSkewDelta.Font = New Font(lblSkewDelta.Font, FontStyle.Bold)
            lblKurtDelta.Font = New Font(lblKurtDelta.Font, FontStyle.Bold)

            radAbsoluteStatistics.Font = New Font(radAbsoluteStatistics.Font, FontStyle.Regular)
            radPercentDifferenceStatistics.Font = New Font(radPercentDifferenceStatistics.Font, FontStyle.Bold)


        End If


    End Sub

End Class
