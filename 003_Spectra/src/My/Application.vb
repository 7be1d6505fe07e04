Namespace My
    ' The start of the program: the splash screen, then the main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Spectra.Form1
        End Sub

        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.Spectra.SplashScreen1
        End Sub
    End Class
End Namespace
