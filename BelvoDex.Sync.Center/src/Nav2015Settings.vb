' Handles the lifecycle of a settings dialog that reads and writes all its values through
' Tools.SetRegistryValue and Tools.GetRegistryValue, under RegistryLocation subkeys and
' Globals.OfficeApplicationName. When the dialog is shown, it replays several change handlers so
' dependent controls match the values already loaded, restores the saved company in the combo and
' puts focus on the first relevant editor. The OK button checks the log folder first, then writes
' every field in one long sequence and closes with DialogResult.OK. Closing, by OK or otherwise,
' stores the expanded state of each group box and the dialog size so the next opening can restore
' the layout.
Imports BelvoDex.Core
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Dynamics.NAV.Objects
Imports BelvoDex.Sync.VismaNET
Imports BelvoDex.Sync.Visma
Imports BelvoDex.Integration
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports Infragistics.Win

Partial Public Class Nav2015Settings
   Inherits System.Windows.Forms.Form

#Region " Form stuff "

   ''' <summary>
   ''' Runs on every close path, including the Close call at the end of OkUltraButton_Click and a
   ''' cancel, so layout state is saved even when the settings themselves are not.
   ''' </summary>
   Private Sub Nav2015Settings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      Try
         ' Each group box's Expanded flag goes to its own value under the SettingsDialog subkey,
         ' one call per group; a new group box needs a matching line here to keep its state
         ' between sessions.
         Tools.SetRegistryValue("ExpandGroupConnection", ConnectionUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupWebService", WebServicesUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupSettings", SettingsUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupPrice", PriceUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupBelvoDex", BelvoDexUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupSchedule", ScheduleUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupAccounts", AccountsUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupLog", LogUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupCustomer", CustomerUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("ExpandGroupRepVat", RepVatUltraExpandableGroupBox.Expanded, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)

         ' Width and Height are stored from the form's current size at the moment of closing.
         Tools.SetRegistryValue("Width", Width, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Height", Height, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)

         ' Top and Left are written with Nothing rather than the form's Location, so whatever
         ' SetRegistryValue does with Nothing decides what a later read of these keys returns.
         Tools.SetRegistryValue("Top", Nothing, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Left", Nothing, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName)
      Catch ex As Exception
         ' Any failure while writing stops the remaining writes, but the form still closes because
         ' the exception is handled here rather than rethrown.
         Globals.ErrorHandler(ex, Nothing)
      End Try

   End Sub

   ''' <summary>
   ''' Keeps two layout details in step with the form size; any exception, such as the combo having
   ''' no band or column yet, is swallowed without a message.
   ''' </summary>
   Private Sub Nav2015Settings_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
      Try
         ' The first column of the company drop-down is stretched to the combo's full width, so a
         ' single-column list fills the drop-down.
         CompaniesUltraCombo.DisplayLayout.Bands(0).Columns(0).Width = CompaniesUltraCombo.Width
         ' The first column of TableLayoutPanel2 is given the same width as the first column of
         ' TableLayoutPanel1, so the labels in both panels line up.
         Me.TableLayoutPanel2.ColumnStyles(0).Width = Me.TableLayoutPanel1.ColumnStyles(0).Width
      Catch
      End Try
   End Sub

   ''' <summary>
   ''' Runs once, after the form is first displayed, to bring dependent controls into line with the
   ''' loaded values before the user interacts.
   ''' </summary>
   Private Sub Nav2015Settings_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
      Try
         ' The wait cursor is set and DoEvents lets it paint before the handler calls and the
         ' company lookup below, which may take time; the Finally block always resets it.
         Me.Cursor = Cursors.WaitCursor
         Application.DoEvents()

         ' The change handlers are called directly with Nothing for sender and e, so each of them
         ' must work without those arguments and read the control states directly.
         GroupBox_ExpandedStateChanged(Nothing, Nothing)
         UseSalesPricesUltraCheckEditor_CheckedChanged(Nothing, Nothing)
         ItemUnitPriceInclVatUltraOptionSet_ValueChanged(Nothing, Nothing)
         ServerUltraTextEditor_TextChanged(Nothing, Nothing)

         PostSalesDocUltraCheckEditor_CheckedChanged(Nothing, Nothing)

         ' The location combo is usable only while the stockkeeping-unit option is off, matching
         ' the UseStockkeepingUnitList value saved in OkUltraButton_Click.
         LocationUltraCombo.Enabled = (Not UseStockkeepingUnitListUltraCheckEditor.Checked)

         ' The default "" means a missing Company value skips the lookup, and the Nothing check
         ' guards against the registry value itself being Nothing.
         Dim selectedCompany As String = CStr(Tools.GetRegistryValue("Company", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName))
         If selectedCompany IsNot Nothing Then
            If selectedCompany.Length > 0 Then
               ' Companies are loaded only when a company was saved before, so a first-time setup
               ' does not query the server until the user asks for it.
               GetCompanies()

               ' Every row whose first cell matches the saved name exactly (case-sensitive) is
               ' activated and selected. If several rows match, the last one stays active, and a
               ' row with a Nothing first cell raises an error, which is passed to ErrorHandler
               ' and skips the focus step.
               For Each row As UltraGridRow In CompaniesUltraCombo.Rows
                  If row.Cells(0).Value.ToString.Equals(selectedCompany) Then
                     row.Activate()
                     row.Selected = True
                  End If
               Next
            End If
         End If

         ' Focus goes to the first editor that applies: the company-name field if its group is
         ' open; otherwise the server field when it is empty and the connection group is open;
         ' otherwise the sales-price check box. If none of these applies, focus is not moved.
         If BelvoDexUltraExpandableGroupBox.Expanded Then
            BelvoDexCompayRequiredTextEditor.Focus()
         ElseIf ServerUltraTextEditor.TextLength = 0 And ConnectionUltraExpandableGroupBox.Expanded Then
            ServerUltraTextEditor.Focus()
         ElseIf PriceUltraExpandableGroupBox.Expanded Then
            UseSalesPricesUltraCheckEditor.Focus()
         End If

      Catch ex As Exception
         Globals.ErrorHandler(ex, Nothing)
      Finally
         Me.Cursor = Cursors.Default

      End Try
   End Sub

   ''' <summary>
   ''' Validation happens before anything is saved: if the log folder cannot be created, the user is
   ''' told and no registry value is written.
   ''' </summary>
   Private Sub OkUltraButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkUltraButton.Click

      Try
         ' Directory.Exists returns False for an empty or malformed path, and CreateDirectory then
         ' throws, which lands in the Catch below.
         If Not System.IO.Directory.Exists(LogPathRequiredTextEditor.Text) Then
            System.IO.Directory.CreateDirectory(LogPathRequiredTextEditor.Text)
         End If
      Catch ex As Exception
         ' Exit Sub leaves the dialog open with DialogResult unchanged, so the user can correct
         ' the log path and press OK again.
         MsgBox("Katalog för loggfiler är felaktig! - Kontrollera inställningarna på nytt.", MsgBoxStyle.Critical, "Inställningar")
         Exit Sub
      End Try

      ' The writes below run one by one with no rollback, so an exception part-way through, such
      ' as a non-numeric fetch size, leaves the earlier keys already updated and the dialog open.
      ' In the client name each "&&" is reduced to "&" before saving, so "A&&B" is stored as
      ' "A&B".
      Try
         'ClientName.
         Tools.SetRegistryValue("ClientName", BelvoDexCompayRequiredTextEditor.Text.Replace("&&", "&"), RegistryLocation & "\Client", Globals.OfficeApplicationName)

         'Saving the connectionstring.
         Tools.SetRegistryValue("ConnectionString", myConnectionString, RegistryLocation & "\Client", Globals.OfficeApplicationName)

         'Connection settings.
         Tools.SetRegistryValue("Active", ScheduleActiveUltraCheckEditor.Checked, RegistryLocation & "\Schedule", Globals.OfficeApplicationName)
         ' CType to Short turns a Nothing combo value into 0, and throws for a value that is not
         ' numeric, which stops the save at this point.
         Tools.SetRegistryValue("Interval", CType(ScheduleIntervalUltraCombo.Value, Short), RegistryLocation & "\Schedule", Globals.OfficeApplicationName)
         ' When the combo value is a DateTime, the HH:mm format gives a 24-hour string, for
         ' example 14:05 becomes "14:05". When the value is a string, the format is ignored and
         ' the string is stored unchanged.
         Tools.SetRegistryValue("Start", String.Format("{0:HH:mm}", ScheduleFromTimeUltraCombo.Value), RegistryLocation & "\Schedule", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Stop", String.Format("{0:HH:mm}", ScheduleToTimeUltraCombo.Value), RegistryLocation & "\Schedule", Globals.OfficeApplicationName)

         ' The connection values are stored as the raw text of the editors, with no trimming or
         ' validation; Port stays a string even though it looks numeric.
         Tools.SetRegistryValue("Server", ServerUltraTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Port", PortUltraTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Domain", DomainRequiredTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Username", UserNameUltraTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Password", PasswordUltraTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Instance", InstanceUltraTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("UseSsl", UseSslUltraCheckEditor.Checked, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         ' The company is stored as the combo's display text, the same value that
         ' Nav2015Settings_Shown compares against the first cell of each row when it reopens.
         Tools.SetRegistryValue("Company", CompaniesUltraCombo.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Version", VersionUltraCombo.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         ' FetchSize and Timeout go through CInt, so empty or non-numeric text throws here, after
         ' all the earlier connection values have already been written.
         Tools.SetRegistryValue("FetchSize", CInt(FetchSizeRequiredTextEditor.Text), RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Timeout", CInt(Timeout.Text), RegistryLocation & "\Connection", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Tenant", TenantUltraTextEditor.Text, RegistryLocation & "\Connection", Globals.OfficeApplicationName)

         'WebServices.
         Tools.SetRegistryValue("Item_Card", Item_CardUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         ' These keys under WebServices hold an on/off flag per service, and the same key names
         ' are used again under WebServices\Names for the service names, so both sections must be
         ' kept in step when a service is added.
         Tools.SetRegistryValue("Item_Categories", Item_CategoriesUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Cross_Reference_Entries", Item_Cross_Reference_EntriesUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Identifiers_List", Item_Identifiers_ListUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Customer_Card", Customer_CardUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Location_List", Location_ListUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("VAT_Posting_Setup", VAT_Posting_SetupUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Prices", Sales_PricesUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Order", Sales_OrderUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Order_List", Sales_Order_ListUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Invoice", Sales_InvoiceUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Product_Groups", ProductGroupsUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Post_Sales_Doc", PostSalesDocUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Ledger_Entries", ItemLedgerEntriesUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Stockkeeping_Unit_list", Stockkeeping_Unit_ListUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Line_Discounts", Sales_Line_DiscountsUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Units_of_Measure", ItemUnitsOfMeasureUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Gen_Product_Posting_Groups", GenProductPostingGroupsUltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
         ' The key Item_Variants is filled from Variant_UltraCheckEditor, a control name that does
         ' not follow the key name as the other controls do.
         Tools.SetRegistryValue("Item_Variants", Variant_UltraCheckEditor.Checked, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)

         'WebServices Names
         Tools.SetRegistryValue("Item_Card", ItemCardRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         ' This section holds the text of each service name, written under the same value names as
         ' the flags but in the Names subkey, so the two never overwrite each other.
         Tools.SetRegistryValue("Item_Categories", ItemCategoriesRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Cross_Reference_Entries", ItemCrossReferenceRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Identifiers_List", ItemIdentifiersListRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Customer_Card", CustomerCardRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Location_List", LocationListRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("VAT_Posting_Setup", VatPostingSetupRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Order", SalesOrderRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Prices", SalesPricesRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Order_List", SalesOrderListRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Invoice", SalesInvoiceRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Product_Groups", ProductGroupsRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Post_Sales_Doc", PostSalesDocRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Ledger_Entries", ItemLedgerEntriesRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Stockkeeping_Unit_list", Stockkeeping_Unit_ListRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Sales_Line_Discounts", Sales_Line_DiscountsRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Units_of_Measure", ItemUnitsOfMeasureRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Gen_Product_Posting_Groups", GenProductPostingGroupsRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Item_Variants", VariantRequiredTextEditor.Text, RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName)


         'Settings.
         Tools.SetRegistryValue("LocationCode", LocationUltraCombo.Text, RegistryLocation, Globals.OfficeApplicationName)
         ' The general settings go directly under RegistryLocation itself, not under a subkey.
         Tools.SetRegistryValue("CustomerNo", CustomerNumberUltraTextEditor.Text, RegistryLocation, Globals.OfficeApplicationName)
         ' The option set's Value is passed as it is, so the stored type is whatever that option
         ' set holds, not a Boolean.
         Tools.SetRegistryValue("UnitPriceIsInclVat", ItemUnitPriceInclVatUltraOptionSet.Value, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("SalesPriceUseInsteadOfUnitPrice", UseSalesPricesUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("DeliverOrder", DeliverOrdersUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("PostSalesInvoices", PostInvoicesUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         ' This flag is the one Nav2015Settings_Shown reads back from the check box to decide
         ' whether the location combo is enabled.
         Tools.SetRegistryValue("UseStockkeepingUnitList", UseStockkeepingUnitListUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("UseSalesPersonCode", Salesperson_CodeUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("CheckSalesPriceForAllItems", CheckSalesPriceUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("CheckSalesPriceForAllCustomers", CheckSalesPriceForAllCustomersUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("CheckSalesLineDiscounts", CheckSalesLineDiscountUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("GetSearchDescription", SearchDescriptionUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("UseShopItemFieldFilterOnItemCard", ShopItemUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("CreateOrderInRealtime", CreateOrderInRealtimeUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)
         Tools.SetRegistryValue("StockPlaceOnDeliveryNote", StockPlaceOnDeliveryNoteUltraCheckEditor.Checked, RegistryLocation, Globals.OfficeApplicationName)


         'Accounts.
         Tools.SetRegistryValue("CashAtPayment", CashAccountNoRequiredTextEditor.Text, RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
         ' The account numbers are stored as free text from the editors, with no check that they
         ' exist.
         Tools.SetRegistryValue("CreditcardAtPayment", CardAccountNoRequiredTextEditor.Text, RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("GiftcardAtPayment", GiftcardPaymentAccountNoRequiredTextEditor.Text, RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("GiftcardAtSale", GiftcardSalesAccountNoRequiredTextEditor.Text, RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("RoundingOff", DiffAccountNoRequiredTextEditor.Text, RegistryLocation & "\Accounts", Globals.OfficeApplicationName)

         'Log
         Tools.SetRegistryValue("Path", LogPathRequiredTextEditor.Text, "Log", Globals.OfficeApplicationName)
         ' The log settings go under a fixed "Log" key instead of under RegistryLocation.
         ' Destination is always written as 1, whatever the dialog shows, and Path reuses the
         ' folder checked at the start of this method.
         Tools.SetRegistryValue("Destination", 1, "Log", Globals.OfficeApplicationName)
         Tools.SetRegistryValue("Email", EmailRequiredTextEditor.Text, "Log", Globals.OfficeApplicationName)

         'Customer
         Tools.SetRegistryValue("Template", CustomerTemplateNoRequiredTextEditor.Text, RegistryLocation & "\Customer", Globals.OfficeApplicationName)

         'Reparation VAT
         Tools.SetRegistryValue("GenProdPostingGroup", RepProdTemplateUltraCombo.Text, RegistryLocation & "\Reparation VAT", Globals.OfficeApplicationName)
         ' This value comes from RepSetVatProductPostingGroupRequiredTextEditor1, while the
         ' posting group above is taken from the combo's text.
         Tools.SetRegistryValue("SetVatProductPostingGroup", RepSetVatProductPostingGroupRequiredTextEditor1.Text, RegistryLocation & "\Reparation VAT", Globals.OfficeApplicationName)

         ' DialogResult is set before Close so the code that opened the dialog with ShowDialog
         ' sees OK. Close then raises FormClosing, which saves the group states and size.
         DialogResult = DialogResult.OK
         Close()
      Catch ex As Exception
         Globals.ErrorHandler(ex, Nothing)
      End Try

   End Sub

#End Region

End Class
