' The import and export guide's designer part: its wizard pages and their controls are created and put
' in the wizard here, one page after another in the order the guide goes through them.
Partial Class ImportGuideDialog

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardTemplate1 = New BelvoDex.Design.Wizard.WizardTemplate()
        Me.WelcomeDontShowThisPageUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.WelcomeMessageLabel = New System.Windows.Forms.Label()
        Me.WelcomeHeaderLabel = New System.Windows.Forms.Label()
        Me.WelcomePictureBox = New System.Windows.Forms.PictureBox()
        Me.WelcomeWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.DataSourceWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.TemplateOpenWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.DataSourceGroupBox = New System.Windows.Forms.GroupBox()
        Me.DataSourceExcelVersionLabel = New System.Windows.Forms.Label()
        Me.DataSourceExcelVersionComboBox = New System.Windows.Forms.ComboBox()
        Me.DataSourceFileNameLabel = New System.Windows.Forms.Label()
        Me.DataSourceFileNameButton = New System.Windows.Forms.Button()
        Me.DataSourceFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.DataSourceTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.DataSourceTypeLabel = New System.Windows.Forms.Label()
        Me.DataSourceFirstRowHasColumnNamesCheckBox = New System.Windows.Forms.CheckBox()
        Me.TemplateOpenFileNameGroupBox = New System.Windows.Forms.GroupBox()
        Me.TemplateOpenFileNameButton = New System.Windows.Forms.Button()
        Me.TemplateOpenFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.TemplateOpenFileNameLabel = New System.Windows.Forms.Label()
        Me.TemplateOpenInfoLabel = New System.Windows.Forms.Label()
        Me.TargetTableWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.TargetTableComboBox = New System.Windows.Forms.ComboBox()
        Me.TargetTableLabel = New System.Windows.Forms.Label()
        Me.DataSourceOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.TargetUltraGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TargetTableNextLabel = New System.Windows.Forms.Label()
        Me.TargetTableGridHeaderLabel = New System.Windows.Forms.Label()
        Me.DataSourceNextLabel = New System.Windows.Forms.Label()
        Me.TemplateOpenNextLabel = New System.Windows.Forms.Label()
        Me.TemplateSaveWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.TemplateSaveNextLabel = New System.Windows.Forms.Label()
        Me.TemplateSaveGroupBox = New System.Windows.Forms.GroupBox()
        Me.TemplateSaveFileNameButton = New System.Windows.Forms.Button()
        Me.TemplateSaveFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.TemplateSaveFileNameLabel = New System.Windows.Forms.Label()
        Me.TemplateSaveInfoLabel = New System.Windows.Forms.Label()
        Me.TemplateSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.TemplateOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ConfirmWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.ConfirmRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.EventListWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.ErrorWizardPage = New BelvoDex.Design.Wizard.WizardPage()
        Me.ErrorSaveFileNameButton = New System.Windows.Forms.Button()
        Me.ErrorUltraGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ErrorInfoLabel = New System.Windows.Forms.Label()
        Me.ActionInfoLabel = New System.Windows.Forms.Label()
        Me.ExportGroupBox = New System.Windows.Forms.GroupBox()
        Me.ExportFileNameLabel = New System.Windows.Forms.Label()
        Me.ExportFileNameButton = New System.Windows.Forms.Button()
        Me.ExportFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.ExportTableComboBox = New System.Windows.Forms.ComboBox()
        Me.ExportTableLabel = New System.Windows.Forms.Label()
        Me.ActionComboBox = New System.Windows.Forms.ComboBox()
        Me.SieGroupBox = New System.Windows.Forms.GroupBox()
        Me.SieFileNameButton = New System.Windows.Forms.Button()
        Me.SieFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.SieFileNameLabel = New System.Windows.Forms.Label()
        Me.SieToDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.SieToDateLabel = New System.Windows.Forms.Label()
        Me.SieFromDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.SieFromDateLabel = New System.Windows.Forms.Label()
        Me.GroupByDayRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupByPeriodRadioButton = New System.Windows.Forms.RadioButton()
        Me.SieEmailTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.ActionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActionComboBox.Items.AddRange(New Object() {"Importera från Excel", "Exportera till Excel", "Exportera SIE4 fil"})
        Me.DataSourceTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DataSourceTypeComboBox.Items.AddRange(New Object() {"Microsoft Excel fil med varor"})
        Me.DataSourceExcelVersionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DataSourceExcelVersionComboBox.Items.AddRange(New Object() {"Excel 97-2003 (*.xls)", "Excel 2007 (*.xlsx)"})
        Me.SieFromDateLabel.Text = "Från datum:"
        Me.SieToDateLabel.Text = "Till datum:"
        Me.GroupByDayRadioButton.Text = "En verifikation per dag"
        Me.GroupByPeriodRadioButton.Text = "En verifikation för perioden"
        Me.Label3.Text = "Skicka filen till e-post:"
        Me.WelcomeWizardPage.Style = BelvoDex.Design.Wizard.PageStyle.eWPS_Exterior
        Me.WelcomePictureBox.Location = New System.Drawing.Point(0, 0)
        Me.WelcomePictureBox.Size = New System.Drawing.Size(136, 399)
        Me.WelcomePictureBox.Name = "WelcomePictureBox"
        Me.WelcomePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.WelcomeWizardPage.Controls.Add(Me.WelcomePictureBox)
        Me.WelcomeHeaderLabel.Location = New System.Drawing.Point(156, 24)
        Me.WelcomeHeaderLabel.Size = New System.Drawing.Size(540, 30)
        Me.WelcomeHeaderLabel.Name = "WelcomeHeaderLabel"
        Me.WelcomeHeaderLabel.Text = "Välkommen till guiden för import och export"
        Me.WelcomeHeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.WelcomeWizardPage.Controls.Add(Me.WelcomeHeaderLabel)
        Me.WelcomeMessageLabel.Location = New System.Drawing.Point(158, 70)
        Me.WelcomeMessageLabel.Size = New System.Drawing.Size(530, 200)
        Me.WelcomeMessageLabel.Name = "WelcomeMessageLabel"
        Me.WelcomeMessageLabel.Text = "Med den här guiden kan du:" & vbCrLf & vbCrLf & "- importera varor eller kassaknappar från en Excel-fil," & vbCrLf & "- exportera varor, varugrupper eller kassaknappar till en Excel-fil," & vbCrLf & "- exportera försäljningen som en SIE4-fil till bokföringen." & vbCrLf & vbCrLf & "Tryck Nästa för att fortsätta."
        Me.WelcomeWizardPage.Controls.Add(Me.WelcomeMessageLabel)
        Me.WelcomeDontShowThisPageUltraCheckEditor.Location = New System.Drawing.Point(158, 340)
        Me.WelcomeDontShowThisPageUltraCheckEditor.Size = New System.Drawing.Size(400, 22)
        Me.WelcomeDontShowThisPageUltraCheckEditor.Name = "WelcomeDontShowThisPageUltraCheckEditor"
        Me.WelcomeDontShowThisPageUltraCheckEditor.Text = "Visa inte den här sidan igen"
        Me.WelcomeWizardPage.Controls.Add(Me.WelcomeDontShowThisPageUltraCheckEditor)
        Me.TemplateOpenWizardPage.HeaderCaption = "Öppna mall"
        Me.TemplateOpenInfoLabel.Location = New System.Drawing.Point(16, 12)
        Me.TemplateOpenInfoLabel.Size = New System.Drawing.Size(685, 40)
        Me.TemplateOpenInfoLabel.Name = "TemplateOpenInfoLabel"
        Me.TemplateOpenInfoLabel.Text = "Har du sparat en mall med dina val tidigare kan du öppna den här. Annars går du vidare utan mall."
        Me.TemplateOpenWizardPage.Controls.Add(Me.TemplateOpenInfoLabel)
        Me.TemplateOpenFileNameGroupBox.Location = New System.Drawing.Point(16, 60)
        Me.TemplateOpenFileNameGroupBox.Size = New System.Drawing.Size(685, 70)
        Me.TemplateOpenFileNameGroupBox.Name = "TemplateOpenFileNameGroupBox"
        Me.TemplateOpenFileNameGroupBox.Text = "Mall"
        Me.TemplateOpenWizardPage.Controls.Add(Me.TemplateOpenFileNameGroupBox)
        Me.TemplateOpenFileNameLabel.Location = New System.Drawing.Point(12, 30)
        Me.TemplateOpenFileNameLabel.Size = New System.Drawing.Size(90, 20)
        Me.TemplateOpenFileNameLabel.Name = "TemplateOpenFileNameLabel"
        Me.TemplateOpenFileNameLabel.Text = "Filnamn:"
        Me.TemplateOpenFileNameGroupBox.Controls.Add(Me.TemplateOpenFileNameLabel)
        Me.TemplateOpenFileNameTextBox.Location = New System.Drawing.Point(105, 27)
        Me.TemplateOpenFileNameTextBox.Size = New System.Drawing.Size(480, 22)
        Me.TemplateOpenFileNameTextBox.Name = "TemplateOpenFileNameTextBox"
        Me.TemplateOpenFileNameGroupBox.Controls.Add(Me.TemplateOpenFileNameTextBox)
        Me.TemplateOpenFileNameButton.Location = New System.Drawing.Point(592, 25)
        Me.TemplateOpenFileNameButton.Size = New System.Drawing.Size(80, 26)
        Me.TemplateOpenFileNameButton.Name = "TemplateOpenFileNameButton"
        Me.TemplateOpenFileNameButton.Text = "Bläddra..."
        Me.TemplateOpenFileNameGroupBox.Controls.Add(Me.TemplateOpenFileNameButton)
        Me.TemplateOpenNextLabel.Location = New System.Drawing.Point(16, 300)
        Me.TemplateOpenNextLabel.Size = New System.Drawing.Size(685, 20)
        Me.TemplateOpenNextLabel.Name = "TemplateOpenNextLabel"
        Me.TemplateOpenNextLabel.Text = "Tryck Nästa för att fortsätta"
        Me.TemplateOpenWizardPage.Controls.Add(Me.TemplateOpenNextLabel)
        Me.DataSourceWizardPage.HeaderCaption = "Välj vad du vill göra"
        Me.ActionInfoLabel.Location = New System.Drawing.Point(16, 14)
        Me.ActionInfoLabel.Size = New System.Drawing.Size(120, 20)
        Me.ActionInfoLabel.Name = "ActionInfoLabel"
        Me.ActionInfoLabel.Text = "Jag vill:"
        Me.DataSourceWizardPage.Controls.Add(Me.ActionInfoLabel)
        Me.ActionComboBox.Location = New System.Drawing.Point(140, 11)
        Me.ActionComboBox.Size = New System.Drawing.Size(300, 22)
        Me.ActionComboBox.Name = "ActionComboBox"
        Me.DataSourceWizardPage.Controls.Add(Me.ActionComboBox)
        Me.DataSourceGroupBox.Location = New System.Drawing.Point(16, 78)
        Me.DataSourceGroupBox.Size = New System.Drawing.Size(685, 150)
        Me.DataSourceGroupBox.Name = "DataSourceGroupBox"
        Me.DataSourceGroupBox.Text = "Importera från"
        Me.DataSourceWizardPage.Controls.Add(Me.DataSourceGroupBox)
        Me.DataSourceTypeLabel.Location = New System.Drawing.Point(12, 28)
        Me.DataSourceTypeLabel.Size = New System.Drawing.Size(120, 20)
        Me.DataSourceTypeLabel.Name = "DataSourceTypeLabel"
        Me.DataSourceTypeLabel.Text = "Källa:"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceTypeLabel)
        Me.DataSourceTypeComboBox.Location = New System.Drawing.Point(135, 25)
        Me.DataSourceTypeComboBox.Size = New System.Drawing.Size(300, 22)
        Me.DataSourceTypeComboBox.Name = "DataSourceTypeComboBox"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceTypeComboBox)
        Me.DataSourceFileNameLabel.Location = New System.Drawing.Point(12, 58)
        Me.DataSourceFileNameLabel.Size = New System.Drawing.Size(120, 20)
        Me.DataSourceFileNameLabel.Name = "DataSourceFileNameLabel"
        Me.DataSourceFileNameLabel.Text = "Filnamn:"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceFileNameLabel)
        Me.DataSourceFileNameTextBox.Location = New System.Drawing.Point(135, 55)
        Me.DataSourceFileNameTextBox.Size = New System.Drawing.Size(450, 22)
        Me.DataSourceFileNameTextBox.Name = "DataSourceFileNameTextBox"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceFileNameTextBox)
        Me.DataSourceFileNameButton.Location = New System.Drawing.Point(592, 53)
        Me.DataSourceFileNameButton.Size = New System.Drawing.Size(80, 26)
        Me.DataSourceFileNameButton.Name = "DataSourceFileNameButton"
        Me.DataSourceFileNameButton.Text = "Bläddra..."
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceFileNameButton)
        Me.DataSourceExcelVersionLabel.Location = New System.Drawing.Point(12, 88)
        Me.DataSourceExcelVersionLabel.Size = New System.Drawing.Size(120, 20)
        Me.DataSourceExcelVersionLabel.Name = "DataSourceExcelVersionLabel"
        Me.DataSourceExcelVersionLabel.Text = "Excel-version:"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceExcelVersionLabel)
        Me.DataSourceExcelVersionComboBox.Location = New System.Drawing.Point(135, 85)
        Me.DataSourceExcelVersionComboBox.Size = New System.Drawing.Size(200, 22)
        Me.DataSourceExcelVersionComboBox.Name = "DataSourceExcelVersionComboBox"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceExcelVersionComboBox)
        Me.DataSourceFirstRowHasColumnNamesCheckBox.Location = New System.Drawing.Point(135, 115)
        Me.DataSourceFirstRowHasColumnNamesCheckBox.Size = New System.Drawing.Size(400, 22)
        Me.DataSourceFirstRowHasColumnNamesCheckBox.Name = "DataSourceFirstRowHasColumnNamesCheckBox"
        Me.DataSourceFirstRowHasColumnNamesCheckBox.Text = "Första raden innehåller kolumnnamn"
        Me.DataSourceGroupBox.Controls.Add(Me.DataSourceFirstRowHasColumnNamesCheckBox)
        Me.ExportGroupBox.Location = New System.Drawing.Point(16, 78)
        Me.ExportGroupBox.Size = New System.Drawing.Size(685, 100)
        Me.ExportGroupBox.Name = "ExportGroupBox"
        Me.ExportGroupBox.Text = "Exportera till Excel"
        Me.DataSourceWizardPage.Controls.Add(Me.ExportGroupBox)
        Me.ExportTableLabel.Location = New System.Drawing.Point(12, 28)
        Me.ExportTableLabel.Size = New System.Drawing.Size(120, 20)
        Me.ExportTableLabel.Name = "ExportTableLabel"
        Me.ExportTableLabel.Text = "Tabell:"
        Me.ExportGroupBox.Controls.Add(Me.ExportTableLabel)
        Me.ExportTableComboBox.Location = New System.Drawing.Point(135, 25)
        Me.ExportTableComboBox.Size = New System.Drawing.Size(200, 22)
        Me.ExportTableComboBox.Name = "ExportTableComboBox"
        Me.ExportTableComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExportGroupBox.Controls.Add(Me.ExportTableComboBox)
        Me.ExportFileNameLabel.Location = New System.Drawing.Point(12, 58)
        Me.ExportFileNameLabel.Size = New System.Drawing.Size(120, 20)
        Me.ExportFileNameLabel.Name = "ExportFileNameLabel"
        Me.ExportFileNameLabel.Text = "Spara som:"
        Me.ExportGroupBox.Controls.Add(Me.ExportFileNameLabel)
        Me.ExportFileNameTextBox.Location = New System.Drawing.Point(135, 55)
        Me.ExportFileNameTextBox.Size = New System.Drawing.Size(450, 22)
        Me.ExportFileNameTextBox.Name = "ExportFileNameTextBox"
        Me.ExportGroupBox.Controls.Add(Me.ExportFileNameTextBox)
        Me.ExportFileNameButton.Location = New System.Drawing.Point(592, 53)
        Me.ExportFileNameButton.Size = New System.Drawing.Size(80, 26)
        Me.ExportFileNameButton.Name = "ExportFileNameButton"
        Me.ExportFileNameButton.Text = "Bläddra..."
        Me.ExportGroupBox.Controls.Add(Me.ExportFileNameButton)
        Me.SieGroupBox.Location = New System.Drawing.Point(16, 78)
        Me.SieGroupBox.Size = New System.Drawing.Size(685, 190)
        Me.SieGroupBox.Name = "SieGroupBox"
        Me.SieGroupBox.Text = "Exportera SIE4 fil"
        Me.DataSourceWizardPage.Controls.Add(Me.SieGroupBox)
        Me.SieFromDateLabel.Location = New System.Drawing.Point(12, 28)
        Me.SieFromDateLabel.Size = New System.Drawing.Size(120, 20)
        Me.SieFromDateLabel.Name = "SieFromDateLabel"
        Me.SieGroupBox.Controls.Add(Me.SieFromDateLabel)
        Me.SieFromDateTimePicker.Location = New System.Drawing.Point(135, 25)
        Me.SieFromDateTimePicker.Size = New System.Drawing.Size(150, 22)
        Me.SieFromDateTimePicker.Name = "SieFromDateTimePicker"
        Me.SieFromDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.SieGroupBox.Controls.Add(Me.SieFromDateTimePicker)
        Me.SieToDateLabel.Location = New System.Drawing.Point(310, 28)
        Me.SieToDateLabel.Size = New System.Drawing.Size(90, 20)
        Me.SieToDateLabel.Name = "SieToDateLabel"
        Me.SieGroupBox.Controls.Add(Me.SieToDateLabel)
        Me.SieToDateTimePicker.Location = New System.Drawing.Point(405, 25)
        Me.SieToDateTimePicker.Size = New System.Drawing.Size(150, 22)
        Me.SieToDateTimePicker.Name = "SieToDateTimePicker"
        Me.SieToDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.SieGroupBox.Controls.Add(Me.SieToDateTimePicker)
        Me.GroupByDayRadioButton.Location = New System.Drawing.Point(135, 58)
        Me.GroupByDayRadioButton.Size = New System.Drawing.Size(250, 22)
        Me.GroupByDayRadioButton.Name = "GroupByDayRadioButton"
        Me.SieGroupBox.Controls.Add(Me.GroupByDayRadioButton)
        Me.GroupByPeriodRadioButton.Location = New System.Drawing.Point(135, 82)
        Me.GroupByPeriodRadioButton.Size = New System.Drawing.Size(250, 22)
        Me.GroupByPeriodRadioButton.Name = "GroupByPeriodRadioButton"
        Me.SieGroupBox.Controls.Add(Me.GroupByPeriodRadioButton)
        Me.SieFileNameLabel.Location = New System.Drawing.Point(12, 118)
        Me.SieFileNameLabel.Size = New System.Drawing.Size(120, 20)
        Me.SieFileNameLabel.Name = "SieFileNameLabel"
        Me.SieFileNameLabel.Text = "Spara som:"
        Me.SieGroupBox.Controls.Add(Me.SieFileNameLabel)
        Me.SieFileNameTextBox.Location = New System.Drawing.Point(135, 115)
        Me.SieFileNameTextBox.Size = New System.Drawing.Size(450, 22)
        Me.SieFileNameTextBox.Name = "SieFileNameTextBox"
        Me.SieGroupBox.Controls.Add(Me.SieFileNameTextBox)
        Me.SieFileNameButton.Location = New System.Drawing.Point(592, 113)
        Me.SieFileNameButton.Size = New System.Drawing.Size(80, 26)
        Me.SieFileNameButton.Name = "SieFileNameButton"
        Me.SieFileNameButton.Text = "Bläddra..."
        Me.SieGroupBox.Controls.Add(Me.SieFileNameButton)
        Me.Label3.Location = New System.Drawing.Point(12, 150)
        Me.Label3.Size = New System.Drawing.Size(120, 32)
        Me.Label3.Name = "Label3"
        Me.SieGroupBox.Controls.Add(Me.Label3)
        Me.SieEmailTextBox.Location = New System.Drawing.Point(135, 150)
        Me.SieEmailTextBox.Size = New System.Drawing.Size(300, 22)
        Me.SieEmailTextBox.Name = "SieEmailTextBox"
        Me.SieGroupBox.Controls.Add(Me.SieEmailTextBox)
        Me.DataSourceNextLabel.Location = New System.Drawing.Point(16, 300)
        Me.DataSourceNextLabel.Size = New System.Drawing.Size(685, 20)
        Me.DataSourceNextLabel.Name = "DataSourceNextLabel"
        Me.DataSourceWizardPage.Controls.Add(Me.DataSourceNextLabel)
        Me.TargetTableWizardPage.HeaderCaption = "Välj mål och koppla fälten"
        Me.TargetTableLabel.Location = New System.Drawing.Point(16, 14)
        Me.TargetTableLabel.Size = New System.Drawing.Size(120, 20)
        Me.TargetTableLabel.Name = "TargetTableLabel"
        Me.TargetTableLabel.Text = "Måltabell:"
        Me.TargetTableWizardPage.Controls.Add(Me.TargetTableLabel)
        Me.TargetTableComboBox.Location = New System.Drawing.Point(140, 11)
        Me.TargetTableComboBox.Size = New System.Drawing.Size(200, 22)
        Me.TargetTableComboBox.Name = "TargetTableComboBox"
        Me.TargetTableComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetTableWizardPage.Controls.Add(Me.TargetTableComboBox)
        Me.TargetTableGridHeaderLabel.Location = New System.Drawing.Point(16, 44)
        Me.TargetTableGridHeaderLabel.Size = New System.Drawing.Size(685, 20)
        Me.TargetTableGridHeaderLabel.Name = "TargetTableGridHeaderLabel"
        Me.TargetTableGridHeaderLabel.Text = "Välj för varje kolumn i filen vilket fält den ska sparas i:"
        Me.TargetTableWizardPage.Controls.Add(Me.TargetTableGridHeaderLabel)
        Me.TargetUltraGrid.Location = New System.Drawing.Point(16, 66)
        Me.TargetUltraGrid.Size = New System.Drawing.Size(685, 220)
        Me.TargetUltraGrid.Name = "TargetUltraGrid"
        Me.TargetTableWizardPage.Controls.Add(Me.TargetUltraGrid)
        Me.TargetTableNextLabel.Location = New System.Drawing.Point(16, 300)
        Me.TargetTableNextLabel.Size = New System.Drawing.Size(685, 20)
        Me.TargetTableNextLabel.Name = "TargetTableNextLabel"
        Me.TargetTableNextLabel.Text = "Tryck Nästa när fälten är kopplade"
        Me.TargetTableWizardPage.Controls.Add(Me.TargetTableNextLabel)
        Me.TemplateSaveWizardPage.HeaderCaption = "Spara mall"
        Me.TemplateSaveInfoLabel.Location = New System.Drawing.Point(16, 12)
        Me.TemplateSaveInfoLabel.Size = New System.Drawing.Size(685, 40)
        Me.TemplateSaveInfoLabel.Name = "TemplateSaveInfoLabel"
        Me.TemplateSaveInfoLabel.Text = "Spara dina val som en mall om du vill göra samma import igen. Lämna filnamnet tomt om du inte vill spara någon mall."
        Me.TemplateSaveWizardPage.Controls.Add(Me.TemplateSaveInfoLabel)
        Me.TemplateSaveGroupBox.Location = New System.Drawing.Point(16, 60)
        Me.TemplateSaveGroupBox.Size = New System.Drawing.Size(685, 70)
        Me.TemplateSaveGroupBox.Name = "TemplateSaveGroupBox"
        Me.TemplateSaveGroupBox.Text = "Mall"
        Me.TemplateSaveWizardPage.Controls.Add(Me.TemplateSaveGroupBox)
        Me.TemplateSaveFileNameLabel.Location = New System.Drawing.Point(12, 30)
        Me.TemplateSaveFileNameLabel.Size = New System.Drawing.Size(90, 20)
        Me.TemplateSaveFileNameLabel.Name = "TemplateSaveFileNameLabel"
        Me.TemplateSaveFileNameLabel.Text = "Filnamn:"
        Me.TemplateSaveGroupBox.Controls.Add(Me.TemplateSaveFileNameLabel)
        Me.TemplateSaveFileNameTextBox.Location = New System.Drawing.Point(105, 27)
        Me.TemplateSaveFileNameTextBox.Size = New System.Drawing.Size(480, 22)
        Me.TemplateSaveFileNameTextBox.Name = "TemplateSaveFileNameTextBox"
        Me.TemplateSaveGroupBox.Controls.Add(Me.TemplateSaveFileNameTextBox)
        Me.TemplateSaveFileNameButton.Location = New System.Drawing.Point(592, 25)
        Me.TemplateSaveFileNameButton.Size = New System.Drawing.Size(80, 26)
        Me.TemplateSaveFileNameButton.Name = "TemplateSaveFileNameButton"
        Me.TemplateSaveFileNameButton.Text = "Bläddra..."
        Me.TemplateSaveGroupBox.Controls.Add(Me.TemplateSaveFileNameButton)
        Me.TemplateSaveNextLabel.Location = New System.Drawing.Point(16, 300)
        Me.TemplateSaveNextLabel.Size = New System.Drawing.Size(685, 20)
        Me.TemplateSaveNextLabel.Name = "TemplateSaveNextLabel"
        Me.TemplateSaveNextLabel.Text = "Tryck Nästa för att se en sammanfattning"
        Me.TemplateSaveWizardPage.Controls.Add(Me.TemplateSaveNextLabel)
        Me.ConfirmWizardPage.HeaderCaption = "Bekräfta"
        Me.ConfirmRichTextBox.Location = New System.Drawing.Point(16, 12)
        Me.ConfirmRichTextBox.Size = New System.Drawing.Size(685, 290)
        Me.ConfirmRichTextBox.Name = "ConfirmRichTextBox"
        Me.ConfirmRichTextBox.ReadOnly = True
        Me.ConfirmWizardPage.Controls.Add(Me.ConfirmRichTextBox)
        Me.EventListWizardPage.HeaderCaption = "Resultat"
        Me.ErrorWizardPage.HeaderCaption = "Felaktiga rader"
        Me.ErrorInfoLabel.Location = New System.Drawing.Point(16, 12)
        Me.ErrorInfoLabel.Size = New System.Drawing.Size(685, 20)
        Me.ErrorInfoLabel.Name = "ErrorInfoLabel"
        Me.ErrorInfoLabel.Text = "Raderna nedan kunde inte sparas. Rätta dem i filen och importera dem igen."
        Me.ErrorWizardPage.Controls.Add(Me.ErrorInfoLabel)
        Me.ErrorUltraGrid.Location = New System.Drawing.Point(16, 36)
        Me.ErrorUltraGrid.Size = New System.Drawing.Size(685, 230)
        Me.ErrorUltraGrid.Name = "ErrorUltraGrid"
        Me.ErrorWizardPage.Controls.Add(Me.ErrorUltraGrid)
        Me.ErrorSaveFileNameButton.Location = New System.Drawing.Point(561, 272)
        Me.ErrorSaveFileNameButton.Size = New System.Drawing.Size(140, 26)
        Me.ErrorSaveFileNameButton.Name = "ErrorSaveFileNameButton"
        Me.ErrorSaveFileNameButton.Text = "Spara rader..."
        Me.ErrorWizardPage.Controls.Add(Me.ErrorSaveFileNameButton)
        Me.WizardTemplate1.Pages.Add(Me.WelcomeWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.TemplateOpenWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.DataSourceWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.TargetTableWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.TemplateSaveWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.ConfirmWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.EventListWizardPage)
        Me.WizardTemplate1.Pages.Add(Me.ErrorWizardPage)
        Me.WizardTemplate1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientSize = New System.Drawing.Size(720, 520)
        Me.Controls.Add(Me.WizardTemplate1)
        Me.Name = "ImportGuideDialog"
        Me.Text = "Importera och exportera"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

End Class
