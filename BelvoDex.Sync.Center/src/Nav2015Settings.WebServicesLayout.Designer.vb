Partial Class Nav2015Settings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Nav2015Settings))
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CompaniesUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.CompaniesUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CompaniesUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CompaniesUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CompaniesUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompaniesUltraCombo.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.DisplayText
        Me.CompaniesUltraCombo.Location = New System.Drawing.Point(114, 170)
        Me.CompaniesUltraCombo.Name = "CompaniesUltraCombo"
        Me.CompaniesUltraCombo.Size = New System.Drawing.Size(334, 22)
        Me.CompaniesUltraCombo.TabIndex = 13
        '
        'TenantUltraTextEditor
        '
        Me.TenantUltraTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TenantUltraTextEditor.Location = New System.Drawing.Point(114, 116)
        Me.TenantUltraTextEditor.Name = "TenantUltraTextEditor"
        Me.TenantUltraTextEditor.Size = New System.Drawing.Size(98, 21)
        Me.TenantUltraTextEditor.TabIndex = 24
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.VariantRequiredTextEditor, 4, 19)
        Me.TableLayoutPanel2.Controls.Add(Me.VariantLabel3, 3, 19)
        Me.TableLayoutPanel2.Controls.Add(Me.VariantLabel2, 2, 19)
        Me.TableLayoutPanel2.Controls.Add(Me.VariantLabel1, 1, 19)
        Me.TableLayoutPanel2.Controls.Add(Me.Variant_UltraCheckEditor, 0, 19)
        Me.TableLayoutPanel2.Controls.Add(Me.GenProductPostingGroupsRequiredTextEditor, 4, 18)
        Me.TableLayoutPanel2.Controls.Add(Me.Label90, 3, 18)
        Me.TableLayoutPanel2.Controls.Add(Me.Label89, 2, 18)
        Me.TableLayoutPanel2.Controls.Add(Me.Label72, 1, 18)
        Me.TableLayoutPanel2.Controls.Add(Me.GenProductPostingGroupsUltraCheckEditor, 0, 18)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemUnitsOfMeasureRequiredTextEditor, 4, 17)
        Me.TableLayoutPanel2.Controls.Add(Me.Label87, 3, 17)
        Me.TableLayoutPanel2.Controls.Add(Me.Label86, 2, 17)
        Me.TableLayoutPanel2.Controls.Add(Me.Label50, 1, 17)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemUnitsOfMeasureUltraCheckEditor, 0, 17)
        Me.TableLayoutPanel2.Controls.Add(Me.Sales_Line_DiscountsRequiredTextEditor, 4, 16)
        Me.TableLayoutPanel2.Controls.Add(Me.Label83, 3, 16)
        Me.TableLayoutPanel2.Controls.Add(Me.Label82, 2, 16)
        Me.TableLayoutPanel2.Controls.Add(Me.Label81, 1, 16)
        Me.TableLayoutPanel2.Controls.Add(Me.Sales_Line_DiscountsUltraCheckEditor, 0, 16)
        Me.TableLayoutPanel2.Controls.Add(Me.Stockkeeping_Unit_ListRequiredTextEditor, 4, 15)
        Me.TableLayoutPanel2.Controls.Add(Me.Label77, 3, 15)
        Me.TableLayoutPanel2.Controls.Add(Me.Label76, 2, 15)
        Me.TableLayoutPanel2.Controls.Add(Me.Label75, 1, 15)
        Me.TableLayoutPanel2.Controls.Add(Me.Stockkeeping_Unit_ListUltraCheckEditor, 0, 15)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemLedgerEntriesRequiredTextEditor, 4, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.PostSalesDocRequiredTextEditor, 4, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.ProductGroupsRequiredTextEditor, 4, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.SalesInvoiceRequiredTextEditor, 4, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.SalesOrderListRequiredTextEditor, 4, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.SalesPricesRequiredTextEditor, 4, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.SalesOrderRequiredTextEditor, 4, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.VatPostingSetupRequiredTextEditor, 4, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.LocationListRequiredTextEditor, 4, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.CustomerCardRequiredTextEditor, 4, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemIdentifiersListRequiredTextEditor, 4, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemCrossReferenceRequiredTextEditor, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemCategoriesRequiredTextEditor, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemCardRequiredTextEditor, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label67, 3, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.Label66, 2, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.Label52, 1, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.ItemLedgerEntriesUltraCheckEditor, 0, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.Label61, 3, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.Label60, 2, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.Label56, 1, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.PostSalesDocUltraCheckEditor, 0, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.Label37, 3, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.Label33, 2, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.Label25, 1, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.ProductGroupsUltraCheckEditor, 0, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.Label51, 3, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.SalesInvoiceIdLabel, 2, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Label44, 1, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Sales_InvoiceUltraCheckEditor, 0, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Item_Identifiers_ListUltraCheckEditor, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label24, 3, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.Label23, 2, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.Label21, 1, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.Sales_Order_ListUltraCheckEditor, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.Label59, 3, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Label58, 2, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Label57, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Sales_PricesUltraCheckEditor, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Label54, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label53, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label48, 2, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Label47, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Label46, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label45, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label43, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label42, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label41, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label40, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label39, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label32, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Sales_OrderUltraCheckEditor, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Label34, 3, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Label29, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label27, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label22, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label20, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label19, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label17, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.VAT_Posting_SetupUltraCheckEditor, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 3, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Location_ListUltraCheckEditor, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 3, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Customer_CardUltraCheckEditor, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 3, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Item_Cross_Reference_EntriesUltraCheckEditor, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Item_CategoriesUltraCheckEditor, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Item_CardUltraCheckEditor, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 1, 7)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel2.RowCount = 21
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
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(457, 544)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'VariantRequiredTextEditor
        '
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        Me.VariantRequiredTextEditor.Appearance = Appearance31
        Me.VariantRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VariantRequiredTextEditor.Location = New System.Drawing.Point(400, 521)
        Me.VariantRequiredTextEditor.Name = "VariantRequiredTextEditor"
        Me.VariantRequiredTextEditor.ReadOnly = True
        Me.VariantRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.VariantRequiredTextEditor.TabIndex = 148
        '
        'VariantLabel3
        '
        Me.VariantLabel3.AutoSize = True
        Me.VariantLabel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VariantLabel3.Location = New System.Drawing.Point(250, 518)
        Me.VariantLabel3.Name = "VariantLabel3"
        Me.VariantLabel3.Size = New System.Drawing.Size(144, 27)
        Me.VariantLabel3.TabIndex = 147
        Me.VariantLabel3.Text = "Varianter"
        Me.VariantLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VariantLabel2
        '
        Me.VariantLabel2.AutoSize = True
        Me.VariantLabel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VariantLabel2.Location = New System.Drawing.Point(180, 518)
        Me.VariantLabel2.Name = "VariantLabel2"
        Me.VariantLabel2.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.VariantLabel2.Size = New System.Drawing.Size(64, 27)
        Me.VariantLabel2.TabIndex = 146
        Me.VariantLabel2.Text = "5401"
        Me.VariantLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VariantLabel1
        '
        Me.VariantLabel1.AutoSize = True
        Me.VariantLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VariantLabel1.Location = New System.Drawing.Point(110, 518)
        Me.VariantLabel1.Name = "VariantLabel1"
        Me.VariantLabel1.Size = New System.Drawing.Size(64, 27)
        Me.VariantLabel1.TabIndex = 145
        Me.VariantLabel1.Text = "Page"
        Me.VariantLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Variant_UltraCheckEditor
        '
        Me.Variant_UltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Variant_UltraCheckEditor.Location = New System.Drawing.Point(10, 521)
        Me.Variant_UltraCheckEditor.Name = "Variant_UltraCheckEditor"
        Me.Variant_UltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Variant_UltraCheckEditor.TabIndex = 144
        '
        'GenProductPostingGroupsRequiredTextEditor
        '
        Appearance149.Image = CType(resources.GetObject("Appearance149.Image"), Object)
        Me.GenProductPostingGroupsRequiredTextEditor.Appearance = Appearance149
        Me.GenProductPostingGroupsRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GenProductPostingGroupsRequiredTextEditor.Location = New System.Drawing.Point(400, 494)
        Me.GenProductPostingGroupsRequiredTextEditor.Name = "GenProductPostingGroupsRequiredTextEditor"
        Me.GenProductPostingGroupsRequiredTextEditor.ReadOnly = True
        Me.GenProductPostingGroupsRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.GenProductPostingGroupsRequiredTextEditor.TabIndex = 143
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label90.Location = New System.Drawing.Point(250, 491)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(144, 27)
        Me.Label90.TabIndex = 142
        Me.Label90.Text = "Produktbokföringsmallar"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label89.Location = New System.Drawing.Point(180, 491)
        Me.Label89.Name = "Label89"
        Me.Label89.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label89.Size = New System.Drawing.Size(64, 27)
        Me.Label89.TabIndex = 141
        Me.Label89.Text = "313"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label72.Location = New System.Drawing.Point(110, 491)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(64, 27)
        Me.Label72.TabIndex = 140
        Me.Label72.Text = "Page"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GenProductPostingGroupsUltraCheckEditor
        '
        Me.GenProductPostingGroupsUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GenProductPostingGroupsUltraCheckEditor.Location = New System.Drawing.Point(10, 494)
        Me.GenProductPostingGroupsUltraCheckEditor.Name = "GenProductPostingGroupsUltraCheckEditor"
        Me.GenProductPostingGroupsUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.GenProductPostingGroupsUltraCheckEditor.TabIndex = 139
        '
        'ItemUnitsOfMeasureRequiredTextEditor
        '
        Appearance129.Image = CType(resources.GetObject("Appearance129.Image"), Object)
        Me.ItemUnitsOfMeasureRequiredTextEditor.Appearance = Appearance129
        Me.ItemUnitsOfMeasureRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemUnitsOfMeasureRequiredTextEditor.Location = New System.Drawing.Point(400, 467)
        Me.ItemUnitsOfMeasureRequiredTextEditor.Name = "ItemUnitsOfMeasureRequiredTextEditor"
        Me.ItemUnitsOfMeasureRequiredTextEditor.ReadOnly = True
        Me.ItemUnitsOfMeasureRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ItemUnitsOfMeasureRequiredTextEditor.TabIndex = 138
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label87.Location = New System.Drawing.Point(250, 464)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(144, 27)
        Me.Label87.TabIndex = 137
        Me.Label87.Text = "Artikelenheter"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label86.Location = New System.Drawing.Point(180, 464)
        Me.Label86.Name = "Label86"
        Me.Label86.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label86.Size = New System.Drawing.Size(64, 27)
        Me.Label86.TabIndex = 136
        Me.Label86.Text = "5404"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label50.Location = New System.Drawing.Point(110, 464)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(64, 27)
        Me.Label50.TabIndex = 135
        Me.Label50.Text = "Page"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ItemUnitsOfMeasureUltraCheckEditor
        '
        Me.ItemUnitsOfMeasureUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemUnitsOfMeasureUltraCheckEditor.Location = New System.Drawing.Point(10, 467)
        Me.ItemUnitsOfMeasureUltraCheckEditor.Name = "ItemUnitsOfMeasureUltraCheckEditor"
        Me.ItemUnitsOfMeasureUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.ItemUnitsOfMeasureUltraCheckEditor.TabIndex = 134
        '
        'Sales_Line_DiscountsRequiredTextEditor
        '
        Appearance109.Image = CType(resources.GetObject("Appearance109.Image"), Object)
        Me.Sales_Line_DiscountsRequiredTextEditor.Appearance = Appearance109
        Me.Sales_Line_DiscountsRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_Line_DiscountsRequiredTextEditor.Location = New System.Drawing.Point(400, 440)
        Me.Sales_Line_DiscountsRequiredTextEditor.Name = "Sales_Line_DiscountsRequiredTextEditor"
        Me.Sales_Line_DiscountsRequiredTextEditor.ReadOnly = True
        Me.Sales_Line_DiscountsRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.Sales_Line_DiscountsRequiredTextEditor.TabIndex = 133
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label83.Location = New System.Drawing.Point(250, 437)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(144, 27)
        Me.Label83.TabIndex = 132
        Me.Label83.Text = "Förs.radrabatter"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label82.Location = New System.Drawing.Point(180, 437)
        Me.Label82.Name = "Label82"
        Me.Label82.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label82.Size = New System.Drawing.Size(64, 27)
        Me.Label82.TabIndex = 131
        Me.Label82.Text = "7004"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label81.Location = New System.Drawing.Point(110, 437)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(64, 27)
        Me.Label81.TabIndex = 130
        Me.Label81.Text = "Page"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sales_Line_DiscountsUltraCheckEditor
        '
        Me.Sales_Line_DiscountsUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_Line_DiscountsUltraCheckEditor.Location = New System.Drawing.Point(10, 440)
        Me.Sales_Line_DiscountsUltraCheckEditor.Name = "Sales_Line_DiscountsUltraCheckEditor"
        Me.Sales_Line_DiscountsUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Sales_Line_DiscountsUltraCheckEditor.TabIndex = 129
        '
        'Stockkeeping_Unit_ListRequiredTextEditor
        '
        Appearance107.Image = CType(resources.GetObject("Appearance107.Image"), Object)
        Me.Stockkeeping_Unit_ListRequiredTextEditor.Appearance = Appearance107
        Me.Stockkeeping_Unit_ListRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Stockkeeping_Unit_ListRequiredTextEditor.Location = New System.Drawing.Point(400, 413)
        Me.Stockkeeping_Unit_ListRequiredTextEditor.Name = "Stockkeeping_Unit_ListRequiredTextEditor"
        Me.Stockkeeping_Unit_ListRequiredTextEditor.ReadOnly = True
        Me.Stockkeeping_Unit_ListRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.Stockkeeping_Unit_ListRequiredTextEditor.TabIndex = 128
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label77.Location = New System.Drawing.Point(250, 410)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(144, 27)
        Me.Label77.TabIndex = 127
        Me.Label77.Text = "Lagerställeenhetslista"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label76.Location = New System.Drawing.Point(180, 410)
        Me.Label76.Name = "Label76"
        Me.Label76.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label76.Size = New System.Drawing.Size(64, 27)
        Me.Label76.TabIndex = 126
        Me.Label76.Text = "5701"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label75.Location = New System.Drawing.Point(110, 410)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(64, 27)
        Me.Label75.TabIndex = 125
        Me.Label75.Text = "Page"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Stockkeeping_Unit_ListUltraCheckEditor
        '
        Me.Stockkeeping_Unit_ListUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Stockkeeping_Unit_ListUltraCheckEditor.Location = New System.Drawing.Point(10, 413)
        Me.Stockkeeping_Unit_ListUltraCheckEditor.Name = "Stockkeeping_Unit_ListUltraCheckEditor"
        Me.Stockkeeping_Unit_ListUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Stockkeeping_Unit_ListUltraCheckEditor.TabIndex = 124
        '
        'ItemLedgerEntriesRequiredTextEditor
        '
        Appearance100.Image = CType(resources.GetObject("Appearance100.Image"), Object)
        Me.ItemLedgerEntriesRequiredTextEditor.Appearance = Appearance100
        Me.ItemLedgerEntriesRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemLedgerEntriesRequiredTextEditor.Location = New System.Drawing.Point(400, 386)
        Me.ItemLedgerEntriesRequiredTextEditor.Name = "ItemLedgerEntriesRequiredTextEditor"
        Me.ItemLedgerEntriesRequiredTextEditor.ReadOnly = True
        Me.ItemLedgerEntriesRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ItemLedgerEntriesRequiredTextEditor.TabIndex = 123
        '
        'PostSalesDocRequiredTextEditor
        '
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        Me.PostSalesDocRequiredTextEditor.Appearance = Appearance32
        Me.PostSalesDocRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostSalesDocRequiredTextEditor.Location = New System.Drawing.Point(400, 359)
        Me.PostSalesDocRequiredTextEditor.Name = "PostSalesDocRequiredTextEditor"
        Me.PostSalesDocRequiredTextEditor.ReadOnly = True
        Me.PostSalesDocRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.PostSalesDocRequiredTextEditor.TabIndex = 122
        '
        'ProductGroupsRequiredTextEditor
        '
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        Me.ProductGroupsRequiredTextEditor.Appearance = Appearance33
        Me.ProductGroupsRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductGroupsRequiredTextEditor.Location = New System.Drawing.Point(400, 332)
        Me.ProductGroupsRequiredTextEditor.Name = "ProductGroupsRequiredTextEditor"
        Me.ProductGroupsRequiredTextEditor.ReadOnly = True
        Me.ProductGroupsRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ProductGroupsRequiredTextEditor.TabIndex = 121
        '
        'SalesInvoiceRequiredTextEditor
        '
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        Me.SalesInvoiceRequiredTextEditor.Appearance = Appearance34
        Me.SalesInvoiceRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesInvoiceRequiredTextEditor.Location = New System.Drawing.Point(400, 305)
        Me.SalesInvoiceRequiredTextEditor.Name = "SalesInvoiceRequiredTextEditor"
        Me.SalesInvoiceRequiredTextEditor.ReadOnly = True
        Me.SalesInvoiceRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.SalesInvoiceRequiredTextEditor.TabIndex = 120
        '
        'SalesOrderListRequiredTextEditor
        '
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        Me.SalesOrderListRequiredTextEditor.Appearance = Appearance35
        Me.SalesOrderListRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesOrderListRequiredTextEditor.Location = New System.Drawing.Point(400, 278)
        Me.SalesOrderListRequiredTextEditor.Name = "SalesOrderListRequiredTextEditor"
        Me.SalesOrderListRequiredTextEditor.ReadOnly = True
        Me.SalesOrderListRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.SalesOrderListRequiredTextEditor.TabIndex = 119
        '
        'SalesPricesRequiredTextEditor
        '
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        Me.SalesPricesRequiredTextEditor.Appearance = Appearance36
        Me.SalesPricesRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesPricesRequiredTextEditor.Location = New System.Drawing.Point(400, 251)
        Me.SalesPricesRequiredTextEditor.Name = "SalesPricesRequiredTextEditor"
        Me.SalesPricesRequiredTextEditor.ReadOnly = True
        Me.SalesPricesRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.SalesPricesRequiredTextEditor.TabIndex = 118
        '
        'SalesOrderRequiredTextEditor
        '
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        Me.SalesOrderRequiredTextEditor.Appearance = Appearance37
        Me.SalesOrderRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesOrderRequiredTextEditor.Location = New System.Drawing.Point(400, 224)
        Me.SalesOrderRequiredTextEditor.Name = "SalesOrderRequiredTextEditor"
        Me.SalesOrderRequiredTextEditor.ReadOnly = True
        Me.SalesOrderRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.SalesOrderRequiredTextEditor.TabIndex = 117
        '
        'VatPostingSetupRequiredTextEditor
        '
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        Me.VatPostingSetupRequiredTextEditor.Appearance = Appearance38
        Me.VatPostingSetupRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VatPostingSetupRequiredTextEditor.Location = New System.Drawing.Point(400, 197)
        Me.VatPostingSetupRequiredTextEditor.Name = "VatPostingSetupRequiredTextEditor"
        Me.VatPostingSetupRequiredTextEditor.ReadOnly = True
        Me.VatPostingSetupRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.VatPostingSetupRequiredTextEditor.TabIndex = 116
        '
        'LocationListRequiredTextEditor
        '
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        Me.LocationListRequiredTextEditor.Appearance = Appearance39
        Me.LocationListRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocationListRequiredTextEditor.Location = New System.Drawing.Point(400, 170)
        Me.LocationListRequiredTextEditor.Name = "LocationListRequiredTextEditor"
        Me.LocationListRequiredTextEditor.ReadOnly = True
        Me.LocationListRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.LocationListRequiredTextEditor.TabIndex = 115
        '
        'CustomerCardRequiredTextEditor
        '
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        Me.CustomerCardRequiredTextEditor.Appearance = Appearance40
        Me.CustomerCardRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerCardRequiredTextEditor.Location = New System.Drawing.Point(400, 143)
        Me.CustomerCardRequiredTextEditor.Name = "CustomerCardRequiredTextEditor"
        Me.CustomerCardRequiredTextEditor.ReadOnly = True
        Me.CustomerCardRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.CustomerCardRequiredTextEditor.TabIndex = 114
        '
        'ItemIdentifiersListRequiredTextEditor
        '
        Appearance74.Image = CType(resources.GetObject("Appearance74.Image"), Object)
        Me.ItemIdentifiersListRequiredTextEditor.Appearance = Appearance74
        Me.ItemIdentifiersListRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemIdentifiersListRequiredTextEditor.Location = New System.Drawing.Point(400, 116)
        Me.ItemIdentifiersListRequiredTextEditor.Name = "ItemIdentifiersListRequiredTextEditor"
        Me.ItemIdentifiersListRequiredTextEditor.ReadOnly = True
        Me.ItemIdentifiersListRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ItemIdentifiersListRequiredTextEditor.TabIndex = 113
        '
        'ItemCrossReferenceRequiredTextEditor
        '
        Appearance104.Image = CType(resources.GetObject("Appearance104.Image"), Object)
        Me.ItemCrossReferenceRequiredTextEditor.Appearance = Appearance104
        Me.ItemCrossReferenceRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemCrossReferenceRequiredTextEditor.Location = New System.Drawing.Point(400, 89)
        Me.ItemCrossReferenceRequiredTextEditor.Name = "ItemCrossReferenceRequiredTextEditor"
        Me.ItemCrossReferenceRequiredTextEditor.ReadOnly = True
        Me.ItemCrossReferenceRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ItemCrossReferenceRequiredTextEditor.TabIndex = 112
        '
        'ItemCategoriesRequiredTextEditor
        '
        Appearance105.Image = CType(resources.GetObject("Appearance105.Image"), Object)
        Me.ItemCategoriesRequiredTextEditor.Appearance = Appearance105
        Me.ItemCategoriesRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemCategoriesRequiredTextEditor.Location = New System.Drawing.Point(400, 62)
        Me.ItemCategoriesRequiredTextEditor.Name = "ItemCategoriesRequiredTextEditor"
        Me.ItemCategoriesRequiredTextEditor.ReadOnly = True
        Me.ItemCategoriesRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ItemCategoriesRequiredTextEditor.TabIndex = 111
        '
        'ItemCardRequiredTextEditor
        '
        Appearance106.Image = CType(resources.GetObject("Appearance106.Image"), Object)
        Me.ItemCardRequiredTextEditor.Appearance = Appearance106
        Me.ItemCardRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemCardRequiredTextEditor.Location = New System.Drawing.Point(400, 35)
        Me.ItemCardRequiredTextEditor.Name = "ItemCardRequiredTextEditor"
        Me.ItemCardRequiredTextEditor.ReadOnly = True
        Me.ItemCardRequiredTextEditor.Size = New System.Drawing.Size(286, 22)
        Me.ItemCardRequiredTextEditor.TabIndex = 110
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label67.Location = New System.Drawing.Point(250, 383)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(144, 27)
        Me.Label67.TabIndex = 108
        Me.Label67.Text = "Artikeltransaktioner"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label66.Location = New System.Drawing.Point(180, 383)
        Me.Label66.Name = "Label66"
        Me.Label66.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label66.Size = New System.Drawing.Size(64, 27)
        Me.Label66.TabIndex = 107
        Me.Label66.Text = "38"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label52.Location = New System.Drawing.Point(110, 383)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(64, 27)
        Me.Label52.TabIndex = 106
        Me.Label52.Text = "Page"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ItemLedgerEntriesUltraCheckEditor
        '
        Me.ItemLedgerEntriesUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemLedgerEntriesUltraCheckEditor.Location = New System.Drawing.Point(10, 386)
        Me.ItemLedgerEntriesUltraCheckEditor.Name = "ItemLedgerEntriesUltraCheckEditor"
        Me.ItemLedgerEntriesUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.ItemLedgerEntriesUltraCheckEditor.TabIndex = 105
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label61.Location = New System.Drawing.Point(250, 356)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(144, 27)
        Me.Label61.TabIndex = 103
        Me.Label61.Text = "Post Sales Doc. - BelvoDex"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label60.Location = New System.Drawing.Point(180, 356)
        Me.Label60.Name = "Label60"
        Me.Label60.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label60.Size = New System.Drawing.Size(64, 27)
        Me.Label60.TabIndex = 102
        Me.Label60.Text = "50010"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label56.Location = New System.Drawing.Point(110, 356)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(64, 27)
        Me.Label56.TabIndex = 101
        Me.Label56.Text = "Codeunit"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PostSalesDocUltraCheckEditor
        '
        Me.PostSalesDocUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PostSalesDocUltraCheckEditor.Location = New System.Drawing.Point(10, 359)
        Me.PostSalesDocUltraCheckEditor.Name = "PostSalesDocUltraCheckEditor"
        Me.PostSalesDocUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.PostSalesDocUltraCheckEditor.TabIndex = 100
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label37.Location = New System.Drawing.Point(250, 329)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(144, 27)
        Me.Label37.TabIndex = 98
        Me.Label37.Text = "Produktgrupper"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label33.Location = New System.Drawing.Point(180, 329)
        Me.Label33.Name = "Label33"
        Me.Label33.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label33.Size = New System.Drawing.Size(64, 27)
        Me.Label33.TabIndex = 97
        Me.Label33.Text = "5731"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Location = New System.Drawing.Point(110, 329)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(64, 27)
        Me.Label25.TabIndex = 96
        Me.Label25.Text = "Page"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProductGroupsUltraCheckEditor
        '
        Me.ProductGroupsUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductGroupsUltraCheckEditor.Location = New System.Drawing.Point(10, 332)
        Me.ProductGroupsUltraCheckEditor.Name = "ProductGroupsUltraCheckEditor"
        Me.ProductGroupsUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.ProductGroupsUltraCheckEditor.TabIndex = 12
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label51.Location = New System.Drawing.Point(250, 302)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(144, 27)
        Me.Label51.TabIndex = 93
        Me.Label51.Text = "Försäljningsfaktura"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SalesInvoiceIdLabel
        '
        Me.SalesInvoiceIdLabel.AutoSize = True
        Me.SalesInvoiceIdLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesInvoiceIdLabel.Location = New System.Drawing.Point(180, 302)
        Me.SalesInvoiceIdLabel.Name = "SalesInvoiceIdLabel"
        Me.SalesInvoiceIdLabel.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.SalesInvoiceIdLabel.Size = New System.Drawing.Size(64, 27)
        Me.SalesInvoiceIdLabel.TabIndex = 92
        Me.SalesInvoiceIdLabel.Text = "43"
        Me.SalesInvoiceIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label44.Location = New System.Drawing.Point(110, 302)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(64, 27)
        Me.Label44.TabIndex = 91
        Me.Label44.Text = "Page"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sales_InvoiceUltraCheckEditor
        '
        Me.Sales_InvoiceUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_InvoiceUltraCheckEditor.Location = New System.Drawing.Point(10, 305)
        Me.Sales_InvoiceUltraCheckEditor.Name = "Sales_InvoiceUltraCheckEditor"
        Me.Sales_InvoiceUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Sales_InvoiceUltraCheckEditor.TabIndex = 11
        '
        'Item_Identifiers_ListUltraCheckEditor
        '
        Me.Item_Identifiers_ListUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Item_Identifiers_ListUltraCheckEditor.Location = New System.Drawing.Point(10, 116)
        Me.Item_Identifiers_ListUltraCheckEditor.Name = "Item_Identifiers_ListUltraCheckEditor"
        Me.Item_Identifiers_ListUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Item_Identifiers_ListUltraCheckEditor.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label24.Location = New System.Drawing.Point(250, 275)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(144, 27)
        Me.Label24.TabIndex = 86
        Me.Label24.Text = "Försäljningslista"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Location = New System.Drawing.Point(180, 275)
        Me.Label23.Name = "Label23"
        Me.Label23.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label23.Size = New System.Drawing.Size(64, 27)
        Me.Label23.TabIndex = 85
        Me.Label23.Text = "45"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Location = New System.Drawing.Point(110, 275)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 27)
        Me.Label21.TabIndex = 84
        Me.Label21.Text = "Page"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sales_Order_ListUltraCheckEditor
        '
        Me.Sales_Order_ListUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_Order_ListUltraCheckEditor.Location = New System.Drawing.Point(10, 278)
        Me.Sales_Order_ListUltraCheckEditor.Name = "Sales_Order_ListUltraCheckEditor"
        Me.Sales_Order_ListUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Sales_Order_ListUltraCheckEditor.TabIndex = 10
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label59.Location = New System.Drawing.Point(250, 248)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(144, 27)
        Me.Label59.TabIndex = 70
        Me.Label59.Text = "Försäljningspriser"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label58.Location = New System.Drawing.Point(180, 248)
        Me.Label58.Name = "Label58"
        Me.Label58.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label58.Size = New System.Drawing.Size(64, 27)
        Me.Label58.TabIndex = 69
        Me.Label58.Text = "7002"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label57.Location = New System.Drawing.Point(110, 248)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(64, 27)
        Me.Label57.TabIndex = 68
        Me.Label57.Text = "Page"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sales_PricesUltraCheckEditor
        '
        Me.Sales_PricesUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_PricesUltraCheckEditor.Location = New System.Drawing.Point(10, 251)
        Me.Sales_PricesUltraCheckEditor.Name = "Sales_PricesUltraCheckEditor"
        Me.Sales_PricesUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Sales_PricesUltraCheckEditor.TabIndex = 9
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label54.Location = New System.Drawing.Point(250, 113)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(144, 27)
        Me.Label54.TabIndex = 65
        Me.Label54.Text = "Artikelidentifierare lista"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label53.Location = New System.Drawing.Point(180, 113)
        Me.Label53.Name = "Label53"
        Me.Label53.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label53.Size = New System.Drawing.Size(64, 27)
        Me.Label53.TabIndex = 64
        Me.Label53.Text = "7707"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(110, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 27)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "Page"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label48.Location = New System.Drawing.Point(180, 221)
        Me.Label48.Name = "Label48"
        Me.Label48.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label48.Size = New System.Drawing.Size(64, 27)
        Me.Label48.TabIndex = 61
        Me.Label48.Text = "42"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label47.Location = New System.Drawing.Point(180, 194)
        Me.Label47.Name = "Label47"
        Me.Label47.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label47.Size = New System.Drawing.Size(64, 27)
        Me.Label47.TabIndex = 61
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
        Me.Label46.TabIndex = 61
        Me.Label46.Text = "14"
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
        Me.Label45.TabIndex = 60
        Me.Label45.Text = "18"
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
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "11"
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
        Me.Label42.TabIndex = 4
        Me.Label42.Text = "27"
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
        Me.Label41.TabIndex = 3
        Me.Label41.Text = "30"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label40.Location = New System.Drawing.Point(180, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Label40.Size = New System.Drawing.Size(64, 27)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "5741"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label39.Location = New System.Drawing.Point(110, 5)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(64, 27)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "Page"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label32.Location = New System.Drawing.Point(110, 221)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(64, 27)
        Me.Label32.TabIndex = 74
        Me.Label32.Text = "Page"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sales_OrderUltraCheckEditor
        '
        Me.Sales_OrderUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sales_OrderUltraCheckEditor.Location = New System.Drawing.Point(10, 224)
        Me.Sales_OrderUltraCheckEditor.Name = "Sales_OrderUltraCheckEditor"
        Me.Sales_OrderUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Sales_OrderUltraCheckEditor.TabIndex = 7
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label34.Location = New System.Drawing.Point(250, 221)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(144, 27)
        Me.Label34.TabIndex = 81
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
        Me.Label29.TabIndex = 78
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
        Me.Label27.TabIndex = 78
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
        Me.Label22.TabIndex = 72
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
        Me.Label20.TabIndex = 72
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
        Me.Label19.TabIndex = 72
        Me.Label19.Text = "Page"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Location = New System.Drawing.Point(400, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 27)
        Me.Label17.TabIndex = 70
        Me.Label17.Text = "Kontroll"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(250, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 27)
        Me.Label16.TabIndex = 70
        Me.Label16.Text = "Tabell"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VAT_Posting_SetupUltraCheckEditor
        '
        Me.VAT_Posting_SetupUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VAT_Posting_SetupUltraCheckEditor.Location = New System.Drawing.Point(10, 197)
        Me.VAT_Posting_SetupUltraCheckEditor.Name = "VAT_Posting_SetupUltraCheckEditor"
        Me.VAT_Posting_SetupUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.VAT_Posting_SetupUltraCheckEditor.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(250, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(144, 27)
        Me.Label13.TabIndex = 75
        Me.Label13.Text = "Momsbokförings-uppsättningar"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Location_ListUltraCheckEditor
        '
        Me.Location_ListUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Location_ListUltraCheckEditor.Location = New System.Drawing.Point(10, 170)
        Me.Location_ListUltraCheckEditor.Name = "Location_ListUltraCheckEditor"
        Me.Location_ListUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Location_ListUltraCheckEditor.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(250, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 27)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "Läge lista"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Customer_CardUltraCheckEditor
        '
        Me.Customer_CardUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Customer_CardUltraCheckEditor.Location = New System.Drawing.Point(10, 143)
        Me.Customer_CardUltraCheckEditor.Name = "Customer_CardUltraCheckEditor"
        Me.Customer_CardUltraCheckEditor.Size = New System.Drawing.Size(94, 21)
        Me.Customer_CardUltraCheckEditor.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(250, 140)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 27)
        Me.Label11.TabIndex = 75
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
        Me.Label10.TabIndex = 75
        Me.Label10.Text = "Artikelisstjärnig hänvisning"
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
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "Artikelkategorier"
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
        Me.Label7.TabIndex = 75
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
        Me.Label14.TabIndex = 74
        Me.Label14.Text = "Page"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
    End Sub
End Class
