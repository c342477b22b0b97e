''' <summary>The Personalkollen settings page: the token the staff-scheduling service is reached with.</summary>
Public Class PersonalkollenSettingsUserControl

    Private Sub Token_TextChanged(sender As Object, e As EventArgs) Handles Token.TextChanged
        SaveSetting("PersonalkollenToken", Token.Text.Trim)
    End Sub

End Class
