' Handlers of Visma_eAccounting_SettingsDialog's controls.
Partial Public Class Visma_eAccounting_SettingsDialog

    ''' <summary>
    ''' How receipts go over can only be chosen while they are transferred at all; the customer number and bank accounts
    ''' then follow that choice (HowToTransferReceiptUltraOptionSet_ValueChanged).
    ''' </summary>
    Private Sub TransferReceiptsUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles TransferReceiptsUltraCheckEditor.CheckedChanged
        Try
            HowToTransferReceiptUltraOptionSet.Enabled = TransferReceiptsUltraCheckEditor.Checked
            HowToTransferReceiptUltraOptionSet_ValueChanged(Nothing, Nothing)
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The bank account combos show only the account name; Id is the value and IsActive is not shown.
    ''' </summary>
    Private Sub BankUltraCombo_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BankCashUltraCombo.InitializeLayout, BankCardUltraCombo.InitializeLayout, BankGiftcardUltraCombo.InitializeLayout, BankSwishUltraCombo.InitializeLayout, BankKlarnaUltraCombo.InitializeLayout, BankOtherUltraCombo.InitializeLayout
        Try
            With e.Layout.Bands(0)
                .ColHeadersVisible = False
                If .Columns.Exists("Id") Then .Columns("Id").Hidden = True
                If .Columns.Exists("IsActive") Then .Columns("IsActive").Hidden = True
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
End Class
