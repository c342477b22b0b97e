Partial Class Nav2015Settings
    Inherits System.Windows.Forms.Form

    'OBS: Följande procedurdeklaration krävs av Windows Form Designer.
    'Kan ändras med Windows Form Designer.  
    'Ändra den inte i kodeditorn.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Nav2015Settings))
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
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RepSetVatTemplateUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RepSetVatTemplateUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepSetVatTemplateUltraCombo.Location = New System.Drawing.Point(350, 35)
        Me.RepSetVatTemplateUltraCombo.Name = "RepSetVatTemplateUltraCombo"
        Me.RepSetVatTemplateUltraCombo.Size = New System.Drawing.Size(100, 22)
        Me.RepSetVatTemplateUltraCombo.TabIndex = 6
        Me.RepSetVatTemplateUltraCombo.Visible = False
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label91.Location = New System.Drawing.Point(245, 5)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(99, 27)
        Me.Label91.TabIndex = 5
        Me.Label91.Text = "Moms prod.bokföringsmall:"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RepProdTemplateUltraCombo
        '
        Me.RepProdTemplateUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RepProdTemplateUltraCombo.DisplayLayout.Appearance = Appearance78
        Me.RepProdTemplateUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RepProdTemplateUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance79.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance79.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance79.BorderColor = System.Drawing.SystemColors.Window
        Me.RepProdTemplateUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance79
        Appearance80.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RepProdTemplateUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance80
        Me.RepProdTemplateUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance81.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance81.BackColor2 = System.Drawing.SystemColors.Control
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RepProdTemplateUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance81
        Me.RepProdTemplateUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.RepProdTemplateUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Appearance82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance82
        Appearance83.BackColor = System.Drawing.SystemColors.Highlight
        Appearance83.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance83
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance84
        Appearance85.BorderColor = System.Drawing.Color.Silver
        Appearance85.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.CellAppearance = Appearance85
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance86.BackColor = System.Drawing.SystemColors.Control
        Appearance86.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance86.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance86.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance86.BorderColor = System.Drawing.SystemColors.Window
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance86
        Appearance87.TextHAlignAsString = "Left"
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance87
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance88.BackColor = System.Drawing.SystemColors.Window
        Appearance88.BorderColor = System.Drawing.Color.Silver
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.RowAppearance = Appearance88
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance89.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RepProdTemplateUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance89
        Me.RepProdTemplateUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.RepProdTemplateUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RepProdTemplateUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RepProdTemplateUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepProdTemplateUltraCombo.Location = New System.Drawing.Point(115, 8)
        Me.RepProdTemplateUltraCombo.Name = "RepProdTemplateUltraCombo"
        Me.RepProdTemplateUltraCombo.Size = New System.Drawing.Size(99, 22)
        Me.RepProdTemplateUltraCombo.TabIndex = 4
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label71.Location = New System.Drawing.Point(10, 5)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(99, 27)
        Me.Label71.TabIndex = 0
        Me.Label71.Text = "Produktbokföringsmall:"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CustomerUltraExpandableGroupBox
        '
        Me.CustomerUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomerUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.IntermittentDot
        Me.CustomerUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel9)
        Me.CustomerUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(458, 72)
        Me.CustomerUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.CustomerUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance90.BackColor = System.Drawing.SystemColors.Control
        Appearance90.BackColor2 = System.Drawing.SystemColors.Control
        Appearance90.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance90.ForeColor = System.Drawing.Color.Black
        Me.CustomerUltraExpandableGroupBox.HeaderAppearance = Appearance90
        Me.CustomerUltraExpandableGroupBox.Location = New System.Drawing.Point(6, 1643)
        Me.CustomerUltraExpandableGroupBox.Name = "CustomerUltraExpandableGroupBox"
        Me.CustomerUltraExpandableGroupBox.Size = New System.Drawing.Size(458, 72)
        Me.CustomerUltraExpandableGroupBox.TabIndex = 8
        Me.CustomerUltraExpandableGroupBox.Text = "  Nya kunder"
        Me.CustomerUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel9
        '
        Me.UltraExpandableGroupBoxPanel9.Controls.Add(Me.TableLayoutPanel9)
        Me.UltraExpandableGroupBoxPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel9.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel9.Name = "UltraExpandableGroupBoxPanel9"
        Me.UltraExpandableGroupBoxPanel9.Size = New System.Drawing.Size(454, 47)
        Me.UltraExpandableGroupBoxPanel9.TabIndex = 0
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 5
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.CustomerTemplateNoRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label74, 0, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel9.RowCount = 8
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(454, 47)
        Me.TableLayoutPanel9.TabIndex = 0
        '
        'CustomerTemplateNoRequiredTextEditor
        '
        Appearance91.Image = CType(resources.GetObject("Appearance148.Image"), Object)
        Me.CustomerTemplateNoRequiredTextEditor.Appearance = Appearance91
        Me.CustomerTemplateNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomerTemplateNoRequiredTextEditor.Location = New System.Drawing.Point(113, 8)
        Me.CustomerTemplateNoRequiredTextEditor.Name = "CustomerTemplateNoRequiredTextEditor"
        Me.CustomerTemplateNoRequiredTextEditor.Size = New System.Drawing.Size(97, 22)
        Me.CustomerTemplateNoRequiredTextEditor.TabIndex = 2
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label74.Location = New System.Drawing.Point(10, 5)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(97, 27)
        Me.Label74.TabIndex = 0
        Me.Label74.Text = "Mall kund:"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccountsUltraExpandableGroupBox
        '
        Me.AccountsUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AccountsUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.IntermittentDot
        Me.AccountsUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel8)
        Me.AccountsUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(461, 124)
        Me.AccountsUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.AccountsUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance92.BackColor = System.Drawing.SystemColors.Control
        Appearance92.BackColor2 = System.Drawing.SystemColors.Control
        Appearance92.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance92.ForeColor = System.Drawing.Color.Black
        Me.AccountsUltraExpandableGroupBox.HeaderAppearance = Appearance92
        Me.AccountsUltraExpandableGroupBox.Location = New System.Drawing.Point(6, 1193)
        Me.AccountsUltraExpandableGroupBox.Name = "AccountsUltraExpandableGroupBox"
        Me.AccountsUltraExpandableGroupBox.Size = New System.Drawing.Size(461, 124)
        Me.AccountsUltraExpandableGroupBox.TabIndex = 5
        Me.AccountsUltraExpandableGroupBox.Text = "  Bokföringskonton för försäljningsfakturor"
        Me.AccountsUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel8
        '
        Me.UltraExpandableGroupBoxPanel8.Controls.Add(Me.TableLayoutPanel8)
        Me.UltraExpandableGroupBoxPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel8.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel8.Name = "UltraExpandableGroupBoxPanel8"
        Me.UltraExpandableGroupBoxPanel8.Size = New System.Drawing.Size(457, 99)
        Me.UltraExpandableGroupBoxPanel8.TabIndex = 0
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 5
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.DiffAccountNoRequiredTextEditor, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label26, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.GiftcardSalesAccountNoRequiredTextEditor, 4, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label9, 3, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.CardAccountNoRequiredTextEditor, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label63, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label65, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label68, 3, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.GiftcardPaymentAccountNoRequiredTextEditor, 4, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.CashAccountNoRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel8.RowCount = 8
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(457, 99)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'DiffAccountNoRequiredTextEditor
        '
        Appearance93.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.DiffAccountNoRequiredTextEditor.Appearance = Appearance93
        Me.DiffAccountNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiffAccountNoRequiredTextEditor.Location = New System.Drawing.Point(114, 62)
        Me.DiffAccountNoRequiredTextEditor.Name = "DiffAccountNoRequiredTextEditor"
        Me.DiffAccountNoRequiredTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.DiffAccountNoRequiredTextEditor.TabIndex = 9
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Location = New System.Drawing.Point(10, 59)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 27)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Öresutjämning"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GiftcardSalesAccountNoRequiredTextEditor
        '
        Appearance94.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.GiftcardSalesAccountNoRequiredTextEditor.Appearance = Appearance94
        Me.GiftcardSalesAccountNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GiftcardSalesAccountNoRequiredTextEditor.Location = New System.Drawing.Point(347, 35)
        Me.GiftcardSalesAccountNoRequiredTextEditor.Name = "GiftcardSalesAccountNoRequiredTextEditor"
        Me.GiftcardSalesAccountNoRequiredTextEditor.Size = New System.Drawing.Size(100, 22)
        Me.GiftcardSalesAccountNoRequiredTextEditor.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(243, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 27)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Presentkort vid försäljning:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CardAccountNoRequiredTextEditor
        '
        Appearance95.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        Me.CardAccountNoRequiredTextEditor.Appearance = Appearance95
        Me.CardAccountNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CardAccountNoRequiredTextEditor.Location = New System.Drawing.Point(114, 35)
        Me.CardAccountNoRequiredTextEditor.Name = "CardAccountNoRequiredTextEditor"
        Me.CardAccountNoRequiredTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.CardAccountNoRequiredTextEditor.TabIndex = 5
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label63.Location = New System.Drawing.Point(10, 32)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(98, 27)
        Me.Label63.TabIndex = 4
        Me.Label63.Text = "Kredit- && betalkortbetalning:"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label65.Location = New System.Drawing.Point(10, 5)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(98, 27)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "Kontant betalning:"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label68.Location = New System.Drawing.Point(243, 5)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(98, 27)
        Me.Label68.TabIndex = 2
        Me.Label68.Text = "Presentkort vid betalning:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GiftcardPaymentAccountNoRequiredTextEditor
        '
        Appearance96.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Me.GiftcardPaymentAccountNoRequiredTextEditor.Appearance = Appearance96
        Me.GiftcardPaymentAccountNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GiftcardPaymentAccountNoRequiredTextEditor.Location = New System.Drawing.Point(347, 8)
        Me.GiftcardPaymentAccountNoRequiredTextEditor.Name = "GiftcardPaymentAccountNoRequiredTextEditor"
        Me.GiftcardPaymentAccountNoRequiredTextEditor.Size = New System.Drawing.Size(100, 22)
        Me.GiftcardPaymentAccountNoRequiredTextEditor.TabIndex = 3
        '
        'CashAccountNoRequiredTextEditor
        '
        Appearance97.Image = CType(resources.GetObject("Appearance90.Image"), Object)
        Me.CashAccountNoRequiredTextEditor.Appearance = Appearance97
        Me.CashAccountNoRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CashAccountNoRequiredTextEditor.Location = New System.Drawing.Point(114, 8)
        Me.CashAccountNoRequiredTextEditor.Name = "CashAccountNoRequiredTextEditor"
        Me.CashAccountNoRequiredTextEditor.Size = New System.Drawing.Size(98, 22)
        Me.CashAccountNoRequiredTextEditor.TabIndex = 1
        '
        'LogUltraExpandableGroupBox
        '
        Me.LogUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.IntermittentDot
        Me.LogUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel7)
        Me.LogUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(461, 99)
        Me.LogUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.LogUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance98.BackColor = System.Drawing.SystemColors.Control
        Appearance98.BackColor2 = System.Drawing.SystemColors.Control
        Appearance98.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance98.ForeColor = System.Drawing.Color.Black
        Me.LogUltraExpandableGroupBox.HeaderAppearance = Appearance98
        Me.LogUltraExpandableGroupBox.Location = New System.Drawing.Point(6, 1323)
        Me.LogUltraExpandableGroupBox.Name = "LogUltraExpandableGroupBox"
        Me.LogUltraExpandableGroupBox.Size = New System.Drawing.Size(461, 99)
        Me.LogUltraExpandableGroupBox.TabIndex = 7
        Me.LogUltraExpandableGroupBox.Text = "  Loggning"
        Me.LogUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel7
        '
        Me.UltraExpandableGroupBoxPanel7.Controls.Add(Me.TableLayoutPanel7)
        Me.UltraExpandableGroupBoxPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel7.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel7.Name = "UltraExpandableGroupBoxPanel7"
        Me.UltraExpandableGroupBoxPanel7.Size = New System.Drawing.Size(457, 74)
        Me.UltraExpandableGroupBoxPanel7.TabIndex = 0
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 5
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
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
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(457, 74)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'EmailRequiredTextEditor
        '
        Appearance99.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        Me.EmailRequiredTextEditor.Appearance = Appearance99
        Me.TableLayoutPanel7.SetColumnSpan(Me.EmailRequiredTextEditor, 3)
        Me.EmailRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EmailRequiredTextEditor.Location = New System.Drawing.Point(114, 35)
        Me.EmailRequiredTextEditor.Name = "EmailRequiredTextEditor"
        Me.EmailRequiredTextEditor.Size = New System.Drawing.Size(227, 22)
        Me.EmailRequiredTextEditor.TabIndex = 4
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label69.Location = New System.Drawing.Point(10, 32)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(98, 27)
        Me.Label69.TabIndex = 3
        Me.Label69.Text = "E-post adress:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogPathUltraButton
        '
        Me.LogPathUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance100.BackColor = System.Drawing.SystemColors.Control
        Me.LogPathUltraButton.Appearance = Appearance100
        Me.LogPathUltraButton.Location = New System.Drawing.Point(393, 9)
        Me.LogPathUltraButton.Name = "LogPathUltraButton"
        Me.LogPathUltraButton.Size = New System.Drawing.Size(54, 20)
        Me.LogPathUltraButton.TabIndex = 2
        Me.LogPathUltraButton.Text = "Bläddra"
        Me.LogPathUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.LogPathUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LogPathRequiredTextEditor
        '
        Appearance101.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Me.LogPathRequiredTextEditor.Appearance = Appearance101
        Me.TableLayoutPanel7.SetColumnSpan(Me.LogPathRequiredTextEditor, 3)
        Me.LogPathRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogPathRequiredTextEditor.Location = New System.Drawing.Point(114, 8)
        Me.LogPathRequiredTextEditor.Name = "LogPathRequiredTextEditor"
        Me.LogPathRequiredTextEditor.Size = New System.Drawing.Size(227, 22)
        Me.LogPathRequiredTextEditor.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Location = New System.Drawing.Point(10, 5)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(98, 27)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Katalog för loggfiler:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleUltraExpandableGroupBox
        '
        Me.ScheduleUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScheduleUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.IntermittentDot
        Me.ScheduleUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel6)
        Me.ScheduleUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(463, 128)
        Me.ScheduleUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.ScheduleUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance102.BackColor = System.Drawing.SystemColors.Control
        Appearance102.BackColor2 = System.Drawing.SystemColors.Control
        Appearance102.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance102.ForeColor = System.Drawing.Color.Black
        Me.ScheduleUltraExpandableGroupBox.HeaderAppearance = Appearance102
        Me.ScheduleUltraExpandableGroupBox.Location = New System.Drawing.Point(5, 80)
        Me.ScheduleUltraExpandableGroupBox.Name = "ScheduleUltraExpandableGroupBox"
        Me.ScheduleUltraExpandableGroupBox.Size = New System.Drawing.Size(463, 128)
        Me.ScheduleUltraExpandableGroupBox.TabIndex = 1
        Me.ScheduleUltraExpandableGroupBox.Text = "  Schemaläggning"
        Me.ScheduleUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'UltraExpandableGroupBoxPanel6
        '
        Me.UltraExpandableGroupBoxPanel6.Controls.Add(Me.TableLayoutPanel6)
        Me.UltraExpandableGroupBoxPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel6.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel6.Name = "UltraExpandableGroupBoxPanel6"
        Me.UltraExpandableGroupBoxPanel6.Size = New System.Drawing.Size(459, 103)
        Me.UltraExpandableGroupBoxPanel6.TabIndex = 0
        '
        'TableLayoutPanel6
        '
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
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(459, 103)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label62.Location = New System.Drawing.Point(10, 5)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(99, 27)
        Me.Label62.TabIndex = 25
        Me.Label62.Text = "Aktiv:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleIntervalUltraCombo
        '
        Me.ScheduleIntervalUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance103.BackColor = System.Drawing.SystemColors.Window
        Appearance103.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Appearance = Appearance103
        Me.ScheduleIntervalUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleIntervalUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance104.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance104.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance104.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance104
        Appearance105.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance105
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance106.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance106.BackColor2 = System.Drawing.SystemColors.Control
        Appearance106.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance106.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance106
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleIntervalUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance107.BackColor = System.Drawing.SystemColors.Window
        Appearance107.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance107
        Appearance108.BackColor = System.Drawing.SystemColors.Highlight
        Appearance108.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance108
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance109.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance109
        Appearance110.BorderColor = System.Drawing.Color.Silver
        Appearance110.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellAppearance = Appearance110
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance111.BackColor = System.Drawing.SystemColors.Control
        Appearance111.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance111.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance111.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance111
        Appearance112.TextHAlignAsString = "Left"
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance112
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance113.BackColor = System.Drawing.SystemColors.Window
        Appearance113.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowAppearance = Appearance113
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance114.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleIntervalUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance114
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleIntervalUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleIntervalUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleIntervalUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleIntervalUltraCombo.Location = New System.Drawing.Point(350, 35)
        Me.ScheduleIntervalUltraCombo.Name = "ScheduleIntervalUltraCombo"
        Me.ScheduleIntervalUltraCombo.Size = New System.Drawing.Size(99, 22)
        Me.ScheduleIntervalUltraCombo.TabIndex = 24
        '
        'ScheduleToTimeUltraCombo
        '
        Me.ScheduleToTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance115.BackColor = System.Drawing.SystemColors.Window
        Appearance115.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Appearance = Appearance115
        Me.ScheduleToTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleToTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance116.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance116.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance116.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance116.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance116
        Appearance117.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance117
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance118.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance118.BackColor2 = System.Drawing.SystemColors.Control
        Appearance118.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance118.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance118
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleToTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance119.BackColor = System.Drawing.SystemColors.Window
        Appearance119.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance119
        Appearance120.BackColor = System.Drawing.SystemColors.Highlight
        Appearance120.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance120
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance121.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance121
        Appearance122.BorderColor = System.Drawing.Color.Silver
        Appearance122.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance122
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance123.BackColor = System.Drawing.SystemColors.Control
        Appearance123.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance123.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance123.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance123.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance123
        Appearance124.TextHAlignAsString = "Left"
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance124
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance125.BackColor = System.Drawing.SystemColors.Window
        Appearance125.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance125
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance126.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleToTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance126
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    End Sub

End Class
