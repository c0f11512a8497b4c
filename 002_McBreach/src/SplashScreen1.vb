Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' Version.Text starts as a format template; Major 2 and Minor 5 give "Version 2.05". The
    ''' template is overwritten, so a second run finds no placeholders.
    ''' </summary>
    Private Sub SplashScreen1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set up the dialog text at runtime according to the application's assembly information.

        ' Application title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Format version information
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Copyright.Text = My.Application.Info.Copyright

    End Sub

 
End Class
