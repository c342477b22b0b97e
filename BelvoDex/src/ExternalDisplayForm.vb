''' <summary>
''' The customer's screen with the article's picture (ArticleUltraPictureBox).
''' </summary>
Public Class ExternalDisplayForm

    ''' <summary>
    ''' True fills the screen the window is on, without a border; False gives a normal window.
    ''' </summary>
    Public Sub MaximizeWindow(maximize As Boolean)
        If maximize Then
            FormBorderStyle = FormBorderStyle.None
            WindowState = FormWindowState.Maximized
        Else
            WindowState = FormWindowState.Normal
            FormBorderStyle = FormBorderStyle.Sizable
        End If
    End Sub

End Class
