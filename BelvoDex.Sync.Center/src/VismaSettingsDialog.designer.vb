Partial Class VismaSettingsDialog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VismaSettingsDialog))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.PaywayUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.SwishRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.RoundOffRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PaymentSeqrRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.SeqrLabel = New System.Windows.Forms.Label()
        Me.KlarnaLabel = New System.Windows.Forms.Label()
        Me.CouponLabel = New System.Windows.Forms.Label()
        Me.PaywayAutogiroLabel = New System.Windows.Forms.Label()
        Me.PaywayKlarnaRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.PaywayCouponRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.PaywayAutogiroRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.PaywayGiftcardRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.PaywayCardRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.PaywayCashRequiredComboBox = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.OtherUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.HowToInvoiceUltraOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.ShowArtNoOnReceiptUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.AbstractionAccountRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GiftcardAccountRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PricelistInfoLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CustomerNumberRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProfitCentreTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ConnectionGroup = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.ConnectionTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.HidePasswordUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PasswordUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UserIDUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ServerUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.ServerIPLabel = New System.Windows.Forms.Label()
        Me.CompanyRootLabel = New System.Windows.Forms.Label()
        Me.CompaniesUltraCombo = New BelvoDex.Sync.Center.RequiredComboBox()
        Me.ConnectionCompanyLabel = New System.Windows.Forms.Label()
        Me.CompanyRootPathUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ConnectionRootLabel = New System.Windows.Forms.Label()
        Me.LogGroup = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel7 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.ApiLoggUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.EmailRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.LogPathUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.LogPathRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ScheduleGroup = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel6 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.ScheduleIntervalUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ScheduleToTimeUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ScheduleFromTimeUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.ScheduleActiveUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BelvoDexGroup = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel5 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.BelvoDexCompanyUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.BelvoDexCompay = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.UltraPanel3 = New Infragistics.Win.Misc.UltraPanel()
        Me.InfoUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.PaywayUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PaywayUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.SwishRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoundOffRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentSeqrRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaywayKlarnaRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaywayCouponRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaywayAutogiroRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaywayGiftcardRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaywayCardRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaywayCashRequiredComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OtherUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.HowToInvoiceUltraOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShowArtNoOnReceiptUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AbstractionAccountRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftcardAccountRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerNumberRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProfitCentreTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectionGroup.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        Me.ConnectionTableLayoutPanel.SuspendLayout()
        CType(Me.HidePasswordUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserIDUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ServerUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CompaniesUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogGroup.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel7.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.ApiLoggUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmailRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogPathRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScheduleGroup.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel6.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.ScheduleIntervalUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleToTimeUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleFromTimeUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleActiveUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BelvoDexGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BelvoDexGroup.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel5.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.BelvoDexCompay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel3.ClientArea.SuspendLayout()
        Me.UltraPanel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkUltraButton
        '
        Me.OkUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Me.OkUltraButton.Appearance = Appearance1
        Me.OkUltraButton.Location = New System.Drawing.Point(99, 7)
        Me.OkUltraButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OkUltraButton.Name = "OkUltraButton"
        Me.OkUltraButton.Size = New System.Drawing.Size(100, 26)
        Me.OkUltraButton.TabIndex = 0
        Me.OkUltraButton.Text = "OK"
        Me.OkUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.OkUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraPanel1
        '
        Me.UltraPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraPanel1.AutoScroll = True
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PaywayUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OtherUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ConnectionGroup)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LogGroup)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ScheduleGroup)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BelvoDexGroup)
        Me.UltraPanel1.Location = New System.Drawing.Point(16, 15)
        Me.UltraPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(543, 475)
        Me.UltraPanel1.TabIndex = 7
        '
        'PaywayUltraExpandableGroupBox
        '
        Me.PaywayUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaywayUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.MarkingFrame
        Me.PaywayUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        Me.PaywayUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(486, 220)
        Me.PaywayUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.ClickArea
        Me.PaywayUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.PaywayUltraExpandableGroupBox.HeaderAppearance = Appearance2
        Me.PaywayUltraExpandableGroupBox.Location = New System.Drawing.Point(7, 364)
        Me.PaywayUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayUltraExpandableGroupBox.Name = "PaywayUltraExpandableGroupBox"
        Me.PaywayUltraExpandableGroupBox.Size = New System.Drawing.Size(486, 220)
        Me.PaywayUltraExpandableGroupBox.TabIndex = 3
        Me.PaywayUltraExpandableGroupBox.Text = "  Betalsätt"
        Me.PaywayUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Custom
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.TableLayoutPanel2)
        Me.UltraExpandableGroupBoxPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel2.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        Me.UltraExpandableGroupBoxPanel2.Size = New System.Drawing.Size(482, 192)
        Me.UltraExpandableGroupBoxPanel2.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.SwishRequiredComboBox, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.RoundOffRequiredComboBox, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PaymentSeqrRequiredComboBox, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.SeqrLabel, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.KlarnaLabel, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.CouponLabel, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayAutogiroLabel, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayKlarnaRequiredComboBox, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayCouponRequiredComboBox, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayAutogiroRequiredComboBox, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayGiftcardRequiredComboBox, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayCardRequiredComboBox, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PaywayCashRequiredComboBox, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 0, 0)
        Me.TableLayoutPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(482, 192)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'SwishRequiredComboBox
        '
        Appearance3.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        Me.SwishRequiredComboBox.Appearance = Appearance3
        Me.SwishRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SwishRequiredComboBox.DisplayLayout.Appearance = Appearance4
        Me.SwishRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SwishRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.SwishRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SwishRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.SwishRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SwishRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.SwishRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.SwishRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SwishRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SwishRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.SwishRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SwishRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.SwishRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SwishRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance11
        Me.SwishRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.SwishRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance12.BackColor = System.Drawing.SystemColors.Control
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.SwishRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance13.TextHAlignAsString = "Left"
        Me.SwishRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.SwishRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SwishRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Me.SwishRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance14
        Me.SwishRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SwishRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.SwishRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SwishRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SwishRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SwishRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SwishRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.SwishRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.SwishRequiredComboBox.Location = New System.Drawing.Point(120, 142)
        Me.SwishRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SwishRequiredComboBox.Name = "SwishRequiredComboBox"
        Me.SwishRequiredComboBox.Size = New System.Drawing.Size(99, 26)
        Me.SwishRequiredComboBox.TabIndex = 17
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(13, 138)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(99, 33)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Swish Handel:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RoundOffRequiredComboBox
        '
        Appearance16.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        Me.RoundOffRequiredComboBox.Appearance = Appearance16
        Me.RoundOffRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RoundOffRequiredComboBox.DisplayLayout.Appearance = Appearance17
        Me.RoundOffRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RoundOffRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.RoundOffRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RoundOffRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance19
        Me.RoundOffRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance20.BackColor2 = System.Drawing.SystemColors.Control
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RoundOffRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance20
        Me.RoundOffRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.RoundOffRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance21
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance23
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Appearance24.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance24
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance25.BackColor = System.Drawing.SystemColors.Control
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance25
        Appearance26.TextHAlignAsString = "Left"
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance26
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance27
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RoundOffRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance28
        Me.RoundOffRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.RoundOffRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RoundOffRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RoundOffRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RoundOffRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.RoundOffRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.RoundOffRequiredComboBox.Location = New System.Drawing.Point(367, 43)
        Me.RoundOffRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.RoundOffRequiredComboBox.Name = "RoundOffRequiredComboBox"
        Me.RoundOffRequiredComboBox.Size = New System.Drawing.Size(102, 26)
        Me.RoundOffRequiredComboBox.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(260, 39)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 33)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Avrundning:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaymentSeqrRequiredComboBox
        '
        Appearance29.Image = CType(resources.GetObject("Appearance117.Image"), Object)
        Me.PaymentSeqrRequiredComboBox.Appearance = Appearance29
        Me.PaymentSeqrRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Appearance = Appearance30
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance31.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance31.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance31.BorderColor = System.Drawing.SystemColors.Window
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance31
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance32
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance33.BackColor2 = System.Drawing.SystemColors.Control
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance33
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance34
        Appearance35.BackColor = System.Drawing.SystemColors.Highlight
        Appearance35.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance35
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance36
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Appearance37.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance37
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance38.BackColor = System.Drawing.SystemColors.Control
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance38
        Appearance39.TextHAlignAsString = "Left"
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance39
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance40
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance41
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaymentSeqrRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaymentSeqrRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentSeqrRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaymentSeqrRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaymentSeqrRequiredComboBox.Location = New System.Drawing.Point(120, 109)
        Me.PaymentSeqrRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaymentSeqrRequiredComboBox.Name = "PaymentSeqrRequiredComboBox"
        Me.PaymentSeqrRequiredComboBox.Size = New System.Drawing.Size(99, 26)
        Me.PaymentSeqrRequiredComboBox.TabIndex = 13
        '
        'SeqrLabel
        '
        Me.SeqrLabel.AutoSize = True
        Me.SeqrLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeqrLabel.Location = New System.Drawing.Point(13, 105)
        Me.SeqrLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SeqrLabel.Name = "SeqrLabel"
        Me.SeqrLabel.Size = New System.Drawing.Size(99, 33)
        Me.SeqrLabel.TabIndex = 12
        Me.SeqrLabel.Text = "SEQR:"
        Me.SeqrLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KlarnaLabel
        '
        Me.KlarnaLabel.AutoSize = True
        Me.KlarnaLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KlarnaLabel.Location = New System.Drawing.Point(260, 72)
        Me.KlarnaLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.KlarnaLabel.Name = "KlarnaLabel"
        Me.KlarnaLabel.Size = New System.Drawing.Size(99, 33)
        Me.KlarnaLabel.TabIndex = 10
        Me.KlarnaLabel.Text = "Klarna Checkout:"
        Me.KlarnaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CouponLabel
        '
        Me.CouponLabel.AutoSize = True
        Me.CouponLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CouponLabel.Location = New System.Drawing.Point(13, 72)
        Me.CouponLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CouponLabel.Name = "CouponLabel"
        Me.CouponLabel.Size = New System.Drawing.Size(99, 33)
        Me.CouponLabel.TabIndex = 8
        Me.CouponLabel.Text = "Kuponger:"
        Me.CouponLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaywayAutogiroLabel
        '
        Me.PaywayAutogiroLabel.AutoSize = True
        Me.PaywayAutogiroLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayAutogiroLabel.Location = New System.Drawing.Point(260, 105)
        Me.PaywayAutogiroLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PaywayAutogiroLabel.Name = "PaywayAutogiroLabel"
        Me.PaywayAutogiroLabel.Size = New System.Drawing.Size(99, 33)
        Me.PaywayAutogiroLabel.TabIndex = 6
        Me.PaywayAutogiroLabel.Text = "Valfritt betalsätt:"
        Me.PaywayAutogiroLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaywayKlarnaRequiredComboBox
        '
        Appearance42.Image = CType(resources.GetObject("Appearance158.Image"), Object)
        Me.PaywayKlarnaRequiredComboBox.Appearance = Appearance42
        Me.PaywayKlarnaRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Appearance = Appearance43
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance50
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance53
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaywayKlarnaRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaywayKlarnaRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayKlarnaRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaywayKlarnaRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaywayKlarnaRequiredComboBox.Location = New System.Drawing.Point(367, 76)
        Me.PaywayKlarnaRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayKlarnaRequiredComboBox.Name = "PaywayKlarnaRequiredComboBox"
        Me.PaywayKlarnaRequiredComboBox.Size = New System.Drawing.Size(102, 26)
        Me.PaywayKlarnaRequiredComboBox.TabIndex = 11
        '
        'PaywayCouponRequiredComboBox
        '
        Appearance55.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Me.PaywayCouponRequiredComboBox.Appearance = Appearance55
        Me.PaywayCouponRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Appearance = Appearance56
        Me.PaywayCouponRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaywayCouponRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance57.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayCouponRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance57
        Appearance58.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayCouponRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance58
        Me.PaywayCouponRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance59.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance59.BackColor2 = System.Drawing.SystemColors.Control
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance59.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayCouponRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance59
        Me.PaywayCouponRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaywayCouponRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance60
        Appearance61.BackColor = System.Drawing.SystemColors.Highlight
        Appearance61.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance61
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance62
        Appearance63.BorderColor = System.Drawing.Color.Silver
        Appearance63.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance63
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance64.BackColor = System.Drawing.SystemColors.Control
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance64
        Appearance65.TextHAlignAsString = "Left"
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance65
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.BorderColor = System.Drawing.Color.Silver
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance66
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance67.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaywayCouponRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance67
        Me.PaywayCouponRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaywayCouponRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaywayCouponRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaywayCouponRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayCouponRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaywayCouponRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaywayCouponRequiredComboBox.Location = New System.Drawing.Point(120, 76)
        Me.PaywayCouponRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayCouponRequiredComboBox.Name = "PaywayCouponRequiredComboBox"
        Me.PaywayCouponRequiredComboBox.Size = New System.Drawing.Size(99, 26)
        Me.PaywayCouponRequiredComboBox.TabIndex = 9
        '
        'PaywayAutogiroRequiredComboBox
        '
        Appearance68.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.PaywayAutogiroRequiredComboBox.Appearance = Appearance68
        Me.PaywayAutogiroRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Appearance = Appearance69
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance70.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance70
        Appearance71.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance71
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance72.BackColor2 = System.Drawing.SystemColors.Control
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance72.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance72
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance73
        Appearance74.BackColor = System.Drawing.SystemColors.Highlight
        Appearance74.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance74
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance75
        Appearance76.BorderColor = System.Drawing.Color.Silver
        Appearance76.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance76
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance77.BackColor = System.Drawing.SystemColors.Control
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance77
        Appearance78.TextHAlignAsString = "Left"
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance78
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.Color.Silver
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance79
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance80
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaywayAutogiroRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaywayAutogiroRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayAutogiroRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaywayAutogiroRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaywayAutogiroRequiredComboBox.Location = New System.Drawing.Point(367, 109)
        Me.PaywayAutogiroRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayAutogiroRequiredComboBox.Name = "PaywayAutogiroRequiredComboBox"
        Me.PaywayAutogiroRequiredComboBox.Size = New System.Drawing.Size(102, 26)
        Me.PaywayAutogiroRequiredComboBox.TabIndex = 7
        '
        'PaywayGiftcardRequiredComboBox
        '
        Appearance81.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        Me.PaywayGiftcardRequiredComboBox.Appearance = Appearance81
        Me.PaywayGiftcardRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Appearance82.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Appearance = Appearance82
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance83.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance83.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance83.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance83.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance83
        Appearance84.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance84
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance85.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance85.BackColor2 = System.Drawing.SystemColors.Control
        Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance85.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance85
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance86
        Appearance87.BackColor = System.Drawing.SystemColors.Highlight
        Appearance87.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance87
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance88.BackColor = System.Drawing.SystemColors.Window
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance88
        Appearance89.BorderColor = System.Drawing.Color.Silver
        Appearance89.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance89
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance90.BackColor = System.Drawing.SystemColors.Control
        Appearance90.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance90.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance90.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance90.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance90
        Appearance91.TextHAlignAsString = "Left"
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance91
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Appearance92.BorderColor = System.Drawing.Color.Silver
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance92
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance93.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance93
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaywayGiftcardRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaywayGiftcardRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayGiftcardRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaywayGiftcardRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaywayGiftcardRequiredComboBox.Location = New System.Drawing.Point(120, 43)
        Me.PaywayGiftcardRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayGiftcardRequiredComboBox.Name = "PaywayGiftcardRequiredComboBox"
        Me.PaywayGiftcardRequiredComboBox.Size = New System.Drawing.Size(99, 26)
        Me.PaywayGiftcardRequiredComboBox.TabIndex = 5
        '
        'PaywayCardRequiredComboBox
        '
        Appearance94.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        Me.PaywayCardRequiredComboBox.Appearance = Appearance94
        Me.PaywayCardRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance95.BackColor = System.Drawing.SystemColors.Window
        Appearance95.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaywayCardRequiredComboBox.DisplayLayout.Appearance = Appearance95
        Me.PaywayCardRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaywayCardRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance96.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance96.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance96.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance96.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayCardRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance96
        Appearance97.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayCardRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance97
        Me.PaywayCardRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance98.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance98.BackColor2 = System.Drawing.SystemColors.Control
        Appearance98.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance98.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayCardRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance98
        Me.PaywayCardRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaywayCardRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Appearance99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance99
        Appearance100.BackColor = System.Drawing.SystemColors.Highlight
        Appearance100.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance100
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance101.BackColor = System.Drawing.SystemColors.Window
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance101
        Appearance102.BorderColor = System.Drawing.Color.Silver
        Appearance102.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance102
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance103.BackColor = System.Drawing.SystemColors.Control
        Appearance103.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance103.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance103.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance103.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance103
        Appearance104.TextHAlignAsString = "Left"
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance104
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance105.BackColor = System.Drawing.SystemColors.Window
        Appearance105.BorderColor = System.Drawing.Color.Silver
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance105
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance106.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaywayCardRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance106
        Me.PaywayCardRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaywayCardRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaywayCardRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaywayCardRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayCardRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaywayCardRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaywayCardRequiredComboBox.Location = New System.Drawing.Point(367, 10)
        Me.PaywayCardRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayCardRequiredComboBox.Name = "PaywayCardRequiredComboBox"
        Me.PaywayCardRequiredComboBox.Size = New System.Drawing.Size(102, 26)
        Me.PaywayCardRequiredComboBox.TabIndex = 3
        '
        'PaywayCashRequiredComboBox
        '
        Appearance107.Image = CType(resources.GetObject("Appearance77.Image"), Object)
        Me.PaywayCashRequiredComboBox.Appearance = Appearance107
        Me.PaywayCashRequiredComboBox.CheckedListSettings.CheckStateMember = ""
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Appearance108.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PaywayCashRequiredComboBox.DisplayLayout.Appearance = Appearance108
        Me.PaywayCashRequiredComboBox.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PaywayCashRequiredComboBox.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance109.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance109.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance109.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance109.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayCashRequiredComboBox.DisplayLayout.GroupByBox.Appearance = Appearance109
        Appearance110.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayCashRequiredComboBox.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance110
        Me.PaywayCashRequiredComboBox.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance111.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance111.BackColor2 = System.Drawing.SystemColors.Control
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance111.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PaywayCashRequiredComboBox.DisplayLayout.GroupByBox.PromptAppearance = Appearance111
        Me.PaywayCashRequiredComboBox.DisplayLayout.MaxColScrollRegions = 1
        Me.PaywayCashRequiredComboBox.DisplayLayout.MaxRowScrollRegions = 1
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.ActiveCellAppearance = Appearance112
        Appearance113.BackColor = System.Drawing.SystemColors.Highlight
        Appearance113.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.ActiveRowAppearance = Appearance113
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.CardAreaAppearance = Appearance114
        Appearance115.BorderColor = System.Drawing.Color.Silver
        Appearance115.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.CellAppearance = Appearance115
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.CellPadding = 0
        Appearance116.BackColor = System.Drawing.SystemColors.Control
        Appearance116.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance116.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance116.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance116.BorderColor = System.Drawing.SystemColors.Window
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.GroupByRowAppearance = Appearance116
        Appearance117.TextHAlignAsString = "Left"
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.HeaderAppearance = Appearance117
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.RowAppearance = Appearance118
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PaywayCashRequiredComboBox.DisplayLayout.Override.TemplateAddRowAppearance = Appearance119
        Me.PaywayCashRequiredComboBox.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PaywayCashRequiredComboBox.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PaywayCashRequiredComboBox.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PaywayCashRequiredComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayCashRequiredComboBox.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.PaywayCashRequiredComboBox.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.PaywayCashRequiredComboBox.Location = New System.Drawing.Point(120, 10)
        Me.PaywayCashRequiredComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaywayCashRequiredComboBox.Name = "PaywayCashRequiredComboBox"
        Me.PaywayCashRequiredComboBox.Size = New System.Drawing.Size(99, 26)
        Me.PaywayCashRequiredComboBox.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(13, 39)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 33)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Presentkort:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(260, 6)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 33)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Kortbetalningar:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(13, 6)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 33)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Kontant:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherUltraExpandableGroupBox
        '
        Me.OtherUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OtherUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.MarkingFrame
        Me.OtherUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.OtherUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(479, 258)
        Me.OtherUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.ClickArea
        Me.OtherUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance120.BackColor = System.Drawing.SystemColors.Control
        Appearance120.BackColor2 = System.Drawing.SystemColors.Control
        Appearance120.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance120.ForeColor = System.Drawing.Color.Black
        Me.OtherUltraExpandableGroupBox.HeaderAppearance = Appearance120
        Me.OtherUltraExpandableGroupBox.Location = New System.Drawing.Point(5, 590)
        Me.OtherUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.OtherUltraExpandableGroupBox.Name = "OtherUltraExpandableGroupBox"
        Me.OtherUltraExpandableGroupBox.Size = New System.Drawing.Size(479, 258)
        Me.OtherUltraExpandableGroupBox.TabIndex = 4
        Me.OtherUltraExpandableGroupBox.Text = "  Övrigt"
        Me.OtherUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Custom
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.TableLayoutPanel3)
        Me.UltraExpandableGroupBoxPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(475, 230)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 5
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label13, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.HowToInvoiceUltraOptionSet, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ShowArtNoOnReceiptUltraCheckEditor, 4, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.AbstractionAccountRequiredTextEditor, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.GiftcardAccountRequiredTextEditor, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.PricelistInfoLabel, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CustomerNumberRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ProfitCentreTextEditor, 4, 0)
        Me.TableLayoutPanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel3.RowCount = 8
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(475, 230)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(13, 138)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 33)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Kassakvitton blir:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HowToInvoiceUltraOptionSet
        '
        Me.HowToInvoiceUltraOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.TableLayoutPanel3.SetColumnSpan(Me.HowToInvoiceUltraOptionSet, 4)
        Me.HowToInvoiceUltraOptionSet.Dock = System.Windows.Forms.DockStyle.Fill
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = 1.0R
        ValueListItem1.DisplayText = "en betald faktura per kvitto"
        ValueListItem2.DataValue = 2.0R
        ValueListItem2.DisplayText = "en obetald faktura per dag som skapas nästkommande dag"
        ValueListItem3.DataValue = 3.0R
        ValueListItem3.DisplayText = "en betald faktura per dag som skapas nästa dag"
        Me.HowToInvoiceUltraOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.HowToInvoiceUltraOptionSet.ItemSpacingVertical = 11
        Me.HowToInvoiceUltraOptionSet.Location = New System.Drawing.Point(119, 142)
        Me.HowToInvoiceUltraOptionSet.Margin = New System.Windows.Forms.Padding(4)
        Me.HowToInvoiceUltraOptionSet.Name = "HowToInvoiceUltraOptionSet"
        Me.TableLayoutPanel3.SetRowSpan(Me.HowToInvoiceUltraOptionSet, 3)
        Me.HowToInvoiceUltraOptionSet.Size = New System.Drawing.Size(343, 91)
        Me.HowToInvoiceUltraOptionSet.TabIndex = 12
        '
        'ShowArtNoOnReceiptUltraCheckEditor
        '
        Me.ShowArtNoOnReceiptUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShowArtNoOnReceiptUltraCheckEditor.Location = New System.Drawing.Point(364, 43)
        Me.ShowArtNoOnReceiptUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.ShowArtNoOnReceiptUltraCheckEditor.Name = "ShowArtNoOnReceiptUltraCheckEditor"
        Me.ShowArtNoOnReceiptUltraCheckEditor.Size = New System.Drawing.Size(98, 25)
        Me.ShowArtNoOnReceiptUltraCheckEditor.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(258, 39)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 33)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Visa artnr på kvitto:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AbstractionAccountRequiredTextEditor
        '
        Me.AbstractionAccountRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AbstractionAccountRequiredTextEditor.Location = New System.Drawing.Point(119, 109)
        Me.AbstractionAccountRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.AbstractionAccountRequiredTextEditor.Name = "AbstractionAccountRequiredTextEditor"
        Me.AbstractionAccountRequiredTextEditor.Size = New System.Drawing.Size(98, 25)
        Me.AbstractionAccountRequiredTextEditor.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(13, 105)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 33)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Utlägg:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GiftcardAccountRequiredTextEditor
        '
        Me.GiftcardAccountRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GiftcardAccountRequiredTextEditor.Location = New System.Drawing.Point(119, 76)
        Me.GiftcardAccountRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.GiftcardAccountRequiredTextEditor.Name = "GiftcardAccountRequiredTextEditor"
        Me.GiftcardAccountRequiredTextEditor.Size = New System.Drawing.Size(98, 25)
        Me.GiftcardAccountRequiredTextEditor.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(13, 72)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 33)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Presentkort:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PricelistInfoLabel
        '
        Me.PricelistInfoLabel.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.PricelistInfoLabel, 2)
        Me.PricelistInfoLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PricelistInfoLabel.Location = New System.Drawing.Point(119, 39)
        Me.PricelistInfoLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PricelistInfoLabel.Name = "PricelistInfoLabel"
        Me.PricelistInfoLabel.Size = New System.Drawing.Size(131, 33)
        Me.PricelistInfoLabel.TabIndex = 5
        Me.PricelistInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(13, 39)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 33)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Prislista:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(258, 6)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 33)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Resultatenhet:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerNumberRequiredTextEditor
        '
        Appearance121.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.CustomerNumberRequiredTextEditor.Appearance = Appearance121
        Me.CustomerNumberRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerNumberRequiredTextEditor.Location = New System.Drawing.Point(119, 10)
        Me.CustomerNumberRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.CustomerNumberRequiredTextEditor.Name = "CustomerNumberRequiredTextEditor"
        Me.CustomerNumberRequiredTextEditor.Size = New System.Drawing.Size(98, 25)
        Me.CustomerNumberRequiredTextEditor.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(13, 6)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 33)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Kundnummer:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProfitCentreTextEditor
        '
        Me.ProfitCentreTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfitCentreTextEditor.Location = New System.Drawing.Point(364, 10)
        Me.ProfitCentreTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.ProfitCentreTextEditor.Name = "ProfitCentreTextEditor"
        Me.ProfitCentreTextEditor.Size = New System.Drawing.Size(98, 25)
        Me.ProfitCentreTextEditor.TabIndex = 3
        '
        'ConnectionGroup
        '
        Me.ConnectionGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.MarkingFrame
        Me.ConnectionGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.ConnectionGroup.ExpandedSize = New System.Drawing.Size(491, 188)
        Me.ConnectionGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.ClickArea
        Me.ConnectionGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance122.BackColor = System.Drawing.SystemColors.Control
        Appearance122.BackColor2 = System.Drawing.SystemColors.Control
        Appearance122.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance122.ForeColor = System.Drawing.Color.Black
        Me.ConnectionGroup.HeaderAppearance = Appearance122
        Me.ConnectionGroup.Location = New System.Drawing.Point(4, 96)
        Me.ConnectionGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnectionGroup.Name = "ConnectionGroup"
        Me.ConnectionGroup.Size = New System.Drawing.Size(491, 188)
        Me.ConnectionGroup.TabIndex = 2
        Me.ConnectionGroup.Text = "  Visma Aministration"
        Me.ConnectionGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Custom
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.ConnectionTableLayoutPanel)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(487, 160)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'ConnectionTableLayoutPanel
        '
        Me.ConnectionTableLayoutPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionTableLayoutPanel.ColumnCount = 5
        Me.ConnectionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ConnectionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ConnectionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ConnectionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.HidePasswordUltraCheckEditor, 3, 3)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.PasswordUltraTextEditor, 4, 3)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.UserIDUltraTextEditor, 1, 3)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.ServerUltraTextEditor, 1, 2)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.UserNameLabel, 0, 3)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.ServerIPLabel, 0, 2)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.CompanyRootLabel, 1, 1)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.CompaniesUltraCombo, 1, 0)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.ConnectionCompanyLabel, 0, 0)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.CompanyRootPathUltraButton, 4, 1)
        Me.ConnectionTableLayoutPanel.Controls.Add(Me.ConnectionRootLabel, 0, 1)
        Me.ConnectionTableLayoutPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.ConnectionTableLayoutPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnectionTableLayoutPanel.Name = "ConnectionTableLayoutPanel"
        Me.ConnectionTableLayoutPanel.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.ConnectionTableLayoutPanel.RowCount = 8
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.ConnectionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConnectionTableLayoutPanel.Size = New System.Drawing.Size(487, 160)
        Me.ConnectionTableLayoutPanel.TabIndex = 0
        '
        'HidePasswordUltraCheckEditor
        '
        Me.HidePasswordUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HidePasswordUltraCheckEditor.Location = New System.Drawing.Point(264, 109)
        Me.HidePasswordUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.HidePasswordUltraCheckEditor.Name = "HidePasswordUltraCheckEditor"
        Me.HidePasswordUltraCheckEditor.Size = New System.Drawing.Size(101, 25)
        Me.HidePasswordUltraCheckEditor.TabIndex = 12
        Me.HidePasswordUltraCheckEditor.Text = "Lösenord i klartext:"
        '
        'PasswordUltraTextEditor
        '
        Me.PasswordUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordUltraTextEditor.Location = New System.Drawing.Point(373, 109)
        Me.PasswordUltraTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.PasswordUltraTextEditor.Name = "PasswordUltraTextEditor"
        Me.PasswordUltraTextEditor.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordUltraTextEditor.Size = New System.Drawing.Size(101, 25)
        Me.PasswordUltraTextEditor.TabIndex = 11
        '
        'UserIDUltraTextEditor
        '
        Me.UserIDUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserIDUltraTextEditor.Location = New System.Drawing.Point(122, 109)
        Me.UserIDUltraTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.UserIDUltraTextEditor.Name = "UserIDUltraTextEditor"
        Me.UserIDUltraTextEditor.Size = New System.Drawing.Size(101, 25)
        Me.UserIDUltraTextEditor.TabIndex = 10
        '
        'ServerUltraTextEditor
        '
        Me.ServerUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ServerUltraTextEditor.Location = New System.Drawing.Point(122, 76)
        Me.ServerUltraTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.ServerUltraTextEditor.Name = "ServerUltraTextEditor"
        Me.ServerUltraTextEditor.Size = New System.Drawing.Size(101, 25)
        Me.ServerUltraTextEditor.TabIndex = 8
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserNameLabel.Location = New System.Drawing.Point(13, 105)
        Me.UserNameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UserNameLabel.Name = "UserNameLabel"
        Me.UserNameLabel.Size = New System.Drawing.Size(101, 33)
        Me.UserNameLabel.TabIndex = 6
        Me.UserNameLabel.Text = "Användarnamn:"
        Me.UserNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ServerIPLabel
        '
        Me.ServerIPLabel.AutoSize = True
        Me.ServerIPLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ServerIPLabel.Location = New System.Drawing.Point(13, 72)
        Me.ServerIPLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ServerIPLabel.Name = "ServerIPLabel"
        Me.ServerIPLabel.Size = New System.Drawing.Size(101, 33)
        Me.ServerIPLabel.TabIndex = 5
        Me.ServerIPLabel.Text = "IP nummer för server:"
        Me.ServerIPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompanyRootLabel
        '
        Me.CompanyRootLabel.AutoSize = True
        Me.ConnectionTableLayoutPanel.SetColumnSpan(Me.CompanyRootLabel, 3)
        Me.CompanyRootLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyRootLabel.Location = New System.Drawing.Point(122, 39)
        Me.CompanyRootLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CompanyRootLabel.Name = "CompanyRootLabel"
        Me.CompanyRootLabel.Size = New System.Drawing.Size(243, 33)
        Me.CompanyRootLabel.TabIndex = 3
        Me.CompanyRootLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompaniesUltraCombo
        '
        Appearance123.Image = CType(resources.GetObject("Appearance104.Image"), Object)
        Me.CompaniesUltraCombo.Appearance = Appearance123
        Me.CompaniesUltraCombo.CheckedListSettings.CheckStateMember = ""
        Me.ConnectionTableLayoutPanel.SetColumnSpan(Me.CompaniesUltraCombo, 4)
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CompaniesUltraCombo.DisplayLayout.Appearance = Appearance124
        Me.CompaniesUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CompaniesUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance125.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance125.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance125.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance125.BorderColor = System.Drawing.SystemColors.Window
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance125
        Appearance126.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance126
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance127.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance127.BackColor2 = System.Drawing.SystemColors.Control
        Appearance127.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance127.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CompaniesUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance127
        Me.CompaniesUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.CompaniesUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompaniesUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance128
        Appearance129.BackColor = System.Drawing.SystemColors.Highlight
        Appearance129.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CompaniesUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance129
        Me.CompaniesUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CompaniesUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Me.CompaniesUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance130
        Appearance131.BorderColor = System.Drawing.Color.Silver
        Appearance131.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CompaniesUltraCombo.DisplayLayout.Override.CellAppearance = Appearance131
        Me.CompaniesUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.CompaniesUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance132.BackColor = System.Drawing.SystemColors.Control
        Appearance132.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance132.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance132.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance132.BorderColor = System.Drawing.SystemColors.Window
        Me.CompaniesUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance132
        Appearance133.TextHAlignAsString = "Left"
        Me.CompaniesUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance133
        Me.CompaniesUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CompaniesUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance134.BackColor = System.Drawing.SystemColors.Window
        Appearance134.BorderColor = System.Drawing.Color.Silver
        Me.CompaniesUltraCombo.DisplayLayout.Override.RowAppearance = Appearance134
        Me.CompaniesUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance135.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CompaniesUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance135
        Me.CompaniesUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CompaniesUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CompaniesUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CompaniesUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompaniesUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.CompaniesUltraCombo.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.MultiUseButtons
        Me.CompaniesUltraCombo.Location = New System.Drawing.Point(122, 10)
        Me.CompaniesUltraCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.CompaniesUltraCombo.Name = "CompaniesUltraCombo"
        Me.CompaniesUltraCombo.Size = New System.Drawing.Size(352, 26)
        Me.CompaniesUltraCombo.TabIndex = 1
        '
        'ConnectionCompanyLabel
        '
        Me.ConnectionCompanyLabel.AutoSize = True
        Me.ConnectionCompanyLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionCompanyLabel.Location = New System.Drawing.Point(13, 6)
        Me.ConnectionCompanyLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnectionCompanyLabel.Name = "ConnectionCompanyLabel"
        Me.ConnectionCompanyLabel.Size = New System.Drawing.Size(101, 33)
        Me.ConnectionCompanyLabel.TabIndex = 0
        Me.ConnectionCompanyLabel.Text = "Välj företag:"
        Me.ConnectionCompanyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompanyRootPathUltraButton
        '
        Me.CompanyRootPathUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance136.BackColor = System.Drawing.SystemColors.Control
        Me.CompanyRootPathUltraButton.Appearance = Appearance136
        Me.CompanyRootPathUltraButton.Location = New System.Drawing.Point(374, 43)
        Me.CompanyRootPathUltraButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CompanyRootPathUltraButton.Name = "CompanyRootPathUltraButton"
        Me.CompanyRootPathUltraButton.Size = New System.Drawing.Size(100, 25)
        Me.CompanyRootPathUltraButton.TabIndex = 4
        Me.CompanyRootPathUltraButton.Text = "Bläddra"
        Me.CompanyRootPathUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.CompanyRootPathUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ConnectionRootLabel
        '
        Me.ConnectionRootLabel.AutoSize = True
        Me.ConnectionRootLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionRootLabel.Location = New System.Drawing.Point(13, 39)
        Me.ConnectionRootLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnectionRootLabel.Name = "ConnectionRootLabel"
        Me.ConnectionRootLabel.Size = New System.Drawing.Size(101, 33)
        Me.ConnectionRootLabel.TabIndex = 2
        Me.ConnectionRootLabel.Text = "Sökväg alla företag:"
        Me.ConnectionRootLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogGroup
        '
        Me.LogGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.MarkingFrame
        Me.LogGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel7)
        Me.LogGroup.ExpandedSize = New System.Drawing.Size(494, 188)
        Me.LogGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.ClickArea
        Me.LogGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance137.BackColor = System.Drawing.SystemColors.Control
        Appearance137.BackColor2 = System.Drawing.SystemColors.Control
        Appearance137.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance137.ForeColor = System.Drawing.Color.Black
        Me.LogGroup.HeaderAppearance = Appearance137
        Me.LogGroup.Location = New System.Drawing.Point(7, 1018)
        Me.LogGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.LogGroup.Name = "LogGroup"
        Me.LogGroup.Size = New System.Drawing.Size(494, 188)
        Me.LogGroup.TabIndex = 5
        Me.LogGroup.Text = "  Loggning"
        Me.LogGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Custom
        '
        'UltraExpandableGroupBoxPanel7
        '
        Me.UltraExpandableGroupBoxPanel7.Controls.Add(Me.TableLayoutPanel7)
        Me.UltraExpandableGroupBoxPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel7.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel7.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraExpandableGroupBoxPanel7.Name = "UltraExpandableGroupBoxPanel7"
        Me.UltraExpandableGroupBoxPanel7.Size = New System.Drawing.Size(490, 160)
        Me.UltraExpandableGroupBoxPanel7.TabIndex = 0
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel7.ColumnCount = 5
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.ApiLoggUltraCheckEditor, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.EmailRequiredTextEditor, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label69, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.LogPathUltraButton, 4, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.LogPathRequiredTextEditor, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label28, 0, 1)
        Me.TableLayoutPanel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel7.RowCount = 8
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(490, 160)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'ApiLoggUltraCheckEditor
        '
        Me.ApiLoggUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ApiLoggUltraCheckEditor.Location = New System.Drawing.Point(122, 109)
        Me.ApiLoggUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.ApiLoggUltraCheckEditor.Name = "ApiLoggUltraCheckEditor"
        Me.ApiLoggUltraCheckEditor.Size = New System.Drawing.Size(101, 25)
        Me.ApiLoggUltraCheckEditor.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(13, 105)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 33)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Använd Visma API loggning:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.TableLayoutPanel7.SetColumnSpan(Me.Label2, 5)
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(13, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(464, 33)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Allt som sker loggas i textfiler dag för dag och uppstår ett fel så får du ett e-" & _
    "post meddelande med loggfilen och felet skickat till dig."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailRequiredTextEditor
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.EmailRequiredTextEditor, 3)
        Me.EmailRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EmailRequiredTextEditor.Location = New System.Drawing.Point(122, 76)
        Me.EmailRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.EmailRequiredTextEditor.Name = "EmailRequiredTextEditor"
        Me.EmailRequiredTextEditor.Size = New System.Drawing.Size(243, 25)
        Me.EmailRequiredTextEditor.TabIndex = 4
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label69.Location = New System.Drawing.Point(13, 72)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(101, 33)
        Me.Label69.TabIndex = 3
        Me.Label69.Text = "E-post adress:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogPathUltraButton
        '
        Me.LogPathUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance138.BackColor = System.Drawing.SystemColors.Control
        Me.LogPathUltraButton.Appearance = Appearance138
        Me.LogPathUltraButton.Location = New System.Drawing.Point(377, 43)
        Me.LogPathUltraButton.Margin = New System.Windows.Forms.Padding(4)
        Me.LogPathUltraButton.Name = "LogPathUltraButton"
        Me.LogPathUltraButton.Size = New System.Drawing.Size(100, 25)
        Me.LogPathUltraButton.TabIndex = 2
        Me.LogPathUltraButton.Text = "Bläddra"
        Me.LogPathUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.LogPathUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LogPathRequiredTextEditor
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.LogPathRequiredTextEditor, 3)
        Me.LogPathRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogPathRequiredTextEditor.Location = New System.Drawing.Point(122, 43)
        Me.LogPathRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.LogPathRequiredTextEditor.Name = "LogPathRequiredTextEditor"
        Me.LogPathRequiredTextEditor.Size = New System.Drawing.Size(243, 25)
        Me.LogPathRequiredTextEditor.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Location = New System.Drawing.Point(13, 39)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(101, 33)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Katalog för loggfiler:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleGroup
        '
        Me.ScheduleGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScheduleGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.MarkingFrame
        Me.ScheduleGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel6)
        Me.ScheduleGroup.ExpandedSize = New System.Drawing.Size(483, 158)
        Me.ScheduleGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.ClickArea
        Me.ScheduleGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance139.BackColor = System.Drawing.SystemColors.Control
        Appearance139.BackColor2 = System.Drawing.SystemColors.Control
        Appearance139.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance139.ForeColor = System.Drawing.Color.Black
        Me.ScheduleGroup.HeaderAppearance = Appearance139
        Me.ScheduleGroup.Location = New System.Drawing.Point(7, 855)
        Me.ScheduleGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ScheduleGroup.Name = "ScheduleGroup"
        Me.ScheduleGroup.Size = New System.Drawing.Size(483, 158)
        Me.ScheduleGroup.TabIndex = 1
        Me.ScheduleGroup.Text = "  Schemaläggning"
        Me.ScheduleGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Custom
        '
        'UltraExpandableGroupBoxPanel6
        '
        Me.UltraExpandableGroupBoxPanel6.Controls.Add(Me.TableLayoutPanel6)
        Me.UltraExpandableGroupBoxPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel6.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel6.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraExpandableGroupBoxPanel6.Name = "UltraExpandableGroupBoxPanel6"
        Me.UltraExpandableGroupBoxPanel6.Size = New System.Drawing.Size(479, 130)
        Me.UltraExpandableGroupBoxPanel6.TabIndex = 0
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel6.ColumnCount = 5
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Label62, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleIntervalUltraCombo, 4, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleToTimeUltraCombo, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleFromTimeUltraCombo, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label55, 3, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label49, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleActiveUltraCheckEditor, 1, 0)
        Me.TableLayoutPanel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel6.RowCount = 8
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(479, 130)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label62.Location = New System.Drawing.Point(13, 6)
        Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(99, 33)
        Me.Label62.TabIndex = 0
        Me.Label62.Text = "Aktiv:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleIntervalUltraCombo
        '
        Me.ScheduleIntervalUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance140.BackColor = System.Drawing.SystemColors.Window
        Appearance140.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Appearance = Appearance140
        Me.ScheduleIntervalUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleIntervalUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance141.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance141.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance141.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance141.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance141
        Appearance142.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance142
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance143.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance143.BackColor2 = System.Drawing.SystemColors.Control
        Appearance143.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance143.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance143
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance144.BackColor = System.Drawing.SystemColors.Window
        Appearance144.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance144
        Appearance145.BackColor = System.Drawing.SystemColors.Highlight
        Appearance145.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance145
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance146.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance146
        Appearance147.BorderColor = System.Drawing.Color.Silver
        Appearance147.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellAppearance = Appearance147
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance148.BackColor = System.Drawing.SystemColors.Control
        Appearance148.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance148.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance148.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance148.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance148
        Appearance149.TextHAlignAsString = "Left"
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance149
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance150.BackColor = System.Drawing.SystemColors.Window
        Appearance150.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowAppearance = Appearance150
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance151.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance151
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleIntervalUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleIntervalUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleIntervalUltraCombo.Location = New System.Drawing.Point(367, 43)
        Me.ScheduleIntervalUltraCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ScheduleIntervalUltraCombo.Name = "ScheduleIntervalUltraCombo"
        Me.ScheduleIntervalUltraCombo.Size = New System.Drawing.Size(99, 26)
        Me.ScheduleIntervalUltraCombo.TabIndex = 4
        '
        'ScheduleToTimeUltraCombo
        '
        Me.ScheduleToTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance152.BackColor = System.Drawing.SystemColors.Window
        Appearance152.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Appearance = Appearance152
        Me.ScheduleToTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleToTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance153.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance153.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance153.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance153.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance153
        Appearance154.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance154
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance155.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance155.BackColor2 = System.Drawing.SystemColors.Control
        Appearance155.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance155.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance155
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance156.BackColor = System.Drawing.SystemColors.Window
        Appearance156.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance156
        Appearance157.BackColor = System.Drawing.SystemColors.Highlight
        Appearance157.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance157
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance158.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance158
        Appearance159.BorderColor = System.Drawing.Color.Silver
        Appearance159.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance159
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance160.BackColor = System.Drawing.SystemColors.Control
        Appearance160.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance160.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance160.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance160.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance160
        Appearance161.TextHAlignAsString = "Left"
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance161
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance162.BackColor = System.Drawing.SystemColors.Window
        Appearance162.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance162
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance163.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance163
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleToTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleToTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleToTimeUltraCombo.Location = New System.Drawing.Point(120, 76)
        Me.ScheduleToTimeUltraCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ScheduleToTimeUltraCombo.Name = "ScheduleToTimeUltraCombo"
        Me.ScheduleToTimeUltraCombo.Size = New System.Drawing.Size(99, 26)
        Me.ScheduleToTimeUltraCombo.TabIndex = 5
        '
        'ScheduleFromTimeUltraCombo
        '
        Me.ScheduleFromTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance164.BackColor = System.Drawing.SystemColors.Window
        Appearance164.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Appearance = Appearance164
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance165.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance165.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance165.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance165.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance165
        Appearance166.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance166
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance167.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance167.BackColor2 = System.Drawing.SystemColors.Control
        Appearance167.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance167.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance167
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance168.BackColor = System.Drawing.SystemColors.Window
        Appearance168.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance168
        Appearance169.BackColor = System.Drawing.SystemColors.Highlight
        Appearance169.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance169
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance170.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance170
        Appearance171.BorderColor = System.Drawing.Color.Silver
        Appearance171.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance171
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance172.BackColor = System.Drawing.SystemColors.Control
        Appearance172.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance172.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance172.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance172.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance172
        Appearance173.TextHAlignAsString = "Left"
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance173
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance174.BackColor = System.Drawing.SystemColors.Window
        Appearance174.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance174
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance175.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance175
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleFromTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleFromTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleFromTimeUltraCombo.Location = New System.Drawing.Point(120, 43)
        Me.ScheduleFromTimeUltraCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ScheduleFromTimeUltraCombo.Name = "ScheduleFromTimeUltraCombo"
        Me.ScheduleFromTimeUltraCombo.Size = New System.Drawing.Size(99, 26)
        Me.ScheduleFromTimeUltraCombo.TabIndex = 3
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label55.Location = New System.Drawing.Point(260, 39)
        Me.Label55.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(99, 33)
        Me.Label55.TabIndex = 21
        Me.Label55.Text = "Med intervall:"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label49.Location = New System.Drawing.Point(13, 39)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(99, 33)
        Me.Label49.TabIndex = 2
        Me.Label49.Text = "Mellan klockan:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleActiveUltraCheckEditor
        '
        Me.ScheduleActiveUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleActiveUltraCheckEditor.Location = New System.Drawing.Point(120, 10)
        Me.ScheduleActiveUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.ScheduleActiveUltraCheckEditor.Name = "ScheduleActiveUltraCheckEditor"
        Me.ScheduleActiveUltraCheckEditor.Size = New System.Drawing.Size(99, 25)
        Me.ScheduleActiveUltraCheckEditor.TabIndex = 1
        '
        'BelvoDexGroup
        '
        Me.BelvoDexGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BelvoDexGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.MarkingFrame
        Me.BelvoDexGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel5)
        Me.BelvoDexGroup.ExpandedSize = New System.Drawing.Size(489, 86)
        Me.BelvoDexGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.ClickArea
        Me.BelvoDexGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance176.BackColor = System.Drawing.SystemColors.Control
        Appearance176.BackColor2 = System.Drawing.SystemColors.Control
        Appearance176.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance176.ForeColor = System.Drawing.Color.Black
        Me.BelvoDexGroup.HeaderAppearance = Appearance176
        Me.BelvoDexGroup.Location = New System.Drawing.Point(4, 5)
        Me.BelvoDexGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.BelvoDexGroup.Name = "BelvoDexGroup"
        Me.BelvoDexGroup.Size = New System.Drawing.Size(489, 86)
        Me.BelvoDexGroup.TabIndex = 0
        Me.BelvoDexGroup.Text = "  BelvoDex Kassa"
        Me.BelvoDexGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Custom
        '
        'UltraExpandableGroupBoxPanel5
        '
        Me.UltraExpandableGroupBoxPanel5.Controls.Add(Me.TableLayoutPanel5)
        Me.UltraExpandableGroupBoxPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel5.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel5.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraExpandableGroupBoxPanel5.Name = "UltraExpandableGroupBoxPanel5"
        Me.UltraExpandableGroupBoxPanel5.Size = New System.Drawing.Size(485, 58)
        Me.UltraExpandableGroupBoxPanel5.TabIndex = 0
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 5
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompanyUltraButton, 4, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompay, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label30, 0, 0)
        Me.TableLayoutPanel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel5.RowCount = 8
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(485, 58)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'BelvoDexCompanyUltraButton
        '
        Me.BelvoDexCompanyUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance177.BackColor = System.Drawing.SystemColors.Control
        Me.BelvoDexCompanyUltraButton.Appearance = Appearance177
        Me.BelvoDexCompanyUltraButton.Location = New System.Drawing.Point(372, 10)
        Me.BelvoDexCompanyUltraButton.Margin = New System.Windows.Forms.Padding(4)
        Me.BelvoDexCompanyUltraButton.Name = "BelvoDexCompanyUltraButton"
        Me.BelvoDexCompanyUltraButton.Size = New System.Drawing.Size(100, 25)
        Me.BelvoDexCompanyUltraButton.TabIndex = 1
        Me.BelvoDexCompanyUltraButton.Text = "Bläddra"
        Me.BelvoDexCompanyUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.BelvoDexCompanyUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BelvoDexCompay
        '
        Appearance178.BackColor = System.Drawing.Color.White
        Me.BelvoDexCompay.Appearance = Appearance178
        Me.BelvoDexCompay.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel5.SetColumnSpan(Me.BelvoDexCompay, 3)
        Me.BelvoDexCompay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BelvoDexCompay.Location = New System.Drawing.Point(121, 10)
        Me.BelvoDexCompay.Margin = New System.Windows.Forms.Padding(4)
        Me.BelvoDexCompay.Name = "BelvoDexCompay"
        Me.BelvoDexCompay.ReadOnly = True
        Me.BelvoDexCompay.Size = New System.Drawing.Size(241, 25)
        Me.BelvoDexCompay.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label30.Location = New System.Drawing.Point(13, 6)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(100, 33)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Välj företag:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraPanel3
        '
        Me.UltraPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'UltraPanel3.ClientArea
        '
        Me.UltraPanel3.ClientArea.Controls.Add(Me.InfoUltraLabel)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.UltraPanel3.Location = New System.Drawing.Point(-46, 96)
        Me.UltraPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraPanel3.Name = "UltraPanel3"
        Me.UltraPanel3.Size = New System.Drawing.Size(245, 331)
        Me.UltraPanel3.TabIndex = 10
        '
        'InfoUltraLabel
        '
        Me.InfoUltraLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoUltraLabel.Location = New System.Drawing.Point(54, 43)
        Me.InfoUltraLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.InfoUltraLabel.Name = "InfoUltraLabel"
        Me.InfoUltraLabel.Size = New System.Drawing.Size(173, 269)
        Me.InfoUltraLabel.TabIndex = 2
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(53, 7)
        Me.UltraLabel2.Margin = New System.Windows.Forms.Padding(4)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(133, 28)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Information"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.CloseUltraButton)
        Me.Panel1.Controls.Add(Me.OkUltraButton)
        Me.Panel1.Controls.Add(Me.UltraPanel3)
        Me.Panel1.Location = New System.Drawing.Point(567, 15)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(199, 475)
        Me.Panel1.TabIndex = 11
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance179.BackColor = System.Drawing.SystemColors.Control
        Me.CloseUltraButton.Appearance = Appearance179
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(99, 43)
        Me.CloseUltraButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(100, 26)
        Me.CloseUltraButton.TabIndex = 11
        Me.CloseUltraButton.Text = "Avbryt"
        Me.CloseUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.CloseUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(258, 72)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 33)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Visa lagerplats på kvitto:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrintStockPlaceOnDeliveryNoteUltraCheckEditor
        '
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Location = New System.Drawing.Point(364, 76)
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Name = "PrintStockPlaceOnDeliveryNoteUltraCheckEditor"
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Size = New System.Drawing.Size(98, 25)
        Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor.TabIndex = 15
        '
        'VismaSettingsDialog
        '
        Me.AcceptButton = Me.OkUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(782, 505)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(800, 550)
        Me.Name = "VismaSettingsDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inställningar för synkronisering mellan BelvoDex Kassa och Visma Administratio" & _
    "n"
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.PaywayUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PaywayUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.SwishRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoundOffRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentSeqrRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaywayKlarnaRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaywayCouponRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaywayAutogiroRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaywayGiftcardRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaywayCardRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaywayCashRequiredComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OtherUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.HowToInvoiceUltraOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShowArtNoOnReceiptUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AbstractionAccountRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftcardAccountRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerNumberRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProfitCentreTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectionGroup.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.ConnectionTableLayoutPanel.ResumeLayout(False)
        Me.ConnectionTableLayoutPanel.PerformLayout()
        CType(Me.HidePasswordUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserIDUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServerUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CompaniesUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogGroup.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        CType(Me.ApiLoggUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmailRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogPathRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScheduleGroup.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        CType(Me.ScheduleIntervalUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleToTimeUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleFromTimeUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleActiveUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BelvoDexGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BelvoDexGroup.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.BelvoDexCompay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel3.ClientArea.ResumeLayout(False)
        Me.UltraPanel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PrintStockPlaceOnDeliveryNoteUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
