''' <summary>
''' A short message (Label1) that closes by itself after ShowInSeconds seconds, or on a click.
''' </summary>
Public Class wwCardInfo

    Public ShowInSeconds As Integer = 3

    Private Sub wwCardInfo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ShowTimer.Interval = Math.Max(1, ShowInSeconds) * 1000
        ShowTimer.Start()
    End Sub

    Private Sub ShowTimer_Tick(sender As Object, e As EventArgs) Handles ShowTimer.Tick
        ShowTimer.Stop()
        Close()
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        ShowTimer.Stop()
        Close()
    End Sub

End Class
