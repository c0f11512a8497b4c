''' <summary>
''' The program's own start, splash screen then main window, reopening the last project.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheMainWindowAndReopensTheLastProject()
        Dim dir = Study.CopyData()
        ProjName = "McBreach"
        ' The user's last-opened file is kept here so that the Finally block can put it back.
        Dim keep = GetSetting(ProjName, "Startup", "LastFileOpened", "")
        Try
            SaveSetting(ProjName, "Startup", "OpenLastFile", "False")
            Using f As New frmMain
                f.Show()
                ' Saving with a sample size of 7 gives the value that must reappear after the
                ' restart.
                f.txtSampleSize.Text = "7"
                f.SaveMcBreach()
            End Using
            McBreach.RASProjectName = "DamTest.prj"
            McBreach.RASProjectPath = dir & Path.DirectorySeparatorChar
            McBreach.PlanSelectID = "0"
            McBreach.RasDamID = "Dam Creek, Main, 500"
            OpenLastFile = True
            McBreachFile = Path.Combine(dir, "Study.mcb")
            SaveMcBreachtoFile()
            ' Clearing the globals means that anything seen after Main can only come from
            ' reopening Study.mcb.
            McBreach = Nothing
            McBreachFile = Nothing

            Dim main = Global.McBreach.My.MyProject.Forms.frmMain
            Dim seen As String = Nothing
            ' The timer polls every 100 ms until Main's window is visible. It then records whether
            ' the splash is gone and the three fields, and closes the window so that Main returns.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   If Not main.Visible Then Return
                                   t.Stop()
                                   seen = String.Join("|", splashScreen Is Nothing, main.txtSampleSize.Text, main.cboRasPlan.Text, main.cboDam.Text)
                                   main.Close()
                               End Sub
            t.Start()
            Using New Dialogs("No")
                mProgram.Main()
            End Using
            ' The expected string is the splash cleared, sample size 7, the reopened plan and the
            ' dam, joined by "|".
            Assert.Equal("True|7|.p01, Breach Plan|Dam Creek, Main, 500", seen)
        Finally
            ' These two settings are restored even when an assertion fails.
            SaveSetting(ProjName, "Startup", "OpenLastFile", "False")
            SaveSetting(ProjName, "Startup", "LastFileOpened", keep)
        End Try
    End Sub
End Class
