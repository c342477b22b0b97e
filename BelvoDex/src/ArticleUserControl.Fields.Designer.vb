' The article register's designer part: its controls are created and laid out here (the grid of articles
' on the left; on the right the article's fields over its tabs), and the control is made for the till's barcode reader.
Partial Class ArticleUserControl

    Public Sub New(ByVal barCodeReaderSerialPort As Pos.BarCodeReaderSerialPort)
        InitializeComponent()
        myMainFormBarCodeReaderSerialPort = barCodeReaderSerialPort
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainerNameHeadingLabel = New System.Windows.Forms.SplitContainer()
        Me.NameHeadingLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.SellPriceLabel = New System.Windows.Forms.Label()
        Me.PurchaseLabel = New System.Windows.Forms.Label()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.NumberTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PurchasePriceNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.BarCodeLabel = New System.Windows.Forms.Label()
        Me.BarCodeTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.RoundedUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.CreatedLabel = New System.Windows.Forms.Label()
        Me.LastSaleLabel = New System.Windows.Forms.Label()
        Me.ModifiedLabel = New System.Windows.Forms.Label()
        Me.UnitUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CreatedDateLabel = New System.Windows.Forms.Label()
        Me.ModifiedDateLabel = New System.Windows.Forms.Label()
        Me.LastSaleDateLabel = New System.Windows.Forms.Label()
        Me.GroupUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SalesAccountNumberLabel = New System.Windows.Forms.Label()
        Me.VatAddProcentLabel = New System.Windows.Forms.Label()
        Me.TaxLabel = New System.Windows.Forms.Label()
        Me.SaleAccountLabel = New System.Windows.Forms.Label()
        Me.InfoUltraGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.SellPriceInclNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.UnitContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
        Me.UnitShowListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitDeleteThisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockLabel = New System.Windows.Forms.Label()
        Me.StockQuantityUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CampaignPriceUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.CampaignEndDateUltraDateTimeEditor = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.CampaignStartDateUltraDateTimeEditor = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.FilterGrid = New BelvoDex.FilterGrid()
        Me.BarCodeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
        Me.CreateEAN13CodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarCodeCutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarCodeCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarCodePasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarCodeLine1ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.Ean13SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvertisementUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.AdvertisementPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ActivePanel = New System.Windows.Forms.Panel()
        Me.ActiveUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PhotoPanel = New System.Windows.Forms.Panel()
        Me.PhotoUltraPictureBox = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ImageUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ImageContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
        Me.ImageChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageRemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DiscountPriceUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.DiscountQuantityUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PackageArticleNumberUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PlaceInStockUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PlaceInStockLabel = New System.Windows.Forms.Label()
        Me.BongHotPanel = New System.Windows.Forms.Panel()
        Me.BongHotUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.NeverDiscountThisArticleUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.NeverDiscountPanel = New System.Windows.Forms.Panel()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CombiEndDateUltraDateTimeEditor = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.CombiStartDateUltraDateTimeEditor = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CombiQuantityUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CombiFilterGrid = New FilterGrid()
        Me.RemoveCombiButton = New System.Windows.Forms.Button()
        Me.AddCombiButton = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CombiDiscountAmountUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.PurchasePriceContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
        Me.HidePurchasePriceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddByBarCodeButton = New System.Windows.Forms.Button()
        Me.CombiUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LunchBongUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.IdentifierUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.VariantUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.wwNotShowInSalesInfoUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.HotValuePanel = New System.Windows.Forms.Panel()
        Me.Label1 = New Label()
        Me.HotValueOvenRadioButton = New RadioButton()
        Me.HotValueFrierRadioButton = New RadioButton()
        Me.HotValueStoveRadioButton = New RadioButton()
        Me.HotBongPrinterNameComboBox = New ComboBox()
        Me.StockQuantityLinkLabel = New LinkLabel()
        Me.WeightArticleUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.StockPictureBox = New PictureBox()
        Me.StockUltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TagsLabel = New Label()
        Me.TagsUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CampaignDiscountPanel = New Panel()
        Me.Label5 = New Label()
        Me.CampaignDiscountPercentUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label4 = New Label()
        Me.CampaignDiscountAmountUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.CampaignDiscountUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.SuspendLayout()
        Me.FilterGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.FilterGrid.Width = 420
        ' The heading bar: the article's name on the left, where the control's Resize puts the splitter.
        Me.SplitContainerNameHeadingLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainerNameHeadingLabel.Height = 40
        Me.SplitContainerNameHeadingLabel.Panel1.Controls.Add(Me.NameHeadingLabel)
        Me.NameHeadingLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NameHeadingLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Dim fields As New System.Windows.Forms.Panel With {.Dock = System.Windows.Forms.DockStyle.Fill, .AutoScroll = True}
        Me.MessageLabel.Location = New System.Drawing.Point(10, 4)
        Me.MessageLabel.Size = New System.Drawing.Size(560, 18)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.ForeColor = System.Drawing.Color.Red
        fields.Controls.Add(Me.MessageLabel)
        Me.NumberLabel.Location = New System.Drawing.Point(10, 29)
        Me.NumberLabel.Size = New System.Drawing.Size(110, 18)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.Text = "Nummer:"
        fields.Controls.Add(Me.NumberLabel)
        Me.NumberTextBox.Location = New System.Drawing.Point(125, 26)
        Me.NumberTextBox.Size = New System.Drawing.Size(150, 22)
        Me.NumberTextBox.Name = "NumberTextBox"
        fields.Controls.Add(Me.NumberTextBox)
        Me.ActivePanel.Location = New System.Drawing.Point(285, 26)
        Me.ActivePanel.Size = New System.Drawing.Size(110, 24)
        Me.ActivePanel.Name = "ActivePanel"
        fields.Controls.Add(Me.ActivePanel)
        Me.ActiveUltraCheckEditor.Location = New System.Drawing.Point(0, 2)
        Me.ActiveUltraCheckEditor.Size = New System.Drawing.Size(180, 20)
        Me.ActiveUltraCheckEditor.Name = "ActiveUltraCheckEditor"
        Me.ActiveUltraCheckEditor.Text = "Aktiv"
        Me.ActivePanel.Controls.Add(Me.ActiveUltraCheckEditor)
        Me.DescriptionLabel.Location = New System.Drawing.Point(10, 57)
        Me.DescriptionLabel.Size = New System.Drawing.Size(110, 18)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Text = "Benämning:"
        fields.Controls.Add(Me.DescriptionLabel)
        Me.DescriptionTextBox.Location = New System.Drawing.Point(125, 54)
        Me.DescriptionTextBox.Size = New System.Drawing.Size(260, 22)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        fields.Controls.Add(Me.DescriptionTextBox)
        Me.BarCodeLabel.Location = New System.Drawing.Point(10, 85)
        Me.BarCodeLabel.Size = New System.Drawing.Size(110, 18)
        Me.BarCodeLabel.Name = "BarCodeLabel"
        Me.BarCodeLabel.Text = "Streckkod:"
        fields.Controls.Add(Me.BarCodeLabel)
        Me.BarCodeTextEditor.Location = New System.Drawing.Point(125, 82)
        Me.BarCodeTextEditor.Size = New System.Drawing.Size(200, 22)
        Me.BarCodeTextEditor.Name = "BarCodeTextEditor"
        fields.Controls.Add(Me.BarCodeTextEditor)
        Me.GroupLabel.Location = New System.Drawing.Point(10, 113)
        Me.GroupLabel.Size = New System.Drawing.Size(110, 18)
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Text = "Varugrupp:"
        fields.Controls.Add(Me.GroupLabel)
        Me.GroupUltraComboEditor.Location = New System.Drawing.Point(125, 110)
        Me.GroupUltraComboEditor.Size = New System.Drawing.Size(200, 22)
        Me.GroupUltraComboEditor.Name = "GroupUltraComboEditor"
        fields.Controls.Add(Me.GroupUltraComboEditor)
        Me.UnitLabel.Location = New System.Drawing.Point(10, 141)
        Me.UnitLabel.Size = New System.Drawing.Size(110, 18)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Text = "Enhet:"
        fields.Controls.Add(Me.UnitLabel)
        Me.UnitUltraComboEditor.Location = New System.Drawing.Point(125, 138)
        Me.UnitUltraComboEditor.Size = New System.Drawing.Size(120, 22)
        Me.UnitUltraComboEditor.Name = "UnitUltraComboEditor"
        fields.Controls.Add(Me.UnitUltraComboEditor)
        Me.SellPriceLabel.Location = New System.Drawing.Point(10, 169)
        Me.SellPriceLabel.Size = New System.Drawing.Size(110, 18)
        Me.SellPriceLabel.Name = "SellPriceLabel"
        Me.SellPriceLabel.Text = "Pris inkl. moms:"
        fields.Controls.Add(Me.SellPriceLabel)
        Me.SellPriceInclNumericEditor.Location = New System.Drawing.Point(125, 166)
        Me.SellPriceInclNumericEditor.Size = New System.Drawing.Size(120, 22)
        Me.SellPriceInclNumericEditor.Name = "SellPriceInclNumericEditor"
        fields.Controls.Add(Me.SellPriceInclNumericEditor)
        Me.PurchaseLabel.Location = New System.Drawing.Point(10, 197)
        Me.PurchaseLabel.Size = New System.Drawing.Size(110, 18)
        Me.PurchaseLabel.Name = "PurchaseLabel"
        Me.PurchaseLabel.Text = "Inköpspris:"
        Me.PurchaseLabel.ContextMenuStrip = Me.PurchasePriceContextMenuStrip
        fields.Controls.Add(Me.PurchaseLabel)
        Me.PurchasePriceNumericEditor.Location = New System.Drawing.Point(125, 194)
        Me.PurchasePriceNumericEditor.Size = New System.Drawing.Size(120, 22)
        Me.PurchasePriceNumericEditor.Name = "PurchasePriceNumericEditor"
        Me.PurchasePriceNumericEditor.ContextMenuStrip = Me.PurchasePriceContextMenuStrip
        fields.Controls.Add(Me.PurchasePriceNumericEditor)
        Me.StockLabel.Location = New System.Drawing.Point(10, 225)
        Me.StockLabel.Size = New System.Drawing.Size(110, 18)
        Me.StockLabel.Name = "StockLabel"
        Me.StockLabel.Text = "I lager:"
        fields.Controls.Add(Me.StockLabel)
        Me.StockQuantityUltraNumericEditor.Location = New System.Drawing.Point(125, 222)
        Me.StockQuantityUltraNumericEditor.Size = New System.Drawing.Size(120, 22)
        Me.StockQuantityUltraNumericEditor.Name = "StockQuantityUltraNumericEditor"
        fields.Controls.Add(Me.StockQuantityUltraNumericEditor)
        Me.StockQuantityLinkLabel.Location = New System.Drawing.Point(255, 225)
        Me.StockQuantityLinkLabel.Size = New System.Drawing.Size(80, 18)
        Me.StockQuantityLinkLabel.Name = "StockQuantityLinkLabel"
        fields.Controls.Add(Me.StockQuantityLinkLabel)
        Me.StockPictureBox.Location = New System.Drawing.Point(340, 225)
        Me.StockPictureBox.Size = New System.Drawing.Size(16, 16)
        Me.StockPictureBox.Name = "StockPictureBox"
        fields.Controls.Add(Me.StockPictureBox)
        Me.PlaceInStockLabel.Location = New System.Drawing.Point(10, 253)
        Me.PlaceInStockLabel.Size = New System.Drawing.Size(110, 18)
        Me.PlaceInStockLabel.Name = "PlaceInStockLabel"
        Me.PlaceInStockLabel.Text = "Lagerplats:"
        fields.Controls.Add(Me.PlaceInStockLabel)
        Me.PlaceInStockUltraTextEditor.Location = New System.Drawing.Point(125, 250)
        Me.PlaceInStockUltraTextEditor.Size = New System.Drawing.Size(200, 22)
        Me.PlaceInStockUltraTextEditor.Name = "PlaceInStockUltraTextEditor"
        fields.Controls.Add(Me.PlaceInStockUltraTextEditor)
        Me.TagsLabel.Location = New System.Drawing.Point(10, 281)
        Me.TagsLabel.Size = New System.Drawing.Size(110, 18)
        Me.TagsLabel.Name = "TagsLabel"
        Me.TagsLabel.Text = "Taggar:"
        fields.Controls.Add(Me.TagsLabel)
        Me.TagsUltraTextEditor.Location = New System.Drawing.Point(125, 278)
        Me.TagsUltraTextEditor.Size = New System.Drawing.Size(260, 22)
        Me.TagsUltraTextEditor.Name = "TagsUltraTextEditor"
        fields.Controls.Add(Me.TagsUltraTextEditor)
        Me.WeightArticleUltraCheckEditor.Location = New System.Drawing.Point(125, 306)
        Me.WeightArticleUltraCheckEditor.Size = New System.Drawing.Size(200, 20)
        Me.WeightArticleUltraCheckEditor.Name = "WeightArticleUltraCheckEditor"
        Me.WeightArticleUltraCheckEditor.Text = "Vågvara (vikten anges vid försäljning)"
        fields.Controls.Add(Me.WeightArticleUltraCheckEditor)
        Me.NeverDiscountPanel.Location = New System.Drawing.Point(125, 330)
        Me.NeverDiscountPanel.Size = New System.Drawing.Size(300, 22)
        Me.NeverDiscountPanel.Name = "NeverDiscountPanel"
        fields.Controls.Add(Me.NeverDiscountPanel)
        Me.NeverDiscountThisArticleUltraCheckEditor.Location = New System.Drawing.Point(0, 0)
        Me.NeverDiscountThisArticleUltraCheckEditor.Size = New System.Drawing.Size(290, 20)
        Me.NeverDiscountThisArticleUltraCheckEditor.Name = "NeverDiscountThisArticleUltraCheckEditor"
        Me.NeverDiscountThisArticleUltraCheckEditor.Text = "Ge aldrig rabatt på varan"
        Me.NeverDiscountPanel.Controls.Add(Me.NeverDiscountThisArticleUltraCheckEditor)
        Me.wwNotShowInSalesInfoUltraCheckEditor.Location = New System.Drawing.Point(125, 354)
        Me.wwNotShowInSalesInfoUltraCheckEditor.Size = New System.Drawing.Size(300, 20)
        Me.wwNotShowInSalesInfoUltraCheckEditor.Name = "wwNotShowInSalesInfoUltraCheckEditor"
        Me.wwNotShowInSalesInfoUltraCheckEditor.Text = "Visa inte i försäljningsinformationen"
        fields.Controls.Add(Me.wwNotShowInSalesInfoUltraCheckEditor)
        Me.PhotoPanel.Location = New System.Drawing.Point(400, 26)
        Me.PhotoPanel.Size = New System.Drawing.Size(160, 150)
        Me.PhotoPanel.Name = "PhotoPanel"
        fields.Controls.Add(Me.PhotoPanel)
        Me.PhotoUltraPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PhotoUltraPictureBox.Size = New System.Drawing.Size(160, 110)
        Me.PhotoUltraPictureBox.Name = "PhotoUltraPictureBox"
        Me.PhotoUltraPictureBox.ContextMenuStrip = Me.ImageContextMenuStrip
        Me.PhotoPanel.Controls.Add(Me.PhotoUltraPictureBox)
        Me.ImageUltraButton.Location = New System.Drawing.Point(0, 116)
        Me.ImageUltraButton.Size = New System.Drawing.Size(160, 28)
        Me.ImageUltraButton.Name = "ImageUltraButton"
        Me.ImageUltraButton.Text = "Välj bild..."
        Me.PhotoPanel.Controls.Add(Me.ImageUltraButton)
        Me.InfoUltraGroupBox.Location = New System.Drawing.Point(400, 184)
        Me.InfoUltraGroupBox.Size = New System.Drawing.Size(220, 124)
        Me.InfoUltraGroupBox.Name = "InfoUltraGroupBox"
        Me.InfoUltraGroupBox.Text = "Information"
        fields.Controls.Add(Me.InfoUltraGroupBox)
        Me.TaxLabel.Location = New System.Drawing.Point(8, 20)
        Me.TaxLabel.Size = New System.Drawing.Size(80, 18)
        Me.TaxLabel.Name = "TaxLabel"
        Me.TaxLabel.Text = "Moms:"
        Me.InfoUltraGroupBox.Controls.Add(Me.TaxLabel)
        Me.VatAddProcentLabel.Location = New System.Drawing.Point(90, 20)
        Me.VatAddProcentLabel.Size = New System.Drawing.Size(125, 18)
        Me.VatAddProcentLabel.Name = "VatAddProcentLabel"
        Me.InfoUltraGroupBox.Controls.Add(Me.VatAddProcentLabel)
        Me.SaleAccountLabel.Location = New System.Drawing.Point(8, 40)
        Me.SaleAccountLabel.Size = New System.Drawing.Size(80, 18)
        Me.SaleAccountLabel.Name = "SaleAccountLabel"
        Me.SaleAccountLabel.Text = "Konto:"
        Me.InfoUltraGroupBox.Controls.Add(Me.SaleAccountLabel)
        Me.SalesAccountNumberLabel.Location = New System.Drawing.Point(90, 40)
        Me.SalesAccountNumberLabel.Size = New System.Drawing.Size(125, 18)
        Me.SalesAccountNumberLabel.Name = "SalesAccountNumberLabel"
        Me.InfoUltraGroupBox.Controls.Add(Me.SalesAccountNumberLabel)
        Me.CreatedLabel.Location = New System.Drawing.Point(8, 60)
        Me.CreatedLabel.Size = New System.Drawing.Size(80, 18)
        Me.CreatedLabel.Name = "CreatedLabel"
        Me.CreatedLabel.Text = "Skapad:"
        Me.InfoUltraGroupBox.Controls.Add(Me.CreatedLabel)
        Me.CreatedDateLabel.Location = New System.Drawing.Point(90, 60)
        Me.CreatedDateLabel.Size = New System.Drawing.Size(125, 18)
        Me.CreatedDateLabel.Name = "CreatedDateLabel"
        Me.InfoUltraGroupBox.Controls.Add(Me.CreatedDateLabel)
        Me.ModifiedLabel.Location = New System.Drawing.Point(8, 80)
        Me.ModifiedLabel.Size = New System.Drawing.Size(80, 18)
        Me.ModifiedLabel.Name = "ModifiedLabel"
        Me.ModifiedLabel.Text = "Ändrad:"
        Me.InfoUltraGroupBox.Controls.Add(Me.ModifiedLabel)
        Me.ModifiedDateLabel.Location = New System.Drawing.Point(90, 80)
        Me.ModifiedDateLabel.Size = New System.Drawing.Size(125, 18)
        Me.ModifiedDateLabel.Name = "ModifiedDateLabel"
        Me.InfoUltraGroupBox.Controls.Add(Me.ModifiedDateLabel)
        Me.LastSaleLabel.Location = New System.Drawing.Point(8, 100)
        Me.LastSaleLabel.Size = New System.Drawing.Size(80, 18)
        Me.LastSaleLabel.Name = "LastSaleLabel"
        Me.LastSaleLabel.Text = "Senast såld:"
        Me.InfoUltraGroupBox.Controls.Add(Me.LastSaleLabel)
        Me.LastSaleDateLabel.Location = New System.Drawing.Point(90, 100)
        Me.LastSaleDateLabel.Size = New System.Drawing.Size(125, 18)
        Me.LastSaleDateLabel.Name = "LastSaleDateLabel"
        Me.InfoUltraGroupBox.Controls.Add(Me.LastSaleDateLabel)
        Me.UltraTabControl1.Location = New System.Drawing.Point(10, 382)
        Me.UltraTabControl1.Size = New System.Drawing.Size(610, 230)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        fields.Controls.Add(Me.UltraTabControl1)
        Me.AdvertisementPanel.Location = New System.Drawing.Point(0, 0)
        Me.AdvertisementPanel.Size = New System.Drawing.Size(550, 120)
        Me.AdvertisementPanel.Name = "AdvertisementPanel"
        Me.UltraTabPageControl1.Controls.Add(Me.AdvertisementPanel)
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Size = New System.Drawing.Size(530, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Reklamtext på kvittot:"
        Me.AdvertisementPanel.Controls.Add(Me.Label3)
        Me.AdvertisementUltraTextEditor.Location = New System.Drawing.Point(8, 28)
        Me.AdvertisementUltraTextEditor.Size = New System.Drawing.Size(530, 80)
        Me.AdvertisementUltraTextEditor.Name = "AdvertisementUltraTextEditor"
        Me.AdvertisementUltraTextEditor.Multiline = True
        Me.AdvertisementPanel.Controls.Add(Me.AdvertisementUltraTextEditor)
        Me.Label15.Location = New System.Drawing.Point(8, 11)
        Me.Label15.Size = New System.Drawing.Size(110, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Kampanjpris:"
        Me.UltraTabPageControl2.Controls.Add(Me.Label15)
        Me.CampaignPriceUltraNumericEditor.Location = New System.Drawing.Point(120, 8)
        Me.CampaignPriceUltraNumericEditor.Size = New System.Drawing.Size(100, 22)
        Me.CampaignPriceUltraNumericEditor.Name = "CampaignPriceUltraNumericEditor"
        Me.UltraTabPageControl2.Controls.Add(Me.CampaignPriceUltraNumericEditor)
        Me.Label19.Location = New System.Drawing.Point(8, 39)
        Me.Label19.Size = New System.Drawing.Size(110, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Från:"
        Me.UltraTabPageControl2.Controls.Add(Me.Label19)
        Me.CampaignStartDateUltraDateTimeEditor.Location = New System.Drawing.Point(120, 36)
        Me.CampaignStartDateUltraDateTimeEditor.Size = New System.Drawing.Size(120, 22)
        Me.CampaignStartDateUltraDateTimeEditor.Name = "CampaignStartDateUltraDateTimeEditor"
        Me.UltraTabPageControl2.Controls.Add(Me.CampaignStartDateUltraDateTimeEditor)
        Me.Label20.Location = New System.Drawing.Point(250, 39)
        Me.Label20.Size = New System.Drawing.Size(40, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Till:"
        Me.UltraTabPageControl2.Controls.Add(Me.Label20)
        Me.CampaignEndDateUltraDateTimeEditor.Location = New System.Drawing.Point(290, 36)
        Me.CampaignEndDateUltraDateTimeEditor.Size = New System.Drawing.Size(120, 22)
        Me.CampaignEndDateUltraDateTimeEditor.Name = "CampaignEndDateUltraDateTimeEditor"
        Me.UltraTabPageControl2.Controls.Add(Me.CampaignEndDateUltraDateTimeEditor)
        Me.Label21.Location = New System.Drawing.Point(8, 64)
        Me.Label21.Size = New System.Drawing.Size(530, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Kampanjpriset gäller från och med första till och med sista dagen."
        Me.UltraTabPageControl2.Controls.Add(Me.Label21)
        Me.CampaignDiscountPanel.Location = New System.Drawing.Point(8, 88)
        Me.CampaignDiscountPanel.Size = New System.Drawing.Size(530, 80)
        Me.CampaignDiscountPanel.Name = "CampaignDiscountPanel"
        Me.UltraTabPageControl2.Controls.Add(Me.CampaignDiscountPanel)
        Me.CampaignDiscountUltraCheckEditor.Location = New System.Drawing.Point(0, 0)
        Me.CampaignDiscountUltraCheckEditor.Size = New System.Drawing.Size(300, 20)
        Me.CampaignDiscountUltraCheckEditor.Name = "CampaignDiscountUltraCheckEditor"
        Me.CampaignDiscountUltraCheckEditor.Text = "Kampanjrabatt i stället för kampanjpris"
        Me.CampaignDiscountPanel.Controls.Add(Me.CampaignDiscountUltraCheckEditor)
        Me.Label4.Location = New System.Drawing.Point(0, 27)
        Me.Label4.Size = New System.Drawing.Size(110, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Rabatt i kronor:"
        Me.CampaignDiscountPanel.Controls.Add(Me.Label4)
        Me.CampaignDiscountAmountUltraNumericEditor.Location = New System.Drawing.Point(112, 24)
        Me.CampaignDiscountAmountUltraNumericEditor.Size = New System.Drawing.Size(100, 22)
        Me.CampaignDiscountAmountUltraNumericEditor.Name = "CampaignDiscountAmountUltraNumericEditor"
        Me.CampaignDiscountPanel.Controls.Add(Me.CampaignDiscountAmountUltraNumericEditor)
        Me.Label5.Location = New System.Drawing.Point(0, 55)
        Me.Label5.Size = New System.Drawing.Size(110, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Rabatt i procent:"
        Me.CampaignDiscountPanel.Controls.Add(Me.Label5)
        Me.CampaignDiscountPercentUltraNumericEditor.Location = New System.Drawing.Point(112, 52)
        Me.CampaignDiscountPercentUltraNumericEditor.Size = New System.Drawing.Size(100, 22)
        Me.CampaignDiscountPercentUltraNumericEditor.Name = "CampaignDiscountPercentUltraNumericEditor"
        Me.CampaignDiscountPanel.Controls.Add(Me.CampaignDiscountPercentUltraNumericEditor)
        Me.Label14.Location = New System.Drawing.Point(8, 11)
        Me.Label14.Size = New System.Drawing.Size(110, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Antal:"
        Me.UltraTabPageControl4.Controls.Add(Me.Label14)
        Me.DiscountQuantityUltraNumericEditor.Location = New System.Drawing.Point(120, 8)
        Me.DiscountQuantityUltraNumericEditor.Size = New System.Drawing.Size(100, 22)
        Me.DiscountQuantityUltraNumericEditor.Name = "DiscountQuantityUltraNumericEditor"
        Me.UltraTabPageControl4.Controls.Add(Me.DiscountQuantityUltraNumericEditor)
        Me.Label16.Location = New System.Drawing.Point(8, 39)
        Me.Label16.Size = New System.Drawing.Size(110, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Pris för antalet:"
        Me.UltraTabPageControl4.Controls.Add(Me.Label16)
        Me.DiscountPriceUltraNumericEditor.Location = New System.Drawing.Point(120, 36)
        Me.DiscountPriceUltraNumericEditor.Size = New System.Drawing.Size(100, 22)
        Me.DiscountPriceUltraNumericEditor.Name = "DiscountPriceUltraNumericEditor"
        Me.UltraTabPageControl4.Controls.Add(Me.DiscountPriceUltraNumericEditor)
        Me.Label7.Location = New System.Drawing.Point(8, 66)
        Me.Label7.Size = New System.Drawing.Size(530, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Köps antalet av varan gäller priset för dem tillsammans."
        Me.UltraTabPageControl4.Controls.Add(Me.Label7)
        Me.Label17.Location = New System.Drawing.Point(8, 11)
        Me.Label17.Size = New System.Drawing.Size(150, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Paketets varunummer:"
        Me.UltraTabPageControl5.Controls.Add(Me.Label17)
        Me.PackageArticleNumberUltraTextEditor.Location = New System.Drawing.Point(160, 8)
        Me.PackageArticleNumberUltraTextEditor.Size = New System.Drawing.Size(150, 22)
        Me.PackageArticleNumberUltraTextEditor.Name = "PackageArticleNumberUltraTextEditor"
        Me.UltraTabPageControl5.Controls.Add(Me.PackageArticleNumberUltraTextEditor)
        Me.Label22.Location = New System.Drawing.Point(8, 38)
        Me.Label22.Size = New System.Drawing.Size(530, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Säljs varan säljs också paketvaran med det numret."
        Me.UltraTabPageControl5.Controls.Add(Me.Label22)
        Me.CombiUltraCheckEditor.Location = New System.Drawing.Point(8, 6)
        Me.CombiUltraCheckEditor.Size = New System.Drawing.Size(300, 20)
        Me.CombiUltraCheckEditor.Name = "CombiUltraCheckEditor"
        Me.CombiUltraCheckEditor.Text = "Kombinationsrabatt på varan"
        Me.UltraTabPageControl6.Controls.Add(Me.CombiUltraCheckEditor)
        Me.Label23.Location = New System.Drawing.Point(8, 33)
        Me.Label23.Size = New System.Drawing.Size(50, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Från:"
        Me.UltraTabPageControl6.Controls.Add(Me.Label23)
        Me.CombiStartDateUltraDateTimeEditor.Location = New System.Drawing.Point(60, 30)
        Me.CombiStartDateUltraDateTimeEditor.Size = New System.Drawing.Size(120, 22)
        Me.CombiStartDateUltraDateTimeEditor.Name = "CombiStartDateUltraDateTimeEditor"
        Me.UltraTabPageControl6.Controls.Add(Me.CombiStartDateUltraDateTimeEditor)
        Me.Label24.Location = New System.Drawing.Point(190, 33)
        Me.Label24.Size = New System.Drawing.Size(40, 18)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Till:"
        Me.UltraTabPageControl6.Controls.Add(Me.Label24)
        Me.CombiEndDateUltraDateTimeEditor.Location = New System.Drawing.Point(230, 30)
        Me.CombiEndDateUltraDateTimeEditor.Size = New System.Drawing.Size(120, 22)
        Me.CombiEndDateUltraDateTimeEditor.Name = "CombiEndDateUltraDateTimeEditor"
        Me.UltraTabPageControl6.Controls.Add(Me.CombiEndDateUltraDateTimeEditor)
        Me.Label25.Location = New System.Drawing.Point(8, 61)
        Me.Label25.Size = New System.Drawing.Size(50, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Antal:"
        Me.UltraTabPageControl6.Controls.Add(Me.Label25)
        Me.CombiQuantityUltraNumericEditor.Location = New System.Drawing.Point(60, 58)
        Me.CombiQuantityUltraNumericEditor.Size = New System.Drawing.Size(80, 22)
        Me.CombiQuantityUltraNumericEditor.Name = "CombiQuantityUltraNumericEditor"
        Me.UltraTabPageControl6.Controls.Add(Me.CombiQuantityUltraNumericEditor)
        Me.Label27.Location = New System.Drawing.Point(150, 61)
        Me.Label27.Size = New System.Drawing.Size(80, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Rabatt (kr):"
        Me.UltraTabPageControl6.Controls.Add(Me.Label27)
        Me.CombiDiscountAmountUltraNumericEditor.Location = New System.Drawing.Point(230, 58)
        Me.CombiDiscountAmountUltraNumericEditor.Size = New System.Drawing.Size(80, 22)
        Me.CombiDiscountAmountUltraNumericEditor.Name = "CombiDiscountAmountUltraNumericEditor"
        Me.UltraTabPageControl6.Controls.Add(Me.CombiDiscountAmountUltraNumericEditor)
        Me.Label26.Location = New System.Drawing.Point(8, 86)
        Me.Label26.Size = New System.Drawing.Size(300, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Varor i kombinationen:"
        Me.UltraTabPageControl6.Controls.Add(Me.Label26)
        Me.CombiFilterGrid.Location = New System.Drawing.Point(8, 106)
        Me.CombiFilterGrid.Size = New System.Drawing.Size(380, 90)
        Me.CombiFilterGrid.Name = "CombiFilterGrid"
        Me.UltraTabPageControl6.Controls.Add(Me.CombiFilterGrid)
        Me.AddCombiButton.Location = New System.Drawing.Point(396, 106)
        Me.AddCombiButton.Size = New System.Drawing.Size(150, 26)
        Me.AddCombiButton.Name = "AddCombiButton"
        Me.AddCombiButton.Text = "Lägg till vara..."
        Me.UltraTabPageControl6.Controls.Add(Me.AddCombiButton)
        Me.AddByBarCodeButton.Location = New System.Drawing.Point(396, 136)
        Me.AddByBarCodeButton.Size = New System.Drawing.Size(150, 26)
        Me.AddByBarCodeButton.Name = "AddByBarCodeButton"
        Me.AddByBarCodeButton.Text = "Lägg till med streckkod..."
        Me.UltraTabPageControl6.Controls.Add(Me.AddByBarCodeButton)
        Me.RemoveCombiButton.Location = New System.Drawing.Point(396, 166)
        Me.RemoveCombiButton.Size = New System.Drawing.Size(150, 26)
        Me.RemoveCombiButton.Name = "RemoveCombiButton"
        Me.RemoveCombiButton.Text = "Ta bort vara"
        Me.UltraTabPageControl6.Controls.Add(Me.RemoveCombiButton)
        Me.LunchBongUltraCheckEditor.Location = New System.Drawing.Point(8, 8)
        Me.LunchBongUltraCheckEditor.Size = New System.Drawing.Size(300, 20)
        Me.LunchBongUltraCheckEditor.Name = "LunchBongUltraCheckEditor"
        Me.LunchBongUltraCheckEditor.Text = "Skriv ut lunchbong för varan"
        Me.UltraTabPageControl7.Controls.Add(Me.LunchBongUltraCheckEditor)
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Size = New System.Drawing.Size(530, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Lunchbongen skrivs ut när varan säljs."
        Me.UltraTabPageControl7.Controls.Add(Me.Label2)
        Me.BongHotPanel.Location = New System.Drawing.Point(8, 6)
        Me.BongHotPanel.Size = New System.Drawing.Size(530, 24)
        Me.BongHotPanel.Name = "BongHotPanel"
        Me.UltraTabPageControl3.Controls.Add(Me.BongHotPanel)
        Me.BongHotUltraCheckEditor.Location = New System.Drawing.Point(0, 2)
        Me.BongHotUltraCheckEditor.Size = New System.Drawing.Size(300, 20)
        Me.BongHotUltraCheckEditor.Name = "BongHotUltraCheckEditor"
        Me.BongHotUltraCheckEditor.Text = "Varm rätt (skrivs på bongen)"
        Me.BongHotPanel.Controls.Add(Me.BongHotUltraCheckEditor)
        Me.HotValuePanel.Location = New System.Drawing.Point(8, 34)
        Me.HotValuePanel.Size = New System.Drawing.Size(530, 90)
        Me.HotValuePanel.Name = "HotValuePanel"
        Me.UltraTabPageControl3.Controls.Add(Me.HotValuePanel)
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Size = New System.Drawing.Size(110, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Tillagas i:"
        Me.HotValuePanel.Controls.Add(Me.Label1)
        Me.HotValueOvenRadioButton.Location = New System.Drawing.Point(112, 2)
        Me.HotValueOvenRadioButton.Size = New System.Drawing.Size(80, 20)
        Me.HotValueOvenRadioButton.Name = "HotValueOvenRadioButton"
        Me.HotValueOvenRadioButton.Text = "Ugn"
        Me.HotValuePanel.Controls.Add(Me.HotValueOvenRadioButton)
        Me.HotValueFrierRadioButton.Location = New System.Drawing.Point(196, 2)
        Me.HotValueFrierRadioButton.Size = New System.Drawing.Size(80, 20)
        Me.HotValueFrierRadioButton.Name = "HotValueFrierRadioButton"
        Me.HotValueFrierRadioButton.Text = "Fritös"
        Me.HotValuePanel.Controls.Add(Me.HotValueFrierRadioButton)
        Me.HotValueStoveRadioButton.Location = New System.Drawing.Point(280, 2)
        Me.HotValueStoveRadioButton.Size = New System.Drawing.Size(80, 20)
        Me.HotValueStoveRadioButton.Name = "HotValueStoveRadioButton"
        Me.HotValueStoveRadioButton.Text = "Spis"
        Me.HotValuePanel.Controls.Add(Me.HotValueStoveRadioButton)
        Me.HotBongPrinterNameComboBox.Location = New System.Drawing.Point(112, 30)
        Me.HotBongPrinterNameComboBox.Size = New System.Drawing.Size(250, 22)
        Me.HotBongPrinterNameComboBox.Name = "HotBongPrinterNameComboBox"
        Me.HotValuePanel.Controls.Add(Me.HotBongPrinterNameComboBox)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("General") With {.Text = "Allmänt", .TabPage = Me.UltraTabPageControl1})
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("Campain") With {.Text = "Kampanj", .TabPage = Me.UltraTabPageControl2})
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("DiscountQuantity") With {.Text = "Mängdrabatt", .TabPage = Me.UltraTabPageControl4})
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("Package") With {.Text = "Paket", .TabPage = Me.UltraTabPageControl5})
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("Combi") With {.Text = "Kombinationsrabatt", .TabPage = Me.UltraTabPageControl6})
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl7)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("LunchBong") With {.Text = "Lunchbong", .TabPage = Me.UltraTabPageControl7})
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("TableNote") With {.Text = "Bong", .TabPage = Me.UltraTabPageControl3})
        Me.UltraTabControl1.Controls.Add(Me.IdentifierUltraTabPageControl)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("Identifier") With {.Text = "Identifierare", .TabPage = Me.IdentifierUltraTabPageControl})
        Me.UltraTabControl1.Controls.Add(Me.VariantUltraTabPageControl)
        Me.UltraTabControl1.Tabs.Add(New Infragistics.Win.UltraWinTabControl.UltraTab("Variant") With {.Text = "Varianter", .TabPage = Me.VariantUltraTabPageControl})
        Me.ImageContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImageChangeToolStripMenuItem, Me.ImageRemoveToolStripMenuItem, Me.ToolStripMenuItem1, Me.ImageCopyToolStripMenuItem})
        Me.ImageChangeToolStripMenuItem.Text = "Ändra bild..."
        Me.ImageRemoveToolStripMenuItem.Text = "Ta bort bild"
        Me.ImageCopyToolStripMenuItem.Text = "Kopiera bild"
        Me.PurchasePriceContextMenuStrip.Items.Add(Me.HidePurchasePriceToolStripMenuItem)
        Me.HidePurchasePriceToolStripMenuItem.Text = "Dölj inköpspriset"
        Me.HidePurchasePriceToolStripMenuItem.CheckOnClick = True
        Me.BarCodeTextEditor.ContextMenuStrip = Me.BarCodeContextMenuStrip
        Me.UnitUltraComboEditor.ContextMenuStrip = Me.UnitContextMenuStrip
        Me.BarCodeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BarCodeCopyToolStripMenuItem, Me.BarCodePasteToolStripMenuItem, Me.BarCodeCutToolStripMenuItem, Me.BarCodeLine1ToolStripMenuItem, Me.CreateEAN13CodeToolStripMenuItem, Me.Ean13SettingsToolStripMenuItem})
        Me.BarCodeCopyToolStripMenuItem.Text = "Kopiera"
        Me.BarCodePasteToolStripMenuItem.Text = "Klistra in"
        Me.BarCodeCutToolStripMenuItem.Text = "Klipp ut"
        Me.CreateEAN13CodeToolStripMenuItem.Text = "Skapa EAN-13-kod"
        Me.Ean13SettingsToolStripMenuItem.Text = "Inställningar för EAN-13..."
        Me.UnitContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UnitShowListToolStripMenuItem, Me.UnitDeleteThisToolStripMenuItem})
        Me.UnitShowListToolStripMenuItem.Text = "Visa enheter..."
        Me.UnitDeleteThisToolStripMenuItem.Text = "Ta bort enheten"
        Me.Controls.Add(fields)
        Me.Controls.Add(Me.SplitContainerNameHeadingLabel)
        Me.Controls.Add(Me.FilterGrid)
        Me.Name = "ArticleUserControl"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.ResumeLayout(False)
    End Sub

End Class
