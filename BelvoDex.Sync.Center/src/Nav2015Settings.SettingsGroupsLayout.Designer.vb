Partial Class Nav2015Settings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Nav2015Settings))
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
        Me.Label47.Name = "Label47"
        Me.Label47.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label47.Size = New System.Drawing.Size(64, 27)
        Me.Label47.TabIndex = 60
        Me.Label47.Text = "472"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label46.Location = New System.Drawing.Point(180, 167)
        Me.Label46.Name = "Label46"
        Me.Label46.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label46.Size = New System.Drawing.Size(64, 27)
        Me.Label46.TabIndex = 59
        Me.Label46.Text = "15"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label45.Location = New System.Drawing.Point(180, 140)
        Me.Label45.Name = "Label45"
        Me.Label45.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label45.Size = New System.Drawing.Size(64, 27)
        Me.Label45.TabIndex = 58
        Me.Label45.Text = "21"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label43.Location = New System.Drawing.Point(180, 86)
        Me.Label43.Name = "Label43"
        Me.Label43.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label43.Size = New System.Drawing.Size(64, 27)
        Me.Label43.TabIndex = 56
        Me.Label43.Text = "5721"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label42.Location = New System.Drawing.Point(180, 59)
        Me.Label42.Name = "Label42"
        Me.Label42.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label42.Size = New System.Drawing.Size(64, 27)
        Me.Label42.TabIndex = 55
        Me.Label42.Text = "5730"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label41.Location = New System.Drawing.Point(180, 32)
        Me.Label41.Name = "Label41"
        Me.Label41.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label41.Size = New System.Drawing.Size(64, 27)
        Me.Label41.TabIndex = 54
        Me.Label41.Text = "30"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label40.Location = New System.Drawing.Point(180, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(64, 27)
        Me.Label40.TabIndex = 53
        Me.Label40.Text = "Objekt-ID"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label39.Location = New System.Drawing.Point(110, 5)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(64, 27)
        Me.Label39.TabIndex = 52
        Me.Label39.Text = "Objekttyp"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label32.Location = New System.Drawing.Point(110, 221)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(64, 27)
        Me.Label32.TabIndex = 48
        Me.Label32.Text = "Page"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sales_OrderUltraCheckEditor
        '
        Me.Sales_OrderUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_OrderUltraCheckEditor.Location = New System.Drawing.Point(10, 224)
        Me.Sales_OrderUltraCheckEditor.Name = "Sales_OrderUltraCheckEditor"
        Me.Sales_OrderUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Sales_OrderUltraCheckEditor.TabIndex = 8
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label34.Location = New System.Drawing.Point(250, 221)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(144, 27)
        Me.Label34.TabIndex = 46
        Me.Label34.Text = "Försäljningsorder"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label29.Location = New System.Drawing.Point(110, 167)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(64, 27)
        Me.Label29.TabIndex = 43
        Me.Label29.Text = "Page"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label27.Location = New System.Drawing.Point(110, 140)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 27)
        Me.Label27.TabIndex = 41
        Me.Label27.Text = "Page"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Location = New System.Drawing.Point(110, 86)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 27)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = "Page"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Location = New System.Drawing.Point(110, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(64, 27)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "Page"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Location = New System.Drawing.Point(110, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(64, 27)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Page"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Location = New System.Drawing.Point(400, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(286, 27)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Tjänstnamn"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(250, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 27)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Objektnamn"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VAT_Posting_SetupUltraCheckEditor
        '
        Me.VAT_Posting_SetupUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAT_Posting_SetupUltraCheckEditor.Location = New System.Drawing.Point(10, 197)
        Me.VAT_Posting_SetupUltraCheckEditor.Name = "VAT_Posting_SetupUltraCheckEditor"
        Me.VAT_Posting_SetupUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.VAT_Posting_SetupUltraCheckEditor.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(250, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(144, 27)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Moms bokföringsinställningar"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Location_ListUltraCheckEditor
        '
        Me.Location_ListUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Location_ListUltraCheckEditor.Location = New System.Drawing.Point(10, 170)
        Me.Location_ListUltraCheckEditor.Name = "Location_ListUltraCheckEditor"
        Me.Location_ListUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Location_ListUltraCheckEditor.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(250, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 27)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Lagerställelista"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Customer_CardUltraCheckEditor
        '
        Me.Customer_CardUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Customer_CardUltraCheckEditor.Location = New System.Drawing.Point(10, 143)
        Me.Customer_CardUltraCheckEditor.Name = "Customer_CardUltraCheckEditor"
        Me.Customer_CardUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Customer_CardUltraCheckEditor.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(250, 140)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 27)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Kundkort"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Item_Cross_Reference_EntriesUltraCheckEditor
        '
        Me.Item_Cross_Reference_EntriesUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Item_Cross_Reference_EntriesUltraCheckEditor.Location = New System.Drawing.Point(10, 89)
        Me.Item_Cross_Reference_EntriesUltraCheckEditor.Name = "Item_Cross_Reference_EntriesUltraCheckEditor"
        Me.Item_Cross_Reference_EntriesUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Item_Cross_Reference_EntriesUltraCheckEditor.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(250, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 27)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Tvärreferenser"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Item_CategoriesUltraCheckEditor
        '
        Me.Item_CategoriesUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Item_CategoriesUltraCheckEditor.Location = New System.Drawing.Point(10, 62)
        Me.Item_CategoriesUltraCheckEditor.Name = "Item_CategoriesUltraCheckEditor"
        Me.Item_CategoriesUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Item_CategoriesUltraCheckEditor.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(250, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 27)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Artikelkategori"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Item_CardUltraCheckEditor
        '
        Me.Item_CardUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Item_CardUltraCheckEditor.Location = New System.Drawing.Point(10, 35)
        Me.Item_CardUltraCheckEditor.Name = "Item_CardUltraCheckEditor"
        Me.Item_CardUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Item_CardUltraCheckEditor.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(250, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Artikelkort"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(110, 194)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 27)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Page"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 5
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.StockPlaceOnDeliveryNoteUltraCheckEditor, 4, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label95, 3, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label94, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.DeliverOrdersUltraCheckEditor, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.CreateOrderInRealtimeUltraCheckEditor, 4, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label92, 3, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.ShopItemUltraCheckEditor, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ShopItemLabel, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.SearchDescriptionUltraCheckEditor, 4, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label88, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Salesperson_CodeUltraCheckEditor, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label79, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.UseStockkeepingUnitListUltraCheckEditor, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label78, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.PostInvoicesUltraCheckEditor, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label38, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.LocationUltraCombo, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label35, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CustomerNumberUltraTextEditor, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel3.RowCount = 8
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(459, 141)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label94.Location = New System.Drawing.Point(10, 32)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(99, 27)
        Me.Label94.TabIndex = 28
        Me.Label94.Text = "Leverera ut order:"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DeliverOrdersUltraCheckEditor
        '
        Me.DeliverOrdersUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeliverOrdersUltraCheckEditor.Location = New System.Drawing.Point(115, 35)
        Me.DeliverOrdersUltraCheckEditor.Name = "DeliverOrdersUltraCheckEditor"
        Me.DeliverOrdersUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.DeliverOrdersUltraCheckEditor.TabIndex = 27
        '
        'CreateOrderInRealtimeUltraCheckEditor
        '
        Me.CreateOrderInRealtimeUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CreateOrderInRealtimeUltraCheckEditor.Location = New System.Drawing.Point(350, 89)
        Me.CreateOrderInRealtimeUltraCheckEditor.Name = "CreateOrderInRealtimeUltraCheckEditor"
        Me.CreateOrderInRealtimeUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.CreateOrderInRealtimeUltraCheckEditor.TabIndex = 26
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label92.Location = New System.Drawing.Point(245, 86)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(99, 27)
        Me.Label92.TabIndex = 25
        Me.Label92.Text = "Skapa order i realtid:"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShopItemUltraCheckEditor
        '
        Me.ShopItemUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShopItemUltraCheckEditor.Location = New System.Drawing.Point(115, 116)
        Me.ShopItemUltraCheckEditor.Name = "ShopItemUltraCheckEditor"
        Me.ShopItemUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.ShopItemUltraCheckEditor.TabIndex = 24
        '
        'ShopItemLabel
        '
        Me.ShopItemLabel.AutoSize = True
        Me.ShopItemLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShopItemLabel.Location = New System.Drawing.Point(10, 113)
        Me.ShopItemLabel.Name = "ShopItemLabel"
        Me.ShopItemLabel.Size = New System.Drawing.Size(99, 27)
        Me.ShopItemLabel.TabIndex = 23
        Me.ShopItemLabel.Text = "Filtrera artiklar på Shop Item:"
        Me.ShopItemLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SearchDescriptionUltraCheckEditor
        '
        Me.SearchDescriptionUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchDescriptionUltraCheckEditor.Location = New System.Drawing.Point(350, 35)
        Me.SearchDescriptionUltraCheckEditor.Name = "SearchDescriptionUltraCheckEditor"
        Me.SearchDescriptionUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.SearchDescriptionUltraCheckEditor.TabIndex = 22
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label88.Location = New System.Drawing.Point(245, 32)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(99, 27)
        Me.Label88.TabIndex = 21
        Me.Label88.Text = "Hämta sökbeskrivning:"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Salesperson_CodeUltraCheckEditor
        '
        Me.Salesperson_CodeUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Salesperson_CodeUltraCheckEditor.Location = New System.Drawing.Point(350, 62)
        Me.Salesperson_CodeUltraCheckEditor.Name = "Salesperson_CodeUltraCheckEditor"
        Me.Salesperson_CodeUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.Salesperson_CodeUltraCheckEditor.TabIndex = 20
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label79.Location = New System.Drawing.Point(245, 59)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(99, 27)
        Me.Label79.TabIndex = 19
        Me.Label79.Text = "Säljarkod:"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UseStockkeepingUnitListUltraCheckEditor
        '
        Me.UseStockkeepingUnitListUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UseStockkeepingUnitListUltraCheckEditor.Enabled = False
        Me.UseStockkeepingUnitListUltraCheckEditor.Location = New System.Drawing.Point(115, 89)
        Me.UseStockkeepingUnitListUltraCheckEditor.Name = "UseStockkeepingUnitListUltraCheckEditor"
        Me.UseStockkeepingUnitListUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.UseStockkeepingUnitListUltraCheckEditor.TabIndex = 18
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label78.Location = New System.Drawing.Point(10, 86)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(99, 27)
        Me.Label78.TabIndex = 17
        Me.Label78.Text = "Lagerställeenhetslista"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PostInvoicesUltraCheckEditor
        '
        Me.PostInvoicesUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostInvoicesUltraCheckEditor.Location = New System.Drawing.Point(115, 62)
        Me.PostInvoicesUltraCheckEditor.Name = "PostInvoicesUltraCheckEditor"
        Me.PostInvoicesUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.PostInvoicesUltraCheckEditor.TabIndex = 14
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label38.Location = New System.Drawing.Point(10, 59)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(99, 27)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "Bokför fakturor:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LocationUltraCombo
        '
        Me.LocationUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.LocationUltraCombo.DisplayLayout.Appearance = Appearance1
        Me.LocationUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.LocationUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.LocationUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LocationUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.LocationUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LocationUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.LocationUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.LocationUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LocationUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LocationUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.LocationUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.LocationUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.LocationUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.LocationUltraCombo.DisplayLayout.Override.CellAppearance = Appearance8
        Me.LocationUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.LocationUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.LocationUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.LocationUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.LocationUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.LocationUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.LocationUltraCombo.DisplayLayout.Override.RowAppearance = Appearance11
        Me.LocationUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LocationUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.LocationUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.LocationUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.LocationUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.LocationUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocationUltraCombo.Location = New System.Drawing.Point(350, 8)
        Me.LocationUltraCombo.Name = "LocationUltraCombo"
        Me.LocationUltraCombo.Size = New System.Drawing.Size(99, 22)
        Me.LocationUltraCombo.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(245, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(99, 27)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Lagerställe:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label35.Location = New System.Drawing.Point(10, 5)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(99, 27)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Kundnummer:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerNumberUltraTextEditor
        '
        Appearance13.Image = CType(resources.GetObject("Appearance110.Image"), Object)
        Me.CustomerNumberUltraTextEditor.Appearance = Appearance13
        Me.CustomerNumberUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerNumberUltraTextEditor.Location = New System.Drawing.Point(115, 8)
        Me.CustomerNumberUltraTextEditor.Name = "CustomerNumberUltraTextEditor"
        Me.CustomerNumberUltraTextEditor.Size = New System.Drawing.Size(99, 22)
        Me.CustomerNumberUltraTextEditor.TabIndex = 1
        '
        'SettingsUltraExpandableGroupBox
        '
        Me.SettingsUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingsUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003Ribbon
        Me.SettingsUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.SettingsUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(463, 166)
        Me.SettingsUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.SettingsUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance14.BackColor = System.Drawing.SystemColors.Control
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance14.ForeColor = System.Drawing.Color.Black
        Me.SettingsUltraExpandableGroupBox.HeaderAppearance = Appearance14
        Me.SettingsUltraExpandableGroupBox.Location = New System.Drawing.Point(4, 1020)
        Me.SettingsUltraExpandableGroupBox.Name = "SettingsUltraExpandableGroupBox"
        Me.SettingsUltraExpandableGroupBox.Size = New System.Drawing.Size(463, 166)
        Me.SettingsUltraExpandableGroupBox.TabIndex = 6
        Me.SettingsUltraExpandableGroupBox.Text = "  Övrigt"
        Me.SettingsUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.TableLayoutPanel3)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(459, 141)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'WebServicesUltraExpandableGroupBox
        '
        Me.WebServicesUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebServicesUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003Ribbon
        Me.WebServicesUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        Me.WebServicesUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(461, 569)
        Me.WebServicesUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.WebServicesUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.Control
        Appearance15.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance15.ForeColor = System.Drawing.Color.Black
        Me.WebServicesUltraExpandableGroupBox.HeaderAppearance = Appearance15
        Me.WebServicesUltraExpandableGroupBox.Location = New System.Drawing.Point(4, 449)
        Me.WebServicesUltraExpandableGroupBox.Name = "WebServicesUltraExpandableGroupBox"
        Me.WebServicesUltraExpandableGroupBox.Size = New System.Drawing.Size(461, 569)
        Me.WebServicesUltraExpandableGroupBox.TabIndex = 3
        Me.WebServicesUltraExpandableGroupBox.Text = "  Webbtjänster"
        Me.WebServicesUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.TableLayoutPanel2)
        Me.UltraExpandableGroupBoxPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel2.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        Me.UltraExpandableGroupBoxPanel2.Size = New System.Drawing.Size(457, 544)
        Me.UltraExpandableGroupBoxPanel2.TabIndex = 0
        '
        'ConnectionUltraExpandableGroupBox
        '
        Me.ConnectionUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectionUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003Ribbon
        Me.ConnectionUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.ConnectionUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(460, 236)
        Me.ConnectionUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.ConnectionUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance16.ForeColor = System.Drawing.Color.Black
        Me.ConnectionUltraExpandableGroupBox.HeaderAppearance = Appearance16
        Me.ConnectionUltraExpandableGroupBox.Location = New System.Drawing.Point(7, 214)
        Me.ConnectionUltraExpandableGroupBox.Name = "ConnectionUltraExpandableGroupBox"
        Me.ConnectionUltraExpandableGroupBox.Size = New System.Drawing.Size(460, 236)
        Me.ConnectionUltraExpandableGroupBox.TabIndex = 2
        Me.ConnectionUltraExpandableGroupBox.Text = "  Anslutning till server"
        Me.ConnectionUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.TableLayoutPanel1)
        Me.UltraExpandableGroupBoxPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(456, 211)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
        '
        'OkUltraButton
        '
        Me.OkUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Me.OkUltraButton.Appearance = Appearance17
        Me.OkUltraButton.Location = New System.Drawing.Point(664, 12)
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.RepVatUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CustomerUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.AccountsUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LogUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ScheduleUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BelvoDexUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PriceUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.SettingsUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ConnectionUltraExpandableGroupBox)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.WebServicesUltraExpandableGroupBox)
        Me.UltraPanel1.Location = New System.Drawing.Point(12, 12)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(554, 535)
        Me.UltraPanel1.TabIndex = 7
        '
        'RepVatUltraExpandableGroupBox
        '
        Me.RepVatUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RepVatUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003Ribbon
        Me.RepVatUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel10)
        Me.RepVatUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(464, 73)
        Me.RepVatUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.RepVatUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance18.ForeColor = System.Drawing.Color.Black
        Me.RepVatUltraExpandableGroupBox.HeaderAppearance = Appearance18
        Me.RepVatUltraExpandableGroupBox.Location = New System.Drawing.Point(0, 1718)
        Me.RepVatUltraExpandableGroupBox.Name = "RepVatUltraExpandableGroupBox"
        Me.RepVatUltraExpandableGroupBox.Size = New System.Drawing.Size(464, 73)
        Me.RepVatUltraExpandableGroupBox.TabIndex = 9
        Me.RepVatUltraExpandableGroupBox.Text = "  Reparationsmoms"
        Me.RepVatUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel10
        '
        Me.UltraExpandableGroupBoxPanel10.Controls.Add(Me.TableLayoutPanel10)
        Me.UltraExpandableGroupBoxPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel10.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel10.Name = "UltraExpandableGroupBoxPanel10"
        Me.UltraExpandableGroupBoxPanel10.Size = New System.Drawing.Size(460, 48)
        Me.UltraExpandableGroupBoxPanel10.TabIndex = 0
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 5
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.RepSetVatProductPostingGroupRequiredTextEditor1, 4, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.RepSetVatTemplateUltraCombo, 4, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.Label91, 3, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.RepProdTemplateUltraCombo, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label71, 0, 0)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel10.RowCount = 8
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(460, 48)
        Me.TableLayoutPanel10.TabIndex = 0
        '
        'RepSetVatProductPostingGroupRequiredTextEditor1
        '
        Appearance19.Image = CType(resources.GetObject("Appearance134.Image"), Object)
        Me.RepSetVatProductPostingGroupRequiredTextEditor1.Appearance = Appearance19
        Me.RepSetVatProductPostingGroupRequiredTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepSetVatProductPostingGroupRequiredTextEditor1.Location = New System.Drawing.Point(350, 8)
        Me.RepSetVatProductPostingGroupRequiredTextEditor1.Name = "RepSetVatProductPostingGroupRequiredTextEditor1"
        Me.RepSetVatProductPostingGroupRequiredTextEditor1.Size = New System.Drawing.Size(100, 22)
        Me.RepSetVatProductPostingGroupRequiredTextEditor1.TabIndex = 7
        '
        'RepSetVatTemplateUltraCombo
        '
        Me.RepSetVatTemplateUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Appearance = Appearance20
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance21
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance22
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance23.BackColor2 = System.Drawing.SystemColors.Control
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance23
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance24
        Appearance25.BackColor = System.Drawing.SystemColors.Highlight
        Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance25
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance26
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Appearance27.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.CellAppearance = Appearance27
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance28.BackColor = System.Drawing.SystemColors.Control
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance28
        Appearance29.TextHAlignAsString = "Left"
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance29
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.RowAppearance = Appearance30
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance31
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    End Sub


End Class
