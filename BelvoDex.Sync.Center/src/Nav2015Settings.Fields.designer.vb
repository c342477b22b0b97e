Partial Class Nav2015Settings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Nav2015Settings))
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance223 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance224 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance225 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance226 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance227 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance228 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance229 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance231 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance232 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance233 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance235 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance236 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance238 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Timeout = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.FetchSizeRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.DomainRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.VersionUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PasswordLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UseSslUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ServerUltraTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.UserNameUltraTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.PortUltraTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.PasswordUltraTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.InstanceUltraTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.CompaniesUltraCombo = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.TenantUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.VariantRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.VariantLabel3 = New System.Windows.Forms.Label()
        Me.VariantLabel2 = New System.Windows.Forms.Label()
        Me.VariantLabel1 = New System.Windows.Forms.Label()
        Me.Variant_UltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GenProductPostingGroupsRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.GenProductPostingGroupsUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ItemUnitsOfMeasureRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.ItemUnitsOfMeasureUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Sales_Line_DiscountsRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Sales_Line_DiscountsUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Stockkeeping_Unit_ListRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Stockkeeping_Unit_ListUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ItemLedgerEntriesRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.PostSalesDocRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ProductGroupsRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.SalesInvoiceRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.SalesOrderListRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.SalesPricesRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.SalesOrderRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.VatPostingSetupRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.LocationListRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.CustomerCardRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ItemIdentifiersListRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ItemCrossReferenceRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ItemCategoriesRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ItemCardRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.ItemLedgerEntriesUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.PostSalesDocUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ProductGroupsUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.SalesInvoiceIdLabel = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Sales_InvoiceUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Item_Identifiers_ListUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Sales_Order_ListUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Sales_PricesUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Sales_OrderUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.VAT_Posting_SetupUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Location_ListUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Customer_CardUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Item_Cross_Reference_EntriesUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Item_CategoriesUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Item_CardUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.DeliverOrdersUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CreateOrderInRealtimeUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.ShopItemUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShopItemLabel = New System.Windows.Forms.Label()
        Me.SearchDescriptionUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Salesperson_CodeUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.UseStockkeepingUnitListUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.PostInvoicesUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.LocationUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CustomerNumberUltraTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.SettingsUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.WebServicesUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.ConnectionUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.RepVatUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel10 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.RepSetVatProductPostingGroupRequiredTextEditor1 = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.RepSetVatTemplateUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.RepProdTemplateUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.CustomerUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel9 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.CustomerTemplateNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.AccountsUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel8 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.DiffAccountNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GiftcardSalesAccountNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CardAccountNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.GiftcardPaymentAccountNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.CashAccountNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.LogUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel7 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.EmailRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.LogPathUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.LogPathRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ScheduleUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel6 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.ScheduleIntervalUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ScheduleToTimeUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ScheduleFromTimeUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.ScheduleActiveUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BelvoDexUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel5 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.BelvoDexCompanyUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.BelvoDexCompayRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.PriceUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel4 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CheckSalesLineDiscountUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.CheckSalesPriceUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.UseSalesPricesUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.ItemUnitPriceInclVatUltraOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.InfoUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.StockPlaceOnDeliveryNoteUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FetchSizeRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DomainRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VersionUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseSslUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServerUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InstanceUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CompaniesUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TenantUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.VariantRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Variant_UltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GenProductPostingGroupsRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GenProductPostingGroupsUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemUnitsOfMeasureRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemUnitsOfMeasureUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sales_Line_DiscountsRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sales_Line_DiscountsUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Stockkeeping_Unit_ListRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Stockkeeping_Unit_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemLedgerEntriesRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PostSalesDocRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductGroupsRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SalesInvoiceRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SalesOrderListRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SalesPricesRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SalesOrderRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VatPostingSetupRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationListRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemIdentifiersListRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemCrossReferenceRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemCategoriesRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemLedgerEntriesUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PostSalesDocUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductGroupsUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sales_InvoiceUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Item_Identifiers_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sales_Order_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sales_PricesUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sales_OrderUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAT_Posting_SetupUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Location_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Customer_CardUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Item_Cross_Reference_EntriesUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Item_CategoriesUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Item_CardUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.DeliverOrdersUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreateOrderInRealtimeUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShopItemUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchDescriptionUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Salesperson_CodeUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseStockkeepingUnitListUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PostInvoicesUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerNumberUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SettingsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.WebServicesUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WebServicesUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        CType(Me.ConnectionUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectionUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.RepVatUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RepVatUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel10.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        CType(Me.RepSetVatProductPostingGroupRequiredTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepSetVatTemplateUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepProdTemplateUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomerUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel9.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        CType(Me.CustomerTemplateNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccountsUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel8.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.DiffAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftcardSalesAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftcardPaymentAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel7.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.EmailRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogPathRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScheduleUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel6.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.ScheduleIntervalUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleToTimeUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleFromTimeUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleActiveUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BelvoDexUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BelvoDexUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel5.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.BelvoDexCompayRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PriceUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PriceUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel4.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.CheckSalesPriceForAllCustomersUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckSalesLineDiscountUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckSalesPriceUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseSalesPricesUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemUnitPriceInclVatUltraOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StockPlaceOnDeliveryNoteUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label93, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label85, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Timeout, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.FetchSizeRequiredTextEditor, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label31, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.DomainRequiredTextEditor, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label70, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.VersionUltraCombo, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label36, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.PasswordLinkLabel, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UseSslUltraCheckEditor, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ServerUltraTextEditor, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UserNameUltraTextEditor, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PortUltraTextEditor, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PasswordUltraTextEditor, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.InstanceUltraTextEditor, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CompaniesUltraCombo, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TenantUltraTextEditor, 1, 4)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(458, 205)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label93.Location = New System.Drawing.Point(10, 113)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(98, 27)
        Me.Label93.TabIndex = 23
        Me.Label93.Text = "Använd tenant:"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label85.Location = New System.Drawing.Point(243, 140)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(98, 27)
        Me.Label85.TabIndex = 22
        Me.Label85.Text = "Tidsgräns:"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timeout
        '
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.Timeout.Appearance = Appearance10
        Me.Timeout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Timeout.Location = New System.Drawing.Point(347, 143)
        Me.Timeout.Name = "Timeout"
        Me.Timeout.Nullable = False
        Me.Timeout.Size = New System.Drawing.Size(101, 22)
        Me.Timeout.TabIndex = 21
        '
        'FetchSizeRequiredTextEditor
        '
        Appearance108.Image = CType(resources.GetObject("Appearance108.Image"), Object)
        Me.FetchSizeRequiredTextEditor.Appearance = Appearance108
        Me.FetchSizeRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FetchSizeRequiredTextEditor.Location = New System.Drawing.Point(347, 89)
        Me.FetchSizeRequiredTextEditor.Name = "FetchSizeRequiredTextEditor"
        Me.FetchSizeRequiredTextEditor.Nullable = False
        Me.FetchSizeRequiredTextEditor.Size = New System.Drawing.Size(101, 22)
        Me.FetchSizeRequiredTextEditor.TabIndex = 20
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label31.Location = New System.Drawing.Point(243, 86)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(98, 27)
        Me.Label31.TabIndex = 19
        Me.Label31.Text = "Hämta storlek:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DomainRequiredTextEditor
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.DomainRequiredTextEditor.Appearance = Appearance1
        Me.DomainRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DomainRequiredTextEditor.Location = New System.Drawing.Point(114, 62)
        Me.DomainRequiredTextEditor.Name = "DomainRequiredTextEditor"
        Me.DomainRequiredTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.DomainRequiredTextEditor.TabIndex = 18
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label70.Location = New System.Drawing.Point(10, 59)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(98, 27)
        Me.Label70.TabIndex = 17
        Me.Label70.Text = "Domän:"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionUltraCombo
        '
        Me.VersionUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance223.BackColor = System.Drawing.SystemColors.Window
        Appearance223.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.VersionUltraCombo.DisplayLayout.Appearance = Appearance223
        Me.VersionUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.VersionUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance224.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance224.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance224.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance224.BorderColor = System.Drawing.SystemColors.Window
        Me.VersionUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance224
        Appearance225.ForeColor = System.Drawing.SystemColors.GrayText
        Me.VersionUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance225
        Me.VersionUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance226.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance226.BackColor2 = System.Drawing.SystemColors.Control
        Appearance226.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance226.ForeColor = System.Drawing.SystemColors.GrayText
        Me.VersionUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance226
        Me.VersionUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.VersionUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance227.BackColor = System.Drawing.SystemColors.Window
        Appearance227.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance227
        Appearance228.BackColor = System.Drawing.SystemColors.Highlight
        Appearance228.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.VersionUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance228
        Me.VersionUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.VersionUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance229.BackColor = System.Drawing.SystemColors.Window
        Me.VersionUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance229
        Appearance230.BorderColor = System.Drawing.Color.Silver
        Appearance230.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.VersionUltraCombo.DisplayLayout.Override.CellAppearance = Appearance230
        Me.VersionUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.VersionUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance231.BackColor = System.Drawing.SystemColors.Control
        Appearance231.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance231.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance231.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance231.BorderColor = System.Drawing.SystemColors.Window
        Me.VersionUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance231
        Appearance232.TextHAlignAsString = "Left"
        Me.VersionUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance232
        Me.VersionUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.VersionUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance233.BackColor = System.Drawing.SystemColors.Window
        Appearance233.BorderColor = System.Drawing.Color.Silver
        Me.VersionUltraCombo.DisplayLayout.Override.RowAppearance = Appearance233
        Me.VersionUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance234.BackColor = System.Drawing.SystemColors.ControlLight
        Me.VersionUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance234
        Me.VersionUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.VersionUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.VersionUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.VersionUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VersionUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.VersionUltraCombo.Location = New System.Drawing.Point(114, 143)
        Me.VersionUltraCombo.Name = "VersionUltraCombo"
        Me.VersionUltraCombo.Size = New System.Drawing.Size(98, 22)
        Me.VersionUltraCombo.TabIndex = 16
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label36.Location = New System.Drawing.Point(10, 140)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(98, 27)
        Me.Label36.TabIndex = 14
        Me.Label36.Text = "Version:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Location = New System.Drawing.Point(10, 167)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(98, 27)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Välj företag:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PasswordLinkLabel
        '
        Me.PasswordLinkLabel.AutoSize = True
        Me.PasswordLinkLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordLinkLabel.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PasswordLinkLabel.Location = New System.Drawing.Point(243, 32)
        Me.PasswordLinkLabel.Name = "PasswordLinkLabel"
        Me.PasswordLinkLabel.Size = New System.Drawing.Size(98, 27)
        Me.PasswordLinkLabel.TabIndex = 6
        Me.PasswordLinkLabel.TabStop = True
        Me.PasswordLinkLabel.Text = "Lösenord i klartext:"
        Me.PasswordLinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(10, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 27)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Server instans:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(10, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Servernamn eller IP:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(243, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 27)
        Me.Label2.TabIndex = 2
        Me.Label2.Tag = ""
        Me.Label2.Text = "Port:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(10, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 27)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Användarnamn:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(243, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 27)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Anslut med SSL:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UseSslUltraCheckEditor
        '
        Me.UseSslUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UseSslUltraCheckEditor.Location = New System.Drawing.Point(347, 62)
        Me.UseSslUltraCheckEditor.Name = "UseSslUltraCheckEditor"
        Me.UseSslUltraCheckEditor.Size = New System.Drawing.Size(101, 21)
        Me.UseSslUltraCheckEditor.TabIndex = 11
        '
        'ServerUltraTextEditor
        '
        Appearance235.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.ServerUltraTextEditor.Appearance = Appearance235
        Me.ServerUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ServerUltraTextEditor.Location = New System.Drawing.Point(114, 8)
        Me.ServerUltraTextEditor.Name = "ServerUltraTextEditor"
        Me.ServerUltraTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.ServerUltraTextEditor.TabIndex = 1
        '
        'UserNameUltraTextEditor
        '
        Appearance236.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        Me.UserNameUltraTextEditor.Appearance = Appearance236
        Me.UserNameUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserNameUltraTextEditor.Location = New System.Drawing.Point(114, 35)
        Me.UserNameUltraTextEditor.Name = "UserNameUltraTextEditor"
        Me.UserNameUltraTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.UserNameUltraTextEditor.TabIndex = 5
        '
        'PortUltraTextEditor
        '
        Appearance237.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.PortUltraTextEditor.Appearance = Appearance237
        Me.PortUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PortUltraTextEditor.Location = New System.Drawing.Point(347, 8)
        Me.PortUltraTextEditor.Name = "PortUltraTextEditor"
        Me.PortUltraTextEditor.Size = New System.Drawing.Size(101, 22)
        Me.PortUltraTextEditor.TabIndex = 3
        '
        'PasswordUltraTextEditor
        '
        Appearance238.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.PasswordUltraTextEditor.Appearance = Appearance238
        Me.PasswordUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordUltraTextEditor.Location = New System.Drawing.Point(347, 35)
        Me.PasswordUltraTextEditor.Name = "PasswordUltraTextEditor"
        Me.PasswordUltraTextEditor.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordUltraTextEditor.Size = New System.Drawing.Size(101, 22)
        Me.PasswordUltraTextEditor.TabIndex = 7
        '
        'InstanceUltraTextEditor
        '
        Appearance239.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.InstanceUltraTextEditor.Appearance = Appearance239
        Me.InstanceUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InstanceUltraTextEditor.Location = New System.Drawing.Point(114, 89)
        Me.InstanceUltraTextEditor.Name = "InstanceUltraTextEditor"
        Me.InstanceUltraTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.InstanceUltraTextEditor.TabIndex = 9
        '
        'CompaniesUltraCombo
        '
        Appearance240.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.CompaniesUltraCombo.Appearance = Appearance240
        Me.CompaniesUltraCombo.CheckedListSettings.CheckStateMember = ""
        Me.TableLayoutPanel1.SetColumnSpan(Me.CompaniesUltraCombo, 4)
        Appearance241.BackColor = System.Drawing.SystemColors.Window
        Appearance241.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CompaniesUltraCombo.DisplayLayout.Appearance = Appearance241
        Me.CompaniesUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CompaniesUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance242.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance242.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance242.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance242.BorderColor = System.Drawing.SystemColors.Window
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance242
        Appearance243.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance243
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance244.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance244.BackColor2 = System.Drawing.SystemColors.Control
        Appearance244.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance244.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance244
        Me.CompaniesUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.CompaniesUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance245.BackColor = System.Drawing.SystemColors.Window
        Appearance245.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompaniesUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance245
        Appearance246.BackColor = System.Drawing.SystemColors.Highlight
        Appearance246.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CompaniesUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance246
        Me.CompaniesUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CompaniesUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance247.BackColor = System.Drawing.SystemColors.Window
        Me.CompaniesUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance247
        Appearance248.BorderColor = System.Drawing.Color.Silver
        Appearance248.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CompaniesUltraCombo.DisplayLayout.Override.CellAppearance = Appearance248
        Me.CompaniesUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CompaniesUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance249.BackColor = System.Drawing.SystemColors.Control
        Appearance249.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance249.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance249.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance249.BorderColor = System.Drawing.SystemColors.Window
        Me.CompaniesUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance249
        Appearance250.TextHAlignAsString = "Left"
        Me.CompaniesUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance250
        Me.CompaniesUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CompaniesUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance251.BackColor = System.Drawing.SystemColors.Window
        Appearance251.BorderColor = System.Drawing.Color.Silver
        Me.CompaniesUltraCombo.DisplayLayout.Override.RowAppearance = Appearance251
        Me.CompaniesUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
