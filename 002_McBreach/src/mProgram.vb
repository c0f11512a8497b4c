Imports System.Threading
Imports System.Windows.Forms

Module mProgram

    Public splashScreen As frmSplashScreen

    Public Sub Main()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' The splash screen is shown on this thread: Mono's text drawing fails with a second UI thread.
        splashScreen = New frmSplashScreen
        splashScreen.Show()
        splashScreen.Refresh()

        ' Initialize main form and build objects
        ' The default instance is the one SetUnitsInForms and frmInflows address.
        Dim mainForm As frmMain = frmMain
        AddHandler mainForm.Load, AddressOf mainForm_Load

        ' Run the main form and display
        Application.Run(mainForm)

    End Sub

    Private Sub mainForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        If splashScreen IsNot Nothing Then
            splashScreen.Close()
            splashScreen.Dispose()
            splashScreen = Nothing
        End If
    End Sub

End Module
