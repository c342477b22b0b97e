Partial Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim DateButton21 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton20 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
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
        Dim PaintElement3 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        Me.GiftcardAccountLabel.Size = New System.Drawing.Size(131, 13)
        Me.GiftcardAccountLabel.TabIndex = 7
        Me.GiftcardAccountLabel.Text = "Försäljning av presentkort:"
        Appearance7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.GiftCertificateAccountNumberUltraComboEditor.Appearance = Appearance7
        Me.GiftCertificateAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GiftCertificateAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.GiftCertificateAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 94)
        Me.GiftCertificateAccountNumberUltraComboEditor.Name = "GiftCertificateAccountNumberUltraComboEditor"
        Me.GiftCertificateAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.GiftCertificateAccountNumberUltraComboEditor.TabIndex = 4
        Me.GiftCertificateAccountNumberUltraComboEditor.Text = "2421"
        '
        'CardAccountLabel
        '
        Me.CardAccountLabel.AutoSize = True
        Me.CardAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CardAccountLabel.Location = New System.Drawing.Point(16, 70)
        Me.CardAccountLabel.Name = "CardAccountLabel"
        Me.CardAccountLabel.Size = New System.Drawing.Size(126, 13)
        Me.CardAccountLabel.TabIndex = 4
        Me.CardAccountLabel.Text = "Kortbetalningar (inlösare):"
        Appearance9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CardPaymentAccountNumberUltraComboEditor.Appearance = Appearance9
        Me.CardPaymentAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CardPaymentAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.CardPaymentAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 67)
        Me.CardPaymentAccountNumberUltraComboEditor.Name = "CardPaymentAccountNumberUltraComboEditor"
        Me.CardPaymentAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.CardPaymentAccountNumberUltraComboEditor.TabIndex = 2
        Me.CardPaymentAccountNumberUltraComboEditor.Text = "1580"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(16, 15)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(176, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Redovisningskonton för dagsavslut:"
        '
        'CashAccountLabel
        '
        Me.CashAccountLabel.AutoSize = True
        Me.CashAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CashAccountLabel.Location = New System.Drawing.Point(16, 42)
        Me.CashAccountLabel.Name = "CashAccountLabel"
        Me.CashAccountLabel.Size = New System.Drawing.Size(56, 13)
        Me.CashAccountLabel.TabIndex = 0
        Me.CashAccountLabel.Text = "Kontanter:"
        Appearance10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CashPaymentAccountNumberUltraComboEditor.Appearance = Appearance10
        Me.CashPaymentAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CashPaymentAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.CashPaymentAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 39)
        Me.CashPaymentAccountNumberUltraComboEditor.Name = "CashPaymentAccountNumberUltraComboEditor"
        Me.CashPaymentAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.CashPaymentAccountNumberUltraComboEditor.TabIndex = 0
        Me.CashPaymentAccountNumberUltraComboEditor.Text = "1910"
        '
        'UltraTabPageControl24
        '
        Me.UltraTabPageControl24.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl24.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl24.Name = "UltraTabPageControl24"
        Me.UltraTabPageControl24.Size = New System.Drawing.Size(893, 669)
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance159.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox2.Appearance = Appearance159
        Me.UltraGroupBox2.Controls.Add(Me.Label14)
        Me.UltraGroupBox2.Controls.Add(Me.LoggKeystrokesCheckBox)
        Me.UltraGroupBox2.Controls.Add(Me.OpenLogFilePathUltraButton)
        Me.UltraGroupBox2.Controls.Add(Me.LoggTextFilenameLabel)
        Me.UltraGroupBox2.Controls.Add(Me.LoggTextFileUltraButton)
        Me.UltraGroupBox2.Controls.Add(Me.Label13)
        Me.UltraGroupBox2.Controls.Add(Me.LoggToUltraComboEditor)
        Me.UltraGroupBox2.Controls.Add(Me.Label5)
        Me.UltraGroupBox2.Controls.Add(Me.LoggWhatUltraComboEditor)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(19, 14)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(871, 638)
        Me.UltraGroupBox2.TabIndex = 42
        Me.UltraGroupBox2.Text = "Logg"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(18, 83)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(87, 13)
        Me.Label14.TabIndex = 82
        Me.Label14.Text = "Vad skall loggas:"
        '
        'LoggKeystrokesCheckBox
        '
        Me.LoggKeystrokesCheckBox.AutoSize = True
        Me.LoggKeystrokesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.LoggKeystrokesCheckBox.Location = New System.Drawing.Point(20, 100)
        Me.LoggKeystrokesCheckBox.Name = "LoggKeystrokesCheckBox"
        Me.LoggKeystrokesCheckBox.Size = New System.Drawing.Size(137, 17)
        Me.LoggKeystrokesCheckBox.TabIndex = 81
        Me.LoggKeystrokesCheckBox.Text = "Alla tangent tryckningar"
        Me.LoggKeystrokesCheckBox.UseVisualStyleBackColor = True
        '
        'OpenLogFilePathUltraButton
        '
        Me.OpenLogFilePathUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OpenLogFilePathUltraButton.Location = New System.Drawing.Point(697, 50)
        Me.OpenLogFilePathUltraButton.Name = "OpenLogFilePathUltraButton"
        Me.OpenLogFilePathUltraButton.Size = New System.Drawing.Size(75, 23)
        Me.OpenLogFilePathUltraButton.TabIndex = 67
        Me.OpenLogFilePathUltraButton.Text = "&Öppna..."
        '
        'LoggTextFilenameLabel
        '
        Me.LoggTextFilenameLabel.AutoSize = True
        Me.LoggTextFilenameLabel.BackColor = System.Drawing.Color.Transparent
        Me.LoggTextFilenameLabel.Location = New System.Drawing.Point(143, 54)
        Me.LoggTextFilenameLabel.Name = "LoggTextFilenameLabel"
        Me.LoggTextFilenameLabel.Size = New System.Drawing.Size(22, 13)
        Me.LoggTextFilenameLabel.TabIndex = 66
        Me.LoggTextFilenameLabel.Text = "C:\"
        '
        'LoggTextFileUltraButton
        '
        Me.LoggTextFileUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LoggTextFileUltraButton.Location = New System.Drawing.Point(779, 50)
        Me.LoggTextFileUltraButton.Name = "LoggTextFileUltraButton"
        Me.LoggTextFileUltraButton.Size = New System.Drawing.Size(75, 23)
        Me.LoggTextFileUltraButton.TabIndex = 65
        Me.LoggTextFileUltraButton.Text = "&Välj katalog..."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(18, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "Spara till:"
        '
        'LoggToUltraComboEditor
        '
        Me.LoggToUltraComboEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LoggToUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = CType(0, Short)
        ValueListItem1.DisplayText = "Loggboken i Windows"
        ValueListItem2.DataValue = CType(1, Short)
        ValueListItem2.DisplayText = "Textfil"
        Me.LoggToUltraComboEditor.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.LoggToUltraComboEditor.Location = New System.Drawing.Point(707, 598)
        Me.LoggToUltraComboEditor.Name = "LoggToUltraComboEditor"
        Me.LoggToUltraComboEditor.Size = New System.Drawing.Size(147, 21)
        Me.LoggToUltraComboEditor.TabIndex = 63
        Me.LoggToUltraComboEditor.Text = "Loggboken i Windows"
        Me.LoggToUltraComboEditor.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(18, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "Typ av logg:"
        '
        'LoggWhatUltraComboEditor
        '
        Me.LoggWhatUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem3.DataValue = CType(0, Short)
        ValueListItem3.DisplayText = "Normal"
        ValueListItem4.DataValue = CType(1, Short)
        ValueListItem4.DisplayText = "Utökad för felsökning"
        Me.LoggWhatUltraComboEditor.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.LoggWhatUltraComboEditor.Location = New System.Drawing.Point(144, 23)
        Me.LoggWhatUltraComboEditor.Name = "LoggWhatUltraComboEditor"
        Me.LoggWhatUltraComboEditor.Size = New System.Drawing.Size(147, 21)
        Me.LoggWhatUltraComboEditor.TabIndex = 0
        Me.LoggWhatUltraComboEditor.Text = "Utökad för felsökning"
        '
        'SettingsOtherUltraTabPageControl
        '
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.Label19)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.IdleShutdownHoursUltraNumericEditor)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.Label20)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.Label18)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.ReceiptUserControlWidthUltraNumericEditor)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.Label16)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.PrintArticleGroupNameOnReceiptCheckBox)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.PrintArticleNoOnReceiptsCheckBox)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.PrintUserSalesOnReportCheckBox)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.PrintArticleGroupStatisticsOnReportCheckBox)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.UseGiftCardsCheckBox)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.IncreaseQuantityCheckBox)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.Label23)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.CashierIDUltraNumericEditor)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.CashierIdSettingsLabel)
        Me.SettingsOtherUltraTabPageControl.Controls.Add(Me.CashShowAmountDialogCheckBox)
        Me.SettingsOtherUltraTabPageControl.Location = New System.Drawing.Point(-10000, -10000)
        Me.SettingsOtherUltraTabPageControl.Name = "SettingsOtherUltraTabPageControl"
        Me.SettingsOtherUltraTabPageControl.Size = New System.Drawing.Size(893, 669)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label19.Location = New System.Drawing.Point(170, 303)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(569, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Kassan stängs som standard ner efter 3 timmar inaktivitet. Om du har få kunder un" & _
            "der dagen kan du öka det här värdet."
        '
        'IdleShutdownHoursUltraNumericEditor
        '
        Appearance14.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.IdleShutdownHoursUltraNumericEditor.Appearance = Appearance14
        Me.IdleShutdownHoursUltraNumericEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.IdleShutdownHoursUltraNumericEditor.Location = New System.Drawing.Point(114, 300)
        Me.IdleShutdownHoursUltraNumericEditor.MaxValue = 10
        Me.IdleShutdownHoursUltraNumericEditor.MinValue = 3
        Me.IdleShutdownHoursUltraNumericEditor.Name = "IdleShutdownHoursUltraNumericEditor"
        Me.IdleShutdownHoursUltraNumericEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.IdleShutdownHoursUltraNumericEditor.Size = New System.Drawing.Size(50, 19)
        Me.IdleShutdownHoursUltraNumericEditor.TabIndex = 11
        Me.IdleShutdownHoursUltraNumericEditor.Value = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(20, 303)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Tid för inaktivitet:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label18.Location = New System.Drawing.Point(305, 260)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(520, 26)
        Me.Label18.TabIndex = 83
        Me.Label18.Text = "Har du en extra bred skärm kan det vara trevligare att öka värdet här så att du s" & _
            "er mer av varans benämning." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Giltiga värden" & _
            " är 370-500."
        '
        'ReceiptUserControlWidthUltraNumericEditor
        '
        Appearance6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.ReceiptUserControlWidthUltraNumericEditor.Appearance = Appearance6
        Me.ReceiptUserControlWidthUltraNumericEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ReceiptUserControlWidthUltraNumericEditor.Location = New System.Drawing.Point(208, 257)
        Me.ReceiptUserControlWidthUltraNumericEditor.MaxValue = 500
        Me.ReceiptUserControlWidthUltraNumericEditor.MinValue = 370
        Me.ReceiptUserControlWidthUltraNumericEditor.Name = "ReceiptUserControlWidthUltraNumericEditor"
        Me.ReceiptUserControlWidthUltraNumericEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ReceiptUserControlWidthUltraNumericEditor.Size = New System.Drawing.Size(91, 19)
        Me.ReceiptUserControlWidthUltraNumericEditor.TabIndex = 9
        Me.ReceiptUserControlWidthUltraNumericEditor.Value = 377
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(20, 260)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(182, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Bredd på kvittodelen på kassabilden:"
        '
        'PrintArticleGroupNameOnReceiptCheckBox
        '
        Me.PrintArticleGroupNameOnReceiptCheckBox.AutoSize = True
        Me.PrintArticleGroupNameOnReceiptCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrintArticleGroupNameOnReceiptCheckBox.Location = New System.Drawing.Point(23, 221)
        Me.PrintArticleGroupNameOnReceiptCheckBox.Name = "PrintArticleGroupNameOnReceiptCheckBox"
        Me.PrintArticleGroupNameOnReceiptCheckBox.Size = New System.Drawing.Size(163, 17)
        Me.PrintArticleGroupNameOnReceiptCheckBox.TabIndex = 7
        Me.PrintArticleGroupNameOnReceiptCheckBox.Text = "Skriv ut varugrupp på kvitton"
        Me.PrintArticleGroupNameOnReceiptCheckBox.UseVisualStyleBackColor = True
        '
        'PrintArticleNoOnReceiptsCheckBox
        '
        Me.PrintArticleNoOnReceiptsCheckBox.AutoSize = True
        Me.PrintArticleNoOnReceiptsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrintArticleNoOnReceiptsCheckBox.Location = New System.Drawing.Point(23, 198)
        Me.PrintArticleNoOnReceiptsCheckBox.Name = "PrintArticleNoOnReceiptsCheckBox"
        Me.PrintArticleNoOnReceiptsCheckBox.Size = New System.Drawing.Size(173, 17)
        Me.PrintArticleNoOnReceiptsCheckBox.TabIndex = 6
        Me.PrintArticleNoOnReceiptsCheckBox.Text = "Skriv ut varunummer på kvitton"
        Me.PrintArticleNoOnReceiptsCheckBox.UseVisualStyleBackColor = True
        '
        'PrintUserSalesOnReportCheckBox
        '
        Me.PrintUserSalesOnReportCheckBox.AutoSize = True
        Me.PrintUserSalesOnReportCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrintUserSalesOnReportCheckBox.Location = New System.Drawing.Point(23, 152)
        Me.PrintUserSalesOnReportCheckBox.Name = "PrintUserSalesOnReportCheckBox"
        Me.PrintUserSalesOnReportCheckBox.Size = New System.Drawing.Size(332, 17)
        Me.PrintUserSalesOnReportCheckBox.TabIndex = 4
        Me.PrintUserSalesOnReportCheckBox.Text = "Skriv ut statistik på försäljning per användare på X och Z rapport."
        Me.PrintUserSalesOnReportCheckBox.UseVisualStyleBackColor = True
        '
        'PrintArticleGroupStatisticsOnReportCheckBox
        '
        Me.PrintArticleGroupStatisticsOnReportCheckBox.AutoSize = True
        Me.PrintArticleGroupStatisticsOnReportCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrintArticleGroupStatisticsOnReportCheckBox.Checked = True
        Me.PrintArticleGroupStatisticsOnReportCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrintArticleGroupStatisticsOnReportCheckBox.Location = New System.Drawing.Point(23, 129)
        Me.PrintArticleGroupStatisticsOnReportCheckBox.Name = "PrintArticleGroupStatisticsOnReportCheckBox"
        Me.PrintArticleGroupStatisticsOnReportCheckBox.Size = New System.Drawing.Size(329, 17)
        Me.PrintArticleGroupStatisticsOnReportCheckBox.TabIndex = 3
        Me.PrintArticleGroupStatisticsOnReportCheckBox.Text = "Skriv ut statistik på försäljning per varugrupp på X och Z rapport."
        Me.PrintArticleGroupStatisticsOnReportCheckBox.UseVisualStyleBackColor = True
        '
        'UseGiftCardsCheckBox
        '
        Me.UseGiftCardsCheckBox.AutoSize = True
        Me.UseGiftCardsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.UseGiftCardsCheckBox.Checked = True
        Me.UseGiftCardsCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseGiftCardsCheckBox.Location = New System.Drawing.Point(23, 175)
        Me.UseGiftCardsCheckBox.Name = "UseGiftCardsCheckBox"
        Me.UseGiftCardsCheckBox.Size = New System.Drawing.Size(179, 17)
        Me.UseGiftCardsCheckBox.TabIndex = 5
        Me.UseGiftCardsCheckBox.Text = "Använd elektroniska presentkort"
        Me.UseGiftCardsCheckBox.UseVisualStyleBackColor = True
        '
        'IncreaseQuantityCheckBox
        '
        Me.IncreaseQuantityCheckBox.AutoSize = True
        Me.IncreaseQuantityCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.IncreaseQuantityCheckBox.Location = New System.Drawing.Point(23, 83)
        Me.IncreaseQuantityCheckBox.Name = "IncreaseQuantityCheckBox"
        Me.IncreaseQuantityCheckBox.Size = New System.Drawing.Size(426, 17)
        Me.IncreaseQuantityCheckBox.TabIndex = 1
        Me.IncreaseQuantityCheckBox.Text = "Skapa inte flera rader om samma vara säljs, utan öka antal på befintlig rad med v" & _
            "aran"
        Me.IncreaseQuantityCheckBox.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label23.Location = New System.Drawing.Point(264, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(572, 58)
        Me.Label23.TabIndex = 72
        Me.Label23.Text = resources.GetString("Label23.Text")
        '
        'CashierIDUltraNumericEditor
        '
        Appearance11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CashierIDUltraNumericEditor.Appearance = Appearance11
        Me.CashierIDUltraNumericEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CashierIDUltraNumericEditor.Location = New System.Drawing.Point(167, 20)
        Me.CashierIDUltraNumericEditor.MaxValue = 999
        Me.CashierIDUltraNumericEditor.MinValue = 1
        Me.CashierIDUltraNumericEditor.Name = "CashierIDUltraNumericEditor"
        Me.CashierIDUltraNumericEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.CashierIDUltraNumericEditor.Size = New System.Drawing.Size(91, 19)
        Me.CashierIDUltraNumericEditor.TabIndex = 0
        Me.CashierIDUltraNumericEditor.Value = 1
        '
        'CashierIdSettingsLabel
        '
        Me.CashierIdSettingsLabel.AutoSize = True
        Me.CashierIdSettingsLabel.BackColor = System.Drawing.Color.Transparent
        Me.CashierIdSettingsLabel.Location = New System.Drawing.Point(20, 23)
        Me.CashierIdSettingsLabel.Name = "CashierIdSettingsLabel"
        Me.CashierIdSettingsLabel.Size = New System.Drawing.Size(115, 13)
        Me.CashierIdSettingsLabel.TabIndex = 71
        Me.CashierIdSettingsLabel.Text = "Kassa nummer (1-999):"
        '
        'CashShowAmountDialogCheckBox
        '
        Me.CashShowAmountDialogCheckBox.AutoSize = True
        Me.CashShowAmountDialogCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.CashShowAmountDialogCheckBox.Checked = True
        Me.CashShowAmountDialogCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CashShowAmountDialogCheckBox.Location = New System.Drawing.Point(23, 106)
        Me.CashShowAmountDialogCheckBox.Name = "CashShowAmountDialogCheckBox"
        Me.CashShowAmountDialogCheckBox.Size = New System.Drawing.Size(765, 17)
        Me.CashShowAmountDialogCheckBox.TabIndex = 2
        Me.CashShowAmountDialogCheckBox.Text = "Ange belopp vid betalsätt kontant. Om du säljer mycket småbelopp och inte vill an" & _
            "ge växel mot kund kan du avmarkera den här rutan för snabbare hantering."
        Me.CashShowAmountDialogCheckBox.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.AutoScroll = True
        Me.UltraTabPageControl9.Controls.Add(Me.XentaAllowCustomerToSetIncard)
        Me.UltraTabPageControl9.Controls.Add(Me.Label27)
        Me.UltraTabPageControl9.Controls.Add(Me.BabsLogFileLabel)
        Me.UltraTabPageControl9.Controls.Add(Me.XentaSetEnglishAtNewRecieptCheckBox)
        Me.UltraTabPageControl9.Controls.Add(Me.BabsLogFileButton)
        Me.UltraTabPageControl9.Controls.Add(Me.TerminalStatusLabel)
        Me.UltraTabPageControl9.Controls.Add(Me.TerminalStatusHeaderLabel)
        Me.UltraTabPageControl9.Controls.Add(Me.TerminalIpLabel)
        Me.UltraTabPageControl9.Controls.Add(Me.TerminalIpNumberUltraMaskedEdit)
        Me.UltraTabPageControl9.Controls.Add(Me.XentaPrintSlip2CheckBox)
        Me.UltraTabPageControl9.Controls.Add(Me.Label10)
        Me.UltraTabPageControl9.Controls.Add(Me.BabsCheckBox)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(893, 669)
        '
        'XentaAllowCustomerToSetIncard
        '
        Me.XentaAllowCustomerToSetIncard.AutoSize = True
        Me.XentaAllowCustomerToSetIncard.BackColor = System.Drawing.Color.Transparent
        Me.XentaAllowCustomerToSetIncard.Location = New System.Drawing.Point(19, 211)
        Me.XentaAllowCustomerToSetIncard.Name = "XentaAllowCustomerToSetIncard"
        Me.XentaAllowCustomerToSetIncard.Size = New System.Drawing.Size(418, 17)
        Me.XentaAllowCustomerToSetIncard.TabIndex = 38
        Me.XentaAllowCustomerToSetIncard.Text = "Tillåt kunderna att sätta i kortet och ange kod innan du som kassör tryckt på Bet" & _
            "ala"
        Me.XentaAllowCustomerToSetIncard.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(16, 254)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(50, 13)
        Me.Label27.TabIndex = 37
        Me.Label27.Text = "Loggfiler:"
        '
        'BabsLogFileLabel
        '
        Me.BabsLogFileLabel.BackColor = System.Drawing.Color.Transparent
        Me.BabsLogFileLabel.Location = New System.Drawing.Point(86, 254)
        Me.BabsLogFileLabel.Name = "BabsLogFileLabel"
        Me.BabsLogFileLabel.Size = New System.Drawing.Size(430, 29)
        Me.BabsLogFileLabel.TabIndex = 5
        Me.BabsLogFileLabel.Text = "C:\"
        '
        'XentaSetEnglishAtNewRecieptCheckBox
        '
        Me.XentaSetEnglishAtNewRecieptCheckBox.AutoSize = True
        Me.XentaSetEnglishAtNewRecieptCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.XentaSetEnglishAtNewRecieptCheckBox.Location = New System.Drawing.Point(19, 188)
        Me.XentaSetEnglishAtNewRecieptCheckBox.Name = "XentaSetEnglishAtNewRecieptCheckBox"
        Me.XentaSetEnglishAtNewRecieptCheckBox.Size = New System.Drawing.Size(220, 17)
        Me.XentaSetEnglishAtNewRecieptCheckBox.TabIndex = 4
        Me.XentaSetEnglishAtNewRecieptCheckBox.Text = "Sätt terminalen till engelska vid nytt kvitto"
        Me.XentaSetEnglishAtNewRecieptCheckBox.UseVisualStyleBackColor = False
        '
        'BabsLogFileButton
        '
        Me.BabsLogFileButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BabsLogFileButton.Location = New System.Drawing.Point(522, 254)
        Me.BabsLogFileButton.Name = "BabsLogFileButton"
        Me.BabsLogFileButton.Size = New System.Drawing.Size(75, 23)
        Me.BabsLogFileButton.TabIndex = 2
        Me.BabsLogFileButton.Text = "&Öppna..."
        '
        'TerminalStatusLabel
        '
        Me.TerminalStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.TerminalStatusLabel.Location = New System.Drawing.Point(86, 122)
        Me.TerminalStatusLabel.Name = "TerminalStatusLabel"
        Me.TerminalStatusLabel.Size = New System.Drawing.Size(274, 27)
        Me.TerminalStatusLabel.TabIndex = 35
        Me.TerminalStatusLabel.Text = "Inte ansluten"
        '
        'TerminalStatusHeaderLabel
        '
        Me.TerminalStatusHeaderLabel.AutoSize = True
        Me.TerminalStatusHeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.TerminalStatusHeaderLabel.Location = New System.Drawing.Point(16, 122)
        Me.TerminalStatusHeaderLabel.Name = "TerminalStatusHeaderLabel"
        Me.TerminalStatusHeaderLabel.Size = New System.Drawing.Size(40, 13)
        Me.TerminalStatusHeaderLabel.TabIndex = 34
        Me.TerminalStatusHeaderLabel.Text = "Status:"
        '
        'TerminalIpLabel
        '
        Me.TerminalIpLabel.AutoSize = True
        Me.TerminalIpLabel.BackColor = System.Drawing.Color.Transparent
        Me.TerminalIpLabel.Location = New System.Drawing.Point(16, 84)
        Me.TerminalIpLabel.Name = "TerminalIpLabel"
        Me.TerminalIpLabel.Size = New System.Drawing.Size(55, 13)
        Me.TerminalIpLabel.TabIndex = 0
        Me.TerminalIpLabel.Text = "IP Adress:"
        '
        'TerminalIpNumberUltraMaskedEdit
        '
        Me.TerminalIpNumberUltraMaskedEdit.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Integer
        Me.TerminalIpNumberUltraMaskedEdit.InputMask = "nnn\.nnn\.nnn\.nnn"
        Me.TerminalIpNumberUltraMaskedEdit.Location = New System.Drawing.Point(89, 79)
        Me.TerminalIpNumberUltraMaskedEdit.Name = "TerminalIpNumberUltraMaskedEdit"
        Me.TerminalIpNumberUltraMaskedEdit.NonAutoSizeHeight = 24
        Me.TerminalIpNumberUltraMaskedEdit.Padding = 3
        Me.TerminalIpNumberUltraMaskedEdit.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TerminalIpNumberUltraMaskedEdit.Size = New System.Drawing.Size(102, 24)
        Me.TerminalIpNumberUltraMaskedEdit.TabIndex = 0
        Me.TerminalIpNumberUltraMaskedEdit.Text = "..."
        '
        'XentaPrintSlip2CheckBox
        '
        Me.XentaPrintSlip2CheckBox.AutoSize = True
        Me.XentaPrintSlip2CheckBox.BackColor = System.Drawing.Color.Transparent
        Me.XentaPrintSlip2CheckBox.Location = New System.Drawing.Point(19, 165)
        Me.XentaPrintSlip2CheckBox.Name = "XentaPrintSlip2CheckBox"
        Me.XentaPrintSlip2CheckBox.Size = New System.Drawing.Size(344, 17)
        Me.XentaPrintSlip2CheckBox.TabIndex = 3
        Me.XentaPrintSlip2CheckBox.Text = "Skriv ut extra slipkvitto till butiken för enklare avstämning av kassan"
        Me.XentaPrintSlip2CheckBox.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(16, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(344, 54)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Här aktiverar du en kort och betalterminal genom att ange den IP adress som din t" & _
            "erminal är ansluten till och kryssa i ""Aktivera..."" och programmet kommer då att f" & _
            "örsöka ansluta till terminalen."
        '
        'BabsCheckBox
        '
        Me.BabsCheckBox.AutoSize = True
        Me.BabsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.BabsCheckBox.Location = New System.Drawing.Point(217, 83)
        Me.BabsCheckBox.Name = "BabsCheckBox"
        Me.BabsCheckBox.Size = New System.Drawing.Size(104, 17)
        Me.BabsCheckBox.TabIndex = 1
        Me.BabsCheckBox.Text = "Aktivera terminal"
        Me.BabsCheckBox.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl19
        '
        Me.UltraTabPageControl19.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl19.Name = "UltraTabPageControl19"
        Me.UltraTabPageControl19.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Padding = New System.Windows.Forms.Padding(16, 12, 12, 12)
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl18
        '
        Me.UltraTabPageControl18.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl18.Name = "UltraTabPageControl18"
        Me.UltraTabPageControl18.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl20
        '
        Me.UltraTabPageControl20.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl20.Name = "UltraTabPageControl20"
        Me.UltraTabPageControl20.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl21
        '
        Me.UltraTabPageControl21.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl21.Name = "UltraTabPageControl21"
        Me.UltraTabPageControl21.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl22
        '
        Me.UltraTabPageControl22.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl22.Name = "UltraTabPageControl22"
        Me.UltraTabPageControl22.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl17
        '
        Me.UltraTabPageControl17.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl17.Name = "UltraTabPageControl17"
        Me.UltraTabPageControl17.Size = New System.Drawing.Size(893, 669)
        '
        'FileUltraTabPageControl
        '
        Me.FileUltraTabPageControl.Location = New System.Drawing.Point(-10000, -10000)
        Me.FileUltraTabPageControl.Name = "FileUltraTabPageControl"
        Me.FileUltraTabPageControl.Padding = New System.Windows.Forms.Padding(1)
        Me.FileUltraTabPageControl.Size = New System.Drawing.Size(1053, 672)
        '
        'UltraTabPageControlForSplitControllerMain
        '
        Me.UltraTabPageControlForSplitControllerMain.Controls.Add(Me.SplitContainerMainInfoTop)
        Me.UltraTabPageControlForSplitControllerMain.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControlForSplitControllerMain.Name = "UltraTabPageControlForSplitControllerMain"
        Me.UltraTabPageControlForSplitControllerMain.Size = New System.Drawing.Size(1053, 672)
        '
        'SplitContainerMainInfoTop
        '
        Me.SplitContainerMainInfoTop.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerMainInfoTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMainInfoTop.IsSplitterFixed = True
        Me.SplitContainerMainInfoTop.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerMainInfoTop.Name = "SplitContainerMainInfoTop"
        Me.SplitContainerMainInfoTop.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMainInfoTop.Panel1
        '
        Me.SplitContainerMainInfoTop.Panel1.Controls.Add(Me.TopInfoPanel)
        Me.SplitContainerMainInfoTop.Panel1MinSize = 28
        '
        'SplitContainerMainInfoTop.Panel2
        '
        Me.SplitContainerMainInfoTop.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerMainInfoTop.Panel2.Controls.Add(Me.SplitContainerMain)
        Me.SplitContainerMainInfoTop.Panel2.Padding = New System.Windows.Forms.Padding(10, 4, 4, 4)
        Me.SplitContainerMainInfoTop.Size = New System.Drawing.Size(1053, 672)
        Me.SplitContainerMainInfoTop.SplitterDistance = 29
        Me.SplitContainerMainInfoTop.SplitterWidth = 1
        Me.SplitContainerMainInfoTop.TabIndex = 2
        Me.SplitContainerMainInfoTop.TabStop = False
        '
        'TopInfoPanel
        '
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance12.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.TopInfoPanel.Appearance = Appearance12
        Me.TopInfoPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'TopInfoPanel.ClientArea
        '
        Me.TopInfoPanel.ClientArea.Controls.Add(Me.TopInfoClosePictureBox)
        Me.TopInfoPanel.ClientArea.Controls.Add(Me.UpdateUltraButton)
        Me.TopInfoPanel.ClientArea.Controls.Add(Me.TopInfoLabel)
        Me.TopInfoPanel.ClientArea.Controls.Add(Me.TopInfoPictureBox)
        Me.TopInfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopInfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopInfoPanel.Name = "TopInfoPanel"
        Me.TopInfoPanel.Size = New System.Drawing.Size(1053, 29)
        Me.TopInfoPanel.TabIndex = 7
        '
        'TopInfoClosePictureBox
        '
        Me.TopInfoClosePictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopInfoClosePictureBox.BackColor = System.Drawing.Color.Transparent
        Me.TopInfoClosePictureBox.Location = New System.Drawing.Point(1023, 5)
        Me.TopInfoClosePictureBox.Name = "TopInfoClosePictureBox"
        Me.TopInfoClosePictureBox.Size = New System.Drawing.Size(16, 16)
        Me.TopInfoClosePictureBox.TabIndex = 3
        Me.TopInfoClosePictureBox.TabStop = False
        '
        'UpdateUltraButton
        '
        Me.UpdateUltraButton.Location = New System.Drawing.Point(442, 2)
        Me.UpdateUltraButton.Name = "UpdateUltraButton"
        Me.UpdateUltraButton.Size = New System.Drawing.Size(94, 23)
        Me.UpdateUltraButton.TabIndex = 2
        Me.UpdateUltraButton.TabStop = False
        Me.UpdateUltraButton.Text = "Uppdatera nu"
        '
        'TopInfoLabel
        '
        Me.TopInfoLabel.AutoSize = True
        Me.TopInfoLabel.Location = New System.Drawing.Point(37, 8)
        Me.TopInfoLabel.Name = "TopInfoLabel"
        Me.TopInfoLabel.Size = New System.Drawing.Size(349, 13)
        Me.TopInfoLabel.TabIndex = 1
        Me.TopInfoLabel.Text = "Den här programvaran får i Norge inte användas från första januari 2019."
        '
        'TopInfoPictureBox
        '
        Me.TopInfoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.TopInfoPictureBox.Location = New System.Drawing.Point(9, 3)
        Me.TopInfoPictureBox.Name = "TopInfoPictureBox"
        Me.TopInfoPictureBox.Size = New System.Drawing.Size(22, 22)
        Me.TopInfoPictureBox.TabIndex = 0
        Me.TopInfoPictureBox.TabStop = False
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.IsSplitterFixed = True
        Me.SplitContainerMain.Location = New System.Drawing.Point(10, 4)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerMain.Panel2.Padding = New System.Windows.Forms.Padding(10, 4, 4, 4)
        Me.SplitContainerMain.Size = New System.Drawing.Size(1039, 634)
        Me.SplitContainerMain.SplitterDistance = 519
        Me.SplitContainerMain.SplitterWidth = 1
        Me.SplitContainerMain.TabIndex = 1
        Me.SplitContainerMain.TabStop = False
        '
        'ArticlesUltraTabPageControl
        '
        Me.ArticlesUltraTabPageControl.Location = New System.Drawing.Point(-10000, -10000)
        Me.ArticlesUltraTabPageControl.Name = "ArticlesUltraTabPageControl"
        Me.ArticlesUltraTabPageControl.Padding = New System.Windows.Forms.Padding(1)
        Me.ArticlesUltraTabPageControl.Size = New System.Drawing.Size(1053, 672)
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(1053, 672)
        '
        'StatUltraTabPageControl
        '
        Me.StatUltraTabPageControl.Controls.Add(Me.StatisticsRoundedUltraPanel)
        Me.StatUltraTabPageControl.Location = New System.Drawing.Point(-10000, -10000)
        Me.StatUltraTabPageControl.Name = "StatUltraTabPageControl"
        Me.StatUltraTabPageControl.Padding = New System.Windows.Forms.Padding(1)
        Me.StatUltraTabPageControl.Size = New System.Drawing.Size(1053, 672)
        '
        'StatisticsRoundedUltraPanel
        '
        Appearance13.BackColor = System.Drawing.Color.White
        Appearance13.BorderColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.StatisticsRoundedUltraPanel.Appearance = Appearance13
        Me.StatisticsRoundedUltraPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        '
        'StatisticsRoundedUltraPanel.ClientArea
        '
        Me.StatisticsRoundedUltraPanel.ClientArea.Controls.Add(Me.StatChartNoDataLabel)
        Me.StatisticsRoundedUltraPanel.ClientArea.Controls.Add(Me.StatCompareUltraComboEditor)
        Me.StatisticsRoundedUltraPanel.ClientArea.Controls.Add(Me.StatToDateUltraCalendarCombo)
        Me.StatisticsRoundedUltraPanel.ClientArea.Controls.Add(Me.StatFromDateUltraCalendarCombo)
        Me.StatisticsRoundedUltraPanel.ClientArea.Controls.Add(Me.StatUltraGrid)
        Me.StatisticsRoundedUltraPanel.ClientArea.Controls.Add(Me.UltraChart1)
        Me.StatisticsRoundedUltraPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatisticsRoundedUltraPanel.Location = New System.Drawing.Point(1, 1)
        Me.StatisticsRoundedUltraPanel.Name = "StatisticsRoundedUltraPanel"
        Me.StatisticsRoundedUltraPanel.Size = New System.Drawing.Size(1051, 670)
        Me.StatisticsRoundedUltraPanel.TabIndex = 3
        '
        'StatChartNoDataLabel
        '
        Me.StatChartNoDataLabel.AutoSize = True
        Me.StatChartNoDataLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.StatChartNoDataLabel.Location = New System.Drawing.Point(42, 38)
        Me.StatChartNoDataLabel.Name = "StatChartNoDataLabel"
        Me.StatChartNoDataLabel.Size = New System.Drawing.Size(114, 13)
        Me.StatChartNoDataLabel.TabIndex = 6
        Me.StatChartNoDataLabel.Text = "StatChartNoDataLabel"
        '
        'StatCompareUltraComboEditor
        '
        Me.StatCompareUltraComboEditor.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.StatCompareUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem5.DataValue = "ValueListItem2"
        ValueListItem5.DisplayText = "(inget)"
        ValueListItem6.DataValue = "ValueListItem0"
        ValueListItem6.DisplayText = "Föregående år"
        ValueListItem7.DataValue = "ValueListItem1"
        ValueListItem7.DisplayText = "Föregående månad"
        Me.StatCompareUltraComboEditor.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7})
        Me.StatCompareUltraComboEditor.Location = New System.Drawing.Point(42, 228)
        Me.StatCompareUltraComboEditor.Name = "StatCompareUltraComboEditor"
        Me.StatCompareUltraComboEditor.Size = New System.Drawing.Size(145, 21)
        Me.StatCompareUltraComboEditor.TabIndex = 5
        '
        'StatToDateUltraCalendarCombo
        '
        Me.StatToDateUltraCalendarCombo.CalendarLook = Me.UltraCalendarLook1
        Me.StatToDateUltraCalendarCombo.DateButtons.Add(DateButton21)
        Me.StatToDateUltraCalendarCombo.Location = New System.Drawing.Point(42, 201)
        Me.StatToDateUltraCalendarCombo.Name = "StatToDateUltraCalendarCombo"
        Me.StatToDateUltraCalendarCombo.NonAutoSizeHeight = 21
        Me.StatToDateUltraCalendarCombo.Size = New System.Drawing.Size(91, 21)
        Me.StatToDateUltraCalendarCombo.TabIndex = 2
        Me.StatToDateUltraCalendarCombo.Value = New Date(2010, 9, 18, 0, 0, 0, 0)
        '
        'UltraCalendarLook1
        '
        Me.UltraCalendarLook1.ViewStyle = Infragistics.Win.UltraWinSchedule.ViewStyle.Office2007
        '
        'StatFromDateUltraCalendarCombo
        '
        Me.StatFromDateUltraCalendarCombo.CalendarLook = Me.UltraCalendarLook1
        Me.StatFromDateUltraCalendarCombo.DateButtons.Add(DateButton20)
        Me.StatFromDateUltraCalendarCombo.Location = New System.Drawing.Point(42, 174)
        Me.StatFromDateUltraCalendarCombo.Name = "StatFromDateUltraCalendarCombo"
        Me.StatFromDateUltraCalendarCombo.NonAutoSizeHeight = 21
        Me.StatFromDateUltraCalendarCombo.Size = New System.Drawing.Size(91, 21)
        Me.StatFromDateUltraCalendarCombo.TabIndex = 1
        Me.StatFromDateUltraCalendarCombo.Value = New Date(2010, 9, 18, 0, 0, 0, 0)
        '
        'StatUltraGrid
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.StatUltraGrid.DisplayLayout.Appearance = Appearance15
        Me.StatUltraGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.StatUltraGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.StatUltraGrid.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.StatUltraGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.StatUltraGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.StatUltraGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.StatUltraGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.StatUltraGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatUltraGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.StatUltraGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.StatUltraGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.StatUltraGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.StatUltraGrid.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.StatUltraGrid.DisplayLayout.Override.CellAppearance = Appearance22
        Me.StatUltraGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.StatUltraGrid.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.StatUltraGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.StatUltraGrid.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.StatUltraGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.StatUltraGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.StatUltraGrid.DisplayLayout.Override.RowAppearance = Appearance25
        Me.StatUltraGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.StatUltraGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.StatUltraGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.StatUltraGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.StatUltraGrid.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.StatUltraGrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatUltraGrid.Location = New System.Drawing.Point(0, 484)
        Me.StatUltraGrid.Name = "StatUltraGrid"
        Me.StatUltraGrid.Size = New System.Drawing.Size(1047, 182)
        Me.StatUltraGrid.TabIndex = 3
        Me.StatUltraGrid.Text = "UltraGrid3"
        '
        'UltraChart1
        '
        Me.UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart
        Me.UltraChart1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraChart1.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement3.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.SolidFill
        PaintElement3.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UltraChart1.Axis.PE = PaintElement3
        Me.UltraChart1.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
    End Sub
End Class
