Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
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
        Me.UltraTabPageControl4.Controls.Add(Me.DisplayComPortComboBox)
        Me.UltraTabPageControl4.Controls.Add(Me.DisplayCheckBox)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(893, 669)
        '
        'DisplayPortLinkLabel
        '
        Me.DisplayPortLinkLabel.AutoSize = True
        Me.DisplayPortLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.DisplayPortLinkLabel.Location = New System.Drawing.Point(36, 123)
        Me.DisplayPortLinkLabel.Name = "DisplayPortLinkLabel"
        Me.DisplayPortLinkLabel.Size = New System.Drawing.Size(123, 13)
        Me.DisplayPortLinkLabel.TabIndex = 29
        Me.DisplayPortLinkLabel.TabStop = True
        Me.DisplayPortLinkLabel.Text = "Avancerade inställningar"
        '
        'DisplayWelcomeTextBox
        '
        Me.DisplayWelcomeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DisplayWelcomeTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayWelcomeTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DisplayWelcomeTextBox.Location = New System.Drawing.Point(19, 211)
        Me.DisplayWelcomeTextBox.MaxLength = 40
        Me.DisplayWelcomeTextBox.Name = "DisplayWelcomeTextBox"
        Me.DisplayWelcomeTextBox.Size = New System.Drawing.Size(502, 20)
        Me.DisplayWelcomeTextBox.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 195)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(481, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Här anger du en välkomsttext som visas mellan dina kvittoregistreringar. Normalt " &
    "2 rader á 20 tecken."
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(16, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(505, 55)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Här aktiverar du en kunddisplay genom att välja den kommunikationsport som din kun" &
    "ddisplay är ansluten till och kryssa i ""Aktivera...""."
        '
        'DisplayComPortComboBox
        '
        Me.DisplayComPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DisplayComPortComboBox.FormattingEnabled = True
        Me.DisplayComPortComboBox.Location = New System.Drawing.Point(36, 98)
        Me.DisplayComPortComboBox.Name = "DisplayComPortComboBox"
        Me.DisplayComPortComboBox.Size = New System.Drawing.Size(485, 21)
        Me.DisplayComPortComboBox.TabIndex = 2
        '
        'DisplayCheckBox
        '
        Me.DisplayCheckBox.AutoSize = True
        Me.DisplayCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DisplayCheckBox.Location = New System.Drawing.Point(19, 75)
        Me.DisplayCheckBox.Name = "DisplayCheckBox"
        Me.DisplayCheckBox.Size = New System.Drawing.Size(180, 17)
        Me.DisplayCheckBox.TabIndex = 1
        Me.DisplayCheckBox.Text = "Aktivera på kommunikationsport:"
        Me.DisplayCheckBox.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.Label7)
        Me.UltraTabPageControl6.Controls.Add(Me.PrintersComboBox)
        Me.UltraTabPageControl6.Controls.Add(Me.PrinterCheckBox)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(893, 669)
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(16, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(674, 52)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'PrintersComboBox
        '
        Me.PrintersComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintersComboBox.FormattingEnabled = True
        Me.PrintersComboBox.Location = New System.Drawing.Point(176, 67)
        Me.PrintersComboBox.Name = "PrintersComboBox"
        Me.PrintersComboBox.Size = New System.Drawing.Size(346, 21)
        Me.PrintersComboBox.TabIndex = 2
        '
        'PrinterCheckBox
        '
        Me.PrinterCheckBox.AutoSize = True
        Me.PrinterCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrinterCheckBox.Location = New System.Drawing.Point(20, 69)
        Me.PrinterCheckBox.Name = "PrinterCheckBox"
        Me.PrinterCheckBox.Size = New System.Drawing.Size(146, 17)
        Me.PrinterCheckBox.TabIndex = 13
        Me.PrinterCheckBox.Text = "Aktivera blankettskrivare:"
        Me.PrinterCheckBox.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.LogoutInfoLabel)
        Me.UltraTabPageControl10.Controls.Add(Me.LogoutCheckBox)
        Me.UltraTabPageControl10.Controls.Add(Me.LogoutAfterSecondsUltraNumericEditor)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(893, 669)
        '
        'LogoutInfoLabel
        '
        Me.LogoutInfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.LogoutInfoLabel.Location = New System.Drawing.Point(18, 49)
        Me.LogoutInfoLabel.Name = "LogoutInfoLabel"
        Me.LogoutInfoLabel.Size = New System.Drawing.Size(723, 53)
        Me.LogoutInfoLabel.TabIndex = 33
        Me.LogoutInfoLabel.Text = "Kräver att dina användare har en pinkod angiven."&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Tänk på att inte ha samma pinkod på flera användare. P" &
    "rogrammet byter automatiskt användare utifrån pinkod som anges när programmet är " &
    "låst."
        '
        'LogoutCheckBox
        '
        Me.LogoutCheckBox.AutoSize = True
        Me.LogoutCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoutCheckBox.Location = New System.Drawing.Point(21, 27)
        Me.LogoutCheckBox.Name = "LogoutCheckBox"
        Me.LogoutCheckBox.Size = New System.Drawing.Size(291, 17)
        Me.LogoutCheckBox.TabIndex = 32
        Me.LogoutCheckBox.Text = "Lås programmet automatiskt efter antal sekunder (5-600)"
        Me.LogoutCheckBox.UseVisualStyleBackColor = False
        '
        'LogoutAfterSecondsUltraNumericEditor
        '
        Me.LogoutAfterSecondsUltraNumericEditor.Location = New System.Drawing.Point(342, 24)
        Me.LogoutAfterSecondsUltraNumericEditor.MaxValue = 600
        Me.LogoutAfterSecondsUltraNumericEditor.MinValue = 5
        Me.LogoutAfterSecondsUltraNumericEditor.Name = "LogoutAfterSecondsUltraNumericEditor"
        Me.LogoutAfterSecondsUltraNumericEditor.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.LogoutAfterSecondsUltraNumericEditor.Size = New System.Drawing.Size(73, 21)
        Me.LogoutAfterSecondsUltraNumericEditor.TabIndex = 31
        Me.LogoutAfterSecondsUltraNumericEditor.Value = 120
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.ClientCorpNameTextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.Label9)
        Me.UltraTabPageControl3.Controls.Add(Me.Label1)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPostalZipAndCityLabel)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientOrgNumberTextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientOrgNumerLabel)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPhoneTextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPhoneLabel)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPostalCityTextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPostalZipCodeTextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPostalAddress1TextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientPostalAddress1Label)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientNameTextBox)
        Me.UltraTabPageControl3.Controls.Add(Me.ClientNameLabel)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(893, 669)
        '
        'ClientCorpNameTextBox
        '
        Me.ClientCorpNameTextBox.Location = New System.Drawing.Point(149, 38)
        Me.ClientCorpNameTextBox.MaxLength = 50
        Me.ClientCorpNameTextBox.Name = "ClientCorpNameTextBox"
        Me.ClientCorpNameTextBox.Size = New System.Drawing.Size(251, 20)
        Me.ClientCorpNameTextBox.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Juridiskt företagsnamn:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(15, 222)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(637, 36)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Observera att adressen ovan skall anges till den adress där försäljning sker enlig" &
    "t Skatteverkets föreskrifter 28§ SKVFS 2009:1"
        '
        'ClientPostalZipAndCityLabel
        '
        Me.ClientPostalZipAndCityLabel.AutoSize = True
        Me.ClientPostalZipAndCityLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClientPostalZipAndCityLabel.Location = New System.Drawing.Point(15, 93)
        Me.ClientPostalZipAndCityLabel.Name = "ClientPostalZipAndCityLabel"
        Me.ClientPostalZipAndCityLabel.Size = New System.Drawing.Size(76, 13)
        Me.ClientPostalZipAndCityLabel.TabIndex = 5
        Me.ClientPostalZipAndCityLabel.Text = "Postnr och ort:"
        '
        'ClientOrgNumberTextBox
        '
        Me.ClientOrgNumberTextBox.Location = New System.Drawing.Point(149, 168)
        Me.ClientOrgNumberTextBox.MaxLength = 50
        Me.ClientOrgNumberTextBox.Name = "ClientOrgNumberTextBox"
        Me.ClientOrgNumberTextBox.ReadOnly = True
        Me.ClientOrgNumberTextBox.Size = New System.Drawing.Size(123, 20)
        Me.ClientOrgNumberTextBox.TabIndex = 6
        '
        'ClientOrgNumerLabel
        '
        Me.ClientOrgNumerLabel.AutoSize = True
        Me.ClientOrgNumerLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClientOrgNumerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClientOrgNumerLabel.Location = New System.Drawing.Point(15, 171)
        Me.ClientOrgNumerLabel.Name = "ClientOrgNumerLabel"
        Me.ClientOrgNumerLabel.Size = New System.Drawing.Size(111, 13)
        Me.ClientOrgNumerLabel.TabIndex = 14
        Me.ClientOrgNumerLabel.Text = "Organisationsnummer:"
        '
        'ClientPhoneTextBox
        '
        Me.ClientPhoneTextBox.Location = New System.Drawing.Point(149, 130)
        Me.ClientPhoneTextBox.MaxLength = 50
        Me.ClientPhoneTextBox.Name = "ClientPhoneTextBox"
        Me.ClientPhoneTextBox.Size = New System.Drawing.Size(123, 20)
        Me.ClientPhoneTextBox.TabIndex = 5
        '
        'ClientPhoneLabel
        '
        Me.ClientPhoneLabel.AutoSize = True
        Me.ClientPhoneLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClientPhoneLabel.Location = New System.Drawing.Point(15, 133)
        Me.ClientPhoneLabel.Name = "ClientPhoneLabel"
        Me.ClientPhoneLabel.Size = New System.Drawing.Size(46, 13)
        Me.ClientPhoneLabel.TabIndex = 10
        Me.ClientPhoneLabel.Text = "Telefon:"
        '
        'ClientPostalCityTextBox
        '
        Me.ClientPostalCityTextBox.Location = New System.Drawing.Point(232, 90)
        Me.ClientPostalCityTextBox.MaxLength = 50
        Me.ClientPostalCityTextBox.Name = "ClientPostalCityTextBox"
        Me.ClientPostalCityTextBox.Size = New System.Drawing.Size(168, 20)
        Me.ClientPostalCityTextBox.TabIndex = 4
        '
        'ClientPostalZipCodeTextBox
        '
        Me.ClientPostalZipCodeTextBox.Location = New System.Drawing.Point(149, 90)
        Me.ClientPostalZipCodeTextBox.MaxLength = 50
        Me.ClientPostalZipCodeTextBox.Name = "ClientPostalZipCodeTextBox"
        Me.ClientPostalZipCodeTextBox.Size = New System.Drawing.Size(77, 20)
        Me.ClientPostalZipCodeTextBox.TabIndex = 3
        '
        'ClientPostalAddress1TextBox
        '
        Me.ClientPostalAddress1TextBox.Location = New System.Drawing.Point(149, 64)
        Me.ClientPostalAddress1TextBox.MaxLength = 50
        Me.ClientPostalAddress1TextBox.Name = "ClientPostalAddress1TextBox"
        Me.ClientPostalAddress1TextBox.Size = New System.Drawing.Size(251, 20)
        Me.ClientPostalAddress1TextBox.TabIndex = 2
        '
        'ClientPostalAddress1Label
        '
        Me.ClientPostalAddress1Label.AutoSize = True
        Me.ClientPostalAddress1Label.BackColor = System.Drawing.Color.Transparent
        Me.ClientPostalAddress1Label.Location = New System.Drawing.Point(15, 67)
        Me.ClientPostalAddress1Label.Name = "ClientPostalAddress1Label"
        Me.ClientPostalAddress1Label.Size = New System.Drawing.Size(86, 13)
        Me.ClientPostalAddress1Label.TabIndex = 2
        Me.ClientPostalAddress1Label.Text = "Adress på kvitto:"
        '
        'ClientNameTextBox
        '
        Me.ClientNameTextBox.Location = New System.Drawing.Point(149, 12)
        Me.ClientNameTextBox.MaxLength = 50
        Me.ClientNameTextBox.Name = "ClientNameTextBox"
        Me.ClientNameTextBox.Size = New System.Drawing.Size(251, 20)
        Me.ClientNameTextBox.TabIndex = 0
        '
        'ClientNameLabel
        '
        Me.ClientNameLabel.AutoSize = True
        Me.ClientNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClientNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClientNameLabel.Location = New System.Drawing.Point(15, 15)
        Me.ClientNameLabel.Name = "ClientNameLabel"
        Me.ClientNameLabel.Size = New System.Drawing.Size(65, 13)
        Me.ClientNameLabel.TabIndex = 0
        Me.ClientNameLabel.Text = "Butiksnamn:"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.AutoScroll = True
        Me.UltraTabPageControl11.Controls.Add(Me.InvoicePaymentUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CouponNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.GiftcardPurchaseUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.GiftcardAsPaymenAccounttLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.GiftcardPurchaseUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.RoundCardPaymentsCheckBox)
        Me.UltraTabPageControl11.Controls.Add(Me.WeDontUseGiftCardCheckBox)
        Me.UltraTabPageControl11.Controls.Add(Me.WeDontUseCashMoneyCheckBox)
        Me.UltraTabPageControl11.Controls.Add(Me.AutogiroUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CouponAccountUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CouponAccountUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.AutogiroAccountUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.AutogiroAccountUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.InvoiceAccountUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.InvoiceAccountUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.PrintCostAccountsUltraCheckEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.DiffAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.DiffAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.DiffAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.StockAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.StockAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.StockAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat3AccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat2AccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat3AccountNumerUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat2AccountNumerUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat2AccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat3AccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat1AccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat1AccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.Vat1AccountNumerUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.RoundOffAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.RoundOffAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.RoundOffAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.AccountInfoTextLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.AccountSettingsInfoPictureBox)
        Me.UltraTabPageControl11.Controls.Add(Me.AbstractionAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.GiftCertificateAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CardPaymentAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CashPaymentAccountNameUltraTextEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CashWidthrawlAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.AbstractionAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.GiftcardAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.GiftCertificateAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.CardAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.CardPaymentAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Controls.Add(Me.Label17)
        Me.UltraTabPageControl11.Controls.Add(Me.CashAccountLabel)
        Me.UltraTabPageControl11.Controls.Add(Me.CashPaymentAccountNumberUltraComboEditor)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(893, 669)
        '
        'InvoicePaymentUltraTextEditor
        '
        Appearance60.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.InvoicePaymentUltraTextEditor.Appearance = Appearance60
        Me.InvoicePaymentUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.InvoicePaymentUltraTextEditor.Location = New System.Drawing.Point(19, 329)
        Me.InvoicePaymentUltraTextEditor.Name = "InvoicePaymentUltraTextEditor"
        Me.InvoicePaymentUltraTextEditor.Size = New System.Drawing.Size(123, 19)
        Me.InvoicePaymentUltraTextEditor.TabIndex = 22
        Me.InvoicePaymentUltraTextEditor.Text = "Faktura"
        Me.InvoicePaymentUltraTextEditor.Visible = False
        '
        'CouponNameUltraTextEditor
        '
        Appearance61.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CouponNameUltraTextEditor.Appearance = Appearance61
        Me.CouponNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.CouponNameUltraTextEditor.Location = New System.Drawing.Point(19, 379)
        Me.CouponNameUltraTextEditor.Name = "CouponNameUltraTextEditor"
        Me.CouponNameUltraTextEditor.Size = New System.Drawing.Size(123, 19)
        Me.CouponNameUltraTextEditor.TabIndex = 28
        Me.CouponNameUltraTextEditor.Text = "Kuponger"
        Me.CouponNameUltraTextEditor.Visible = False
        '
        'GiftcardPurchaseUltraTextEditor
        '
        Appearance62.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.GiftcardPurchaseUltraTextEditor.Appearance = Appearance62
        Me.GiftcardPurchaseUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.GiftcardPurchaseUltraTextEditor.Location = New System.Drawing.Point(263, 119)
        Me.GiftcardPurchaseUltraTextEditor.Name = "GiftcardPurchaseUltraTextEditor"
        Me.GiftcardPurchaseUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.GiftcardPurchaseUltraTextEditor.TabIndex = 7
        '
        'GiftcardAsPaymenAccounttLabel
        '
        Me.GiftcardAsPaymenAccounttLabel.AutoSize = True
        Me.GiftcardAsPaymenAccounttLabel.BackColor = System.Drawing.Color.Transparent
        Me.GiftcardAsPaymenAccounttLabel.Location = New System.Drawing.Point(16, 123)
        Me.GiftcardAsPaymenAccounttLabel.Name = "GiftcardAsPaymenAccounttLabel"
        Me.GiftcardAsPaymenAccounttLabel.Size = New System.Drawing.Size(140, 13)
        Me.GiftcardAsPaymenAccounttLabel.TabIndex = 69
        Me.GiftcardAsPaymenAccounttLabel.Text = "Presentkort som betalmedel:"
        '
        'GiftcardPurchaseUltraComboEditor
        '
        Appearance63.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.GiftcardPurchaseUltraComboEditor.Appearance = Appearance63
        Me.GiftcardPurchaseUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.GiftcardPurchaseUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.GiftcardPurchaseUltraComboEditor.Location = New System.Drawing.Point(163, 120)
        Me.GiftcardPurchaseUltraComboEditor.Name = "GiftcardPurchaseUltraComboEditor"
        Me.GiftcardPurchaseUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.GiftcardPurchaseUltraComboEditor.TabIndex = 6
        Me.GiftcardPurchaseUltraComboEditor.Text = "2421"
        '
        'AccountContextMenuStrip
        '
        Me.AccountContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.AccountContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveAccountToolStripMenuItem})
        Me.AccountContextMenuStrip.Name = "AccountContextMenuStrip"
        Me.AccountContextMenuStrip.Size = New System.Drawing.Size(111, 26)
        '
        'RemoveAccountToolStripMenuItem
        '
        Me.RemoveAccountToolStripMenuItem.Name = "RemoveAccountToolStripMenuItem"
        Me.RemoveAccountToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.RemoveAccountToolStripMenuItem.Text = "Ta bort"
        '
        'RoundCardPaymentsCheckBox
        '
        Me.RoundCardPaymentsCheckBox.AutoSize = True
        Me.RoundCardPaymentsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.RoundCardPaymentsCheckBox.Location = New System.Drawing.Point(474, 68)
        Me.RoundCardPaymentsCheckBox.Name = "RoundCardPaymentsCheckBox"
        Me.RoundCardPaymentsCheckBox.Size = New System.Drawing.Size(243, 17)
        Me.RoundCardPaymentsCheckBox.TabIndex = 32
        Me.RoundCardPaymentsCheckBox.Text = "Öresavrunda alltid kortbetalningar till hel krona"
        Me.RoundCardPaymentsCheckBox.UseVisualStyleBackColor = True
        '
        'WeDontUseGiftCardCheckBox
        '
        Me.WeDontUseGiftCardCheckBox.AutoSize = True
        Me.WeDontUseGiftCardCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.WeDontUseGiftCardCheckBox.Location = New System.Drawing.Point(474, 95)
        Me.WeDontUseGiftCardCheckBox.Name = "WeDontUseGiftCardCheckBox"
        Me.WeDontUseGiftCardCheckBox.Size = New System.Drawing.Size(159, 17)
        Me.WeDontUseGiftCardCheckBox.TabIndex = 33
        Me.WeDontUseGiftCardCheckBox.Text = "Vi använder inte presentkort"
        Me.WeDontUseGiftCardCheckBox.UseVisualStyleBackColor = True
        '
        'WeDontUseCashMoneyCheckBox
        '
        Me.WeDontUseCashMoneyCheckBox.AutoSize = True
        Me.WeDontUseCashMoneyCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.WeDontUseCashMoneyCheckBox.Location = New System.Drawing.Point(474, 41)
        Me.WeDontUseCashMoneyCheckBox.Name = "WeDontUseCashMoneyCheckBox"
        Me.WeDontUseCashMoneyCheckBox.Size = New System.Drawing.Size(151, 17)
        Me.WeDontUseCashMoneyCheckBox.TabIndex = 31
        Me.WeDontUseCashMoneyCheckBox.Text = "Vi använder inte kontanter"
        Me.WeDontUseCashMoneyCheckBox.UseVisualStyleBackColor = True
        '
        'AutogiroUltraTextEditor
        '
        Appearance64.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AutogiroUltraTextEditor.Appearance = Appearance64
        Me.AutogiroUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.AutogiroUltraTextEditor.Location = New System.Drawing.Point(19, 354)
        Me.AutogiroUltraTextEditor.Name = "AutogiroUltraTextEditor"
        Me.AutogiroUltraTextEditor.Size = New System.Drawing.Size(123, 19)
        Me.AutogiroUltraTextEditor.TabIndex = 25
        Me.AutogiroUltraTextEditor.Text = "Autogiro"
        Me.AutogiroUltraTextEditor.Visible = False
        '
        'CouponAccountUltraTextEditor
        '
        Me.CouponAccountUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.CouponAccountUltraTextEditor.Location = New System.Drawing.Point(263, 379)
        Me.CouponAccountUltraTextEditor.Name = "CouponAccountUltraTextEditor"
        Me.CouponAccountUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.CouponAccountUltraTextEditor.TabIndex = 30
        Me.CouponAccountUltraTextEditor.Visible = False
        '
        'CouponAccountUltraComboEditor
        '
        Appearance65.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CouponAccountUltraComboEditor.Appearance = Appearance65
        Me.CouponAccountUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.CouponAccountUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.CouponAccountUltraComboEditor.Location = New System.Drawing.Point(163, 379)
        Me.CouponAccountUltraComboEditor.Name = "CouponAccountUltraComboEditor"
        Me.CouponAccountUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.CouponAccountUltraComboEditor.TabIndex = 29
        Me.CouponAccountUltraComboEditor.Text = "1583"
        Me.CouponAccountUltraComboEditor.Visible = False
        '
        'AutogiroAccountUltraTextEditor
        '
        Appearance66.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AutogiroAccountUltraTextEditor.Appearance = Appearance66
        Me.AutogiroAccountUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.AutogiroAccountUltraTextEditor.Location = New System.Drawing.Point(263, 354)
        Me.AutogiroAccountUltraTextEditor.Name = "AutogiroAccountUltraTextEditor"
        Me.AutogiroAccountUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.AutogiroAccountUltraTextEditor.TabIndex = 27
        Me.AutogiroAccountUltraTextEditor.Visible = False
        '
        'AutogiroAccountUltraComboEditor
        '
        Appearance67.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AutogiroAccountUltraComboEditor.Appearance = Appearance67
        Me.AutogiroAccountUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.AutogiroAccountUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.AutogiroAccountUltraComboEditor.Location = New System.Drawing.Point(163, 354)
        Me.AutogiroAccountUltraComboEditor.Name = "AutogiroAccountUltraComboEditor"
        Me.AutogiroAccountUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.AutogiroAccountUltraComboEditor.TabIndex = 26
        Me.AutogiroAccountUltraComboEditor.Text = "1582"
        Me.AutogiroAccountUltraComboEditor.Visible = False
        '
        'InvoiceAccountUltraTextEditor
        '
        Appearance68.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.InvoiceAccountUltraTextEditor.Appearance = Appearance68
        Me.InvoiceAccountUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.InvoiceAccountUltraTextEditor.Location = New System.Drawing.Point(263, 329)
        Me.InvoiceAccountUltraTextEditor.Name = "InvoiceAccountUltraTextEditor"
        Me.InvoiceAccountUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.InvoiceAccountUltraTextEditor.TabIndex = 24
        Me.InvoiceAccountUltraTextEditor.Visible = False
        '
        'InvoiceAccountUltraComboEditor
        '
        Appearance69.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.InvoiceAccountUltraComboEditor.Appearance = Appearance69
        Me.InvoiceAccountUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.InvoiceAccountUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.InvoiceAccountUltraComboEditor.Location = New System.Drawing.Point(163, 329)
        Me.InvoiceAccountUltraComboEditor.Name = "InvoiceAccountUltraComboEditor"
        Me.InvoiceAccountUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.InvoiceAccountUltraComboEditor.TabIndex = 23
        Me.InvoiceAccountUltraComboEditor.Text = "1581"
        Me.InvoiceAccountUltraComboEditor.Visible = False
        '
        'PrintCostAccountsUltraCheckEditor
        '
        Me.PrintCostAccountsUltraCheckEditor.BackColor = System.Drawing.Color.Transparent
        Me.PrintCostAccountsUltraCheckEditor.BackColorInternal = System.Drawing.Color.Transparent
        Me.PrintCostAccountsUltraCheckEditor.Location = New System.Drawing.Point(474, 279)
        Me.PrintCostAccountsUltraCheckEditor.Name = "PrintCostAccountsUltraCheckEditor"
        Me.PrintCostAccountsUltraCheckEditor.Size = New System.Drawing.Size(312, 20)
        Me.PrintCostAccountsUltraCheckEditor.TabIndex = 34
        Me.PrintCostAccountsUltraCheckEditor.Text = "Skriv ut lagerkontering och varukostnad på dagsrapport"
        '
        'DiffAccountNameUltraTextEditor
        '
        Appearance70.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.DiffAccountNameUltraTextEditor.Appearance = Appearance70
        Me.DiffAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.DiffAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 304)
        Me.DiffAccountNameUltraTextEditor.Name = "DiffAccountNameUltraTextEditor"
        Me.DiffAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.DiffAccountNameUltraTextEditor.TabIndex = 21
        '
        'DiffAccountLabel
        '
        Me.DiffAccountLabel.AutoSize = True
        Me.DiffAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.DiffAccountLabel.Location = New System.Drawing.Point(16, 307)
        Me.DiffAccountLabel.Name = "DiffAccountLabel"
        Me.DiffAccountLabel.Size = New System.Drawing.Size(86, 13)
        Me.DiffAccountLabel.TabIndex = 52
        Me.DiffAccountLabel.Text = "Observation/diff:"
        '
        'DiffAccountNumberUltraComboEditor
        '
        Appearance71.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.DiffAccountNumberUltraComboEditor.Appearance = Appearance71
        Me.DiffAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.DiffAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.DiffAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 304)
        Me.DiffAccountNumberUltraComboEditor.Name = "DiffAccountNumberUltraComboEditor"
        Me.DiffAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.DiffAccountNumberUltraComboEditor.TabIndex = 20
        Me.DiffAccountNumberUltraComboEditor.Text = "1399"
        '
        'StockAccountNameUltraTextEditor
        '
        Appearance72.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.StockAccountNameUltraTextEditor.Appearance = Appearance72
        Me.StockAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.StockAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 279)
        Me.StockAccountNameUltraTextEditor.Name = "StockAccountNameUltraTextEditor"
        Me.StockAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.StockAccountNameUltraTextEditor.TabIndex = 19
        '
        'StockAccountLabel
        '
        Me.StockAccountLabel.AutoSize = True
        Me.StockAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.StockAccountLabel.Location = New System.Drawing.Point(16, 282)
        Me.StockAccountLabel.Name = "StockAccountLabel"
        Me.StockAccountLabel.Size = New System.Drawing.Size(64, 13)
        Me.StockAccountLabel.TabIndex = 49
        Me.StockAccountLabel.Text = "Lagerkonto:"
        '
        'StockAccountNumberUltraComboEditor
        '
        Appearance73.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.StockAccountNumberUltraComboEditor.Appearance = Appearance73
        Me.StockAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.StockAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.StockAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 279)
        Me.StockAccountNumberUltraComboEditor.Name = "StockAccountNumberUltraComboEditor"
        Me.StockAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.StockAccountNumberUltraComboEditor.TabIndex = 18
        Me.StockAccountNumberUltraComboEditor.Text = "1400"
        '
        'Vat3AccountLabel
        '
        Me.Vat3AccountLabel.AutoSize = True
        Me.Vat3AccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.Vat3AccountLabel.Location = New System.Drawing.Point(16, 258)
        Me.Vat3AccountLabel.Name = "Vat3AccountLabel"
        Me.Vat3AccountLabel.Size = New System.Drawing.Size(104, 13)
        Me.Vat3AccountLabel.TabIndex = 24
        Me.Vat3AccountLabel.Text = "Utgående moms 6%:"
        '
        'Vat2AccountLabel
        '
        Me.Vat2AccountLabel.AutoSize = True
        Me.Vat2AccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.Vat2AccountLabel.Location = New System.Drawing.Point(16, 231)
        Me.Vat2AccountLabel.Name = "Vat2AccountLabel"
        Me.Vat2AccountLabel.Size = New System.Drawing.Size(110, 13)
        Me.Vat2AccountLabel.TabIndex = 19
        Me.Vat2AccountLabel.Text = "Utgående moms 12%:"
        '
        'Vat3AccountNumerUltraComboEditor
        '
        Appearance74.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.Vat3AccountNumerUltraComboEditor.Appearance = Appearance74
        Me.Vat3AccountNumerUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.Vat3AccountNumerUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.Vat3AccountNumerUltraComboEditor.Location = New System.Drawing.Point(163, 255)
        Me.Vat3AccountNumerUltraComboEditor.Name = "Vat3AccountNumerUltraComboEditor"
        Me.Vat3AccountNumerUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.Vat3AccountNumerUltraComboEditor.TabIndex = 16
        Me.Vat3AccountNumerUltraComboEditor.Text = "2630"
        '
        'Vat2AccountNumerUltraComboEditor
        '
        Appearance75.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.Vat2AccountNumerUltraComboEditor.Appearance = Appearance75
        Me.Vat2AccountNumerUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.Vat2AccountNumerUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.Vat2AccountNumerUltraComboEditor.Location = New System.Drawing.Point(163, 228)
        Me.Vat2AccountNumerUltraComboEditor.Name = "Vat2AccountNumerUltraComboEditor"
        Me.Vat2AccountNumerUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.Vat2AccountNumerUltraComboEditor.TabIndex = 14
        Me.Vat2AccountNumerUltraComboEditor.Text = "2620"
        '
        'Vat2AccountNameUltraTextEditor
        '
        Appearance76.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.Vat2AccountNameUltraTextEditor.Appearance = Appearance76
        Me.Vat2AccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.Vat2AccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 227)
        Me.Vat2AccountNameUltraTextEditor.Name = "Vat2AccountNameUltraTextEditor"
        Me.Vat2AccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.Vat2AccountNameUltraTextEditor.TabIndex = 15
        '
        'Vat3AccountNameUltraTextEditor
        '
        Appearance77.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.Vat3AccountNameUltraTextEditor.Appearance = Appearance77
        Me.Vat3AccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.Vat3AccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 254)
        Me.Vat3AccountNameUltraTextEditor.Name = "Vat3AccountNameUltraTextEditor"
        Me.Vat3AccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.Vat3AccountNameUltraTextEditor.TabIndex = 17
        '
        'Vat1AccountNameUltraTextEditor
        '
        Appearance78.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.Vat1AccountNameUltraTextEditor.Appearance = Appearance78
        Me.Vat1AccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.Vat1AccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 200)
        Me.Vat1AccountNameUltraTextEditor.Name = "Vat1AccountNameUltraTextEditor"
        Me.Vat1AccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.Vat1AccountNameUltraTextEditor.TabIndex = 13
        '
        'Vat1AccountLabel
        '
        Me.Vat1AccountLabel.AutoSize = True
        Me.Vat1AccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.Vat1AccountLabel.Location = New System.Drawing.Point(16, 204)
        Me.Vat1AccountLabel.Name = "Vat1AccountLabel"
        Me.Vat1AccountLabel.Size = New System.Drawing.Size(110, 13)
        Me.Vat1AccountLabel.TabIndex = 16
        Me.Vat1AccountLabel.Text = "Utgående moms 25%:"
        '
        'Vat1AccountNumerUltraComboEditor
        '
        Appearance79.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.Vat1AccountNumerUltraComboEditor.Appearance = Appearance79
        Me.Vat1AccountNumerUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.Vat1AccountNumerUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.Vat1AccountNumerUltraComboEditor.Location = New System.Drawing.Point(163, 201)
        Me.Vat1AccountNumerUltraComboEditor.Name = "Vat1AccountNumerUltraComboEditor"
        Me.Vat1AccountNumerUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.Vat1AccountNumerUltraComboEditor.TabIndex = 12
        Me.Vat1AccountNumerUltraComboEditor.Text = "2610"
        '
        'RoundOffAccountNameUltraTextEditor
        '
        Appearance80.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.RoundOffAccountNameUltraTextEditor.Appearance = Appearance80
        Me.RoundOffAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.RoundOffAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 173)
        Me.RoundOffAccountNameUltraTextEditor.Name = "RoundOffAccountNameUltraTextEditor"
        Me.RoundOffAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.RoundOffAccountNameUltraTextEditor.TabIndex = 11
        '
        'RoundOffAccountLabel
        '
        Me.RoundOffAccountLabel.AutoSize = True
        Me.RoundOffAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.RoundOffAccountLabel.Location = New System.Drawing.Point(16, 177)
        Me.RoundOffAccountLabel.Name = "RoundOffAccountLabel"
        Me.RoundOffAccountLabel.Size = New System.Drawing.Size(77, 13)
        Me.RoundOffAccountLabel.TabIndex = 13
        Me.RoundOffAccountLabel.Text = "Öresutjämning:"
        '
        'RoundOffAccountNumberUltraComboEditor
        '
        Appearance81.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.RoundOffAccountNumberUltraComboEditor.Appearance = Appearance81
        Me.RoundOffAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.RoundOffAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.RoundOffAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 174)
        Me.RoundOffAccountNumberUltraComboEditor.Name = "RoundOffAccountNumberUltraComboEditor"
        Me.RoundOffAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.RoundOffAccountNumberUltraComboEditor.TabIndex = 10
        Me.RoundOffAccountNumberUltraComboEditor.Text = "3740"
        '
        'AccountInfoTextLabel
        '
        Me.AccountInfoTextLabel.BackColor = System.Drawing.Color.Transparent
        Me.AccountInfoTextLabel.Location = New System.Drawing.Point(496, 149)
        Me.AccountInfoTextLabel.Name = "AccountInfoTextLabel"
        Me.AccountInfoTextLabel.Size = New System.Drawing.Size(335, 125)
        Me.AccountInfoTextLabel.TabIndex = 45
        Me.AccountInfoTextLabel.Text = resources.GetString("AccountInfoTextLabel.Text")
        '
        'AccountSettingsInfoPictureBox
        '
        Me.AccountSettingsInfoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.AccountSettingsInfoPictureBox.Image = My.Resources.Resources.about
        Me.AccountSettingsInfoPictureBox.Location = New System.Drawing.Point(474, 149)
        Me.AccountSettingsInfoPictureBox.Name = "AccountSettingsInfoPictureBox"
        Me.AccountSettingsInfoPictureBox.Size = New System.Drawing.Size(34, 16)
        Me.AccountSettingsInfoPictureBox.TabIndex = 44
        Me.AccountSettingsInfoPictureBox.TabStop = False
        '
        'AbstractionAccountNameUltraTextEditor
        '
        Appearance82.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AbstractionAccountNameUltraTextEditor.Appearance = Appearance82
        Me.AbstractionAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.AbstractionAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 146)
        Me.AbstractionAccountNameUltraTextEditor.Name = "AbstractionAccountNameUltraTextEditor"
        Me.AbstractionAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.AbstractionAccountNameUltraTextEditor.TabIndex = 9
        '
        'GiftCertificateAccountNameUltraTextEditor
        '
        Appearance83.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.GiftCertificateAccountNameUltraTextEditor.Appearance = Appearance83
        Me.GiftCertificateAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.GiftCertificateAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 93)
        Me.GiftCertificateAccountNameUltraTextEditor.Name = "GiftCertificateAccountNameUltraTextEditor"
        Me.GiftCertificateAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.GiftCertificateAccountNameUltraTextEditor.TabIndex = 5
        '
        'CardPaymentAccountNameUltraTextEditor
        '
        Appearance84.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CardPaymentAccountNameUltraTextEditor.Appearance = Appearance84
        Me.CardPaymentAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.CardPaymentAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 66)
        Me.CardPaymentAccountNameUltraTextEditor.Name = "CardPaymentAccountNameUltraTextEditor"
        Me.CardPaymentAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.CardPaymentAccountNameUltraTextEditor.TabIndex = 3
        '
        'CashPaymentAccountNameUltraTextEditor
        '
        Appearance85.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CashPaymentAccountNameUltraTextEditor.Appearance = Appearance85
        Me.CashPaymentAccountNameUltraTextEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.CashPaymentAccountNameUltraTextEditor.Location = New System.Drawing.Point(263, 39)
        Me.CashPaymentAccountNameUltraTextEditor.Name = "CashPaymentAccountNameUltraTextEditor"
        Me.CashPaymentAccountNameUltraTextEditor.Size = New System.Drawing.Size(195, 19)
        Me.CashPaymentAccountNameUltraTextEditor.TabIndex = 1
        '
        'CashWidthrawlAccountLabel
        '
        Me.CashWidthrawlAccountLabel.AutoSize = True
        Me.CashWidthrawlAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CashWidthrawlAccountLabel.Location = New System.Drawing.Point(16, 150)
        Me.CashWidthrawlAccountLabel.Name = "CashWidthrawlAccountLabel"
        Me.CashWidthrawlAccountLabel.Size = New System.Drawing.Size(41, 13)
        Me.CashWidthrawlAccountLabel.TabIndex = 10
        Me.CashWidthrawlAccountLabel.Text = "Utlägg:"
        '
        'AbstractionAccountNumberUltraComboEditor
        '
        Appearance86.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AbstractionAccountNumberUltraComboEditor.Appearance = Appearance86
        Me.AbstractionAccountNumberUltraComboEditor.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Single]
        Me.AbstractionAccountNumberUltraComboEditor.ContextMenuStrip = Me.AccountContextMenuStrip
        Me.AbstractionAccountNumberUltraComboEditor.Location = New System.Drawing.Point(163, 147)
        Me.AbstractionAccountNumberUltraComboEditor.Name = "AbstractionAccountNumberUltraComboEditor"
        Me.AbstractionAccountNumberUltraComboEditor.Size = New System.Drawing.Size(94, 19)
        Me.AbstractionAccountNumberUltraComboEditor.TabIndex = 8
        Me.AbstractionAccountNumberUltraComboEditor.Text = "1689"
        '
        'GiftcardAccountLabel
        '
        Me.GiftcardAccountLabel.AutoSize = True
        Me.GiftcardAccountLabel.BackColor = System.Drawing.Color.Transparent
        Me.GiftcardAccountLabel.Location = New System.Drawing.Point(16, 97)
        Me.GiftcardAccountLabel.Name = "GiftcardAccountLabel"
    End Sub

End Class
