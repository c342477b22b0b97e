' The load of VbsSettings' stored settings, which OkUltraButton_Click writes, back into the dialog.
Partial Public Class VbsSettings

    ''' <summary>
    ''' Each value comes from the registry key that OkUltraButton_Click writes, one field at a time,
    ''' and the first exception skips every field after it, leaving those at their designer values.
    ''' </summary>
    Private Sub VbsSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            MyDocumentsCompanyFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Företag"
            ' The stored connection string is loaded into myConnectionString so that pressing OK
            ' without picking a company file writes the same value back.
            myConnectionString = CStr(If(GetRegistryValue("ConnectionString", "", "Integration\Visma Business\Client", "BelvoDex"), ""))
            ' Doubling the ampersand reverses the Replace done on save, so a stored name "A & B"
            ' shows as "A && B" and is saved again as "A & B".
            BelvoDexCompayRequiredTextEditor.Text = CStr(If(GetRegistryValue("ClientName", "", "Integration\Visma Business\Client", "BelvoDex"), "")).Replace("&", "&&")

            ' Interval, Start and Stop are not read from the registry in this method; those combos
            ' get their contents only through Schedule.FillCombos.
            Schedule.FillCombos(ScheduleFromTimeUltraCombo, ScheduleToTimeUltraCombo, ScheduleIntervalUltraCombo, "Visma Business")
            ScheduleActiveUltraCheckEditor.Checked = GetRegistryValue("Active", False, "Integration\Visma Business\Schedule", "BelvoDex")
            ConnectionServerTextEditor.Text = GetRegistryValue("Server", "", "Integration\Visma Business\Connection", "BelvoDex")
            ' An empty stored port loads as empty text, and saving runs CLng on it, so OK fails
            ' until a number is entered.
            ConnectionPortTextEditor.Text = GetRegistryValue("Port", "", "Integration\Visma Business\Connection", "BelvoDex")
            ConnectionUsernameTextEditor.Text = GetRegistryValue("Username", "", "Integration\Visma Business\Connection", "BelvoDex")
            ConnectionPasswordTextEditor.Text = GetRegistryValue("Password", "", "Integration\Visma Business\Connection", "BelvoDex")
            ConnectionTimeoutTextEditor.Text = GetRegistryValue("Timeout", "", "Integration\Visma Business\Connection", "BelvoDex")
            ConnectionSoapVersionTextEditor.Text = GetRegistryValue("SOAPVersion", "", "Integration\Visma Business\Connection", "BelvoDex")
            ' Checking UseSsl fires its CheckedChanged handler, which disables the port field and
            ' writes the https address into InfoUltraLabel.
            ConnectionUseSslUltraCheckEditor.Checked = GetRegistryValue("UseSsl", False, "Integration\Visma Business\Connection", "BelvoDex")
            ConnectionCompanyNoRequiredTextEditor.Text = GetRegistryValue("CompanyNo", "", "Integration\Visma Business\Connection", "BelvoDex")
            ItemUnitPriceInclVatUltraOptionSet.Value = GetRegistryValue("PriceInclVat", Nothing, "Integration\Visma Business\Price", "BelvoDex")
            PaymentCashRequiredTextEditor.Text = GetRegistryValue("Cash", "", "Integration\Visma Business\Payment", "BelvoDex")
            PaymentCardRequiredTextEditor.Text = GetRegistryValue("Creditcard", "", "Integration\Visma Business\Payment", "BelvoDex")
            PaymentGiftcardRequiredTextEditor.Text = GetRegistryValue("Giftcard", "", "Integration\Visma Business\Payment", "BelvoDex")
            PaymentAutogiroRequiredTextEditor.Text = GetRegistryValue("Autogiro", "", "Integration\Visma Business\Payment", "BelvoDex")
            PaymentRoundingRequiredTextEditor.Text = GetRegistryValue("Rounding", "", "Integration\Visma Business\Payment", "BelvoDex")
            ' Setting these boxes can fire the Transfer and PickNow CheckedChanged handlers, which
            ' enable, disable or clear PickNow and Release.
            OrderTransferUltraCheckEditor.Checked = GetRegistryValue("Transfer", False, "Integration\Visma Business\Order", "BelvoDex")
            OrderPickNowUltraCheckEditor.Checked = GetRegistryValue("PickNow", False, "Integration\Visma Business\Order", "BelvoDex")
            OrderReleaseUltraCheckEditor.Checked = GetRegistryValue("Release", False, "Integration\Visma Business\Order", "BelvoDex")
            OrderInvoiceUltraCheckEditor.Checked = GetRegistryValue("Invoice", False, "Integration\Visma Business\Order", "BelvoDex")
            OrderAccountingUltraCheckEditor.Checked = GetRegistryValue("DirectPost", False, "Integration\Visma Business\Order", "BelvoDex")
            ' These fallbacks of 100 and 0 match the values OkUltraButton_Click fills into empty
            ' batch fields.
            OrderBatchSizeRequiredTextEditor.Text = GetRegistryValue("BatchSize", 100, "Integration\Visma Business\Order", "BelvoDex")
            OrderBatchDateRequiredTextEditor.Text = GetRegistryValue("BatchDate", 0, "Integration\Visma Business\Order", "BelvoDex")
            OrderTypeUltraCombo.Value = GetRegistryValue("OrderType", Nothing, "Integration\Visma Business\Order", "BelvoDex")
            OrderCopiesAllowedUltraCheckEditor.Checked = GetRegistryValue("AllowCopies", False, "Integration\Visma Business\Order", "BelvoDex")
            CustomerNoRequiredTextEditor.Text = GetRegistryValue("CashReceiptCustomerNo", "", "Integration\Visma Business\Other", "BelvoDex")
            WarehouseRequiredTextEditor.Text = GetRegistryValue("Warehouse", "", "Integration\Visma Business\Other", "BelvoDex")
            R1UltraTextEditor.Text = GetRegistryValue("R1", "", "Integration\Visma Business\Other", "BelvoDex")
            ' If no path is stored, the log folder defaults to BelvoDex\Loggfiler under the user's
            ' documents. OkUltraButton_Click creates it if it does not exist.
            LogPathRequiredTextEditor.Text = GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Loggfiler", "Log", "BelvoDex")
            EmailRequiredTextEditor.Text = GetRegistryValue("Email", "", "Log", "BelvoDex")

            ' The handler ignores sender and e, so calling it with Nothing stacks the group boxes
            ' once after their contents are loaded.
            GroupBox_ExpandedStateChanged(Nothing, Nothing)
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
End Class
