''' <summary>
''' Opens or closes a meeting. With no meeting open the user gives its number, date and coach and
''' OK opens it (MeetingID is the meeting number). With a meeting open OK closes it: MeetingID
''' becomes 0.
''' </summary>
Public Class frmMeeting2

    Public MeetingID As Int64 = 0
    Public MeetingNumber As Int64 = 0
    Public MeetingDate As DateTime = Nothing
    Public CoachNumber As Int64 = 0

    Public Sub New(meetingID As Int64)
        InitializeComponent()
        Me.MeetingID = meetingID
    End Sub

    Private Sub frmMeeting2_Load(sender As Object, e As EventArgs) Handles Me.Load
        MeetingDateTimePicker.Value = Date.Today
        If MeetingID > 0 Then
            Text = "Stäng möte"
            OKUltraButton.Text = "Stäng möte"
            MeetingNumberUltraNumericEditor.Value = MeetingID
            MeetingNumberUltraNumericEditor.Enabled = False
            MeetingDateTimePicker.Enabled = False
            CoachNumberUltraNumericEditor.Enabled = False
        End If
    End Sub

    Private Sub frmMeeting2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        If MeetingID > 0 Then
            MeetingID = 0
            MeetingNumber = 0
            MeetingDate = Nothing
            CoachNumber = 0
            Return
        End If
        If MeetingNumberUltraNumericEditor.Value Is Nothing OrElse CLng(MeetingNumberUltraNumericEditor.Value) <= 0 Then
            MsgBox("Ange mötesnumret!", MsgBoxStyle.Exclamation, Text)
            e.Cancel = True
            Return
        End If
        MeetingNumber = CLng(MeetingNumberUltraNumericEditor.Value)
        MeetingID = MeetingNumber
        MeetingDate = MeetingDateTimePicker.Value.Date
        CoachNumber = CLng(If(CoachNumberUltraNumericEditor.Value, 0))
    End Sub

End Class
