Namespace My

    ' The application framework's start: Form2 is the main window, SplashScreen1 shows first.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Conceal.Form2
        End Sub

        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.Conceal.SplashScreen1
        End Sub

    End Class

End Namespace
