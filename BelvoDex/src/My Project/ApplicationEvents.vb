Namespace My

    ' The following events are available for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    ' Shutdown: Raised after all application forms are closed.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Shows the start-up window on the UI thread before MainForm is created; MainForm.Load writes
        ''' its progress into it and closes it.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Globals.SplashDlg = New SplashDialog
            Globals.SplashDlg.Show()
            Globals.SplashDlg.Refresh()
        End Sub

    End Class

End Namespace
