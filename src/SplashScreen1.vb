''' <summary>
''' Splash form that hides Form2 when it loads and sets the splash's minimum display time.
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form2.Hide()
        ' Milliseconds, so 10000 keeps the splash up at least ten seconds.
        My.Application.MinimumSplashScreenDisplayTime = 10000
    End Sub

End Class
