''' <summary>
''' Reminds the user to report the control unit to the tax agency. Closing with the box checked records that it is
''' reported (HasReported = 1, no more reminders); otherwise today is recorded (LastRemind), so the next reminder
''' comes another day.
''' </summary>
Public Class RemindControlBoxRegistration

    Private Sub RemindControlBoxRegistration_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If HasReportedCheckBox.Checked Then
                Core.Tools.SetRegistryValue("HasReported", 1, "ControlUnit", "BelvoDex")
            Else
                Core.Tools.SetRegistryValue("LastRemind", String.Format("{0:yyyy-MM-dd}", Date.Now), "ControlUnit", "BelvoDex")
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "RemindControlBoxRegistration")
        End Try
    End Sub

End Class
