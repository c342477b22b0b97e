Partial Class Visma_eAccounting_SettingsDialog
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Visma_eAccounting_SettingsDialog))
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BankUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.BankKlarnaUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.BankSwishUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.BankGiftcardUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.BankCardUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.BankCashUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.BankOtherUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.OptionsUltraExpandableGroupBox = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel2 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TransferReceiptsUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GiftCardRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.OrderUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CostCentersUltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CustomerNumberUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HowToTransferReceiptUltraOptionSet = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ConnectionGroup = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GetToken = New Infragistics.Win.Misc.UltraButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LogGroup = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel7 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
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
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.InvoiceCountRequiredTextEditor = New BelvoDex.Sync.Center.RequiredTextEditor()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.BankUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BankUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.BankKlarnaUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankSwishUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankGiftcardUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankCardUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankCashUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BankOtherUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptionsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsUltraExpandableGroupBox.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.TransferReceiptsUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CostCentersUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerNumberUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HowToTransferReceiptUltraOptionSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnectionGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectionGroup.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.LogGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogGroup.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel7.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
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
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceCountRequiredTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkUltraButton
        '
        Me.OkUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Me.OkUltraButton.Appearance = Appearance1
        Me.OkUltraButton.Location = New System.Drawing.Point(78, 2)
        Me.OkUltraButton.Name = "OkUltraButton"
        Me.OkUltraButton.Size = New System.Drawing.Size(75, 21)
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BankUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OptionsUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ConnectionGroup)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LogGroup)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ScheduleGroup)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BelvoDexGroup)
        Me.UltraPanel1.Location = New System.Drawing.Point(12, 12)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(544, 1087)
        Me.UltraPanel1.TabIndex = 7
        '
        'BankUltraExpandableGroupBox
        '
        Me.BankUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BankUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid3D
        Me.BankUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.BankUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(525, 117)
        Me.BankUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Collapse
        Me.BankUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.BankUltraExpandableGroupBox.HeaderAppearance = Appearance2
        Me.BankUltraExpandableGroupBox.Location = New System.Drawing.Point(7, 683)
        Me.BankUltraExpandableGroupBox.Name = "BankUltraExpandableGroupBox"
        Me.BankUltraExpandableGroupBox.Size = New System.Drawing.Size(525, 117)
        Me.BankUltraExpandableGroupBox.TabIndex = 10
        Me.BankUltraExpandableGroupBox.Text = "  Bankkonton för att betala av kundfakturor"
        Me.BankUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.TableLayoutPanel3)
        Me.UltraExpandableGroupBoxPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(521, 92)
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
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.BankKlarnaUltraCombo, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.BankSwishUltraCombo, 4, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.BankGiftcardUltraCombo, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.BankCardUltraCombo, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.BankCashUltraCombo, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label19, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label14, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.BankOtherUltraCombo, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label16, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label17, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 0, 0)
        Me.TableLayoutPanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel3.RowCount = 11
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(521, 92)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'BankKlarnaUltraCombo
        '
        Me.BankKlarnaUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BankKlarnaUltraCombo.DisplayLayout.Appearance = Appearance3
        Me.BankKlarnaUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BankKlarnaUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.BankKlarnaUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankKlarnaUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.BankKlarnaUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankKlarnaUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.BankKlarnaUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.BankKlarnaUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.CellAppearance = Appearance10
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.RowAppearance = Appearance13
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BankKlarnaUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.BankKlarnaUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BankKlarnaUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BankKlarnaUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BankKlarnaUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BankKlarnaUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.BankKlarnaUltraCombo.Location = New System.Drawing.Point(130, 62)
        Me.BankKlarnaUltraCombo.Name = "BankKlarnaUltraCombo"
        Me.BankKlarnaUltraCombo.Size = New System.Drawing.Size(114, 22)
        Me.BankKlarnaUltraCombo.TabIndex = 52
        '
        'BankSwishUltraCombo
        '
        Me.BankSwishUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BankSwishUltraCombo.DisplayLayout.Appearance = Appearance15
        Me.BankSwishUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BankSwishUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.BankSwishUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankSwishUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.BankSwishUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankSwishUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.BankSwishUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.BankSwishUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankSwishUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BankSwishUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.BankSwishUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BankSwishUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.BankSwishUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BankSwishUltraCombo.DisplayLayout.Override.CellAppearance = Appearance22
        Me.BankSwishUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.BankSwishUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.BankSwishUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.BankSwishUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.BankSwishUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BankSwishUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.BankSwishUltraCombo.DisplayLayout.Override.RowAppearance = Appearance25
        Me.BankSwishUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BankSwishUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.BankSwishUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BankSwishUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BankSwishUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BankSwishUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BankSwishUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.BankSwishUltraCombo.Location = New System.Drawing.Point(395, 35)
        Me.BankSwishUltraCombo.Name = "BankSwishUltraCombo"
        Me.BankSwishUltraCombo.Size = New System.Drawing.Size(116, 22)
        Me.BankSwishUltraCombo.TabIndex = 51
        '
        'BankGiftcardUltraCombo
        '
        Me.BankGiftcardUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BankGiftcardUltraCombo.DisplayLayout.Appearance = Appearance27
        Me.BankGiftcardUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BankGiftcardUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.BankGiftcardUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankGiftcardUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.BankGiftcardUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankGiftcardUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.BankGiftcardUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.BankGiftcardUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.CellAppearance = Appearance34
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.RowAppearance = Appearance37
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BankGiftcardUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.BankGiftcardUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BankGiftcardUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BankGiftcardUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BankGiftcardUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BankGiftcardUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.BankGiftcardUltraCombo.Location = New System.Drawing.Point(130, 35)
        Me.BankGiftcardUltraCombo.Name = "BankGiftcardUltraCombo"
        Me.BankGiftcardUltraCombo.Size = New System.Drawing.Size(114, 22)
        Me.BankGiftcardUltraCombo.TabIndex = 50
        '
        'BankCardUltraCombo
        '
        Me.BankCardUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BankCardUltraCombo.DisplayLayout.Appearance = Appearance39
        Me.BankCardUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BankCardUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.BankCardUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankCardUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.BankCardUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankCardUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.BankCardUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.BankCardUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankCardUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BankCardUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.BankCardUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BankCardUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.BankCardUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BankCardUltraCombo.DisplayLayout.Override.CellAppearance = Appearance46
        Me.BankCardUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.BankCardUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.BankCardUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance48.TextHAlignAsString = "Left"
        Me.BankCardUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.BankCardUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BankCardUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.BankCardUltraCombo.DisplayLayout.Override.RowAppearance = Appearance49
        Me.BankCardUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BankCardUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.BankCardUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BankCardUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BankCardUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BankCardUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BankCardUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.BankCardUltraCombo.Location = New System.Drawing.Point(395, 8)
        Me.BankCardUltraCombo.Name = "BankCardUltraCombo"
        Me.BankCardUltraCombo.Size = New System.Drawing.Size(116, 22)
        Me.BankCardUltraCombo.TabIndex = 49
        '
        'BankCashUltraCombo
        '
        Me.BankCashUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BankCashUltraCombo.DisplayLayout.Appearance = Appearance51
        Me.BankCashUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BankCashUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance52.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance52.BorderColor = System.Drawing.SystemColors.Window
        Me.BankCashUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance52
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankCashUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance53
        Me.BankCashUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance54.BackColor2 = System.Drawing.SystemColors.Control
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankCashUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance54
        Me.BankCashUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.BankCashUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankCashUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance55
        Appearance56.BackColor = System.Drawing.SystemColors.Highlight
        Appearance56.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BankCashUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance56
        Me.BankCashUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BankCashUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Me.BankCashUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance57
        Appearance58.BorderColor = System.Drawing.Color.Silver
        Appearance58.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BankCashUltraCombo.DisplayLayout.Override.CellAppearance = Appearance58
        Me.BankCashUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.BankCashUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance59.BackColor = System.Drawing.SystemColors.Control
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.BankCashUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance59
        Appearance60.TextHAlignAsString = "Left"
        Me.BankCashUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance60
        Me.BankCashUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BankCashUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Me.BankCashUltraCombo.DisplayLayout.Override.RowAppearance = Appearance61
        Me.BankCashUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BankCashUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance62
        Me.BankCashUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BankCashUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BankCashUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BankCashUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BankCashUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.BankCashUltraCombo.Location = New System.Drawing.Point(130, 8)
        Me.BankCashUltraCombo.Name = "BankCashUltraCombo"
        Me.BankCashUltraCombo.Size = New System.Drawing.Size(114, 22)
        Me.BankCashUltraCombo.TabIndex = 48
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Location = New System.Drawing.Point(275, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(114, 27)
        Me.Label19.TabIndex = 47
        Me.Label19.Text = "Valfritt betalsätt:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(275, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 27)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Swish:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(10, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 27)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "Presentkort:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BankOtherUltraCombo
        '
        Me.BankOtherUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BankOtherUltraCombo.DisplayLayout.Appearance = Appearance63
        Me.BankOtherUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BankOtherUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.BankOtherUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance64
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankOtherUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance65
        Me.BankOtherUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance66.BackColor2 = System.Drawing.SystemColors.Control
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BankOtherUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance66
        Me.BankOtherUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.BankOtherUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BankOtherUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Appearance68.BackColor = System.Drawing.SystemColors.Highlight
        Appearance68.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BankOtherUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance68
        Me.BankOtherUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BankOtherUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Me.BankOtherUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance69
        Appearance70.BorderColor = System.Drawing.Color.Silver
        Appearance70.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BankOtherUltraCombo.DisplayLayout.Override.CellAppearance = Appearance70
        Me.BankOtherUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.BankOtherUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance71.BackColor = System.Drawing.SystemColors.Control
        Appearance71.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance71.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance71.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance71.BorderColor = System.Drawing.SystemColors.Window
        Me.BankOtherUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance71
        Appearance72.TextHAlignAsString = "Left"
        Me.BankOtherUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance72
        Me.BankOtherUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BankOtherUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.Color.Silver
        Me.BankOtherUltraCombo.DisplayLayout.Override.RowAppearance = Appearance73
        Me.BankOtherUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BankOtherUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance74
        Me.BankOtherUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BankOtherUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BankOtherUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BankOtherUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BankOtherUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.BankOtherUltraCombo.Location = New System.Drawing.Point(395, 62)
        Me.BankOtherUltraCombo.Name = "BankOtherUltraCombo"
        Me.BankOtherUltraCombo.Size = New System.Drawing.Size(116, 22)
        Me.BankOtherUltraCombo.TabIndex = 43
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(275, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(114, 27)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Debit och kreditkort:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Location = New System.Drawing.Point(10, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(114, 27)
        Me.Label17.TabIndex = 40
        Me.Label17.Text = "Klarna:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(10, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 27)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Kontant:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OptionsUltraExpandableGroupBox
        '
        Me.OptionsUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid3D
        Me.OptionsUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        Me.OptionsUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(525, 200)
        Me.OptionsUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Collapse
        Me.OptionsUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance75.BackColor = System.Drawing.SystemColors.Control
        Appearance75.BackColor2 = System.Drawing.SystemColors.Control
        Appearance75.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance75.ForeColor = System.Drawing.Color.Black
        Me.OptionsUltraExpandableGroupBox.HeaderAppearance = Appearance75
        Me.OptionsUltraExpandableGroupBox.Location = New System.Drawing.Point(5, 458)
        Me.OptionsUltraExpandableGroupBox.Name = "OptionsUltraExpandableGroupBox"
        Me.OptionsUltraExpandableGroupBox.Size = New System.Drawing.Size(525, 200)
        Me.OptionsUltraExpandableGroupBox.TabIndex = 9
        Me.OptionsUltraExpandableGroupBox.Text = "  Alternativ"
        Me.OptionsUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.TableLayoutPanel2)
        Me.UltraExpandableGroupBoxPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel2.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        Me.UltraExpandableGroupBoxPanel2.Size = New System.Drawing.Size(521, 175)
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
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.InvoiceCountRequiredTextEditor, 4, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label20, 3, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.TransferReceiptsUltraCheckEditor, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GiftCardRequiredTextEditor, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.OrderUltraCheckEditor, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.CostCentersUltraCombo, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.CustomerNumberUltraTextEditor, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.HowToTransferReceiptUltraOptionSet, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 0, 0)
        Me.TableLayoutPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel2.RowCount = 11
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(521, 175)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TransferReceiptsUltraCheckEditor
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.TransferReceiptsUltraCheckEditor, 4)
        Me.TransferReceiptsUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TransferReceiptsUltraCheckEditor.Location = New System.Drawing.Point(130, 8)
        Me.TransferReceiptsUltraCheckEditor.Name = "TransferReceiptsUltraCheckEditor"
        Me.TransferReceiptsUltraCheckEditor.Size = New System.Drawing.Size(381, 21)
        Me.TransferReceiptsUltraCheckEditor.TabIndex = 49
        Me.TransferReceiptsUltraCheckEditor.Text = "Aktivera återredovisning av försäljning till Visma"
        '
        'GiftCardRequiredTextEditor
        '
        Appearance76.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        Me.GiftCardRequiredTextEditor.Appearance = Appearance76
        Me.GiftCardRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GiftCardRequiredTextEditor.Location = New System.Drawing.Point(130, 143)
        Me.GiftCardRequiredTextEditor.Name = "GiftCardRequiredTextEditor"
        Me.GiftCardRequiredTextEditor.Size = New System.Drawing.Size(114, 22)
        Me.GiftCardRequiredTextEditor.TabIndex = 48
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(10, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 27)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Presentkort:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrderUltraCheckEditor
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.OrderUltraCheckEditor, 4)
        Me.OrderUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrderUltraCheckEditor.Location = New System.Drawing.Point(130, 116)
        Me.OrderUltraCheckEditor.Name = "OrderUltraCheckEditor"
        Me.OrderUltraCheckEditor.Size = New System.Drawing.Size(381, 21)
        Me.OrderUltraCheckEditor.TabIndex = 46
        Me.OrderUltraCheckEditor.Text = "Vi använder tillägget Visma Offert & Order "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(10, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 27)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Tillval i Visma:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CostCentersUltraCombo
        '
        Me.CostCentersUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CostCentersUltraCombo.DisplayLayout.Appearance = Appearance77
        Me.CostCentersUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CostCentersUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance78.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance78.BorderColor = System.Drawing.SystemColors.Window
        Me.CostCentersUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance78
        Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CostCentersUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance79
        Me.CostCentersUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance80.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance80.BackColor2 = System.Drawing.SystemColors.Control
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance80.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CostCentersUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance80
        Me.CostCentersUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.CostCentersUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CostCentersUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance81
        Appearance82.BackColor = System.Drawing.SystemColors.Highlight
        Appearance82.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CostCentersUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance82
        Me.CostCentersUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CostCentersUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Me.CostCentersUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance83
        Appearance84.BorderColor = System.Drawing.Color.Silver
        Appearance84.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CostCentersUltraCombo.DisplayLayout.Override.CellAppearance = Appearance84
        Me.CostCentersUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.CostCentersUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance85.BackColor = System.Drawing.SystemColors.Control
        Appearance85.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance85.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance85.BorderColor = System.Drawing.SystemColors.Window
        Me.CostCentersUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance85
        Appearance86.TextHAlignAsString = "Left"
        Me.CostCentersUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance86
        Me.CostCentersUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CostCentersUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BorderColor = System.Drawing.Color.Silver
        Me.CostCentersUltraCombo.DisplayLayout.Override.RowAppearance = Appearance87
        Me.CostCentersUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance88.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CostCentersUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance88
        Me.CostCentersUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CostCentersUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CostCentersUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CostCentersUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CostCentersUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.CostCentersUltraCombo.Enabled = False
        Me.CostCentersUltraCombo.Location = New System.Drawing.Point(395, 89)
        Me.CostCentersUltraCombo.Name = "CostCentersUltraCombo"
        Me.CostCentersUltraCombo.Size = New System.Drawing.Size(116, 22)
        Me.CostCentersUltraCombo.TabIndex = 43
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(275, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 27)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Resultatenhet:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerNumberUltraTextEditor
        '
        Me.CustomerNumberUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerNumberUltraTextEditor.Location = New System.Drawing.Point(130, 89)
        Me.CustomerNumberUltraTextEditor.Name = "CustomerNumberUltraTextEditor"
        Me.CustomerNumberUltraTextEditor.Size = New System.Drawing.Size(114, 21)
        Me.CustomerNumberUltraTextEditor.TabIndex = 41
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(10, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 27)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Kundnummer:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HowToTransferReceiptUltraOptionSet
        '
        Me.HowToTransferReceiptUltraOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.TableLayoutPanel2.SetColumnSpan(Me.HowToTransferReceiptUltraOptionSet, 4)
        Me.HowToTransferReceiptUltraOptionSet.Dock = System.Windows.Forms.DockStyle.Fill
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = CType("voucher", Object)
        ValueListItem1.DisplayText = "skapa ett verifikat i bokföringen och uppdatera lagersaldon"
        ValueListItem2.DataValue = CType("invoice", Object)
        ValueListItem2.DisplayText = "skapa en betald kundfaktura för att kunna se artikelstatistiken och inte bara rä" & _
            "tt lagersaldo"
        Me.HowToTransferReceiptUltraOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.HowToTransferReceiptUltraOptionSet.ItemSpacingVertical = 11
        Me.HowToTransferReceiptUltraOptionSet.Location = New System.Drawing.Point(130, 35)
        Me.HowToTransferReceiptUltraOptionSet.Name = "HowToTransferReceiptUltraOptionSet"
        Me.TableLayoutPanel2.SetRowSpan(Me.HowToTransferReceiptUltraOptionSet, 2)
        Me.HowToTransferReceiptUltraOptionSet.Size = New System.Drawing.Size(381, 48)
        Me.HowToTransferReceiptUltraOptionSet.TabIndex = 38
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(10, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(114, 27)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Redovisning:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ConnectionGroup
        '
        Me.ConnectionGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid3D
        Me.ConnectionGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.ConnectionGroup.ExpandedSize = New System.Drawing.Size(525, 242)
        Me.ConnectionGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Collapse
        Me.ConnectionGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance89.BackColor = System.Drawing.SystemColors.Control
        Appearance89.BackColor2 = System.Drawing.SystemColors.Control
        Appearance89.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance89.ForeColor = System.Drawing.Color.Black
        Me.ConnectionGroup.HeaderAppearance = Appearance89
        Me.ConnectionGroup.Location = New System.Drawing.Point(5, 210)
        Me.ConnectionGroup.Name = "ConnectionGroup"
        Me.ConnectionGroup.Size = New System.Drawing.Size(525, 242)
        Me.ConnectionGroup.TabIndex = 8
        Me.ConnectionGroup.Text = "  Kom igång så här"
        Me.ConnectionGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(521, 217)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GetToken, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(521, 217)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GetToken
        '
        Appearance90.BackColor = System.Drawing.SystemColors.Control
        Me.GetToken.Appearance = Appearance90
        Me.GetToken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetToken.Location = New System.Drawing.Point(395, 62)
        Me.GetToken.Name = "GetToken"
        Me.GetToken.Size = New System.Drawing.Size(116, 21)
        Me.GetToken.TabIndex = 28
        Me.GetToken.Text = "Godkänn..."
        Me.GetToken.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.GetToken.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label11, 5)
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(10, 86)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(501, 27)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "- Välj företag i BelvoDex Kassa med knappen Bläddra."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label10, 5)
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(10, 194)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(501, 27)
        Me.Label10.TabIndex = 24
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label7, 5)
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(10, 167)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(501, 27)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Tips - Schemalägg synkroniseringen först när du testat några gånger och ser att al" & _
            "lt fungerar och lägg det här programmet i Windows Autostart så att programmet sta" & _
            "rtar när Windows startar."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 5)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(10, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(501, 27)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "- Spara och stäng med OK knappen till höger och Synkronisera enligt bilden till h" & _
            "öger."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label4, 4)
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(10, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(379, 27)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "- Logga in och godkänn att BelvoDex får kommunicera med Visma."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label3, 5)
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(10, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(501, 27)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "- I din webbläsare, logga in i Visma eEkonomi och lägg till Integration API under " & _
            "Tillval längst nere till vänster."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label5, 5)
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(501, 27)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Det här programmet behöver kommunicera med din Visma eEkonomi och du behöver göra " & _
            "nedan punkter:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogGroup
        '
        Me.LogGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid3D
        Me.LogGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel7)
        Me.LogGroup.ExpandedSize = New System.Drawing.Size(528, 129)
        Me.LogGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Collapse
        Me.LogGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance91.BackColor = System.Drawing.SystemColors.Control
        Appearance91.BackColor2 = System.Drawing.SystemColors.Control
        Appearance91.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance91.ForeColor = System.Drawing.Color.Black
        Me.LogGroup.HeaderAppearance = Appearance91
        Me.LogGroup.Location = New System.Drawing.Point(5, 869)
        Me.LogGroup.Name = "LogGroup"
        Me.LogGroup.Size = New System.Drawing.Size(528, 129)
        Me.LogGroup.TabIndex = 7
        Me.LogGroup.Text = "  Loggning"
        Me.LogGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel7
        '
        Me.UltraExpandableGroupBoxPanel7.Controls.Add(Me.TableLayoutPanel7)
        Me.UltraExpandableGroupBoxPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel7.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel7.Name = "UltraExpandableGroupBoxPanel7"
        Me.UltraExpandableGroupBoxPanel7.Size = New System.Drawing.Size(524, 104)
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
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.EmailRequiredTextEditor, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label69, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.LogPathUltraButton, 4, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.LogPathRequiredTextEditor, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label28, 0, 1)
        Me.TableLayoutPanel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel7.RowCount = 8
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(524, 104)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.TableLayoutPanel7.SetColumnSpan(Me.Label2, 5)
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(10, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(504, 27)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Allt som sker loggas i textfiler dag för dag och uppstår ett fel så får du ett e-p" & _
            "ost meddelande med loggfilen och felet skickat till dig."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailRequiredTextEditor
        '
        Appearance92.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Me.EmailRequiredTextEditor.Appearance = Appearance92
        Me.TableLayoutPanel7.SetColumnSpan(Me.EmailRequiredTextEditor, 3)
        Me.EmailRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EmailRequiredTextEditor.Location = New System.Drawing.Point(131, 62)
        Me.EmailRequiredTextEditor.Name = "EmailRequiredTextEditor"
        Me.EmailRequiredTextEditor.Size = New System.Drawing.Size(261, 22)
        Me.EmailRequiredTextEditor.TabIndex = 4
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label69.Location = New System.Drawing.Point(10, 59)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(115, 27)
        Me.Label69.TabIndex = 3
        Me.Label69.Text = "E-post adress:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogPathUltraButton
        '
        Me.LogPathUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance93.BackColor = System.Drawing.SystemColors.Control
        Me.LogPathUltraButton.Appearance = Appearance93
        Me.LogPathUltraButton.Location = New System.Drawing.Point(439, 36)
        Me.LogPathUltraButton.Name = "LogPathUltraButton"
        Me.LogPathUltraButton.Size = New System.Drawing.Size(75, 20)
        Me.LogPathUltraButton.TabIndex = 2
        Me.LogPathUltraButton.Text = "Bläddra"
        Me.LogPathUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.LogPathUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LogPathRequiredTextEditor
        '
        Appearance94.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Me.LogPathRequiredTextEditor.Appearance = Appearance94
        Me.TableLayoutPanel7.SetColumnSpan(Me.LogPathRequiredTextEditor, 3)
        Me.LogPathRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogPathRequiredTextEditor.Location = New System.Drawing.Point(131, 35)
        Me.LogPathRequiredTextEditor.Name = "LogPathRequiredTextEditor"
        Me.LogPathRequiredTextEditor.Size = New System.Drawing.Size(261, 22)
        Me.LogPathRequiredTextEditor.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Location = New System.Drawing.Point(10, 32)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(115, 27)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Katalog för loggfiler:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleGroup
        '
        Me.ScheduleGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScheduleGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid3D
        Me.ScheduleGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel6)
        Me.ScheduleGroup.ExpandedSize = New System.Drawing.Size(516, 128)
        Me.ScheduleGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Collapse
        Me.ScheduleGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance95.BackColor = System.Drawing.SystemColors.Control
        Appearance95.BackColor2 = System.Drawing.SystemColors.Control
        Appearance95.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance95.ForeColor = System.Drawing.Color.Black
        Me.ScheduleGroup.HeaderAppearance = Appearance95
        Me.ScheduleGroup.Location = New System.Drawing.Point(10, 78)
        Me.ScheduleGroup.Name = "ScheduleGroup"
        Me.ScheduleGroup.Size = New System.Drawing.Size(516, 128)
        Me.ScheduleGroup.TabIndex = 1
        Me.ScheduleGroup.Text = "  Schemaläggning"
        Me.ScheduleGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel6
        '
        Me.UltraExpandableGroupBoxPanel6.Controls.Add(Me.TableLayoutPanel6)
        Me.UltraExpandableGroupBoxPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel6.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel6.Name = "UltraExpandableGroupBoxPanel6"
        Me.UltraExpandableGroupBoxPanel6.Size = New System.Drawing.Size(512, 103)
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
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Label62, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleIntervalUltraCombo, 4, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleToTimeUltraCombo, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleFromTimeUltraCombo, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label55, 3, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label49, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.ScheduleActiveUltraCheckEditor, 1, 0)
        Me.TableLayoutPanel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel6.RowCount = 8
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(512, 103)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label62.Location = New System.Drawing.Point(10, 5)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(112, 27)
        Me.Label62.TabIndex = 25
        Me.Label62.Text = "Aktiv:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleIntervalUltraCombo
        '
        Me.ScheduleIntervalUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Appearance = Appearance96
        Me.ScheduleIntervalUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleIntervalUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance97.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance97.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance97.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance97.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance97
        Appearance98.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance98
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance99.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance99.BackColor2 = System.Drawing.SystemColors.Control
        Appearance99.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance99.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance99
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance100.BackColor = System.Drawing.SystemColors.Window
        Appearance100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance100
        Appearance101.BackColor = System.Drawing.SystemColors.Highlight
        Appearance101.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance101
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance102
        Appearance103.BorderColor = System.Drawing.Color.Silver
        Appearance103.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellAppearance = Appearance103
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance104.BackColor = System.Drawing.SystemColors.Control
        Appearance104.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance104.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance104.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance104
        Appearance105.TextHAlignAsString = "Left"
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance105
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance106.BackColor = System.Drawing.SystemColors.Window
        Appearance106.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowAppearance = Appearance106
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance107.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance107
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleIntervalUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleIntervalUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleIntervalUltraCombo.Location = New System.Drawing.Point(389, 35)
        Me.ScheduleIntervalUltraCombo.Name = "ScheduleIntervalUltraCombo"
        Me.ScheduleIntervalUltraCombo.Size = New System.Drawing.Size(113, 22)
        Me.ScheduleIntervalUltraCombo.TabIndex = 24
        '
        'ScheduleToTimeUltraCombo
        '
        Me.ScheduleToTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Appearance108.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Appearance = Appearance108
        Me.ScheduleToTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleToTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance109.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance109.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance109.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance109.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance109
        Appearance110.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance110
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance111.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance111.BackColor2 = System.Drawing.SystemColors.Control
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance111.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance111
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance112
        Appearance113.BackColor = System.Drawing.SystemColors.Highlight
        Appearance113.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance113
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance114
        Appearance115.BorderColor = System.Drawing.Color.Silver
        Appearance115.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance115
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance116.BackColor = System.Drawing.SystemColors.Control
        Appearance116.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance116.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance116.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance116.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance116
        Appearance117.TextHAlignAsString = "Left"
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance117
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance118
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance119
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleToTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleToTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleToTimeUltraCombo.Location = New System.Drawing.Point(128, 62)
        Me.ScheduleToTimeUltraCombo.Name = "ScheduleToTimeUltraCombo"
        Me.ScheduleToTimeUltraCombo.Size = New System.Drawing.Size(112, 22)
        Me.ScheduleToTimeUltraCombo.TabIndex = 23
        '
        'ScheduleFromTimeUltraCombo
        '
        Me.ScheduleFromTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Appearance120.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Appearance = Appearance120
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance121.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance121.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance121.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance121.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance121
        Appearance122.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance122
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance123.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance123.BackColor2 = System.Drawing.SystemColors.Control
        Appearance123.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance123.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance123
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance124
        Appearance125.BackColor = System.Drawing.SystemColors.Highlight
        Appearance125.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance125
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance126.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance126
        Appearance127.BorderColor = System.Drawing.Color.Silver
        Appearance127.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance127
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance128.BackColor = System.Drawing.SystemColors.Control
        Appearance128.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance128.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance128.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance128.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance128
        Appearance129.TextHAlignAsString = "Left"
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance129
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Appearance130.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance130
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance131.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance131
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleFromTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleFromTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleFromTimeUltraCombo.Location = New System.Drawing.Point(128, 35)
        Me.ScheduleFromTimeUltraCombo.Name = "ScheduleFromTimeUltraCombo"
        Me.ScheduleFromTimeUltraCombo.Size = New System.Drawing.Size(112, 22)
        Me.ScheduleFromTimeUltraCombo.TabIndex = 22
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label55.Location = New System.Drawing.Point(271, 32)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(112, 27)
        Me.Label55.TabIndex = 21
        Me.Label55.Text = "Med intervall:"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label49.Location = New System.Drawing.Point(10, 32)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(112, 27)
        Me.Label49.TabIndex = 15
        Me.Label49.Text = "Mellan klockan:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleActiveUltraCheckEditor
        '
        Me.ScheduleActiveUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleActiveUltraCheckEditor.Location = New System.Drawing.Point(128, 8)
        Me.ScheduleActiveUltraCheckEditor.Name = "ScheduleActiveUltraCheckEditor"
        Me.ScheduleActiveUltraCheckEditor.Size = New System.Drawing.Size(112, 21)
        Me.ScheduleActiveUltraCheckEditor.TabIndex = 1
        '
        'BelvoDexGroup
        '
        Me.BelvoDexGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BelvoDexGroup.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid3D
        Me.BelvoDexGroup.Controls.Add(Me.UltraExpandableGroupBoxPanel5)
        Me.BelvoDexGroup.ExpandedSize = New System.Drawing.Size(521, 70)
        Me.BelvoDexGroup.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Collapse
        Me.BelvoDexGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance132.BackColor = System.Drawing.SystemColors.Control
        Appearance132.BackColor2 = System.Drawing.SystemColors.Control
        Appearance132.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance132.ForeColor = System.Drawing.Color.Black
        Me.BelvoDexGroup.HeaderAppearance = Appearance132
        Me.BelvoDexGroup.Location = New System.Drawing.Point(5, 4)
        Me.BelvoDexGroup.Name = "BelvoDexGroup"
        Me.BelvoDexGroup.Size = New System.Drawing.Size(521, 70)
        Me.BelvoDexGroup.TabIndex = 0
        Me.BelvoDexGroup.Text = "  BelvoDex Kassa"
        Me.BelvoDexGroup.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel5
        '
        Me.UltraExpandableGroupBoxPanel5.Controls.Add(Me.TableLayoutPanel5)
        Me.UltraExpandableGroupBoxPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel5.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel5.Name = "UltraExpandableGroupBoxPanel5"
        Me.UltraExpandableGroupBoxPanel5.Size = New System.Drawing.Size(517, 45)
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
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompanyUltraButton, 4, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompay, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label30, 0, 0)
        Me.TableLayoutPanel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel5.RowCount = 8
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(517, 45)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'BelvoDexCompanyUltraButton
        '
        Me.BelvoDexCompanyUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance133.BackColor = System.Drawing.SystemColors.Control
        Me.BelvoDexCompanyUltraButton.Appearance = Appearance133
        Me.BelvoDexCompanyUltraButton.Location = New System.Drawing.Point(432, 9)
        Me.BelvoDexCompanyUltraButton.Name = "BelvoDexCompanyUltraButton"
        Me.BelvoDexCompanyUltraButton.Size = New System.Drawing.Size(75, 20)
        Me.BelvoDexCompanyUltraButton.TabIndex = 2
        Me.BelvoDexCompanyUltraButton.Text = "Bläddra"
        Me.BelvoDexCompanyUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.BelvoDexCompanyUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BelvoDexCompay
        '
        Appearance134.BackColor = System.Drawing.Color.White
        Appearance134.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.BelvoDexCompay.Appearance = Appearance134
        Me.BelvoDexCompay.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel5.SetColumnSpan(Me.BelvoDexCompay, 3)
        Me.BelvoDexCompay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BelvoDexCompay.Location = New System.Drawing.Point(129, 8)
        Me.BelvoDexCompay.Name = "BelvoDexCompay"
        Me.BelvoDexCompay.ReadOnly = True
        Me.BelvoDexCompay.Size = New System.Drawing.Size(257, 22)
        Me.BelvoDexCompay.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label30.Location = New System.Drawing.Point(10, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(113, 27)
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
        Me.UltraPanel3.ClientArea.Controls.Add(Me.CloseUltraButton)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.OkUltraButton)
        Me.UltraPanel3.Location = New System.Drawing.Point(4, 2)
        Me.UltraPanel3.Name = "UltraPanel3"
        Me.UltraPanel3.Size = New System.Drawing.Size(157, 967)
        Me.UltraPanel3.TabIndex = 10
        '
        'InfoUltraLabel
        '
        Me.InfoUltraLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoUltraLabel.Location = New System.Drawing.Point(17, 107)
        Me.InfoUltraLabel.Name = "InfoUltraLabel"
        Me.InfoUltraLabel.Size = New System.Drawing.Size(125, 845)
        Me.InfoUltraLabel.TabIndex = 2
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance135.BackColor = System.Drawing.SystemColors.Control
        Me.CloseUltraButton.Appearance = Appearance135
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(78, 29)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(75, 21)
        Me.CloseUltraButton.TabIndex = 11
        Me.CloseUltraButton.Text = "Avbryt"
        Me.CloseUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.CloseUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(17, 78)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Information"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.UltraPanel3)
        Me.Panel1.Location = New System.Drawing.Point(562, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(160, 1087)
        Me.Panel1.TabIndex = 11
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.synkme
        Me.PictureBox1.Location = New System.Drawing.Point(4, 975)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(153, 141)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Location = New System.Drawing.Point(275, 140)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(114, 27)
        Me.Label20.TabIndex = 50
        Me.Label20.Text = "Antal fakturor skickas:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InvoiceCountRequiredTextEditor
        '
        Appearance136.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        Me.InvoiceCountRequiredTextEditor.Appearance = Appearance136
        Me.InvoiceCountRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoiceCountRequiredTextEditor.Location = New System.Drawing.Point(395, 143)
        Me.InvoiceCountRequiredTextEditor.Name = "InvoiceCountRequiredTextEditor"
        Me.InvoiceCountRequiredTextEditor.Size = New System.Drawing.Size(116, 22)
        Me.InvoiceCountRequiredTextEditor.TabIndex = 51
        '
        'Visma_eAccounting_SettingsDialog
        '
        Me.AcceptButton = Me.OkUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(736, 1111)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(604, 454)
        Me.Name = "Visma_eAccounting_SettingsDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inställningar för synkronisering mellan BelvoDex Kassa och Visma eEkonomi"
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.BankUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BankUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.BankKlarnaUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankSwishUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankGiftcardUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankCardUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankCashUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BankOtherUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptionsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.TransferReceiptsUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CostCentersUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerNumberUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HowToTransferReceiptUltraOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnectionGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectionGroup.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.LogGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogGroup.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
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
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceCountRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
