''' <summary>The Svea Ekonomi settings page: merchant id, password and the account Svea payments are booked on.</summary>
Public Class SveaEkonomiUserControl

    Public Sub New()
        InitializeComponent()
        ' BindAccounts runs here and again in Load. The second call returns at once once
        ' DataSource is set, so the box binds on whichever call first finds AccountTable.
        BindAccounts(AccountNumberUltraComboEditor)
    End Sub

    Private Sub SveaEkonomiUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        BindAccounts(AccountNumberUltraComboEditor)
    End Sub

    Private Sub MerchantId_TextChanged(sender As Object, e As EventArgs) Handles MerchantId.TextChanged
        ' Runs on each keystroke. SaveSetting writes only when the trimmed text differs from the
        ' stored value.
        SaveSetting("SveaEkonomiMerchantId", MerchantId.Text.Trim)
    End Sub

    Private Sub Password_TextChanged(sender As Object, e As EventArgs) Handles Password.TextChanged
        ' The password is stored as typed, without trimming.
        SaveSetting("SveaEkonomiMerchantPassword", Password.Text)
    End Sub

    Private Sub AccountNumberUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles AccountNumberUltraComboEditor.ValueChanged
        ' An empty box (Nothing) is not written, so clearing it leaves the stored account.
        If AccountNumberUltraComboEditor.Value IsNot Nothing Then SaveSetting("SveaEkonomiAccountNumber", AccountNumberUltraComboEditor.Value)
    End Sub

End Class
