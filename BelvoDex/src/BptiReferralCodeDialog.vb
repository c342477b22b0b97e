''' <summary>
''' The card terminal asks for a referral: MessageLabel shows its text and the approval code typed
''' in TextBox1 is sent on OK.
''' </summary>
Public Class BptiReferralCodeDialog

    Private Sub BptiReferralCodeDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TextBox1.Focus()
    End Sub

End Class
