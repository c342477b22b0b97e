Partial Class CustomersUserControl
    Inherits System.Windows.Forms.UserControl

     <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomersUserControl))
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.InfoUltraGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CreatedDateLabel = New System.Windows.Forms.Label()
        Me.CreatedLabel = New System.Windows.Forms.Label()
        Me.PurchaseDateLabel = New System.Windows.Forms.Label()
        Me.PurchaseLabel = New System.Windows.Forms.Label()
        Me.ModifiedLabel = New System.Windows.Forms.Label()
        Me.ModifiedDateLabel = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ImageUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.PhotoUltraPictureBox = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ImageContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImageChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageRemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelCommon = New System.Windows.Forms.Panel()
        Me.AddressLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.NotWantSmsCheckBox = New System.Windows.Forms.CheckBox()
        Me.AddressCheckerTextBox1 = New BelvoDex.Design.AddressCheckerTextBox()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.MobileLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.MobileTextBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.NumberTextBox = New System.Windows.Forms.TextBox()
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.CorporateLabel = New System.Windows.Forms.Label()
        Me.CorporateNumberTextBox = New System.Windows.Forms.TextBox()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.OrderFilterGrid = New BelvoDex.FilterGrid()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.EconomicPanel = New System.Windows.Forms.Panel()
        Me.EconomicLayoutComboBox = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.EconomicTermOfPaymentComboBox = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BankAccountTextBox = New System.Windows.Forms.TextBox()
        Me.BankTextBox = New System.Windows.Forms.TextBox()
        Me.DirectDebitTextBox = New System.Windows.Forms.TextBox()
        Me.MemberEndDateTextBox = New System.Windows.Forms.TextBox()
        Me.MemberStartDateTextBox = New System.Windows.Forms.TextBox()
        Me.SexTextBox = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.NavSalesOrderFilterGrid = New BelvoDex.FilterGrid()
        Me.RoundedUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.FilterGrid = New BelvoDex.FilterGrid()
        Me.SplitContainerNameHeadingLabel = New System.Windows.Forms.SplitContainer()
        Me.NameHeadingLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.UltraFlowLayoutManager1 = New Infragistics.Win.Misc.UltraFlowLayoutManager(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.InfoUltraGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InfoUltraGroupBox.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ImageContextMenuStrip.SuspendLayout()
        Me.PanelCommon.SuspendLayout()
        CType(Me.AddressCheckerTextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.EconomicPanel.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.RoundedUltraPanel.ClientArea.SuspendLayout()
        Me.RoundedUltraPanel.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.SplitContainerNameHeadingLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerNameHeadingLabel.Panel1.SuspendLayout()
        Me.SplitContainerNameHeadingLabel.Panel2.SuspendLayout()
        Me.SplitContainerNameHeadingLabel.SuspendLayout()
        CType(Me.UltraFlowLayoutManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1028, 255)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(395, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(633, 255)
        Me.TableLayoutPanel1.TabIndex = 49
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.InfoUltraGroupBox)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(406, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(224, 249)
        Me.Panel2.TabIndex = 51
        '
        'InfoUltraGroupBox
        '
        Me.InfoUltraGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoUltraGroupBox.Controls.Add(Me.CreatedDateLabel)
        Me.InfoUltraGroupBox.Controls.Add(Me.CreatedLabel)
        Me.InfoUltraGroupBox.Controls.Add(Me.PurchaseDateLabel)
        Me.InfoUltraGroupBox.Controls.Add(Me.PurchaseLabel)
        Me.InfoUltraGroupBox.Controls.Add(Me.ModifiedLabel)
        Me.InfoUltraGroupBox.Controls.Add(Me.ModifiedDateLabel)
        Me.InfoUltraGroupBox.Location = New System.Drawing.Point(12, 7)
        Me.InfoUltraGroupBox.Name = "InfoUltraGroupBox"
        Me.InfoUltraGroupBox.Size = New System.Drawing.Size(200, 116)
        Me.InfoUltraGroupBox.TabIndex = 38
        Me.InfoUltraGroupBox.Text = "Information"
        Me.InfoUltraGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'CreatedDateLabel
        '
        Me.CreatedDateLabel.BackColor = System.Drawing.Color.Transparent
        Me.CreatedDateLabel.Location = New System.Drawing.Point(124, 31)
        Me.CreatedDateLabel.Name = "CreatedDateLabel"
        Me.CreatedDateLabel.Size = New System.Drawing.Size(66, 13)
        Me.CreatedDateLabel.TabIndex = 28
        Me.CreatedDateLabel.Text = "2010-06-01"
        Me.CreatedDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CreatedLabel
        '
        Me.CreatedLabel.AutoSize = True
        Me.CreatedLabel.BackColor = System.Drawing.Color.Transparent
        Me.CreatedLabel.Location = New System.Drawing.Point(14, 31)
        Me.CreatedLabel.Name = "CreatedLabel"
        Me.CreatedLabel.Size = New System.Drawing.Size(47, 13)
        Me.CreatedLabel.TabIndex = 22
        Me.CreatedLabel.Text = "Skapad:"
        '
        'PurchaseDateLabel
        '
        Me.PurchaseDateLabel.BackColor = System.Drawing.Color.Transparent
        Me.PurchaseDateLabel.Location = New System.Drawing.Point(124, 81)
        Me.PurchaseDateLabel.Name = "PurchaseDateLabel"
        Me.PurchaseDateLabel.Size = New System.Drawing.Size(66, 13)
        Me.PurchaseDateLabel.TabIndex = 26
        Me.PurchaseDateLabel.Text = "(aldrig)"
        Me.PurchaseDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PurchaseLabel
        '
        Me.PurchaseLabel.AutoSize = True
        Me.PurchaseLabel.BackColor = System.Drawing.Color.Transparent
        Me.PurchaseLabel.Location = New System.Drawing.Point(14, 81)
        Me.PurchaseLabel.Name = "PurchaseLabel"
        Me.PurchaseLabel.Size = New System.Drawing.Size(81, 13)
        Me.PurchaseLabel.TabIndex = 21
        Me.PurchaseLabel.Text = "Senast handlat:"
        '
        'ModifiedLabel
        '
        Me.ModifiedLabel.AutoSize = True
        Me.ModifiedLabel.BackColor = System.Drawing.Color.Transparent
        Me.ModifiedLabel.Location = New System.Drawing.Point(14, 56)
        Me.ModifiedLabel.Name = "ModifiedLabel"
        Me.ModifiedLabel.Size = New System.Drawing.Size(44, 13)
        Me.ModifiedLabel.TabIndex = 19
        Me.ModifiedLabel.Text = "Ändrad:"
        '
        'ModifiedDateLabel
        '
        Me.ModifiedDateLabel.BackColor = System.Drawing.Color.Transparent
        Me.ModifiedDateLabel.Location = New System.Drawing.Point(124, 56)
        Me.ModifiedDateLabel.Name = "ModifiedDateLabel"
        Me.ModifiedDateLabel.Size = New System.Drawing.Size(66, 13)
        Me.ModifiedDateLabel.TabIndex = 27
        Me.ModifiedDateLabel.Text = "(aldrig)"
        Me.ModifiedDateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ImageUltraButton)
        Me.Panel3.Controls.Add(Me.PhotoUltraPictureBox)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel3.Size = New System.Drawing.Size(397, 249)
        Me.Panel3.TabIndex = 52
        '
        'ImageUltraButton
        '
        Appearance114.Image = My.Resources.Resources.camera_gray_92x92
        Me.ImageUltraButton.Appearance = Appearance114
        Appearance115.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(223, Byte), Integer))
        Appearance115.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(138, Byte), Integer))
        Appearance115.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance115.BorderColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(88, Byte), Integer))
        Appearance115.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Me.ImageUltraButton.HotTrackAppearance = Appearance115
        Me.ImageUltraButton.ImageSize = New System.Drawing.Size(92, 92)
        Me.ImageUltraButton.Location = New System.Drawing.Point(16, 9)
        Me.ImageUltraButton.Name = "ImageUltraButton"
        Me.ImageUltraButton.Size = New System.Drawing.Size(96, 96)
        Me.ImageUltraButton.TabIndex = 8
        Me.ImageUltraButton.TabStop = False
        '
        'PhotoUltraPictureBox
        '
        Appearance116.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Appearance116.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance116.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.PhotoUltraPictureBox.Appearance = Appearance116
        Me.PhotoUltraPictureBox.BorderShadowColor = System.Drawing.Color.Empty
        Me.PhotoUltraPictureBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.PhotoUltraPictureBox.ContextMenuStrip = Me.ImageContextMenuStrip
        Me.PhotoUltraPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PhotoUltraPictureBox.Location = New System.Drawing.Point(10, 10)
        Me.PhotoUltraPictureBox.Name = "PhotoUltraPictureBox"
        Me.PhotoUltraPictureBox.Size = New System.Drawing.Size(377, 229)
        Me.PhotoUltraPictureBox.TabIndex = 7
        Me.PhotoUltraPictureBox.Visible = False
        '
        'ImageContextMenuStrip
        '
        Me.ImageContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImageChangeToolStripMenuItem, Me.ImageRemoveToolStripMenuItem, Me.ToolStripMenuItem1, Me.ImageCopyToolStripMenuItem})
        Me.ImageContextMenuStrip.Name = "ImageContextMenuStrip"
        Me.ImageContextMenuStrip.Size = New System.Drawing.Size(139, 76)
        '
        'ImageChangeToolStripMenuItem
        '
        Me.ImageChangeToolStripMenuItem.Name = "ImageChangeToolStripMenuItem"
        Me.ImageChangeToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ImageChangeToolStripMenuItem.Text = "Ändra bild..."
        '
        'ImageRemoveToolStripMenuItem
        '
        Me.ImageRemoveToolStripMenuItem.Name = "ImageRemoveToolStripMenuItem"
        Me.ImageRemoveToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ImageRemoveToolStripMenuItem.Text = "Ta bort bild"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(135, 6)
        '
        'ImageCopyToolStripMenuItem
        '
        Me.ImageCopyToolStripMenuItem.Image = My.Resources.Resources.copy_16x16
        Me.ImageCopyToolStripMenuItem.Name = "ImageCopyToolStripMenuItem"
        Me.ImageCopyToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ImageCopyToolStripMenuItem.Text = "Kopiera bild"
        '
        'PanelCommon
        '
        Me.PanelCommon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelCommon.Controls.Add(Me.AddressLinkLabel)
        Me.PanelCommon.Controls.Add(Me.NotWantSmsCheckBox)
        Me.PanelCommon.Controls.Add(Me.AddressCheckerTextBox1)
        Me.PanelCommon.Controls.Add(Me.PhoneLabel)
        Me.PanelCommon.Controls.Add(Me.EmailLabel)
        Me.PanelCommon.Controls.Add(Me.EmailTextBox)
        Me.PanelCommon.Controls.Add(Me.PhoneTextBox)
        Me.PanelCommon.Controls.Add(Me.MobileLabel)
        Me.PanelCommon.Controls.Add(Me.NameTextBox)
        Me.PanelCommon.Controls.Add(Me.MobileTextBox)
        Me.PanelCommon.Controls.Add(Me.NameLabel)
        Me.PanelCommon.Controls.Add(Me.ReferenceLabel)
        Me.PanelCommon.Controls.Add(Me.NumberTextBox)
        Me.PanelCommon.Controls.Add(Me.ReferenceTextBox)
        Me.PanelCommon.Controls.Add(Me.NumberLabel)
        Me.PanelCommon.Controls.Add(Me.CorporateLabel)
        Me.PanelCommon.Controls.Add(Me.CorporateNumberTextBox)
        Me.PanelCommon.Location = New System.Drawing.Point(0, 0)
        Me.PanelCommon.Name = "PanelCommon"
        Me.PanelCommon.Size = New System.Drawing.Size(394, 249)
        Me.PanelCommon.TabIndex = 0
        '
        'AddressLinkLabel
        '
        Me.AddressLinkLabel.AutoSize = True
        Me.AddressLinkLabel.Location = New System.Drawing.Point(10, 41)
        Me.AddressLinkLabel.Name = "AddressLinkLabel"
        Me.AddressLinkLabel.Size = New System.Drawing.Size(42, 13)
        Me.AddressLinkLabel.TabIndex = 64
        Me.AddressLinkLabel.TabStop = True
        Me.AddressLinkLabel.Text = "Adress:"
        '
        'NotWantSmsCheckBox
        '
        Me.NotWantSmsCheckBox.AutoSize = True
        Me.NotWantSmsCheckBox.Location = New System.Drawing.Point(284, 192)
        Me.NotWantSmsCheckBox.Name = "NotWantSmsCheckBox"
        Me.NotWantSmsCheckBox.Size = New System.Drawing.Size(97, 17)
        Me.NotWantSmsCheckBox.TabIndex = 9
        Me.NotWantSmsCheckBox.Text = "Vill inte ha Sms"
        Me.NotWantSmsCheckBox.UseVisualStyleBackColor = True
        '
        'AddressCheckerTextBox1
        '
        Me.AddressCheckerTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressCheckerTextBox1.City = ""
        Me.AddressCheckerTextBox1.Country = ""
        Me.AddressCheckerTextBox1.Header = "Kontrollera adress"
        Me.AddressCheckerTextBox1.Location = New System.Drawing.Point(94, 36)
        Me.AddressCheckerTextBox1.Multiline = True
        Me.AddressCheckerTextBox1.Name = "AddressCheckerTextBox1"
        Me.AddressCheckerTextBox1.Size = New System.Drawing.Size(287, 43)
        Me.AddressCheckerTextBox1.Street = ""
        Me.AddressCheckerTextBox1.TabIndex = 1
        Me.AddressCheckerTextBox1.Zip = ""
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.Location = New System.Drawing.Point(10, 141)
        Me.PhoneLabel.Name = "PhoneLabel"
        Me.PhoneLabel.Size = New System.Drawing.Size(46, 13)
        Me.PhoneLabel.TabIndex = 55
        Me.PhoneLabel.Text = "Telefon:"
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Location = New System.Drawing.Point(10, 219)
        Me.EmailLabel.Name = "EmailLabel"
        Me.EmailLabel.Size = New System.Drawing.Size(40, 13)
        Me.EmailLabel.TabIndex = 63
        Me.EmailLabel.Text = "E-post:"
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailTextBox.Location = New System.Drawing.Point(94, 215)
        Me.EmailTextBox.MaxLength = 255
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Size = New System.Drawing.Size(287, 20)
        Me.EmailTextBox.TabIndex = 7
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PhoneTextBox.Location = New System.Drawing.Point(94, 137)
        Me.PhoneTextBox.MaxLength = 50
        Me.PhoneTextBox.Name = "PhoneTextBox"
        Me.PhoneTextBox.Size = New System.Drawing.Size(287, 20)
        Me.PhoneTextBox.TabIndex = 4
        '
        'MobileLabel
        '
        Me.MobileLabel.AutoSize = True
        Me.MobileLabel.Location = New System.Drawing.Point(10, 193)
        Me.MobileLabel.Name = "MobileLabel"
        Me.MobileLabel.Size = New System.Drawing.Size(35, 13)
        Me.MobileLabel.TabIndex = 62
        Me.MobileLabel.Text = "Mobil:"
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTextBox.Location = New System.Drawing.Point(94, 10)
        Me.NameTextBox.MaxLength = 50
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(287, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'MobileTextBox
        '
        Me.MobileTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MobileTextBox.Location = New System.Drawing.Point(94, 189)
        Me.MobileTextBox.MaxLength = 50
        Me.MobileTextBox.Name = "MobileTextBox"
        Me.MobileTextBox.Size = New System.Drawing.Size(184, 20)
        Me.MobileTextBox.TabIndex = 6
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(10, 13)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(38, 13)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Namn:"
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.AutoSize = True
        Me.ReferenceLabel.Location = New System.Drawing.Point(10, 167)
        Me.ReferenceLabel.Name = "ReferenceLabel"
        Me.ReferenceLabel.Size = New System.Drawing.Size(53, 13)
        Me.ReferenceLabel.TabIndex = 61
        Me.ReferenceLabel.Text = "Referens:"
        '
        'NumberTextBox
        '
        Me.NumberTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumberTextBox.Location = New System.Drawing.Point(94, 85)
        Me.NumberTextBox.MaxLength = 50
        Me.NumberTextBox.Name = "NumberTextBox"
        Me.NumberTextBox.Size = New System.Drawing.Size(287, 20)
        Me.NumberTextBox.TabIndex = 2
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReferenceTextBox.Location = New System.Drawing.Point(94, 163)
        Me.ReferenceTextBox.MaxLength = 50
        Me.ReferenceTextBox.Name = "ReferenceTextBox"
        Me.ReferenceTextBox.Size = New System.Drawing.Size(287, 20)
        Me.ReferenceTextBox.TabIndex = 5
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(10, 89)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.Size = New System.Drawing.Size(49, 13)
        Me.NumberLabel.TabIndex = 59
        Me.NumberLabel.Text = "Nummer:"
        '
        'CorporateLabel
        '
        Me.CorporateLabel.AutoSize = True
        Me.CorporateLabel.Location = New System.Drawing.Point(10, 115)
        Me.CorporateLabel.Name = "CorporateLabel"
        Me.CorporateLabel.Size = New System.Drawing.Size(36, 13)
        Me.CorporateLabel.TabIndex = 60
        Me.CorporateLabel.Text = "Orgnr:"
        '
        'CorporateNumberTextBox
        '
        Me.CorporateNumberTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CorporateNumberTextBox.Location = New System.Drawing.Point(94, 111)
        Me.CorporateNumberTextBox.MaxLength = 50
        Me.CorporateNumberTextBox.Name = "CorporateNumberTextBox"
        Me.CorporateNumberTextBox.Size = New System.Drawing.Size(287, 20)
        Me.CorporateNumberTextBox.TabIndex = 3
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.NotesTextBox)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1028, 255)
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox.Location = New System.Drawing.Point(400, 10)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Size = New System.Drawing.Size(623, 225)
        Me.NotesTextBox.TabIndex = 3
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Padding = New System.Windows.Forms.Padding(4)
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1028, 255)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.OrderFilterGrid)
        Me.UltraTabPageControl3.Controls.Add(Me.PanelCommon)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 1)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1028, 255)
        '
        'OrderFilterGrid
        '
        Me.OrderFilterGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrderFilterGrid.FieldTranslationDictionary = Nothing
        Me.OrderFilterGrid.FilterText = ""
        Me.OrderFilterGrid.FilterTextRunDelay = 500
        Me.OrderFilterGrid.Location = New System.Drawing.Point(395, 0)
        Me.OrderFilterGrid.Name = "OrderFilterGrid"
        Me.OrderFilterGrid.ShowTimerOptions = True
        Me.OrderFilterGrid.Size = New System.Drawing.Size(633, 249)
        Me.OrderFilterGrid.TabIndex = 1
        Me.OrderFilterGrid.Table = Nothing
        Me.OrderFilterGrid.TabStop = False
        Me.OrderFilterGrid.TranslationFrom = Nothing
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.EconomicPanel)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(960, 255)
        '
        'EconomicPanel
        '
        Me.EconomicPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EconomicPanel.Controls.Add(Me.EconomicLayoutComboBox)
        Me.EconomicPanel.Controls.Add(Me.Label12)
        Me.EconomicPanel.Controls.Add(Me.EconomicTermOfPaymentComboBox)
        Me.EconomicPanel.Controls.Add(Me.Label11)
        Me.EconomicPanel.Location = New System.Drawing.Point(395, 0)
        Me.EconomicPanel.Name = "EconomicPanel"
        Me.EconomicPanel.Size = New System.Drawing.Size(577, 249)
        Me.EconomicPanel.TabIndex = 1
        '
        'EconomicLayoutComboBox
        '
        Me.EconomicLayoutComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EconomicLayoutComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EconomicLayoutComboBox.FormattingEnabled = True
        Me.EconomicLayoutComboBox.Location = New System.Drawing.Point(95, 36)
        Me.EconomicLayoutComboBox.Name = "EconomicLayoutComboBox"
        Me.EconomicLayoutComboBox.Size = New System.Drawing.Size(468, 21)
        Me.EconomicLayoutComboBox.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Layout:"
        '
        'EconomicTermOfPaymentComboBox
        '
        Me.EconomicTermOfPaymentComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EconomicTermOfPaymentComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EconomicTermOfPaymentComboBox.FormattingEnabled = True
        Me.EconomicTermOfPaymentComboBox.Location = New System.Drawing.Point(95, 9)
        Me.EconomicTermOfPaymentComboBox.Name = "EconomicTermOfPaymentComboBox"
        Me.EconomicTermOfPaymentComboBox.Size = New System.Drawing.Size(468, 21)
        Me.EconomicTermOfPaymentComboBox.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Betalningsvillkor:"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.Panel1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(960, 255)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.BankAccountTextBox)
        Me.Panel1.Controls.Add(Me.BankTextBox)
        Me.Panel1.Controls.Add(Me.DirectDebitTextBox)
        Me.Panel1.Controls.Add(Me.MemberEndDateTextBox)
        Me.Panel1.Controls.Add(Me.MemberStartDateTextBox)
        Me.Panel1.Controls.Add(Me.SexTextBox)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Location = New System.Drawing.Point(395, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(565, 249)
        Me.Panel1.TabIndex = 0
        '
        'BankAccountTextBox
        '
        Me.BankAccountTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BankAccountTextBox.Location = New System.Drawing.Point(138, 35)
        Me.BankAccountTextBox.MaxLength = 50
        Me.BankAccountTextBox.Name = "BankAccountTextBox"
        Me.BankAccountTextBox.Size = New System.Drawing.Size(410, 20)
        Me.BankAccountTextBox.TabIndex = 1
        '
        'BankTextBox
        '
        Me.BankTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BankTextBox.Location = New System.Drawing.Point(138, 61)
        Me.BankTextBox.MaxLength = 50
        Me.BankTextBox.Name = "BankTextBox"
        Me.BankTextBox.Size = New System.Drawing.Size(410, 20)
        Me.BankTextBox.TabIndex = 2
        '
        'DirectDebitTextBox
        '
        Me.DirectDebitTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DirectDebitTextBox.Location = New System.Drawing.Point(138, 138)
        Me.DirectDebitTextBox.MaxLength = 50
        Me.DirectDebitTextBox.Name = "DirectDebitTextBox"
        Me.DirectDebitTextBox.Size = New System.Drawing.Size(410, 20)
        Me.DirectDebitTextBox.TabIndex = 5
        '
        'MemberEndDateTextBox
        '
        Me.MemberEndDateTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MemberEndDateTextBox.Location = New System.Drawing.Point(138, 112)
        Me.MemberEndDateTextBox.MaxLength = 50
        Me.MemberEndDateTextBox.Name = "MemberEndDateTextBox"
        Me.MemberEndDateTextBox.Size = New System.Drawing.Size(410, 20)
        Me.MemberEndDateTextBox.TabIndex = 4
        '
        'MemberStartDateTextBox
        '
        Me.MemberStartDateTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MemberStartDateTextBox.Location = New System.Drawing.Point(138, 87)
        Me.MemberStartDateTextBox.MaxLength = 50
        Me.MemberStartDateTextBox.Name = "MemberStartDateTextBox"
        Me.MemberStartDateTextBox.Size = New System.Drawing.Size(410, 20)
        Me.MemberStartDateTextBox.TabIndex = 3
        '
        'SexTextBox
        '
        Me.SexTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SexTextBox.Location = New System.Drawing.Point(138, 10)
        Me.SexTextBox.MaxLength = 50
        Me.SexTextBox.Name = "SexTextBox"
        Me.SexTextBox.Size = New System.Drawing.Size(410, 20)
        Me.SexTextBox.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(18, 141)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 54
        Me.Label18.Text = "Autogiro:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(18, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 13)
        Me.Label17.TabIndex = 53
        Me.Label17.Text = "Medlem slut:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(18, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "Medlem start:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(18, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "Bank:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 38)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "Clearing & kontonr:"
        Me.Label14.UseMnemonic = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(18, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "Kön:"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.NavSalesOrderFilterGrid)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(960, 255)
        '
        'NavSalesOrderFilterGrid
        '
        Me.NavSalesOrderFilterGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NavSalesOrderFilterGrid.FieldTranslationDictionary = Nothing
        Me.NavSalesOrderFilterGrid.FilterText = ""
        Me.NavSalesOrderFilterGrid.FilterTextRunDelay = 500
        Me.NavSalesOrderFilterGrid.Location = New System.Drawing.Point(395, 0)
        Me.NavSalesOrderFilterGrid.Name = "NavSalesOrderFilterGrid"
        Me.NavSalesOrderFilterGrid.ShowTimerOptions = True
        Me.NavSalesOrderFilterGrid.Size = New System.Drawing.Size(565, 249)
        Me.NavSalesOrderFilterGrid.TabIndex = 2
        Me.NavSalesOrderFilterGrid.Table = Nothing
        Me.NavSalesOrderFilterGrid.TabStop = False
        Me.NavSalesOrderFilterGrid.TranslationFrom = Nothing
        '
        'RoundedUltraPanel
        '
        Appearance117.BorderColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.RoundedUltraPanel.Appearance = Appearance117
        Me.RoundedUltraPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        '
        'RoundedUltraPanel.ClientArea
        '
        Me.RoundedUltraPanel.ClientArea.Controls.Add(Me.UltraTabControl1)
        Me.RoundedUltraPanel.ClientArea.Controls.Add(Me.FilterGrid)
        Me.RoundedUltraPanel.ClientArea.Controls.Add(Me.SplitContainerNameHeadingLabel)
        Me.RoundedUltraPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RoundedUltraPanel.Location = New System.Drawing.Point(0, 0)
        Me.RoundedUltraPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.RoundedUltraPanel.Name = "RoundedUltraPanel"
        Me.RoundedUltraPanel.Size = New System.Drawing.Size(1050, 641)
        Me.RoundedUltraPanel.TabIndex = 1
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl7)
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 30)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.PanelCommon})
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1032, 281)
        Me.UltraTabControl1.TabIndex = 0
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft
        UltraTab8.Key = "Common"
        UltraTab8.TabPage = Me.UltraTabPageControl1
        UltraTab8.Text = "Allmänt"
        UltraTab9.Key = "Note"
        UltraTab9.TabPage = Me.UltraTabPageControl4
        UltraTab9.Text = "Notering"
        UltraTab10.Key = "Fields"
        UltraTab10.TabPage = Me.UltraTabPageControl2
        UltraTab10.Text = "Egna fält"
        UltraTab11.Key = "Orders"
        UltraTab11.TabPage = Me.UltraTabPageControl3
        UltraTab11.Text = "Spårning"
        UltraTab12.Key = "economic"
        UltraTab12.TabPage = Me.UltraTabPageControl5
        UltraTab12.Text = "E-conomic"
        UltraTab13.Key = "member"
        UltraTab13.TabPage = Me.UltraTabPageControl6
        UltraTab13.Text = "Medlem"
        UltraTab14.Key = "NAV2015"
        UltraTab14.TabPage = Me.UltraTabPageControl7
        UltraTab14.Text = "Försäljningsorder"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14})
        Me.UltraTabControl1.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.PanelCommon)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1028, 255)
        '
        'FilterGrid
        '
        Me.FilterGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGrid.FieldTranslationDictionary = Nothing
        Me.FilterGrid.FilterText = ""
        Me.FilterGrid.FilterTextRunDelay = 500
        Me.FilterGrid.Location = New System.Drawing.Point(0, 317)
        Me.FilterGrid.Name = "FilterGrid"
        Me.FilterGrid.ShowTimerOptions = True
        Me.FilterGrid.Size = New System.Drawing.Size(996, 270)
        Me.FilterGrid.TabIndex = 0
        Me.FilterGrid.Table = Nothing
        Me.FilterGrid.TabStop = False
        Me.FilterGrid.TranslationFrom = Nothing
        '
        'SplitContainerNameHeadingLabel
        '
        Me.SplitContainerNameHeadingLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.SplitContainerNameHeadingLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainerNameHeadingLabel.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerNameHeadingLabel.Name = "SplitContainerNameHeadingLabel"
        '
        'SplitContainerNameHeadingLabel.Panel1
        '
        Me.SplitContainerNameHeadingLabel.Panel1.Controls.Add(Me.NameHeadingLabel)
        '
        'SplitContainerNameHeadingLabel.Panel2
        '
        Me.SplitContainerNameHeadingLabel.Panel2.Controls.Add(Me.MessageLabel)
        Me.SplitContainerNameHeadingLabel.Size = New System.Drawing.Size(1046, 28)
        Me.SplitContainerNameHeadingLabel.SplitterDistance = 494
        Me.SplitContainerNameHeadingLabel.TabIndex = 0
        Me.SplitContainerNameHeadingLabel.TabStop = False
        '
        'NameHeadingLabel
        '
        Me.NameHeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameHeadingLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NameHeadingLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.NameHeadingLabel.Location = New System.Drawing.Point(0, 0)
        Me.NameHeadingLabel.Name = "NameHeadingLabel"
        Me.NameHeadingLabel.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.NameHeadingLabel.Size = New System.Drawing.Size(494, 28)
        Me.NameHeadingLabel.TabIndex = 0
        Me.NameHeadingLabel.Text = "Kunder"
        Me.NameHeadingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NameHeadingLabel.UseCompatibleTextRendering = True
        Me.NameHeadingLabel.UseMnemonic = False
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessageLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.MessageLabel.Location = New System.Drawing.Point(0, 0)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.MessageLabel.Size = New System.Drawing.Size(548, 28)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = "Tryck spara eller ångra för att återgå till tidigare uppgifter."
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CustomersUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.RoundedUltraPanel)
        Me.Name = "CustomersUserControl"
        Me.Size = New System.Drawing.Size(1050, 641)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.InfoUltraGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InfoUltraGroupBox.ResumeLayout(False)
        Me.InfoUltraGroupBox.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ImageContextMenuStrip.ResumeLayout(False)
        Me.PanelCommon.ResumeLayout(False)
        Me.PanelCommon.PerformLayout()
        CType(Me.AddressCheckerTextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.EconomicPanel.ResumeLayout(False)
        Me.EconomicPanel.PerformLayout()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.RoundedUltraPanel.ClientArea.ResumeLayout(False)
        Me.RoundedUltraPanel.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.SplitContainerNameHeadingLabel.Panel1.ResumeLayout(False)
        Me.SplitContainerNameHeadingLabel.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerNameHeadingLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerNameHeadingLabel.ResumeLayout(False)
        CType(Me.UltraFlowLayoutManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
