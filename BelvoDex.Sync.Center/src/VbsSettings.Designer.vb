Partial Class VbsSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VbsSettings))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ConnectionCompanyNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ConnectionTimeoutTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.PasswordLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ConnectionUseSslUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ConnectionServerTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ConnectionUsernameTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ConnectionPortTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ConnectionPasswordTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.ConnectionSoapVersionTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.WarehouseRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CustomerNoRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.R1UltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.OtherUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.ConnectionUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.OrderUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.OrderCopiesAllowedUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.OrderTypeUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.OrderBatchDateRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.OrderBatchSizeRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.OrderAccountingUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OrderInvoiceUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OrderReleaseUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OrderPickNowUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OrderTransferUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PaymentsUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel8 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.PaymentRoundingRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.PaymentAutogiroRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PaymentCardRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.PaymentGiftcardRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.PaymentCashRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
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
        Me.Label73 = New System.Windows.Forms.Label()
        Me.ItemUnitPriceInclVatUltraOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.InfoUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ConnectionCompanyNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionTimeoutTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionUseSslUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionServerTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionUsernameTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionPortTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionPasswordTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionSoapVersionTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.WarehouseRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R1UltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OtherUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.ConnectionUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectionUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.OrderUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OrderUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.OrderCopiesAllowedUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderTypeUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderBatchDateRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderBatchSizeRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderAccountingUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderInvoiceUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderReleaseUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderPickNowUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderTransferUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PaymentsUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel8.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.PaymentRoundingRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentAutogiroRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentGiftcardRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentCashRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.ItemUnitPriceInclVatUltraOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionCompanyNoRequiredTextEditor, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionTimeoutTextEditor, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label70, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label36, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PasswordLinkLabel, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionUseSslUltraCheckEditor, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionServerTextEditor, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionUsernameTextEditor, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionPortTextEditor, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionPasswordTextEditor, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ConnectionSoapVersionTextEditor, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(936, 160)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ConnectionCompanyNoRequiredTextEditor
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.ConnectionCompanyNoRequiredTextEditor.Appearance = Appearance5
        Me.ConnectionCompanyNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionCompanyNoRequiredTextEditor.Location = New System.Drawing.Point(709, 109)
        Me.ConnectionCompanyNoRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionCompanyNoRequiredTextEditor.Name = "ConnectionCompanyNoRequiredTextEditor"
        Me.ConnectionCompanyNoRequiredTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.ConnectionCompanyNoRequiredTextEditor.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(488, 105)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(213, 33)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Företagsnummer:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ConnectionTimeoutTextEditor
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.ConnectionTimeoutTextEditor.Appearance = Appearance1
        Me.ConnectionTimeoutTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionTimeoutTextEditor.Location = New System.Drawing.Point(234, 76)
        Me.ConnectionTimeoutTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionTimeoutTextEditor.Name = "ConnectionTimeoutTextEditor"
        Me.ConnectionTimeoutTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.ConnectionTimeoutTextEditor.TabIndex = 18
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label70.Location = New System.Drawing.Point(13, 72)
        Me.Label70.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(213, 33)
        Me.Label70.TabIndex = 17
        Me.Label70.Text = "Tidsgräns:"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label36.Location = New System.Drawing.Point(13, 105)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(213, 33)
        Me.Label36.TabIndex = 14
        Me.Label36.Text = "SOAP version:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PasswordLinkLabel
        '
        Me.PasswordLinkLabel.AutoSize = True
        Me.PasswordLinkLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PasswordLinkLabel.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PasswordLinkLabel.Location = New System.Drawing.Point(488, 39)
        Me.PasswordLinkLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PasswordLinkLabel.Name = "PasswordLinkLabel"
        Me.PasswordLinkLabel.Size = New System.Drawing.Size(213, 33)
        Me.PasswordLinkLabel.TabIndex = 6
        Me.PasswordLinkLabel.TabStop = True
        Me.PasswordLinkLabel.Text = "Lösenord i klartext:"
        Me.PasswordLinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(13, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(213, 33)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Servernamn eller IP:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(488, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(213, 33)
        Me.Label2.TabIndex = 2
        Me.Label2.Tag = ""
        Me.Label2.Text = "Port:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(13, 39)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(213, 33)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Användarnamn:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(488, 72)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(213, 33)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Anslut med SSL:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ConnectionUseSslUltraCheckEditor
        '
        Me.ConnectionUseSslUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionUseSslUltraCheckEditor.Location = New System.Drawing.Point(709, 76)
        Me.ConnectionUseSslUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionUseSslUltraCheckEditor.Name = "ConnectionUseSslUltraCheckEditor"
        Me.ConnectionUseSslUltraCheckEditor.Size = New System.Drawing.Size(214, 25)
        Me.ConnectionUseSslUltraCheckEditor.TabIndex = 11
        '
        'ConnectionServerTextEditor
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.ConnectionServerTextEditor.Appearance = Appearance8
        Me.ConnectionServerTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionServerTextEditor.Location = New System.Drawing.Point(234, 10)
        Me.ConnectionServerTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionServerTextEditor.Name = "ConnectionServerTextEditor"
        Me.ConnectionServerTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.ConnectionServerTextEditor.TabIndex = 1
        '
        'ConnectionUsernameTextEditor
        '
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        Me.ConnectionUsernameTextEditor.Appearance = Appearance29
        Me.ConnectionUsernameTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionUsernameTextEditor.Location = New System.Drawing.Point(234, 43)
        Me.ConnectionUsernameTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionUsernameTextEditor.Name = "ConnectionUsernameTextEditor"
        Me.ConnectionUsernameTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.ConnectionUsernameTextEditor.TabIndex = 5
        '
        'ConnectionPortTextEditor
        '
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.ConnectionPortTextEditor.Appearance = Appearance9
        Me.ConnectionPortTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionPortTextEditor.Location = New System.Drawing.Point(709, 10)
        Me.ConnectionPortTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionPortTextEditor.Name = "ConnectionPortTextEditor"
        Me.ConnectionPortTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.ConnectionPortTextEditor.TabIndex = 3
        '
        'ConnectionPasswordTextEditor
        '
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.ConnectionPasswordTextEditor.Appearance = Appearance11
        Me.ConnectionPasswordTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionPasswordTextEditor.Location = New System.Drawing.Point(709, 43)
        Me.ConnectionPasswordTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionPasswordTextEditor.Name = "ConnectionPasswordTextEditor"
        Me.ConnectionPasswordTextEditor.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ConnectionPasswordTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.ConnectionPasswordTextEditor.TabIndex = 7
        '
        'ConnectionSoapVersionTextEditor
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.ConnectionSoapVersionTextEditor.Appearance = Appearance4
        Me.ConnectionSoapVersionTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionSoapVersionTextEditor.Location = New System.Drawing.Point(234, 109)
        Me.ConnectionSoapVersionTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionSoapVersionTextEditor.Name = "ConnectionSoapVersionTextEditor"
        Me.ConnectionSoapVersionTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.ConnectionSoapVersionTextEditor.TabIndex = 9
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 5
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.WarehouseRequiredTextEditor, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label38, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label35, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CustomerNoRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.R1UltraTextEditor, 1, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(936, 93)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'WarehouseRequiredTextEditor
        '
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.WarehouseRequiredTextEditor.Appearance = Appearance12
        Me.WarehouseRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WarehouseRequiredTextEditor.Location = New System.Drawing.Point(709, 10)
        Me.WarehouseRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.WarehouseRequiredTextEditor.Name = "WarehouseRequiredTextEditor"
        Me.WarehouseRequiredTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.WarehouseRequiredTextEditor.TabIndex = 16
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label38.Location = New System.Drawing.Point(13, 39)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(213, 33)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "Resultatenhet R1:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(488, 6)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(213, 33)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Lagerställe:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label35.Location = New System.Drawing.Point(13, 6)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(213, 33)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Kundnummer:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerNoRequiredTextEditor
        '
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Me.CustomerNoRequiredTextEditor.Appearance = Appearance13
        Me.CustomerNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerNoRequiredTextEditor.Location = New System.Drawing.Point(234, 10)
        Me.CustomerNoRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CustomerNoRequiredTextEditor.Name = "CustomerNoRequiredTextEditor"
        Me.CustomerNoRequiredTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.CustomerNoRequiredTextEditor.TabIndex = 1
        '
        'R1UltraTextEditor
        '
        Me.R1UltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.R1UltraTextEditor.Location = New System.Drawing.Point(234, 43)
        Me.R1UltraTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.R1UltraTextEditor.Name = "R1UltraTextEditor"
        Me.R1UltraTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.R1UltraTextEditor.TabIndex = 17
        '
        'OtherUltraExpandableGroupBox
        '
        Me.OtherUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OtherUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.OtherUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.OtherUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 121)
        Me.OtherUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.OtherUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.Control
        Appearance33.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance33.ForeColor = System.Drawing.Color.Black
        Me.OtherUltraExpandableGroupBox.HeaderAppearance = Appearance33
        Me.OtherUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 966)
        Me.OtherUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OtherUltraExpandableGroupBox.Name = "OtherUltraExpandableGroupBox"
        Me.OtherUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 121)
        Me.OtherUltraExpandableGroupBox.TabIndex = 6
        Me.OtherUltraExpandableGroupBox.Text = "  Övrigt"
        Me.OtherUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.TableLayoutPanel3)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(936, 93)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'ConnectionUltraExpandableGroupBox
        '
        Me.ConnectionUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.ConnectionUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.ConnectionUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 188)
        Me.ConnectionUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.ConnectionUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance31.BackColor = System.Drawing.SystemColors.Control
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance31.ForeColor = System.Drawing.Color.Black
        Me.ConnectionUltraExpandableGroupBox.HeaderAppearance = Appearance31
        Me.ConnectionUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 258)
        Me.ConnectionUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConnectionUltraExpandableGroupBox.Name = "ConnectionUltraExpandableGroupBox"
        Me.ConnectionUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 188)
        Me.ConnectionUltraExpandableGroupBox.TabIndex = 2
        Me.ConnectionUltraExpandableGroupBox.Text = "  Anslutning till server"
        Me.ConnectionUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraExpandableGroupBoxPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(936, 160)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OrderUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PaymentsUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LogUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ScheduleUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BelvoDexUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PriceUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OtherUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ConnectionUltraExpandableGroupBox)
        Me.UltraPanel1.Location = New System.Drawing.Point(16, 15)
        Me.UltraPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(940, 1225)
        Me.UltraPanel1.TabIndex = 7
        '
        'OrderUltraExpandableGroupBox
        '
        Me.OrderUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrderUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.OrderUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        Me.OrderUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 222)
        Me.OrderUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.OrderUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance84.BackColor = System.Drawing.SystemColors.Control
        Appearance84.BackColor2 = System.Drawing.SystemColors.Control
        Appearance84.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance84.ForeColor = System.Drawing.Color.Black
        Me.OrderUltraExpandableGroupBox.HeaderAppearance = Appearance84
        Me.OrderUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 737)
        Me.OrderUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderUltraExpandableGroupBox.Name = "OrderUltraExpandableGroupBox"
        Me.OrderUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 222)
        Me.OrderUltraExpandableGroupBox.TabIndex = 8
        Me.OrderUltraExpandableGroupBox.Text = "  Orderhantering"
        Me.OrderUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.TableLayoutPanel2)
        Me.UltraExpandableGroupBoxPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel2.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        Me.UltraExpandableGroupBoxPanel2.Size = New System.Drawing.Size(936, 194)
        Me.UltraExpandableGroupBoxPanel2.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.OrderCopiesAllowedUltraCheckEditor, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderTypeUltraCombo, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderBatchDateRequiredTextEditor, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderBatchSizeRequiredTextEditor, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderAccountingUltraCheckEditor, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderInvoiceUltraCheckEditor, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderReleaseUltraCheckEditor, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderPickNowUltraCheckEditor, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderTransferUltraCheckEditor, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel2.RowCount = 8
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(936, 194)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'OrderCopiesAllowedUltraCheckEditor
        '
        Me.OrderCopiesAllowedUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderCopiesAllowedUltraCheckEditor.Location = New System.Drawing.Point(709, 43)
        Me.OrderCopiesAllowedUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderCopiesAllowedUltraCheckEditor.Name = "OrderCopiesAllowedUltraCheckEditor"
        Me.OrderCopiesAllowedUltraCheckEditor.Size = New System.Drawing.Size(214, 25)
        Me.OrderCopiesAllowedUltraCheckEditor.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(488, 39)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(213, 33)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Tillåt kvittodubletter:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrderTypeUltraCombo
        '
        Me.OrderTypeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance150.BackColor = System.Drawing.SystemColors.Window
        Appearance150.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OrderTypeUltraCombo.DisplayLayout.Appearance = Appearance150
        Me.OrderTypeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OrderTypeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.OrderTypeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OrderTypeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance32
        Me.OrderTypeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance138.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance138.BackColor2 = System.Drawing.SystemColors.Control
        Appearance138.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance138.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OrderTypeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance138
        Me.OrderTypeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.OrderTypeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OrderTypeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance67.BackColor = System.Drawing.SystemColors.Highlight
        Appearance67.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OrderTypeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance67
        Me.OrderTypeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OrderTypeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.OrderTypeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance133.BorderColor = System.Drawing.Color.Silver
        Appearance133.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OrderTypeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance133
        Me.OrderTypeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OrderTypeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance132.BackColor = System.Drawing.SystemColors.Control
        Appearance132.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance132.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance132.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance132.BorderColor = System.Drawing.SystemColors.Window
        Me.OrderTypeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance132
        Appearance56.TextHAlignAsString = "Left"
        Me.OrderTypeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance56
        Me.OrderTypeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OrderTypeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance147.BackColor = System.Drawing.SystemColors.Window
        Appearance147.BorderColor = System.Drawing.Color.Silver
        Me.OrderTypeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance147
        Me.OrderTypeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance59.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OrderTypeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance59
        Me.OrderTypeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OrderTypeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OrderTypeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OrderTypeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderTypeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.OrderTypeUltraCombo.Location = New System.Drawing.Point(709, 10)
        Me.OrderTypeUltraCombo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderTypeUltraCombo.Name = "OrderTypeUltraCombo"
        Me.OrderTypeUltraCombo.Size = New System.Drawing.Size(214, 26)
        Me.OrderTypeUltraCombo.TabIndex = 24
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(488, 6)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(213, 33)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Ordertyp:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrderBatchDateRequiredTextEditor
        '
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.OrderBatchDateRequiredTextEditor.Appearance = Appearance7
        Me.OrderBatchDateRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderBatchDateRequiredTextEditor.Location = New System.Drawing.Point(709, 109)
        Me.OrderBatchDateRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderBatchDateRequiredTextEditor.Name = "OrderBatchDateRequiredTextEditor"
        Me.OrderBatchDateRequiredTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.OrderBatchDateRequiredTextEditor.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(488, 105)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(213, 33)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "Datumurval:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrderBatchSizeRequiredTextEditor
        '
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        Me.OrderBatchSizeRequiredTextEditor.Appearance = Appearance15
        Me.OrderBatchSizeRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderBatchSizeRequiredTextEditor.Location = New System.Drawing.Point(709, 76)
        Me.OrderBatchSizeRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderBatchSizeRequiredTextEditor.Name = "OrderBatchSizeRequiredTextEditor"
        Me.OrderBatchSizeRequiredTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.OrderBatchSizeRequiredTextEditor.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(488, 72)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(213, 33)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Antal i batch:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrderAccountingUltraCheckEditor
        '
        Me.OrderAccountingUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderAccountingUltraCheckEditor.Location = New System.Drawing.Point(234, 142)
        Me.OrderAccountingUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderAccountingUltraCheckEditor.Name = "OrderAccountingUltraCheckEditor"
        Me.OrderAccountingUltraCheckEditor.Size = New System.Drawing.Size(213, 25)
        Me.OrderAccountingUltraCheckEditor.TabIndex = 18
        '
        'OrderInvoiceUltraCheckEditor
        '
        Me.OrderInvoiceUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderInvoiceUltraCheckEditor.Location = New System.Drawing.Point(234, 109)
        Me.OrderInvoiceUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderInvoiceUltraCheckEditor.Name = "OrderInvoiceUltraCheckEditor"
        Me.OrderInvoiceUltraCheckEditor.Size = New System.Drawing.Size(213, 25)
        Me.OrderInvoiceUltraCheckEditor.TabIndex = 17
        '
        'OrderReleaseUltraCheckEditor
        '
        Me.OrderReleaseUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderReleaseUltraCheckEditor.Location = New System.Drawing.Point(234, 76)
        Me.OrderReleaseUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderReleaseUltraCheckEditor.Name = "OrderReleaseUltraCheckEditor"
        Me.OrderReleaseUltraCheckEditor.Size = New System.Drawing.Size(213, 25)
        Me.OrderReleaseUltraCheckEditor.TabIndex = 16
        '
        'OrderPickNowUltraCheckEditor
        '
        Me.OrderPickNowUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderPickNowUltraCheckEditor.Location = New System.Drawing.Point(234, 43)
        Me.OrderPickNowUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderPickNowUltraCheckEditor.Name = "OrderPickNowUltraCheckEditor"
        Me.OrderPickNowUltraCheckEditor.Size = New System.Drawing.Size(213, 25)
        Me.OrderPickNowUltraCheckEditor.TabIndex = 15
        '
        'OrderTransferUltraCheckEditor
        '
        Me.OrderTransferUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderTransferUltraCheckEditor.Location = New System.Drawing.Point(234, 10)
        Me.OrderTransferUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrderTransferUltraCheckEditor.Name = "OrderTransferUltraCheckEditor"
        Me.OrderTransferUltraCheckEditor.Size = New System.Drawing.Size(213, 25)
        Me.OrderTransferUltraCheckEditor.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(13, 138)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(213, 33)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Direktbokför:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(13, 105)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(213, 33)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Fakturera:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(13, 72)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(213, 33)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Frisläpp:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(13, 39)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(213, 33)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Plocka:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(13, 6)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(213, 33)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Skapa och överför:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaymentsUltraExpandableGroupBox
        '
        Me.PaymentsUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaymentsUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.PaymentsUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel8)
        Me.PaymentsUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 153)
        Me.PaymentsUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.PaymentsUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance10.ForeColor = System.Drawing.Color.Black
        Me.PaymentsUltraExpandableGroupBox.HeaderAppearance = Appearance10
        Me.PaymentsUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 580)
        Me.PaymentsUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PaymentsUltraExpandableGroupBox.Name = "PaymentsUltraExpandableGroupBox"
        Me.PaymentsUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 153)
        Me.PaymentsUltraExpandableGroupBox.TabIndex = 5
        Me.PaymentsUltraExpandableGroupBox.Text = "  Artiklar för betalsätt"
        Me.PaymentsUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel8
        '
        Me.UltraExpandableGroupBoxPanel8.Controls.Add(Me.TableLayoutPanel8)
        Me.UltraExpandableGroupBoxPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel8.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel8.Name = "UltraExpandableGroupBoxPanel8"
        Me.UltraExpandableGroupBoxPanel8.Size = New System.Drawing.Size(936, 125)
        Me.UltraExpandableGroupBoxPanel8.TabIndex = 0
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 5
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.PaymentRoundingRequiredTextEditor, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label26, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.PaymentAutogiroRequiredTextEditor, 4, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label9, 3, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.PaymentCardRequiredTextEditor, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label63, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label65, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label68, 3, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.PaymentGiftcardRequiredTextEditor, 4, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.PaymentCashRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel8.RowCount = 8
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(936, 125)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'PaymentRoundingRequiredTextEditor
        '
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        Me.PaymentRoundingRequiredTextEditor.Appearance = Appearance16
        Me.PaymentRoundingRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentRoundingRequiredTextEditor.Location = New System.Drawing.Point(234, 76)
        Me.PaymentRoundingRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PaymentRoundingRequiredTextEditor.Name = "PaymentRoundingRequiredTextEditor"
        Me.PaymentRoundingRequiredTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.PaymentRoundingRequiredTextEditor.TabIndex = 9
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Location = New System.Drawing.Point(13, 72)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(213, 33)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Öresutjämning"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaymentAutogiroRequiredTextEditor
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.PaymentAutogiroRequiredTextEditor.Appearance = Appearance6
        Me.PaymentAutogiroRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentAutogiroRequiredTextEditor.Location = New System.Drawing.Point(709, 43)
        Me.PaymentAutogiroRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PaymentAutogiroRequiredTextEditor.Name = "PaymentAutogiroRequiredTextEditor"
        Me.PaymentAutogiroRequiredTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.PaymentAutogiroRequiredTextEditor.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(488, 39)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(213, 33)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Autogiro:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaymentCardRequiredTextEditor
        '
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        Me.PaymentCardRequiredTextEditor.Appearance = Appearance28
        Me.PaymentCardRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentCardRequiredTextEditor.Location = New System.Drawing.Point(234, 43)
        Me.PaymentCardRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PaymentCardRequiredTextEditor.Name = "PaymentCardRequiredTextEditor"
        Me.PaymentCardRequiredTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.PaymentCardRequiredTextEditor.TabIndex = 5
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label63.Location = New System.Drawing.Point(13, 39)
        Me.Label63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(213, 33)
        Me.Label63.TabIndex = 4
        Me.Label63.Text = "Kredit- && betalkort:"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label65.Location = New System.Drawing.Point(13, 6)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(213, 33)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "Kontant:"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label68.Location = New System.Drawing.Point(488, 6)
        Me.Label68.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(213, 33)
        Me.Label68.TabIndex = 2
        Me.Label68.Text = "Presentkort:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PaymentGiftcardRequiredTextEditor
        '
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Me.PaymentGiftcardRequiredTextEditor.Appearance = Appearance27
        Me.PaymentGiftcardRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentGiftcardRequiredTextEditor.Location = New System.Drawing.Point(709, 10)
        Me.PaymentGiftcardRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PaymentGiftcardRequiredTextEditor.Name = "PaymentGiftcardRequiredTextEditor"
        Me.PaymentGiftcardRequiredTextEditor.Size = New System.Drawing.Size(214, 25)
        Me.PaymentGiftcardRequiredTextEditor.TabIndex = 3
        '
        'PaymentCashRequiredTextEditor
        '
        Appearance90.Image = CType(resources.GetObject("Appearance90.Image"), Object)
        Me.PaymentCashRequiredTextEditor.Appearance = Appearance90
        Me.PaymentCashRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaymentCashRequiredTextEditor.Location = New System.Drawing.Point(234, 10)
        Me.PaymentCashRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PaymentCashRequiredTextEditor.Name = "PaymentCashRequiredTextEditor"
        Me.PaymentCashRequiredTextEditor.Size = New System.Drawing.Size(213, 25)
        Me.PaymentCashRequiredTextEditor.TabIndex = 1
        '
        'LogUltraExpandableGroupBox
        '
        Me.LogUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.LogUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel7)
        Me.LogUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 122)
        Me.LogUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.LogUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance50.BackColor = System.Drawing.SystemColors.Control
        Appearance50.BackColor2 = System.Drawing.SystemColors.Control
        Appearance50.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance50.ForeColor = System.Drawing.Color.Black
        Me.LogUltraExpandableGroupBox.HeaderAppearance = Appearance50
        Me.LogUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 1092)
        Me.LogUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LogUltraExpandableGroupBox.Name = "LogUltraExpandableGroupBox"
        Me.LogUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 122)
        Me.LogUltraExpandableGroupBox.TabIndex = 7
        Me.LogUltraExpandableGroupBox.Text = "  Loggning"
        Me.LogUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel7
        '
        Me.UltraExpandableGroupBoxPanel7.Controls.Add(Me.TableLayoutPanel7)
        Me.UltraExpandableGroupBoxPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel7.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel7.Name = "UltraExpandableGroupBoxPanel7"
        Me.UltraExpandableGroupBoxPanel7.Size = New System.Drawing.Size(936, 94)
        Me.UltraExpandableGroupBoxPanel7.TabIndex = 0
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 5
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.EmailRequiredTextEditor, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label69, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.LogPathUltraButton, 4, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.LogPathRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label28, 0, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(936, 94)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'EmailRequiredTextEditor
        '
        Appearance63.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        Me.EmailRequiredTextEditor.Appearance = Appearance63
        Me.TableLayoutPanel7.SetColumnSpan(Me.EmailRequiredTextEditor, 3)
        Me.EmailRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EmailRequiredTextEditor.Location = New System.Drawing.Point(234, 43)
        Me.EmailRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.EmailRequiredTextEditor.Name = "EmailRequiredTextEditor"
        Me.EmailRequiredTextEditor.Size = New System.Drawing.Size(467, 25)
        Me.EmailRequiredTextEditor.TabIndex = 4
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label69.Location = New System.Drawing.Point(13, 39)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(213, 33)
        Me.Label69.TabIndex = 3
        Me.Label69.Text = "E-post adress:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogPathUltraButton
        '
        Me.LogPathUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Me.LogPathUltraButton.Appearance = Appearance51
        Me.LogPathUltraButton.Location = New System.Drawing.Point(823, 10)
        Me.LogPathUltraButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LogPathUltraButton.Name = "LogPathUltraButton"
        Me.LogPathUltraButton.Size = New System.Drawing.Size(100, 25)
        Me.LogPathUltraButton.TabIndex = 2
        Me.LogPathUltraButton.Text = "Bläddra"
        Me.LogPathUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.LogPathUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LogPathRequiredTextEditor
        '
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Me.LogPathRequiredTextEditor.Appearance = Appearance30
        Me.TableLayoutPanel7.SetColumnSpan(Me.LogPathRequiredTextEditor, 3)
        Me.LogPathRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogPathRequiredTextEditor.Location = New System.Drawing.Point(234, 10)
        Me.LogPathRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LogPathRequiredTextEditor.Name = "LogPathRequiredTextEditor"
        Me.LogPathRequiredTextEditor.Size = New System.Drawing.Size(467, 25)
        Me.LogPathRequiredTextEditor.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Location = New System.Drawing.Point(13, 6)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(213, 33)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Katalog för loggfiler:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleUltraExpandableGroupBox
        '
        Me.ScheduleUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScheduleUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.ScheduleUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel6)
        Me.ScheduleUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 158)
        Me.ScheduleUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.ScheduleUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance64.BackColor = System.Drawing.SystemColors.Control
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance64.ForeColor = System.Drawing.Color.Black
        Me.ScheduleUltraExpandableGroupBox.HeaderAppearance = Appearance64
        Me.ScheduleUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 96)
        Me.ScheduleUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ScheduleUltraExpandableGroupBox.Name = "ScheduleUltraExpandableGroupBox"
        Me.ScheduleUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 158)
        Me.ScheduleUltraExpandableGroupBox.TabIndex = 1
        Me.ScheduleUltraExpandableGroupBox.Text = "  Schemaläggning"
        Me.ScheduleUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel6
        '
        Me.UltraExpandableGroupBoxPanel6.Controls.Add(Me.TableLayoutPanel6)
        Me.UltraExpandableGroupBoxPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel6.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel6.Name = "UltraExpandableGroupBoxPanel6"
        Me.UltraExpandableGroupBoxPanel6.Size = New System.Drawing.Size(936, 130)
        Me.UltraExpandableGroupBoxPanel6.TabIndex = 0
        '
        'TableLayoutPanel6
        '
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
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(936, 130)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label62.Location = New System.Drawing.Point(13, 6)
        Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(213, 33)
        Me.Label62.TabIndex = 25
        Me.Label62.Text = "Aktiv:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleIntervalUltraCombo
        '
        Me.ScheduleIntervalUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Appearance154.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Appearance = Appearance154
        Me.ScheduleIntervalUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleIntervalUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance155.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance155.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance155.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance155.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance155
        Appearance156.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance156
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance157.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance157.BackColor2 = System.Drawing.SystemColors.Control
        Appearance157.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance157.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance157
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance158.BackColor = System.Drawing.SystemColors.Window
        Appearance158.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance158
        Appearance159.BackColor = System.Drawing.SystemColors.Highlight
        Appearance159.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance159
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance160.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance160
        Appearance161.BorderColor = System.Drawing.Color.Silver
        Appearance161.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellAppearance = Appearance161
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance80.BackColor = System.Drawing.SystemColors.Control
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance80
        Appearance24.TextHAlignAsString = "Left"
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Appearance82.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowAppearance = Appearance82
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance83.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance83
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleIntervalUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleIntervalUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleIntervalUltraCombo.Location = New System.Drawing.Point(709, 43)
        Me.ScheduleIntervalUltraCombo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ScheduleIntervalUltraCombo.Name = "ScheduleIntervalUltraCombo"
        Me.ScheduleIntervalUltraCombo.Size = New System.Drawing.Size(214, 26)
        Me.ScheduleIntervalUltraCombo.TabIndex = 24
        '
        'ScheduleToTimeUltraCombo
        '
        Me.ScheduleToTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Appearance = Appearance102
        Me.ScheduleToTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleToTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance137.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance137.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance137.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance137.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance137
        Appearance115.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance115
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance88.BackColor = System.Drawing.SystemColors.Window
        Appearance88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance88
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance48
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance110.TextHAlignAsString = "Left"
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance110
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance71
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance148.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance148
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleToTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleToTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleToTimeUltraCombo.Location = New System.Drawing.Point(234, 76)
        Me.ScheduleToTimeUltraCombo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ScheduleToTimeUltraCombo.Name = "ScheduleToTimeUltraCombo"
        Me.ScheduleToTimeUltraCombo.Size = New System.Drawing.Size(213, 26)
        Me.ScheduleToTimeUltraCombo.TabIndex = 23
        '
        'ScheduleFromTimeUltraCombo
        '
        Me.ScheduleFromTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance149.BackColor = System.Drawing.SystemColors.Window
        Appearance149.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Appearance = Appearance149
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance42
        Appearance146.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance146
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance38.BackColor2 = System.Drawing.SystemColors.Control
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance38
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance81
        Appearance23.BackColor = System.Drawing.SystemColors.Highlight
        Appearance23.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance23
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Appearance151.BorderColor = System.Drawing.Color.Silver
        Appearance151.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance151
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance39.BackColor = System.Drawing.SystemColors.Control
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance39
        Appearance86.TextHAlignAsString = "Left"
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance86
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance44
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance101.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance101
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleFromTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleFromTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleFromTimeUltraCombo.Location = New System.Drawing.Point(234, 43)
        Me.ScheduleFromTimeUltraCombo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ScheduleFromTimeUltraCombo.Name = "ScheduleFromTimeUltraCombo"
        Me.ScheduleFromTimeUltraCombo.Size = New System.Drawing.Size(213, 26)
        Me.ScheduleFromTimeUltraCombo.TabIndex = 22
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label55.Location = New System.Drawing.Point(488, 39)
        Me.Label55.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(213, 33)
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
        Me.Label49.Size = New System.Drawing.Size(213, 33)
        Me.Label49.TabIndex = 15
        Me.Label49.Text = "Mellan klockan:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleActiveUltraCheckEditor
        '
        Me.ScheduleActiveUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleActiveUltraCheckEditor.Location = New System.Drawing.Point(234, 10)
        Me.ScheduleActiveUltraCheckEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ScheduleActiveUltraCheckEditor.Name = "ScheduleActiveUltraCheckEditor"
        Me.ScheduleActiveUltraCheckEditor.Size = New System.Drawing.Size(213, 25)
        Me.ScheduleActiveUltraCheckEditor.TabIndex = 1
        '
        'BelvoDexUltraExpandableGroupBox
        '
        Me.BelvoDexUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BelvoDexUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.BelvoDexUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel5)
        Me.BelvoDexUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 86)
        Me.BelvoDexUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.BelvoDexUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance135.BackColor = System.Drawing.SystemColors.Control
        Appearance135.BackColor2 = System.Drawing.SystemColors.Control
        Appearance135.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance135.ForeColor = System.Drawing.Color.Black
        Me.BelvoDexUltraExpandableGroupBox.HeaderAppearance = Appearance135
        Me.BelvoDexUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 5)
        Me.BelvoDexUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BelvoDexUltraExpandableGroupBox.Name = "BelvoDexUltraExpandableGroupBox"
        Me.BelvoDexUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 86)
        Me.BelvoDexUltraExpandableGroupBox.TabIndex = 0
        Me.BelvoDexUltraExpandableGroupBox.Text = "  BelvoDex Kassa"
        Me.BelvoDexUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel5
        '
        Me.UltraExpandableGroupBoxPanel5.Controls.Add(Me.TableLayoutPanel5)
        Me.UltraExpandableGroupBoxPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel5.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel5.Name = "UltraExpandableGroupBoxPanel5"
        Me.UltraExpandableGroupBoxPanel5.Size = New System.Drawing.Size(936, 58)
        Me.UltraExpandableGroupBoxPanel5.TabIndex = 0
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 5
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompanyUltraButton, 4, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompayRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label30, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(936, 58)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'BelvoDexCompanyUltraButton
        '
        Me.BelvoDexCompanyUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.BackColor = System.Drawing.SystemColors.Control
        Me.BelvoDexCompanyUltraButton.Appearance = Appearance37
        Me.BelvoDexCompanyUltraButton.Location = New System.Drawing.Point(823, 10)
        Me.BelvoDexCompanyUltraButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BelvoDexCompanyUltraButton.Name = "BelvoDexCompanyUltraButton"
        Me.BelvoDexCompanyUltraButton.Size = New System.Drawing.Size(100, 25)
        Me.BelvoDexCompanyUltraButton.TabIndex = 2
        Me.BelvoDexCompanyUltraButton.Text = "Bläddra"
        Me.BelvoDexCompanyUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.BelvoDexCompanyUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BelvoDexCompayRequiredTextEditor
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.BelvoDexCompayRequiredTextEditor.Appearance = Appearance2
        Me.TableLayoutPanel5.SetColumnSpan(Me.BelvoDexCompayRequiredTextEditor, 3)
        Me.BelvoDexCompayRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BelvoDexCompayRequiredTextEditor.Location = New System.Drawing.Point(234, 10)
        Me.BelvoDexCompayRequiredTextEditor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BelvoDexCompayRequiredTextEditor.Name = "BelvoDexCompayRequiredTextEditor"
        Me.BelvoDexCompayRequiredTextEditor.Size = New System.Drawing.Size(467, 25)
        Me.BelvoDexCompayRequiredTextEditor.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label30.Location = New System.Drawing.Point(13, 6)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(213, 33)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Välj företag:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PriceUltraExpandableGroupBox
        '
        Me.PriceUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PriceUltraExpandableGroupBox.BorderStyle = CType(12, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.PriceUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel4)
        Me.PriceUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(940, 118)
        Me.PriceUltraExpandableGroupBox.ExpansionIndicator = CType(1, Infragistics.Win.Misc.GroupBoxExpansionIndicator)
        Me.PriceUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance162.BackColor = System.Drawing.SystemColors.Control
        Appearance162.BackColor2 = System.Drawing.SystemColors.Control
        Appearance162.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance162.ForeColor = System.Drawing.Color.Black
        Me.PriceUltraExpandableGroupBox.HeaderAppearance = Appearance162
        Me.PriceUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 454)
        Me.PriceUltraExpandableGroupBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PriceUltraExpandableGroupBox.Name = "PriceUltraExpandableGroupBox"
        Me.PriceUltraExpandableGroupBox.Size = New System.Drawing.Size(940, 118)
        Me.PriceUltraExpandableGroupBox.TabIndex = 4
        Me.PriceUltraExpandableGroupBox.Text = "  Prishantering"
        Me.PriceUltraExpandableGroupBox.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel4
        '
        Me.UltraExpandableGroupBoxPanel4.Controls.Add(Me.TableLayoutPanel4)
        Me.UltraExpandableGroupBoxPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel4.Location = New System.Drawing.Point(2, 26)
        Me.UltraExpandableGroupBoxPanel4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraExpandableGroupBoxPanel4.Name = "UltraExpandableGroupBoxPanel4"
        Me.UltraExpandableGroupBoxPanel4.Size = New System.Drawing.Size(936, 90)
        Me.UltraExpandableGroupBoxPanel4.TabIndex = 0
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label73, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ItemUnitPriceInclVatUltraOptionSet, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.Padding = New System.Windows.Forms.Padding(9, 6, 9, 0)
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(936, 90)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label73.Location = New System.Drawing.Point(13, 6)
        Me.Label73.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(213, 33)
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "Artikelns pris är:"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ItemUnitPriceInclVatUltraOptionSet
        '
        Me.ItemUnitPriceInclVatUltraOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.TableLayoutPanel4.SetColumnSpan(Me.ItemUnitPriceInclVatUltraOptionSet, 4)
        Me.ItemUnitPriceInclVatUltraOptionSet.Dock = System.Windows.Forms.DockStyle.Fill
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = 1.0R
        ValueListItem1.DisplayText = "inkl. moms"
        ValueListItem2.DataValue = 0.0R
        ValueListItem2.DisplayText = "exkl. moms och avrundas uppåt till närmaste hel krona"
        Me.ItemUnitPriceInclVatUltraOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.ItemUnitPriceInclVatUltraOptionSet.ItemSpacingVertical = 11
        Me.ItemUnitPriceInclVatUltraOptionSet.Location = New System.Drawing.Point(234, 10)
        Me.ItemUnitPriceInclVatUltraOptionSet.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ItemUnitPriceInclVatUltraOptionSet.Name = "ItemUnitPriceInclVatUltraOptionSet"
        Me.TableLayoutPanel4.SetRowSpan(Me.ItemUnitPriceInclVatUltraOptionSet, 2)
        Me.ItemUnitPriceInclVatUltraOptionSet.Size = New System.Drawing.Size(689, 58)
        Me.ItemUnitPriceInclVatUltraOptionSet.TabIndex = 1
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(975, 75)
        Me.UltraLabel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(133, 28)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Information"
        '
        'OkUltraButton
        '
        Me.OkUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance92.BackColor = System.Drawing.SystemColors.Control
        Me.OkUltraButton.Appearance = Appearance92
        Me.OkUltraButton.Location = New System.Drawing.Point(1165, 15)
        Me.OkUltraButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OkUltraButton.Name = "OkUltraButton"
        Me.OkUltraButton.Size = New System.Drawing.Size(100, 26)
        Me.OkUltraButton.TabIndex = 0
        Me.OkUltraButton.Text = "OK"
        Me.OkUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.OkUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance93.BackColor = System.Drawing.SystemColors.Control
        Me.CloseUltraButton.Appearance = Appearance93
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(1165, 48)
        Me.CloseUltraButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(100, 26)
        Me.CloseUltraButton.TabIndex = 11
        Me.CloseUltraButton.Text = "Avbryt"
        Me.CloseUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.CloseUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'InfoUltraLabel
        '
        Me.InfoUltraLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoUltraLabel.Location = New System.Drawing.Point(975, 111)
        Me.InfoUltraLabel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.InfoUltraLabel.Name = "InfoUltraLabel"
        Me.InfoUltraLabel.Size = New System.Drawing.Size(291, 1036)
        Me.InfoUltraLabel.TabIndex = 2
        '
        'VbsSettings
        '
        Me.AcceptButton = Me.OkUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(1281, 1254)
        Me.Controls.Add(Me.InfoUltraLabel)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.CloseUltraButton)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.OkUltraButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MinimumSize = New System.Drawing.Size(800, 550)
        Me.Name = "VbsSettings"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inställningar för synkronisering mellan BelvoDex Kassa och Visma Business"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.ConnectionCompanyNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionTimeoutTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionUseSslUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionServerTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionUsernameTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionPortTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionPasswordTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionSoapVersionTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.WarehouseRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R1UltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OtherUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        CType(Me.ConnectionUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectionUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.OrderUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OrderUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.OrderCopiesAllowedUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderTypeUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderBatchDateRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderBatchSizeRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderAccountingUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderInvoiceUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderReleaseUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderPickNowUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderTransferUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PaymentsUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        CType(Me.PaymentRoundingRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentAutogiroRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentGiftcardRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentCashRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        CType(Me.EmailRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogPathRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScheduleUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        CType(Me.ScheduleIntervalUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleToTimeUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleFromTimeUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleActiveUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BelvoDexUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BelvoDexUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.BelvoDexCompayRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PriceUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PriceUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.ItemUnitPriceInclVatUltraOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
