''' <summary>The Swish settings page: the shop's Swish number and the account Swish payments are booked on.</summary>
Public Class SwishSettingsUserControl

    Public Sub New()
        InitializeComponent()
        ' Binds now if accounts exist; the call in Load then does nothing, because DataSource is
        ' already set.
        BindAccounts(AccountNumberUltraComboEditor)
    End Sub

    Private Sub SwishSettingsUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        BindAccounts(AccountNumberUltraComboEditor)
    End Sub

    Private Sub SwishNumber_TextChanged(sender As Object, e As EventArgs) Handles SwishNumber.TextChanged
        ' Written on each keystroke, trimmed, and only when changed.
        SaveSetting("SwishNumber", SwishNumber.Text.Trim)
    End Sub

    Private Sub AccountNumberUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles AccountNumberUltraComboEditor.ValueChanged
        ' An empty box is not saved.
        If AccountNumberUltraComboEditor.Value IsNot Nothing Then SaveSetting("SwishAccountNumber", AccountNumberUltraComboEditor.Value)
    End Sub

End Class
