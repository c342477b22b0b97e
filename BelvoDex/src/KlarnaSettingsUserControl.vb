''' <summary>The Klarna settings page: merchant id, password and the account Klarna payments are booked on.</summary>
Public Class KlarnaSettingsUserControl

    Public Sub New()
        InitializeComponent()
        BindAccounts(AccountNumberUltraComboEditor)
    End Sub

    Private Sub KlarnaSettingsUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The accounts are bound again on load, after the binding done in the constructor.
        BindAccounts(AccountNumberUltraComboEditor)
    End Sub

    ''' <summary>
    ''' Each keystroke saves the setting. The merchant id is stored trimmed, while the password
    ''' below is stored exactly as typed.
    ''' </summary>
    Private Sub MerchantId_TextChanged(sender As Object, e As EventArgs) Handles MerchantId.TextChanged
        SaveSetting("KlarnaMerchantId", MerchantId.Text.Trim)
    End Sub

    Private Sub Password_TextChanged(sender As Object, e As EventArgs) Handles Password.TextChanged
        SaveSetting("KlarnaMerchantPassword", Password.Text)
    End Sub

    Private Sub AccountNumberUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles AccountNumberUltraComboEditor.ValueChanged
        ' A cleared selection (Value Nothing) saves nothing, so the last stored account stays.
        If AccountNumberUltraComboEditor.Value IsNot Nothing Then SaveSetting("KlarnaAccountNumber", AccountNumberUltraComboEditor.Value)
    End Sub

End Class
