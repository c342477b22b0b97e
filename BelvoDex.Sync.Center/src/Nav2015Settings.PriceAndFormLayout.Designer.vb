Partial Class Nav2015Settings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ScheduleToTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleToTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleToTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleToTimeUltraCombo.Location = New System.Drawing.Point(115, 62)
        Me.ScheduleToTimeUltraCombo.Name = "ScheduleToTimeUltraCombo"
        Me.ScheduleToTimeUltraCombo.Size = New System.Drawing.Size(99, 22)
        Me.ScheduleToTimeUltraCombo.TabIndex = 23
        Me.ScheduleFromTimeUltraCombo.CheckedListSettings.CheckStateMember = ""
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Appearance = Appearance1
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxColScrollRegions = 1
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellAppearance = Appearance8
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowAppearance = Appearance11
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ScheduleFromTimeUltraCombo.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ScheduleFromTimeUltraCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleFromTimeUltraCombo.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ScheduleFromTimeUltraCombo.Location = New System.Drawing.Point(115, 35)
        Me.ScheduleFromTimeUltraCombo.Name = "ScheduleFromTimeUltraCombo"
        Me.ScheduleFromTimeUltraCombo.Size = New System.Drawing.Size(99, 22)
        Me.ScheduleFromTimeUltraCombo.TabIndex = 22
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label55.Location = New System.Drawing.Point(245, 32)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(99, 27)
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
        Me.Label49.Size = New System.Drawing.Size(99, 27)
        Me.Label49.TabIndex = 15
        Me.Label49.Text = "Mellan klockan:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScheduleActiveUltraCheckEditor
        '
        Me.ScheduleActiveUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleActiveUltraCheckEditor.Location = New System.Drawing.Point(115, 8)
        Me.ScheduleActiveUltraCheckEditor.Name = "ScheduleActiveUltraCheckEditor"
        Me.ScheduleActiveUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.ScheduleActiveUltraCheckEditor.TabIndex = 1
        '
        'BelvoDexUltraExpandableGroupBox
        '
        Me.BelvoDexUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BelvoDexUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Etched
        Me.BelvoDexUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel5)
        Me.BelvoDexUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(465, 71)
        Me.BelvoDexUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.BelvoDexUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance13.BackColor = System.Drawing.SystemColors.Control
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance13.ForeColor = System.Drawing.Color.Black
        Me.BelvoDexUltraExpandableGroupBox.HeaderAppearance = Appearance13
        Me.BelvoDexUltraExpandableGroupBox.Location = New System.Drawing.Point(4, 3)
        Me.BelvoDexUltraExpandableGroupBox.Name = "BelvoDexUltraExpandableGroupBox"
        Me.BelvoDexUltraExpandableGroupBox.Size = New System.Drawing.Size(465, 71)
        Me.BelvoDexUltraExpandableGroupBox.TabIndex = 0
        Me.BelvoDexUltraExpandableGroupBox.Text = "  BelvoDex Kassa"
        Me.BelvoDexUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel5
        '
        Me.UltraExpandableGroupBoxPanel5.Controls.Add(Me.TableLayoutPanel5)
        Me.UltraExpandableGroupBoxPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel5.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel5.Name = "UltraExpandableGroupBoxPanel5"
        Me.UltraExpandableGroupBoxPanel5.Size = New System.Drawing.Size(461, 46)
        Me.UltraExpandableGroupBoxPanel5.TabIndex = 0
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 5
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompanyUltraButton, 4, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.BelvoDexCompayRequiredTextEditor, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label30, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(461, 46)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'BelvoDexCompanyUltraButton
        '
        Me.BelvoDexCompanyUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.SystemColors.Control
        Me.BelvoDexCompanyUltraButton.Appearance = Appearance14
        Me.BelvoDexCompanyUltraButton.Location = New System.Drawing.Point(396, 9)
        Me.BelvoDexCompanyUltraButton.Name = "BelvoDexCompanyUltraButton"
        Me.BelvoDexCompanyUltraButton.Size = New System.Drawing.Size(55, 20)
        Me.BelvoDexCompanyUltraButton.TabIndex = 2
        Me.BelvoDexCompanyUltraButton.Text = "Bläddra"
        Me.BelvoDexCompanyUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.BelvoDexCompanyUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BelvoDexCompayRequiredTextEditor
        '
        Appearance15.BackColor = System.Drawing.Color.White
        Appearance15.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.BelvoDexCompayRequiredTextEditor.Appearance = Appearance15
        Me.BelvoDexCompayRequiredTextEditor.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel5.SetColumnSpan(Me.BelvoDexCompayRequiredTextEditor, 3)
        Me.BelvoDexCompayRequiredTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BelvoDexCompayRequiredTextEditor.Location = New System.Drawing.Point(115, 8)
        Me.BelvoDexCompayRequiredTextEditor.Name = "BelvoDexCompayRequiredTextEditor"
        Me.BelvoDexCompayRequiredTextEditor.ReadOnly = True
        Me.BelvoDexCompayRequiredTextEditor.Size = New System.Drawing.Size(229, 22)
        Me.BelvoDexCompayRequiredTextEditor.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label30.Location = New System.Drawing.Point(10, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(99, 27)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Välj företag:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PriceUltraExpandableGroupBox
        '
        Me.PriceUltraExpandableGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PriceUltraExpandableGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Etched
        Me.PriceUltraExpandableGroupBox.Controls.Add(Me.UltraExpandableGroupBoxPanel4)
        Me.PriceUltraExpandableGroupBox.ExpandedSize = New System.Drawing.Size(458, 222)
        Me.PriceUltraExpandableGroupBox.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.CheckBox
        Me.PriceUltraExpandableGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BorderColor = System.Drawing.Color.RoyalBlue
        Appearance16.ForeColor = System.Drawing.Color.Black
        Me.PriceUltraExpandableGroupBox.HeaderAppearance = Appearance16
        Me.PriceUltraExpandableGroupBox.Location = New System.Drawing.Point(6, 1424)
        Me.PriceUltraExpandableGroupBox.Name = "PriceUltraExpandableGroupBox"
        Me.PriceUltraExpandableGroupBox.Size = New System.Drawing.Size(458, 222)
        Me.PriceUltraExpandableGroupBox.TabIndex = 4
        Me.PriceUltraExpandableGroupBox.Text = "  Prishantering"
        Me.PriceUltraExpandableGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.WindowsVista
        '
        'UltraExpandableGroupBoxPanel4
        '
        Me.UltraExpandableGroupBoxPanel4.Controls.Add(Me.TableLayoutPanel4)
        Me.UltraExpandableGroupBoxPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel4.Location = New System.Drawing.Point(2, 23)
        Me.UltraExpandableGroupBoxPanel4.Name = "UltraExpandableGroupBoxPanel4"
        Me.UltraExpandableGroupBoxPanel4.Size = New System.Drawing.Size(454, 197)
        Me.UltraExpandableGroupBoxPanel4.TabIndex = 0
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 5
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.CheckSalesPriceForAllCustomersUltraCheckEditor, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckSalesLineDiscountUltraCheckEditor, 1, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label84, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckSalesPriceUltraCheckEditor, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label80, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.UseSalesPricesUltraCheckEditor, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label64, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label73, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ItemUnitPriceInclVatUltraOptionSet, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.TableLayoutPanel4.RowCount = 8
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(454, 197)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'CheckSalesPriceForAllCustomersUltraCheckEditor
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckSalesPriceForAllCustomersUltraCheckEditor, 4)
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor.Location = New System.Drawing.Point(113, 143)
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor.Name = "CheckSalesPriceForAllCustomersUltraCheckEditor"
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor.Size = New System.Drawing.Size(331, 21)
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor.TabIndex = 22
        Me.CheckSalesPriceForAllCustomersUltraCheckEditor.Text = "alla kunder (även kontantkunder)"
        '
        'CheckSalesLineDiscountUltraCheckEditor
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckSalesLineDiscountUltraCheckEditor, 4)
        Me.CheckSalesLineDiscountUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckSalesLineDiscountUltraCheckEditor.Location = New System.Drawing.Point(113, 170)
        Me.CheckSalesLineDiscountUltraCheckEditor.Name = "CheckSalesLineDiscountUltraCheckEditor"
        Me.CheckSalesLineDiscountUltraCheckEditor.Size = New System.Drawing.Size(331, 21)
        Me.CheckSalesLineDiscountUltraCheckEditor.TabIndex = 21
        Me.CheckSalesLineDiscountUltraCheckEditor.Text = "i realtid från förs.radrabatter"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label84.Location = New System.Drawing.Point(10, 167)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(97, 27)
        Me.Label84.TabIndex = 20
        Me.Label84.Text = "Hämta alltid rabatt:"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckSalesPriceUltraCheckEditor
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckSalesPriceUltraCheckEditor, 4)
        Me.CheckSalesPriceUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckSalesPriceUltraCheckEditor.Location = New System.Drawing.Point(113, 116)
        Me.CheckSalesPriceUltraCheckEditor.Name = "CheckSalesPriceUltraCheckEditor"
        Me.CheckSalesPriceUltraCheckEditor.Size = New System.Drawing.Size(331, 21)
        Me.CheckSalesPriceUltraCheckEditor.TabIndex = 19
        Me.CheckSalesPriceUltraCheckEditor.Text = "i realtid från försäljningsprislistan när en kund i kundlistan handlar"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label80.Location = New System.Drawing.Point(10, 113)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(97, 27)
        Me.Label80.TabIndex = 5
        Me.Label80.Text = "Hämta alltid pris:"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UseSalesPricesUltraCheckEditor
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.UseSalesPricesUltraCheckEditor, 4)
        Me.UseSalesPricesUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UseSalesPricesUltraCheckEditor.Location = New System.Drawing.Point(113, 89)
        Me.UseSalesPricesUltraCheckEditor.Name = "UseSalesPricesUltraCheckEditor"
        Me.UseSalesPricesUltraCheckEditor.Size = New System.Drawing.Size(331, 21)
        Me.UseSalesPricesUltraCheckEditor.TabIndex = 4
        Me.UseSalesPricesUltraCheckEditor.Text = "där kundpris grupp är samma som på det kundnummer du valt ovan"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label64.Location = New System.Drawing.Point(10, 86)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(97, 27)
        Me.Label64.TabIndex = 3
        Me.Label64.Text = "Hämta pris från förs.priser:"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label73.Location = New System.Drawing.Point(10, 5)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(97, 27)
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "Hämta pris från artikel:"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ItemUnitPriceInclVatUltraOptionSet
        '
        Me.ItemUnitPriceInclVatUltraOptionSet.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.TableLayoutPanel4.SetColumnSpan(Me.ItemUnitPriceInclVatUltraOptionSet, 4)
        Me.ItemUnitPriceInclVatUltraOptionSet.Dock = System.Windows.Forms.DockStyle.Fill
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = 1.0R
        ValueListItem1.DisplayText = "där priset är inkl. moms"
        ValueListItem2.DataValue = 0.0R
        ValueListItem2.DisplayText = "där priset är exkl. moms och avrunda till närmaste hel krona"
        Me.ItemUnitPriceInclVatUltraOptionSet.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.ItemUnitPriceInclVatUltraOptionSet.ItemSpacingVertical = 11
        Me.ItemUnitPriceInclVatUltraOptionSet.Location = New System.Drawing.Point(113, 8)
        Me.ItemUnitPriceInclVatUltraOptionSet.Name = "ItemUnitPriceInclVatUltraOptionSet"
        Me.TableLayoutPanel4.SetRowSpan(Me.ItemUnitPriceInclVatUltraOptionSet, 2)
        Me.ItemUnitPriceInclVatUltraOptionSet.Size = New System.Drawing.Size(331, 48)
        Me.ItemUnitPriceInclVatUltraOptionSet.TabIndex = 1
        '
        'InfoUltraLabel
        '
        Me.InfoUltraLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoUltraLabel.Location = New System.Drawing.Point(572, 120)
        Me.InfoUltraLabel.Name = "InfoUltraLabel"
        Me.InfoUltraLabel.Size = New System.Drawing.Size(168, 425)
        Me.InfoUltraLabel.TabIndex = 2
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(572, 91)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(115, 23)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Information"
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Me.CloseUltraButton.Appearance = Appearance17
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(664, 39)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(75, 21)
        Me.CloseUltraButton.TabIndex = 11
        Me.CloseUltraButton.Text = "Avbryt"
        Me.CloseUltraButton.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.CloseUltraButton.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label95.Location = New System.Drawing.Point(245, 113)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(99, 27)
        Me.Label95.TabIndex = 29
        Me.Label95.Text = "Lagerplats på följesedel:"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StockPlaceOnDeliveryNoteUltraCheckEditor
        '
        Me.StockPlaceOnDeliveryNoteUltraCheckEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StockPlaceOnDeliveryNoteUltraCheckEditor.Location = New System.Drawing.Point(350, 116)
        Me.StockPlaceOnDeliveryNoteUltraCheckEditor.Name = "StockPlaceOnDeliveryNoteUltraCheckEditor"
        Me.StockPlaceOnDeliveryNoteUltraCheckEditor.Size = New System.Drawing.Size(99, 21)
        Me.StockPlaceOnDeliveryNoteUltraCheckEditor.TabIndex = 30
        '
        'Nav2015Settings
        '
        Me.AcceptButton = Me.OkUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(754, 558)
        Me.Controls.Add(Me.CloseUltraButton)
        Me.Controls.Add(Me.OkUltraButton)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.InfoUltraLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(604, 454)
        Me.Name = "Nav2015Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inställningar för synkronisering mellan BelvoDex Kassa och Microsoft Dynamics " & _
            "NAV"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FetchSizeRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DomainRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VersionUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseSslUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ServerUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InstanceUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CompaniesUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TenantUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.VariantRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Variant_UltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GenProductPostingGroupsRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GenProductPostingGroupsUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemUnitsOfMeasureRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemUnitsOfMeasureUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sales_Line_DiscountsRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sales_Line_DiscountsUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Stockkeeping_Unit_ListRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Stockkeeping_Unit_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemLedgerEntriesRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PostSalesDocRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductGroupsRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SalesInvoiceRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SalesOrderListRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SalesPricesRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SalesOrderRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VatPostingSetupRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationListRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemIdentifiersListRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemCrossReferenceRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemCategoriesRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemCardRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemLedgerEntriesUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PostSalesDocUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductGroupsUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sales_InvoiceUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Item_Identifiers_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sales_Order_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sales_PricesUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sales_OrderUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAT_Posting_SetupUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Location_ListUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Customer_CardUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Item_Cross_Reference_EntriesUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Item_CategoriesUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Item_CardUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.DeliverOrdersUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreateOrderInRealtimeUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShopItemUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchDescriptionUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Salesperson_CodeUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseStockkeepingUnitListUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PostInvoicesUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerNumberUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SettingsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        CType(Me.WebServicesUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WebServicesUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel2.ResumeLayout(False)
        CType(Me.ConnectionUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectionUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel3.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.RepVatUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RepVatUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        CType(Me.RepSetVatProductPostingGroupRequiredTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepSetVatTemplateUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepProdTemplateUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomerUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        CType(Me.CustomerTemplateNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountsUltraExpandableGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccountsUltraExpandableGroupBox.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        CType(Me.DiffAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftcardSalesAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftcardPaymentAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashAccountNoRequiredTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.CheckSalesPriceForAllCustomersUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckSalesLineDiscountUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckSalesPriceUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseSalesPricesUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemUnitPriceInclVatUltraOptionSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StockPlaceOnDeliveryNoteUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
