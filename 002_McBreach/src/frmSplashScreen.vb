''' <summary>
''' Builds the controls; the later Manual assignment overrides CenterScreen as the start position.
''' </summary>
Public Class frmSplashScreen
    Public Sub New()
        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.StartPosition = FormStartPosition.Manual
    End Sub
End Class
