''' <summary>
''' The start-up window shown while the till starts (created by the application's Startup event as
''' Globals.SplashDlg, closed by MainForm.Load): StartUpEventLabel lists what is being done.
''' </summary>
Public Class SplashDialog

End Class
