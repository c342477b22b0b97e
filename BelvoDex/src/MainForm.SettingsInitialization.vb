' Loads the till's stored settings into the settings screens of the main form and writes back
' defaults for any setting column that is still empty. InitializeSettings reads the first row of
' SettingsTable together with ClientTable, AccountTable, VAT rows and registry values, then fills
' checkboxes, text boxes, account combos and the payment-provider user controls. Empty columns get
' a default and, for most of them, raise a flag, so that one SettingsSave call runs at the end in
' the Finally block even when a later step failed. BulkPayTable is a separate helper that merges
' payment rows sharing the same first-column value, and SieHandler_StatusMessage relays a
' handler's progress text to the status bar.
Imports BelvoDex.Common
Imports System.Web
Imports BelvoDex.Design.Wizard
Imports BelvoDex.Core
Imports BelvoDex.Core.DatabaseDefinitions
Imports BelvoDex.Core.BaseForms
Imports BelvoDex.Core.IphoneDefinitions
Imports BelvoDex.Sync.VismaNET
Imports System.DirectoryServices.AccountManagement
Imports BelvoDex.Sync.VismaAdministration
Imports BelvoDex.Plugins
Imports BelvoDex.Sync.Dynamics

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements IPluginHost

#Region "Variabler"

#End Region

#Region "Procedures"

    ''' <summary>
    ''' Merges rows of inTable that share the same value in its first column, summing Amount and
    ''' CurrencyAmount. For example rows (A, 100, 10), (B, 50, 5) and (A, 20, 2) give (A, 120, 12)
    ''' and (B, 50, 5), in order of first appearance.
    ''' </summary>
    Private Function BulkPayTable(ByVal inTable As DataTable) As DataTable

        ' Clone copies only the schema, so the result starts empty with the same columns, and the
        ' Select filter and ImportRow below work against it.
        Dim result As DataTable = inTable.Clone

        Try

            For Each row As DataRow In inTable.Rows

                ' The key is compared as a quoted string literal in a DataTable filter expression,
                ' so single quotes in the value are doubled to keep the expression valid, e.g.
                ' O'Neil becomes 'O''Neil'.
                Dim rows() As DataRow = result.Select(inTable.Columns(0).ColumnName & "='" & row(0).ToString.Replace("'", "''") & "'")

                ' A match means an earlier row with this key is already in the result; only the
                ' first match is updated, and because every key is imported once there is at most
                ' one.
                If rows.Length > 0 Then

                    'Summera rad

                    rows(0)("Amount") += row("Amount")
                    ' The remaining columns of later duplicates are dropped; the merged row keeps
                    ' all other values of the first row seen with that key.
                    rows(0)("CurrencyAmount") += row("CurrencyAmount")

                Else

                    'Lägg till rad

                    result.ImportRow(row)

                End If

            Next

            ' The input table is left unchanged; callers get a new table.
            Return result

        Catch ex As Exception

            ' On any failure the rows merged so far are still returned, so a caller can receive a
            ' partly summed table after the error has been reported.
            ErrorHandler(ex, "BulkPayTable")

            ' Returning here rather than rethrowing means this function never throws to its
            ' caller.
            Return result

        End Try

    End Function





#End Region

    ''' <summary>
    ''' Forwards each status message from SieHandler to the status bar; any exception is swallowed
    ''' so that a display problem cannot interrupt the raising handler.
    ''' </summary>
    Private Sub SieHandler_StatusMessage(ByVal message As String) Handles SieHandler.StatusMessage

        Try

            SetStatusText(message)

        Catch ex As Exception

        End Try

    End Sub

#Region "Initialize"

    ''' <summary>
    ''' Fills the settings controls from the database and registry and repairs empty setting
    ''' columns. It assumes SettingsTable and ClientTable each have at least one row; if not, the
    ''' first access throws, ErrorHandler reports it and the Finally block still restores the UI
    ''' state.
    ''' </summary>
    Private Sub InitializeSettings()

        Tools.WriteConsole("")

        ' Set by any default applied below, so the save happens only once and only when something
        ' was actually changed.
        Dim ShouldSaveSettings As Boolean = False

        Try

            ' Held True for the whole load and cleared in Finally, even on failure, so code that
            ' checks it can tell programmatic changes from user edits.
            myInitializeSettings = True
            ' Paired with StatusbarDataPanel(False) in Finally, so the status indicator is always
            ' reset.
            StatusbarDataPanel(True)

            ' SettingsTable is replaced with a fresh load on every call, so edits not yet saved in
            ' the previous instance are discarded.
            SettingsTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)

            DisplayWelcomeTextBox.Text = SettingsTable.Rows(0)("CashWelcomeMessage")

            Globals.Logg("Kontrollerar inställningar", "BelvoDex")

            OpenCashDrawerAlwaysCheckBox.Checked = Core.Tools.GetRegistryValue("AlwaysOpenCashDrawer", False, "CashDrawer", "BelvoDex")

            ' The following blocks give each empty column a default and mark the settings for
            ' saving, so the later reads that convert these values to Boolean or numbers do not
            ' meet DBNull.
            If SettingsTable.Rows(0)("ReceiptLogoFontName") Is DBNull.Value Then
                SettingsTable.Rows(0)("ReceiptLogoFontName") = "Microsoft Sans Serif"
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("ReceiptLogoFontSize") Is DBNull.Value Then
                SettingsTable.Rows(0)("ReceiptLogoFontSize") = 20
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("ReceiptLogoFontStyle") Is DBNull.Value Then
                ' FontStyle value 1 is Bold in System.Drawing.FontStyle.
                SettingsTable.Rows(0)("ReceiptLogoFontStyle") = 1
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("PrintStockCostAtDayslip") Is DBNull.Value Then
                SettingsTable.Rows(0)("PrintStockCostAtDayslip") = 0
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("WeDontUseCashMoney") Is DBNull.Value Then
                SettingsTable.Rows(0)("WeDontUseCashMoney") = 0
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("WeDontUseGiftCard") Is DBNull.Value Then
                SettingsTable.Rows(0)("WeDontUseGiftCard") = 0
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("PrintArticleGroupStatisticsOnReport") Is DBNull.Value Then
                SettingsTable.Rows(0)("PrintArticleGroupStatisticsOnReport") = 1
                ShouldSaveSettings = True
            End If

            ' Only this column is guarded by its own Try, so an exception here is ignored and the
            ' remaining defaults are still applied.
            Try

                If SettingsTable.Rows(0)("PrintUserStatisticsOnReport") Is DBNull.Value Then
                    SettingsTable.Rows(0)("PrintUserStatisticsOnReport") = 1
                    ShouldSaveSettings = True
                End If

            Catch ex As Exception

            End Try


            If SettingsTable.Rows(0)("RoundCardPayments") Is DBNull.Value Then
                SettingsTable.Rows(0)("RoundCardPayments") = 0
                ShouldSaveSettings = True
            End If

            If SettingsTable.Rows(0)("UseGiftCards") Is DBNull.Value Then
                SettingsTable.Rows(0)("UseGiftCards") = 1
                ShouldSaveSettings = True
            End If

            PrintArticleNoOnReceiptsCheckBox.Checked = Core.Tools.GetRegistryValue("PrintArticleNumbersOnReceipt", False, "Settings", "BelvoDex")

            PrintArticleGroupNameOnReceiptCheckBox.Checked = Core.Tools.GetRegistryValue("PrintArticleGroupOnReceipt", False, "Settings", "BelvoDex")

            Dim Font As Font

            Try

                ' Size is converted to Single and style cast to FontStyle; an unknown font name or
                ' an invalid size throws and the labels simply keep their current font.
                Font = New System.Drawing.Font(SettingsTable.Rows(0)("ReceiptLogoFontName").ToString, CSng(SettingsTable.Rows(0)("ReceiptLogoFontSize")), CType(SettingsTable.Rows(0)("ReceiptLogoFontStyle"), System.Drawing.FontStyle))

                ReceiptControl.HeaderLabel.Font = Font

                FontSampleLabel.Font = Font

            Catch ex As Exception

            End Try

            ' The checkbox is driven by the registry value named DontPrintNameOnReceipt, not by a
            ' SettingsTable column.
            UseLogoCheckBox.Checked = Core.Tools.GetRegistryValue("DontPrintNameOnReceipt", False, "Cash", "BelvoDex")

            ' Builds a three-line sample: street, zip code and city on the first line, then phone,
            ' then organisation number, each taken from the first ClientTable row.
            SampleAddressLabel.Text = String.Format("{0}, {1} {2}", ClientTable.Rows(0)("PostalAddress1"), ClientTable.Rows(0)("PostalZipCode"), ClientTable.Rows(0)("PostalCity")) & ControlChars.NewLine & String.Format("Tel {0}", ClientTable.Rows(0)("Phone")) & ControlChars.NewLine & String.Format("Org.nr {0}", ClientTable.Rows(0)("OrgNumber"))
            ReceiptAdvertisingTextOnTopTextBox.Text = SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnTop").ToString
            ReceiptAdvertisingTextOnBottomTextBox.Text = SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnBottom").ToString

            ' The barcode reader mode is chosen by priority: None wins over KeyWedge, and serial
            ' is the fallback when neither registry flag is set.
            If Core.Tools.GetRegistryValue("None", False, "BarCodeReader", "BelvoDex") Then
                BarCodeNoneRadioButton.Checked = True
            ElseIf Core.Tools.GetRegistryValue("KeyWedge", False, "BarCodeReader", "BelvoDex") Then
                BarCodeKeyWedgeRadioButton.Checked = True
            Else
                BarCodeSerielRadioButton.Checked = True
            End If

            ' The activate option is only usable in serial mode, and while it is checked the port
            ' and advanced settings are locked.
            BarCodeActivateCheckBox.Enabled = BarCodeSerielRadioButton.Checked
            BarCodeReaderCOMPortComboBox.Enabled = Not BarCodeActivateCheckBox.Checked
            BarCodeAdvanceSettingsLinkLabel.Enabled = Not BarCodeActivateCheckBox.Checked

            ' A key-wedge reader needs no port activation, so the activate option is cleared in
            ' that mode.
            If BarCodeKeyWedgeRadioButton.Checked Then
                BarCodeActivateCheckBox.Checked = False
            End If

            ' The display port and welcome text can only be edited while the display option is
            ' unchecked.
            DisplayComPortComboBox.Enabled = Not DisplayCheckBox.Checked
            DisplayPortLinkLabel.Enabled = Not DisplayCheckBox.Checked
            DisplayWelcomeTextBox.Enabled = Not DisplayCheckBox.Checked

            CashShowAmountDialogCheckBox.Checked = SettingsTable.Rows(0)("CashShowAmount")

            ClientNameTextBox.Text = ClientTable.Rows(0)("Name").ToString
            ClientCorpNameTextBox.Text = ClientTable.Rows(0)("OrgName").ToString

            FontSampleLabel.Text = ClientTable.Rows(0)("Name").ToString
            ClientPostalAddress1TextBox.Text = ClientTable.Rows(0)("PostalAddress1").ToString
            ClientPostalZipCodeTextBox.Text = ClientTable.Rows(0)("PostalZipCode").ToString
            ClientPostalCityTextBox.Text = ClientTable.Rows(0)("PostalCity").ToString
            ClientPhoneTextBox.Text = ClientTable.Rows(0)("Phone").ToString
            ClientOrgNumberTextBox.Text = ClientTable.Rows(0)("OrgNumber").ToString
            ' The client name is editable only outside demo mode; the organisation number is never
            ' editable here.
            ClientNameTextBox.ReadOnly = IsDemo
            ClientOrgNumberTextBox.ReadOnly = True

            Globals.GetAccountRow(0)

            WeDontUseCashMoneyCheckBox.Checked = SettingsTable.Rows(0)("WeDontUseCashMoney")
            WeDontUseGiftCardCheckBox.Checked = SettingsTable.Rows(0)("WeDontUseGiftCard")
            RoundCardPaymentsCheckBox.Checked = SettingsTable.Rows(0)("RoundCardPayments")

            ' When either of these two licensed apps is present, article group statistics are
            ' forced off regardless of the stored value.
            If LicenseInfo.IsAppPresent("EEKONOMI") Or LicenseInfo.IsAppPresent("VISMANET") Then
                PrintArticleGroupStatisticsOnReportCheckBox.Checked = False
            Else
                PrintArticleGroupStatisticsOnReportCheckBox.Checked = SettingsTable.Rows(0)("PrintArticleGroupStatisticsOnReport")
            End If

            PrintUserSalesOnReportCheckBox.Checked = SettingsTable.Rows(0)("PrintUserStatisticsOnReport")

            UseGiftCardsCheckBox.Checked = SettingsTable.Rows(0)("UseGiftCards")

            ' The same licence check forces printing of stock cost on the day slip off.
            If LicenseInfo.IsAppPresent("EEKONOMI") Or LicenseInfo.IsAppPresent("VISMANET") Then
                PrintCostAccountsUltraCheckEditor.Checked = False
            Else
                PrintCostAccountsUltraCheckEditor.Checked = SettingsTable.Rows(0)("PrintStockCostAtDayslip")
            End If

            ' The idle shutdown hours come from the registry, with 3 passed as the fallback
            ' argument.
            IdleShutdownHoursUltraNumericEditor.Value = Core.Tools.GetRegistryValue("IdleShutdownHours", 3, "Settings", "BelvoDex")

            ' An empty token is written as an empty string so the text box assignment does not
            ' fail; this does not raise ShouldSaveSettings.
            If SettingsTable.Rows(0)("PersonalkollenToken") Is DBNull.Value Then SettingsTable.Rows(0)("PersonalkollenToken") = ""
            myPersonalkollenSettingsUserControl.Token.Text = SettingsTable.Rows(0)("PersonalkollenToken")

            ' Each account combo is bound to AccountTable with Number as both value and display
            ' text, and DataSource is assigned before Value so the stored account number is
            ' matched against the bound list.
            With CashPaymentAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("CashAccountNumber")

            End With

            With CardPaymentAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("CardAccountNumber")

            End With

            With GiftCertificateAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("GiftCertificateAccountNumber")

            End With
            With GiftcardPurchaseUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("GiftcardPurchaseAccountNumber")

            End With
            With AbstractionAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("AbstractionAccountNumber")

            End With
            With RoundOffAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("RoundOffAccountNumber")

            End With
            ' The three VAT combos take their account from VAT rows 1 to 3 instead of from
            ' SettingsTable.
            With Vat1AccountNumerUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = GetVatRow(1)("AccountNumber")

            End With
            With Vat2AccountNumerUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = GetVatRow(2)("AccountNumber")

            End With
            With Vat3AccountNumerUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = GetVatRow(3)("AccountNumber")

            End With
            With StockAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("StockAccountNumber")

            End With
            With DiffAccountNumberUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("DiffAccountNumber")

            End With

            ' IPHONE INSTÄLLNINGAR
            myIphoneUserControl.SetClientSettings(ClientTable.Rows(0))

            ' FAKTURA
            With InvoiceAccountUltraComboEditor
                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("InvoiceAccountNumber")
            End With

            ' AUTOGIRO
            With AutogiroAccountUltraComboEditor

                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("AutogiroAccountNumber")

            End With

            With CouponAccountUltraComboEditor
                .ValueMember = "Number"
                .DisplayMember = "Number"
                .DataSource = AccountTable
                .Value = SettingsTable.Rows(0)("CouponAccountNumber")
            End With

            ' This block runs only when the user control has been created; its empty columns get
            ' defaults that, like the other provider defaults below, do not raise
            ' ShouldSaveSettings, so they reach the database only if a save happens for another
            ' reason.
            If Not mySveaEkonomiUserControl Is Nothing Then


                If SettingsTable.Rows(0)("SveaEkonomiMerchantId") Is DBNull.Value Then SettingsTable.Rows(0)("SveaEkonomiMerchantId") = ""
                If SettingsTable.Rows(0)("SveaEkonomiMerchantPassword") Is DBNull.Value Then SettingsTable.Rows(0)("SveaEkonomiMerchantPassword") = ""
                If SettingsTable.Rows(0)("SveaEkonomiAccountNumber") Is DBNull.Value Then SettingsTable.Rows(0)("SveaEkonomiAccountNumber") = 1588

                With mySveaEkonomiUserControl

                    .MerchantId.Text = SettingsTable.Rows(0)("SveaEkonomiMerchantId")
                    .Password.Text = SettingsTable.Rows(0)("SveaEkonomiMerchantPassword")

                    With .AccountNumberUltraComboEditor

                        .ValueMember = "Number"
                        .DisplayMember = "Number"
                        .DataSource = AccountTable
                        .Value = SettingsTable.Rows(0)("SveaEkonomiAccountNumber")

                    End With

                End With

            End If

            With mySettingsSamportUserControl

                ' When the IP entry yields Nothing, the four terminal values are copied once from
                ' SettingsTable into the registry; after that, the registry is the source these
                ' controls read from.
                If Tools.GetRegistryValue("IP", Nothing, "Bambora", "BelvoDex") Is Nothing Then
                    Tools.SetRegistryValue("IP", SettingsTable.Rows(0)("SamportIp"), "Bambora", "BelvoDex")
                    Tools.SetRegistryValue("COM", SettingsTable.Rows(0)("SamportComPort"), "Bambora", "BelvoDex")
                    Tools.SetRegistryValue("Active", SettingsTable.Rows(0)("SamportActivate"), "Bambora", "BelvoDex")
                    Tools.SetRegistryValue("ByCOM", SettingsTable.Rows(0)("SamportByCOM"), "Bambora", "BelvoDex")
                End If

                ' The values passed here as the second argument are used for the controls only.
                .TerminalIpNumberUltraMaskedEdit.Value = Tools.GetRegistryValue("IP", "0.0.0.0", "Bambora", "BelvoDex")
                .numComPort.Value = Tools.GetRegistryValue("COM", 1, "Bambora", "BelvoDex")
                .ActivateCheckBox.Checked = Tools.GetRegistryValue("Active", 0, "Bambora", "BelvoDex")
                .rbByCom.Checked = Tools.GetRegistryValue("ByCOM", 0, "Bambora", "BelvoDex")
                ' By IP is set as the opposite of by COM, so exactly one connection mode is
                ' selected.
                .rbByIp.Checked = Not .rbByCom.Checked

            End With

            With myKlarnaSettingsUserControl

                ' Empty merchant fields are set to empty strings before they are shown, so the
                ' text boxes never receive DBNull.
                If SettingsTable.Rows(0)("KlarnaMerchantId") Is DBNull.Value Then SettingsTable.Rows(0)("KlarnaMerchantId") = ""
                .MerchantId.Text = SettingsTable.Rows(0)("KlarnaMerchantId")

                If SettingsTable.Rows(0)("KlarnaMerchantPassword") Is DBNull.Value Then SettingsTable.Rows(0)("KlarnaMerchantPassword") = ""
                .Password.Text = SettingsTable.Rows(0)("KlarnaMerchantPassword")

                ' Only Value is set on these account combos here; their value and display members
                ' and data source are not assigned in this method.
                If SettingsTable.Rows(0)("KlarnaAccountNumber") Is DBNull.Value Then SettingsTable.Rows(0)("KlarnaAccountNumber") = 1585
                .AccountNumberUltraComboEditor.Value = SettingsTable.Rows(0)("KlarnaAccountNumber")

            End With

            With mySwishSettingsUserControl

                ' The Swish number and its account get fixed defaults when empty, again without
                ' raising ShouldSaveSettings.
                If SettingsTable.Rows(0)("SwishNumber") Is DBNull.Value Then SettingsTable.Rows(0)("SwishNumber") = "1231181189"
                .SwishNumber.Text = SettingsTable.Rows(0)("SwishNumber")

                If SettingsTable.Rows(0)("SwishAccountNumber") Is DBNull.Value Then SettingsTable.Rows(0)("SwishAccountNumber") = 1588
                .AccountNumberUltraComboEditor.Value = SettingsTable.Rows(0)("SwishAccountNumber")

            End With

        Catch ex As Exception

            ' Any failure stops the rest of the load, so controls after the failing step keep
            ' their previous values.
            ErrorHandler(ex, "InitializeSettings")

        Finally

            ' Runs whether or not loading succeeded, restoring the status bar and clearing the
            ' loading flag.
            StatusbarDataPanel(False)
            ' The flag is cleared before saving, so the save itself is not treated as part of the
            ' load.
            myInitializeSettings = False

            ' Defaults applied before a failure are still saved, because this line sits in
            ' Finally.
            If ShouldSaveSettings Then SettingsSave()

        End Try

    End Sub

#End Region

End Class
