Imports System.Threading
Imports System.Windows.Forms

Module mProgram

    Public splashScreen As frmSplashScreen

    Public Sub Main()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' Start a thread for the splash screen that will run on a different thread

        Dim t As New Thread(
            Sub()
                splashScreen = New frmSplashScreen
                Application.Run(splashScreen)
            End Sub)

        ' Windows Forms needs a single-threaded apartment on the thread that runs the splash form.
        t.SetApartmentState(ApartmentState.STA)
        t.Start()

        ' Initialize main form and build objects
        Dim mainForm As New frmMain
        AddHandler mainForm.Load, AddressOf mainForm_Load

        ' Run the main form and display
        Application.Run(mainForm)

    End Sub

    Private Sub mainForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        If splashScreen IsNot Nothing Then
            ' The splash form belongs to its own thread, so it is closed through Invoke on that
            ' thread.
            splashScreen.Invoke(Sub() splashScreen.Close())
            splashScreen.Dispose()
            splashScreen = Nothing
        End If
    End Sub

End Module
