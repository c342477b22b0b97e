Imports BelvoDex.Core
Imports BelvoDex.Sync.Dynamics.NAV
Imports Infragistics.Win.UltraWinGrid

' Members of Nav2015Settings: its registry location, the load of the
' stored settings that OkUltraButton_Click and the FormClosing handler write, the company list from the NAV system
' service, the stacking of the group boxes and the handlers of the controls' events.
Partial Public Class Nav2015Settings

    ''' <summary>
    ''' Base registry key for this dialog's settings, read under Globals.OfficeApplicationName. The
    ''' Load handler reads from it directly and from its subkeys \Client, \SettingsDialog,
    ''' \Schedule, \Connection, \WebServices, \WebServices\Names, \Accounts, \Customer and
    ''' \Reparation VAT. The log settings are the exception: they sit under the separate key "Log",
    ''' outside this location.
    ''' </summary>
    Private Const RegistryLocation As String = "Integration\Dynamics NAV"

    ''' <summary>
    ''' Fills every control from the registry when the form loads. Each read passes its own default,
    ''' and many also wrap the result in If(value, default), so a missing value (Nothing) still ends
    ''' up as that default. The whole body shares one Try, so an exception at any step skips every
    ''' later read: those controls keep their designer values, and the error goes to
    ''' Globals.ErrorHandler.
    ''' </summary>
    Private Sub Nav2015Settings_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The company folder is built under the user's Documents folder by appending a fixed
            ' relative path to GetFolderPath(MyDocuments).
            MyDocumentsCompanyFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Företag"
            ' CStr(If(x, "")) turns a missing connection string into an empty string rather than
            ' Nothing.
            myConnectionString = CStr(If(Tools.GetRegistryValue("ConnectionString", "", RegistryLocation & "\Client", Globals.OfficeApplicationName), ""))
            ' Each ampersand in the stored client name is doubled before display, for example
            ' "A&B" becomes "A&&B".
            BelvoDexCompayRequiredTextEditor.Text = CStr(If(Tools.GetRegistryValue("ClientName", "", RegistryLocation & "\Client", Globals.OfficeApplicationName), "")).Replace("&", "&&")

            ' Every group box defaults to expanded when no state is stored. If setting Expanded
            ' changes a box's state, it raises ExpandedStateChanged and
            ' GroupBox_ExpandedStateChanged restacks all boxes. Because that handler walks a fixed
            ' list each time, the order of these assignments does not affect the final layout.
            ConnectionUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupConnection", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            WebServicesUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupWebService", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            SettingsUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupSettings", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            PriceUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupPrice", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            BelvoDexUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupBelvoDex", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            ScheduleUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupSchedule", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            AccountsUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupAccounts", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            LogUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupLog", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            CustomerUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupCustomer", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            RepVatUltraExpandableGroupBox.Expanded = If(Tools.GetRegistryValue("ExpandGroupRepVat", True, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), True)
            ' Width and Height fall back to the form's current size, so a first run keeps the
            ' designer size. Afterwards the dialog reopens at whatever size was last stored.
            Me.Size = New Size(If(Tools.GetRegistryValue("Width", Me.Width, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), Me.Width), If(Tools.GetRegistryValue("Height", Me.Height, RegistryLocation & "\SettingsDialog", Globals.OfficeApplicationName), Me.Height))

            ' The three schedule combos are filled here, with "Dynamics NAV" passed along. Only
            ' the Active flag of the schedule is read in this handler.
            Schedule.FillCombos(ScheduleFromTimeUltraCombo, ScheduleToTimeUltraCombo, ScheduleIntervalUltraCombo, "Dynamics NAV")
            ScheduleActiveUltraCheckEditor.Checked = Tools.GetRegistryValue("Active", False, RegistryLocation & "\Schedule", Globals.OfficeApplicationName)

            ' The fetch size defaults to 1000 and the timeout to 10. Both numbers are assigned
            ' straight to Text and rely on Visual Basic's implicit conversion to string.
            FetchSizeRequiredTextEditor.Text = If(Tools.GetRegistryValue("FetchSize", 1000, RegistryLocation & "\Connection", Globals.OfficeApplicationName), 1000)
            Timeout.Text = If(Tools.GetRegistryValue("Timeout", 10, RegistryLocation & "\Connection", Globals.OfficeApplicationName), 10)
            ' Server, port, domain, user, password, instance, company, version and tenant all
            ' default to an empty string when never stored.
            ServerUltraTextEditor.Text = Tools.GetRegistryValue("Server", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            PortUltraTextEditor.Text = Tools.GetRegistryValue("Port", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            DomainRequiredTextEditor.Text = Tools.GetRegistryValue("Domain", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            UserNameUltraTextEditor.Text = Tools.GetRegistryValue("Username", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            PasswordUltraTextEditor.Text = Tools.GetRegistryValue("Password", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            InstanceUltraTextEditor.Text = Tools.GetRegistryValue("Instance", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            UseSslUltraCheckEditor.Checked = Tools.GetRegistryValue("UseSsl", False, RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            ' Only the text of the company combo is restored here; its list stays empty until
            ' CompaniesUltraCombo_BeforeDropDown fetches it from the server.
            CompaniesUltraCombo.Text = Tools.GetRegistryValue("Company", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            VersionUltraCombo.Text = Tools.GetRegistryValue("Version", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            TenantUltraTextEditor.Text = Tools.GetRegistryValue("Tenant", "", RegistryLocation & "\Connection", Globals.OfficeApplicationName)
            ' Each web service's "in use" flag defaults to False. For the cross reference,
            ' identifiers list and stockkeeping unit list services, a change to the flag also
            ' enables or disables the matching name editor through its CheckedChanged handler.
            ' That handler runs only when the value actually changes from the designer's value.
            Item_CardUltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Card", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Item_CategoriesUltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Categories", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Item_Cross_Reference_EntriesUltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Cross_Reference_Entries", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Item_Identifiers_ListUltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Identifiers_List", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Customer_CardUltraCheckEditor.Checked = Tools.GetRegistryValue("Customer_Card", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Location_ListUltraCheckEditor.Checked = Tools.GetRegistryValue("Location_List", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            VAT_Posting_SetupUltraCheckEditor.Checked = Tools.GetRegistryValue("VAT_Posting_Setup", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Sales_PricesUltraCheckEditor.Checked = Tools.GetRegistryValue("Sales_Prices", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Sales_OrderUltraCheckEditor.Checked = Tools.GetRegistryValue("Sales_Order", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Sales_Order_ListUltraCheckEditor.Checked = Tools.GetRegistryValue("Sales_Order_List", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Sales_InvoiceUltraCheckEditor.Checked = Tools.GetRegistryValue("Sales_Invoice", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            ProductGroupsUltraCheckEditor.Checked = Tools.GetRegistryValue("Product_Groups", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            PostSalesDocUltraCheckEditor.Checked = Tools.GetRegistryValue("Post_Sales_Doc", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            ItemLedgerEntriesUltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Ledger_Entries", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            ' This key is spelled "Stockkeeping_Unit_list" with a lowercase l. Windows registry
            ' value names are case-insensitive, so it matches a value written as
            ' "Stockkeeping_Unit_List".
            Stockkeeping_Unit_ListUltraCheckEditor.Checked = Tools.GetRegistryValue("Stockkeeping_Unit_list", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Sales_Line_DiscountsUltraCheckEditor.Checked = Tools.GetRegistryValue("Sales_Line_Discounts", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            ItemUnitsOfMeasureUltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Units_of_Measure", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            GenProductPostingGroupsUltraCheckEditor.Checked = Tools.GetRegistryValue("Gen_Product_Posting_Groups", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            Variant_UltraCheckEditor.Checked = Tools.GetRegistryValue("Item_Variants", False, RegistryLocation & "\WebServices", Globals.OfficeApplicationName)
            ' Each published service name defaults to the same text as its registry key. For
            ' example, a missing Item_Card name gives "Item_Card" both from the read default and
            ' from the If fallback.
            ItemCardRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Card", "Item_Card", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Card")
            ItemCategoriesRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Categories", "Item_Categories", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Categories")
            ItemCrossReferenceRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Cross_Reference_Entries", "Item_Cross_Reference_Entries", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Cross_Reference_Entries")
            ItemIdentifiersListRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Identifiers_List", "Item_Identifiers_List", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Identifiers_List")
            CustomerCardRequiredTextEditor.Text = If(Tools.GetRegistryValue("Customer_Card", "Customer_Card", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Customer_Card")
            LocationListRequiredTextEditor.Text = If(Tools.GetRegistryValue("Location_List", "Location_List", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Location_List")
            VatPostingSetupRequiredTextEditor.Text = If(Tools.GetRegistryValue("VAT_Posting_Setup", "VAT_Posting_Setup", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "VAT_Posting_Setup")
            SalesOrderRequiredTextEditor.Text = If(Tools.GetRegistryValue("Sales_Order", "Sales_Order", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Sales_Order")
            SalesPricesRequiredTextEditor.Text = If(Tools.GetRegistryValue("Sales_Prices", "Sales_Prices", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Sales_Prices")
            SalesOrderListRequiredTextEditor.Text = If(Tools.GetRegistryValue("Sales_Order_List", "Sales_Order_List", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Sales_Order_List")
            SalesInvoiceRequiredTextEditor.Text = If(Tools.GetRegistryValue("Sales_Invoice", "Sales_Invoice", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Sales_Invoice")
            ProductGroupsRequiredTextEditor.Text = If(Tools.GetRegistryValue("Product_Groups", "Product_Groups", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Product_Groups")
            PostSalesDocRequiredTextEditor.Text = If(Tools.GetRegistryValue("Post_Sales_Doc", "Post_Sales_Doc", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Post_Sales_Doc")
            ItemLedgerEntriesRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Ledger_Entries", "Item_Ledger_Entries", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Ledger_Entries")
            Stockkeeping_Unit_ListRequiredTextEditor.Text = If(Tools.GetRegistryValue("Stockkeeping_Unit_list", "Stockkeeping_Unit_List", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Stockkeeping_Unit_List")
            Sales_Line_DiscountsRequiredTextEditor.Text = If(Tools.GetRegistryValue("Sales_Line_Discounts", "Sales_Line_Discounts", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Sales_Line_Discounts")
            ItemUnitsOfMeasureRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Units_of_Measure", "Item_Units_of_Measure", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Units_of_Measure")
            GenProductPostingGroupsRequiredTextEditor.Text = If(Tools.GetRegistryValue("Gen_Product_Posting_Groups", "Gen_Product_Posting_Groups", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Gen_Product_Posting_Groups")
            VariantRequiredTextEditor.Text = If(Tools.GetRegistryValue("Item_Variants", "Item_Variants", RegistryLocation & "\WebServices\Names", Globals.OfficeApplicationName), "Item_Variants")
            ' Location, customer number and the price and order flags below are stored directly
            ' under RegistryLocation, with no subkey.
            LocationUltraCombo.Text = Tools.GetRegistryValue("LocationCode", "", RegistryLocation, Globals.OfficeApplicationName)
            CustomerNumberUltraTextEditor.Text = Tools.GetRegistryValue("CustomerNo", "", RegistryLocation, Globals.OfficeApplicationName)
            ' The default here is Nothing rather than a value, so the option set shows no
            ' selection until a choice has been stored.
            ItemUnitPriceInclVatUltraOptionSet.Value = Tools.GetRegistryValue("UnitPriceIsInclVat", Nothing, RegistryLocation, Globals.OfficeApplicationName)
            UseSalesPricesUltraCheckEditor.Checked = Tools.GetRegistryValue("SalesPriceUseInsteadOfUnitPrice", False, RegistryLocation, Globals.OfficeApplicationName)
            DeliverOrdersUltraCheckEditor.Checked = Tools.GetRegistryValue("DeliverOrder", False, RegistryLocation, Globals.OfficeApplicationName)
            PostInvoicesUltraCheckEditor.Checked = Tools.GetRegistryValue("PostSalesInvoices", False, RegistryLocation, Globals.OfficeApplicationName)
            UseStockkeepingUnitListUltraCheckEditor.Checked = Tools.GetRegistryValue("UseStockkeepingUnitList", False, RegistryLocation, Globals.OfficeApplicationName)
            Salesperson_CodeUltraCheckEditor.Checked = Tools.GetRegistryValue("UseSalesPersonCode", False, RegistryLocation, Globals.OfficeApplicationName)
            CheckSalesPriceUltraCheckEditor.Checked = Tools.GetRegistryValue("CheckSalesPriceForAllItems", False, RegistryLocation, Globals.OfficeApplicationName)
            CheckSalesPriceForAllCustomersUltraCheckEditor.Checked = Tools.GetRegistryValue("CheckSalesPriceForAllCustomers", False, RegistryLocation, Globals.OfficeApplicationName)
            CheckSalesLineDiscountUltraCheckEditor.Checked = Tools.GetRegistryValue("CheckSalesLineDiscounts", False, RegistryLocation, Globals.OfficeApplicationName)
            SearchDescriptionUltraCheckEditor.Checked = Tools.GetRegistryValue("GetSearchDescription", False, RegistryLocation, Globals.OfficeApplicationName)
            ShopItemUltraCheckEditor.Checked = Tools.GetRegistryValue("UseShopItemFieldFilterOnItemCard", False, RegistryLocation, Globals.OfficeApplicationName)
            ' Of the flags read directly under RegistryLocation, CreateOrderInRealtime is the only
            ' one that defaults to True. The If fallback keeps it True when the stored value is
            ' missing.
            CreateOrderInRealtimeUltraCheckEditor.Checked = If(Tools.GetRegistryValue("CreateOrderInRealtime", True, RegistryLocation, Globals.OfficeApplicationName), True)
            StockPlaceOnDeliveryNoteUltraCheckEditor.Checked = Tools.GetRegistryValue("StockPlaceOnDeliveryNote", False, RegistryLocation, Globals.OfficeApplicationName)
            ' The five payment and sale account numbers live under \Accounts and default to empty.
            CashAccountNoRequiredTextEditor.Text = Tools.GetRegistryValue("CashAtPayment", "", RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
            CardAccountNoRequiredTextEditor.Text = Tools.GetRegistryValue("CreditcardAtPayment", "", RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
            GiftcardPaymentAccountNoRequiredTextEditor.Text = Tools.GetRegistryValue("GiftcardAtPayment", "", RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
            GiftcardSalesAccountNoRequiredTextEditor.Text = Tools.GetRegistryValue("GiftcardAtSale", "", RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
            DiffAccountNoRequiredTextEditor.Text = Tools.GetRegistryValue("RoundingOff", "", RegistryLocation & "\Accounts", Globals.OfficeApplicationName)
            ' The log path and email are read from the key "Log" rather than RegistryLocation. The
            ' default path is a folder under SpecialFolder.Personal, which in .NET is the same
            ' folder as MyDocuments.
            LogPathRequiredTextEditor.Text = Tools.GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Loggfiler", "Log", Globals.OfficeApplicationName)
            EmailRequiredTextEditor.Text = Tools.GetRegistryValue("Email", "", "Log", Globals.OfficeApplicationName)
            CustomerTemplateNoRequiredTextEditor.Text = Tools.GetRegistryValue("Template", "", RegistryLocation & "\Customer", Globals.OfficeApplicationName)
            ' Both values for the reparation VAT case are read from the "\Reparation VAT" subkey.
            RepProdTemplateUltraCombo.Text = Tools.GetRegistryValue("GenProdPostingGroup", "", RegistryLocation & "\Reparation VAT", Globals.OfficeApplicationName)
            RepSetVatProductPostingGroupRequiredTextEditor1.Text = Tools.GetRegistryValue("SetVatProductPostingGroup", "", RegistryLocation & "\Reparation VAT", Globals.OfficeApplicationName)
        Catch ex As Exception
            ' Nothing is passed as the second argument for every error reported in this class.
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the companies of the NAV server the connection fields name, through its SystemService.
    ''' </summary>
    Private Sub GetCompanies()
        ' Any failure in building the client, calling the server or binding the list goes to
        ' Globals.ErrorHandler. When that happens, the combo keeps whatever list it had before.
        Try
            ' The SystemService URL comes from GetSystemUrl, and the timeout from Data.TimeOut.
            ' The call made below is synchronous, so the form waits for the server's reply or for
            ' this timeout.
            Dim service As New navSystemService.SystemService_Service With {.Url = GetSystemUrl(), .Timeout = Data.TimeOut}
            ' A non-empty user name means explicit credentials built from the user, password and
            ' domain fields. With an empty user name, the process's own Windows credentials are
            ' sent instead, and the password and domain fields are ignored.
            If UserNameUltraTextEditor.TextLength > 0 Then
                service.Credentials = New Net.NetworkCredential(UserNameUltraTextEditor.Text, PasswordUltraTextEditor.Text, DomainRequiredTextEditor.Text)
            Else
                service.UseDefaultCredentials = True
            End If
            ' The company names are wrapped in a one-column table named "Name", so the combo can
            ' bind both ValueMember and DisplayMember to that column.
            Dim companies As New DataTable("Companies")
            companies.Columns.Add("Name", GetType(String))
            ' service.Companies() is the SOAP round trip. The server's array of names is copied
            ' into the table one row per name, in the order returned.
            For Each company As String In service.Companies()
                companies.Rows.Add(company)
            Next
            ' Replacing DataSource can change the combo's text. CompaniesUltraCombo_BeforeDropDown
            ' saves the text before calling this method and restores it afterwards.
            CompaniesUltraCombo.DataSource = companies
            CompaniesUltraCombo.ValueMember = "Name"
            CompaniesUltraCombo.DisplayMember = "Name"
        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stacks the group boxes top to bottom in their order on the form, each 3 pixels into the one above, whenever one
    ''' opens or closes.
    ''' </summary>
    Private Sub GroupBox_ExpandedStateChanged(sender As Object, e As EventArgs) Handles BelvoDexUltraExpandableGroupBox.ExpandedStateChanged, ScheduleUltraExpandableGroupBox.ExpandedStateChanged, ConnectionUltraExpandableGroupBox.ExpandedStateChanged, WebServicesUltraExpandableGroupBox.ExpandedStateChanged, SettingsUltraExpandableGroupBox.ExpandedStateChanged, AccountsUltraExpandableGroupBox.ExpandedStateChanged, LogUltraExpandableGroupBox.ExpandedStateChanged, PriceUltraExpandableGroupBox.ExpandedStateChanged, CustomerUltraExpandableGroupBox.ExpandedStateChanged, RepVatUltraExpandableGroupBox.ExpandedStateChanged
        ' Any exception raised while moving the boxes is caught and dropped without a report,
        ' leaving the boxes where they were.
        Try
            ' Stacking starts at the current top of the BelvoDex box, so that first box never
            ' moves and every other box is placed below it.
            Dim top As Integer = BelvoDexUltraExpandableGroupBox.Top
            ' The layout order comes from this array, not from the designer positions or tab
            ' order. To add a box to the stack, add it both here and to the Handles clause.
            For Each box As Infragistics.Win.Misc.UltraExpandableGroupBox In {BelvoDexUltraExpandableGroupBox, ScheduleUltraExpandableGroupBox, ConnectionUltraExpandableGroupBox, WebServicesUltraExpandableGroupBox, SettingsUltraExpandableGroupBox, AccountsUltraExpandableGroupBox, LogUltraExpandableGroupBox, PriceUltraExpandableGroupBox, CustomerUltraExpandableGroupBox, RepVatUltraExpandableGroupBox}
                box.Top = top
                ' Each box starts 3 pixels above the bottom of the one before it, so neighbouring
                ' borders overlap. For example, a box with Top 10 and Height 100 has Bottom 110,
                ' so the next box gets Top 107. A collapsed box has a smaller Height, which pulls
                ' every box below it up.
                top = box.Bottom - 3
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every time the list is opened, the company list is fetched again from the server. The text
    ''' typed or loaded beforehand is saved, then restored after rebinding, so opening the list
    ''' alone does not change the chosen company. This handler needs no Try of its own because
    ''' GetCompanies catches its own errors.
    ''' </summary>
    Private Sub CompaniesUltraCombo_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CompaniesUltraCombo.BeforeDropDown
        Dim company As String = CompaniesUltraCombo.Text
        GetCompanies()
        CompaniesUltraCombo.Text = company
    End Sub

    ''' <summary>
    ''' Every time the list is opened, it is rebuilt from Data.GetLocationList and bound to that
    ''' table's "Code" column. The current text is saved before the rebind and put back after it. If
    ''' the call fails, the error is reported and the previous list stays in place.
    ''' </summary>
    Private Sub LocationUltraCombo_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles LocationUltraCombo.BeforeDropDown
        Try
            Dim location As String = LocationUltraCombo.Text
            LocationUltraCombo.DataSource = Data.GetLocationList()
            LocationUltraCombo.ValueMember = "Code"
            LocationUltraCombo.DisplayMember = "Code"
            LocationUltraCombo.Text = location
        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This follows the same refresh pattern as the location combo, using
    ''' Data.GetProductPostingGroupsList and its "Code" column, so the chosen product posting group
    ''' survives the rebind.
    ''' </summary>
    Private Sub RepProdTemplateUltraCombo_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RepProdTemplateUltraCombo.BeforeDropDown
        Try
            Dim template As String = RepProdTemplateUltraCombo.Text
            RepProdTemplateUltraCombo.DataSource = Data.GetProductPostingGroupsList()
            RepProdTemplateUltraCombo.ValueMember = "Code"
            RepProdTemplateUltraCombo.DisplayMember = "Code"
            RepProdTemplateUltraCombo.Text = template
        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ' A web service's name can only be given while the service is in use.
    Private Sub Item_Cross_Reference_EntriesUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles Item_Cross_Reference_EntriesUltraCheckEditor.CheckedChanged
        ' The name editor's Enabled state always mirrors the flag, so turning the service off
        ' greys out its name without clearing it.
        ItemCrossReferenceRequiredTextEditor.Enabled = Item_Cross_Reference_EntriesUltraCheckEditor.Checked
    End Sub

    Private Sub Item_Identifiers_ListUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles Item_Identifiers_ListUltraCheckEditor.CheckedChanged
        ' The identifiers list name editor follows its flag in the same way; the stored name is
        ' kept while the editor is disabled.
        ItemIdentifiersListRequiredTextEditor.Enabled = Item_Identifiers_ListUltraCheckEditor.Checked
    End Sub

    Private Sub Stockkeeping_Unit_ListUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles Stockkeeping_Unit_ListUltraCheckEditor.CheckedChanged
        ' The stockkeeping unit list name editor follows its own "in use" flag. This is a
        ' different checkbox from UseStockkeepingUnitListUltraCheckEditor, which governs the
        ' location.
        Stockkeeping_Unit_ListRequiredTextEditor.Enabled = Stockkeeping_Unit_ListUltraCheckEditor.Checked
    End Sub

    ' The location is only chosen when the stockkeeping unit list is not used (as Nav2015Settings_Shown sets it).
    Private Sub UseStockkeepingUnitListUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles UseStockkeepingUnitListUltraCheckEditor.CheckedChanged
        ' Enabled is the inverse of the flag. Checking the stockkeeping unit list disables the
        ' location combo but leaves its text unchanged.
        LocationUltraCombo.Enabled = Not UseStockkeepingUnitListUltraCheckEditor.Checked
    End Sub

    ' The help text tells which articles the choice lets the sync fetch.
    Private Sub ShopItemUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles ShopItemUltraCheckEditor.CheckedChanged
        ' InfoUltraLabel is a single help area shared by every Enter handler. Focusing this
        ' checkbox first shows the general settings text from Settings_Enter, and a click that
        ' changes the value then replaces it with this specific text.
        InfoUltraLabel.Text = If(ShopItemUltraCheckEditor.Checked, "Endast artiklar med Shop Item ikryssat på artikelkortet i Dynamics NAV hämtas.", "Alla artiklar på artikelkortet i Dynamics NAV hämtas.")
    End Sub

    ' The help text for the field that gets focus, as the dialog's other Enter handlers show it.
    Private Sub WebServiceName_Enter(sender As Object, e As EventArgs) Handles ItemCardRequiredTextEditor.Enter, ItemCategoriesRequiredTextEditor.Enter, ItemCrossReferenceRequiredTextEditor.Enter, ItemIdentifiersListRequiredTextEditor.Enter, CustomerCardRequiredTextEditor.Enter, LocationListRequiredTextEditor.Enter, VatPostingSetupRequiredTextEditor.Enter, SalesOrderRequiredTextEditor.Enter, SalesPricesRequiredTextEditor.Enter, SalesOrderListRequiredTextEditor.Enter, SalesInvoiceRequiredTextEditor.Enter, ProductGroupsRequiredTextEditor.Enter, ItemLedgerEntriesRequiredTextEditor.Enter, Stockkeeping_Unit_ListRequiredTextEditor.Enter, Sales_Line_DiscountsRequiredTextEditor.Enter, ItemUnitsOfMeasureRequiredTextEditor.Enter, GenProductPostingGroupsRequiredTextEditor.Enter
        ' The same help text is shown for every web service name editor listed in the Handles
        ' clause.
        InfoUltraLabel.Text = "Här anger du namnet som webbtjänsten är publicerad med i Dynamics NAV."
    End Sub

    ''' <summary>
    ''' Sales_Line_DiscountsUltraCheckEditor.Enter is also handled by Settings_Enter. Both handlers
    ''' run on the same Enter, and the label keeps the text of whichever runs last.
    ''' </summary>
    Private Sub WebServiceUsed_Enter(sender As Object, e As EventArgs) Handles Item_Cross_Reference_EntriesUltraCheckEditor.Enter, Item_Identifiers_ListUltraCheckEditor.Enter, Stockkeeping_Unit_ListUltraCheckEditor.Enter, Sales_Line_DiscountsUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Kryssa i om webbtjänsten är publicerad i Dynamics NAV och skall användas vid synkroniseringen."
    End Sub

    ''' <summary>
    ''' All five account editors share one help text, because each holds an account number that
    ''' payments or sales are posted to.
    ''' </summary>
    Private Sub Account_Enter(sender As Object, e As EventArgs) Handles CashAccountNoRequiredTextEditor.Enter, CardAccountNoRequiredTextEditor.Enter, GiftcardPaymentAccountNoRequiredTextEditor.Enter, GiftcardSalesAccountNoRequiredTextEditor.Enter, DiffAccountNoRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du det konto i Dynamics NAV som betalningen eller försäljningen skall bokföras på."
    End Sub

    ''' <summary>
    ''' Server, port and instance each have their own help text, since together they form the
    ''' address of the NAV web services.
    ''' </summary>
    Private Sub ServerUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles ServerUltraTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du serverns namn eller IP nummer där Dynamics NAV körs."
    End Sub

    Private Sub PortUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles PortUltraTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du den port som webbtjänsterna i Dynamics NAV svarar på."
    End Sub

    Private Sub InstanceUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles InstanceUltraTextEditor.Enter
        ' The help text gives a sample server instance name to show the expected form of the
        ' value.
        InfoUltraLabel.Text = "Här anger du namnet på serverinstansen i Dynamics NAV, exempelvis DynamicsNAV80."
    End Sub

    ''' <summary>
    ''' User name, password and domain share one help text, matching how GetCompanies passes all
    ''' three together as one NetworkCredential.
    ''' </summary>
    Private Sub UserNameUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles UserNameUltraTextEditor.Enter, PasswordUltraTextEditor.Enter, DomainRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du användare, lösenord och domän för det konto som ansluter till webbtjänsterna i Dynamics NAV."
    End Sub

    Private Sub UseSslUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles UseSslUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Kryssa i om webbtjänsterna i Dynamics NAV nås med https://."
    End Sub

    Private Sub VersionUltraCombo_Enter(sender As Object, e As EventArgs) Handles VersionUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du vilken version av Dynamics NAV du använder."
    End Sub

    Private Sub CompaniesUltraCombo_Enter(sender As Object, e As EventArgs) Handles CompaniesUltraCombo.Enter
        ' The help text tells the user to open the list, because the companies are loaded only
        ' when it drops down.
        InfoUltraLabel.Text = "Klicka ner listan och markera det företag i Dynamics NAV du vill synkronisera mot."
    End Sub

    Private Sub CustomerNumberUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles CustomerNumberUltraTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du det kundnummer som skall användas för kontantkunder när kvitton skickas till Dynamics NAV."
    End Sub

    Private Sub LocationUltraCombo_Enter(sender As Object, e As EventArgs) Handles LocationUltraCombo.Enter
        InfoUltraLabel.Text = "Här väljer du det lagerställe i Dynamics NAV som lagersaldot hämtas från."
    End Sub

    ''' <summary>
    ''' All of these controls share one general help text about how prices, orders and invoices are
    ''' handled. ShopItemUltraCheckEditor and Sales_Line_DiscountsUltraCheckEditor also have other
    ''' handlers that write to the same label.
    ''' </summary>
    Private Sub Settings_Enter(sender As Object, e As EventArgs) Handles ItemUnitPriceInclVatUltraOptionSet.Enter, UseSalesPricesUltraCheckEditor.Enter, CheckSalesPriceUltraCheckEditor.Enter, PostSalesDocUltraCheckEditor.Enter, PostInvoicesUltraCheckEditor.Enter, Salesperson_CodeUltraCheckEditor.Enter, ShopItemUltraCheckEditor.Enter, UseStockkeepingUnitListUltraCheckEditor.Enter, Sales_Line_DiscountsUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du hur priser, order och fakturor skall hanteras mot Dynamics NAV."
    End Sub

    Private Sub ScheduleActiveUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles ScheduleActiveUltraCheckEditor.Enter
        ' Two vbNewLine pairs split the label text into separate paragraphs.
        InfoUltraLabel.Text = "Här aktiverar om synkronisering mellan systemen skall vara igång" & vbNewLine & vbNewLine & "Om du någon gång vill pausa synkronisering avaktiverar du helt enkelt schemaläggningen."
    End Sub

    Private Sub ScheduleFromTimeUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleFromTimeUltraCombo.Enter, ScheduleToTimeUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du mellan vilka tider som synkroniseringen skall ske."
    End Sub

    Private Sub ScheduleIntervalUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleIntervalUltraCombo.Enter
        ' As above, the blank line separates the interval instruction from the advice to choose a
        ' longer interval for large volumes of items and customers.
        InfoUltraLabel.Text = "Här anger du hur ofta synroniseringen skall ske." & vbNewLine & vbNewLine & "Tänk på att ju mer artiklar och kunder du har, desto längre tid tar synkroniseringen och det är då lämpligare med högre intervall."
    End Sub

    Private Sub LogPathRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles LogPathRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja katalog där du vill spara loggfilerna."
    End Sub

    Private Sub EmailRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles EmailRequiredTextEditor.Enter
        ' The help text describes how the email address is used when a sync fails.
        InfoUltraLabel.Text = "Om ett fel uppstår i synkroniseringen så avbryts synkroniseringen och ett epost meddelande skickas till den här epost adressen."
    End Sub

    Private Sub InstanceUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles InstanceUltraTextEditor.Leave
        ' The version check runs each time focus leaves the instance field, whether or not its
        ' text has changed.
        CheckVersion()
    End Sub
End Class

Namespace navSystemService
    ''' <summary>
    ''' SOAP client for Dynamics NAV's SystemService (http(s)://server:port/instance/WS/SystemService): the company list.
    ''' </summary>
    <System.Web.Services.WebServiceBinding(Name:="SystemService_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/nav/system/")>
    Public Class SystemService_Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The attribute maps this method to the "Companies" SOAP action as a document/literal,
        ''' wrapped call. The reply is expected as a Companies_Result element in the NAV system
        ''' namespace, holding return_value elements that become the string array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethod("urn:microsoft-dynamics-schemas/nav/system/:Companies", RequestNamespace:="urn:microsoft-dynamics-schemas/nav/system/", ResponseElementName:="Companies_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/nav/system/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Companies() As <System.Xml.Serialization.XmlElement("return_value")> String()
            ' New Object(-1) {} is an empty argument array, since an upper bound of -1 gives zero
            ' elements. Invoke returns the reply's values as an object array, and element 0 is the
            ' return value, cast here to the array of company names.
            Return CType(Me.Invoke("Companies", New Object(-1) {})(0), String())
        End Function
    End Class
End Namespace
