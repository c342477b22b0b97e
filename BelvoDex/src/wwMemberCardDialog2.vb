''' <summary>
''' Asks for a member card's number and its last valid date; the caller reads NumberUltraTextEditor
''' and UltraDateTimeEditor1 after OK.
''' </summary>
Public Class wwMemberCardDialog2

    Private Sub wwMemberCardDialog2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        NumberUltraTextEditor.Focus()
    End Sub

End Class
