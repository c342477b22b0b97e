' Runs a wizard dialog that can import Excel data, export tables, or write a SIE file for a date
' range. Load builds its state: it restores settings from
' HKEY_CURRENT_USER\Software\BelvoDex\Common, fills the combo boxes and file dialogs, builds an
' in-memory table of importable target fields, and docks a progress event list into its wizard
' page. FormClosed writes the same settings back, so the values a user leaves behind are restored
' on the next open. The Finish handler chooses its action by which group box is currently visible.
Imports Infragistics.Win.UltraWinGrid
Imports System.IO

Partial Public Class ImportGuideDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents SieFromDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents SieFromDateLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Finish reads these two buttons to pick the grouping. Their checked states are saved and
    ''' restored as two separate registry values.
    ''' </summary>
    Friend WithEvents GroupByDayRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupByPeriodRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SieEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Properties
    Private myClientName As String = ""                         'The name of the targeted/calling BelvoDex Client
    Private myImportToTableName As String = ""                  'BelvoDex table to import to

    Private myTargetDefinitionTable As DataTable = Nothing      'This table contains all fields that can be imported to
    Private mySourceTable As DataTable = Nothing                'This table contains all fields the user is importing from

    Private mySourceRowIndex As Integer = 1                     'Current SourceRow being imported
    Private mySourceErrorTable As DataTable = Nothing           'This table will contain rows and error that was not possible to import

    Private myEventList As Design.EventList = Nothing           'This control shows progress, errors etc.

    'Flags
    Private myIsInExportMode As Boolean = False                 'Exporter from a table to an Excel sheet

    'Shared components
    Private myFileSaveDialog As SaveFileDialog = Nothing        'Dialog to get a filename to save to    

    'Import grid
    Private WithEvents myColummComboBox As ComboBox = Nothing   'ComboBox that is temp placed inside a grid cell
    Private myComboBoxCollection As New Collection              'Collection of comboboxes inside grid to get index for Clear from anonymous event handler
    ''' <summary>
    ''' This text is also the first row of the target definition table, so picking it in a grid
    ''' combo marks a source column as not imported.
    ''' </summary>
    Const myColumnNotToBeImportedText As String = "(välj kolumn)"
    Private myActiveCell As UltraGridCell = Nothing             'Active cell when ComboBox is dropped down
    ''' <summary>
    ''' Evaluated once per instance, and IIf's Object result is converted to Integer. With the
    ''' VALNONIA licence it gives 13, the count of importable fields the licence adds to the target
    ''' table (8 + 5). Without it, it gives 8.
    ''' </summary>
    Private myNoOfImportColumnsToShowInGrid As Integer = IIf(LicenseInfo.IsAppPresent("VALNONIA"), 13, 8)

    'SIE Info
    Dim FileWriter As StreamWriter = Nothing
    Dim SoftwareName As String = String.Empty
    Dim SoftwareVersion As String = String.Empty
    Dim CompanyName As String = String.Empty
    Dim UserID As String = String.Empty
    Dim UnbalancedVerificationsID As New Collection
    Dim UnbalancedVerificationBlocks As String = String.Empty
    Dim ObservationAccountNumber As String = "1399"

    ''' <summary>
    ''' Defaults to the user's Documents folder. Load replaces it only when the saved SIE file name
    ''' still points to an existing file.
    ''' </summary>
    Private mySieExportPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    Private mySieFileName As String = ""

    ''' <summary>
    ''' The version is stored in Globals.Version, so anything else reading that value sees it as
    ''' soon as this dialog is constructed.
    ''' </summary>
    Public Sub New(clientName As String, version As String, Optional importToTableName As String = "")
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        myImportToTableName = importToTableName
        myClientName = clientName
        Globals.Version = version

        ' Toggling Dock away from Fill and back, with refreshes in between, makes the wizard lay
        ' itself out again against the form's size after InitializeComponent.
        With WizardTemplate1
            .Dock = DockStyle.None
            Me.Refresh()
            .Dock = DockStyle.Fill
            .Refresh()
        End With
        ' While a debugger is attached, the dialog is not kept above other windows.
        If Debugger.IsAttached Then TopMost = False
    End Sub

    ''' <summary>
    ''' Runs on every close, including Cancel. Any registry failure is swallowed so closing cannot
    ''' fail. Dates are written as text in the current culture's format and parsed back with CDate
    ''' in Load.
    ''' </summary>
    Private Sub ImportDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportNotShowStartPage", WelcomeDontShowThisPageUltraCheckEditor.Checked)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportTemplateFileName", TemplateSaveFileNameTextBox.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportActionSelectedIndex", ActionComboBox.SelectedIndex)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportFromDate", SieFromDateTimePicker.Value.ToString)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportToDate", SieToDateTimePicker.Value.ToString)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportFileName", SieFileNameTextBox.Text)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportGroupByPeriod", GroupByPeriodRadioButton.Checked)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportGroupByDay", GroupByDayRadioButton.Checked)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SendSieFileToEmail", SieEmailTextBox.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ImportDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With WizardTemplate1
                .Dock = DockStyle.Fill
            End With

            ' The key is opened writable only to test that it exists. If it does not, writing one
            ' value creates it; if it does, the handle is closed at once.
            Dim myRegistryKey As Microsoft.Win32.RegistryKey = Core.Tools.OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, "Software\BelvoDex\Common", True)
            If myRegistryKey Is Nothing Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportNotShowStartPage", WelcomeDontShowThisPageUltraCheckEditor.Checked)
            Else
                myRegistryKey.Close()
            End If

            WelcomePictureBox.Image = Framework.UI.Images.Image.GetImageByName("sqlsplash_136x399px")
            ' A missing value reads as False, so the welcome page is shown by default.
            WelcomeDontShowThisPageUltraCheckEditor.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportNotShowStartPage", False))

            Dim openString As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportTemplateFileName", ""))

            'Init OpenFileDialog
            Dim myFile As String = ""
            Dim myPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex"
            ' Both template dialogs start in Documents\BelvoDex with no file name. A saved
            ' template path that still exists supplies both folder and file name; the text box
            ' shows the saved string even when the file is gone.
            If openString.Length > 0 Then
                If File.Exists(openString) Then
                    myPath = Path.GetDirectoryName(openString)
                    myFile = Path.GetFileName(openString)
                Else
                    myFile = ""
                End If
            End If
            Me.TemplateOpenFileNameTextBox.Text = openString

            With TemplateOpenFileDialog
                .Filter = "BelvoDex Importmallar (*.xml)|*.xml|Alla filer (*.*)|*.*"
                .DefaultExt = "xml"
                .Title = "Öppna"
                .FileName = myFile
                .InitialDirectory = myPath
            End With

            With DataSourceTypeComboBox
                .SelectedIndex = 0
                .Items.Add("Exportera från " & myClientName)
            End With

            ' IndexOf returns -1 when the text is empty or has no "xlsx", giving index 0. For
            ' "C:\a.xlsx" it returns 5, giving index 1.
            DataSourceExcelVersionComboBox.SelectedIndex = IIf(DataSourceFileNameTextBox.Text.IndexOf("xlsx") > 0, 1, 0)

            'Init OpenFileDialog
            With DataSourceOpenFileDialog
                .Filter = "Microsoft Excel (*.xls, *.xlsx)|*.xls*|Alla filer (*.*)|*.*"
                .DefaultExt = "xls"
                .Title = "Öppna"
                .FileName = ""
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End With

            DataSourceFirstRowHasColumnNamesCheckBox.Checked = True

            ' The list is rebuilt from scratch here, so it always ends with exactly these two
            ' Excel entries and the first one selected.
            With DataSourceTypeComboBox
                .Items.Clear()
                .Items.Add("Microsoft Excel fil med varor")
                .Items.Add("Microsoft Excel fil med kassaknappar")
                .SelectedIndex = 0
            End With

            DataSourceGroupBox.Location = New Point(16, 78)

            With ExportTableComboBox
                .Items.Clear()
                .Items.Add("Varor")
                .Items.Add("Varugrupper")
                .Items.Add("Kassaknappar")
                .SelectedIndex = 0
            End With

            With TargetTableComboBox
                .Items.Add("Varor")
                .SelectedIndex = 0
            End With

            'Just a hint, not translated (hard-coded) for selected table (Containing friendly name and target table field name
            myTargetDefinitionTable = New DataTable("TargetDefinition")
            With myTargetDefinitionTable
                With .Columns
                    .Add(New DataColumn("FriendlyName", GetType(String)))
                    .Add(New DataColumn("FieldName", GetType(String)))
                End With
                With .Rows
                    .Add(myColumnNotToBeImportedText, "")
                    .Add("Varunummer", "")
                    .Add("Benämning", "")
                    .Add("Enhet", "")
                    .Add("Inköpspris exkl moms", "")
                    .Add("Försäljningspris inkl moms", "")
                    .Add("Streckkod", "")
                    .Add("Varugrupp", "")
                    .Add("Antal i lager", "")
                    If LicenseInfo.IsAppPresent("VALNONIA") Then
                        .Add("Aktiv", "")
                        .Add("Varmbong", "")
                        .Add("Tillagas", "")
                        .Add("Ingen rabatt", "")
                        .Add("Reklamtext", "")
                    End If
                End With
            End With

            'Init SaveFileDialog
            With TemplateSaveFileDialog
                .Filter = "BelvoDex Importmallar (*.xml)|*.xml"
                .DefaultExt = "xml"
                .Title = "Spara som"
                .FileName = myFile
                .InitialDirectory = myPath
            End With

            ' Created in code rather than by the designer, then docked to fill its page.
            ' UpdateDelay comes from the Settings registry area and defaults to 300.
            myEventList = New Design.EventList
            EventListWizardPage.Controls.Add(myEventList)
            With myEventList
                .Dock = System.Windows.Forms.DockStyle.Fill
                .ProgressIcon = BelvoDex.Design.EventList.Status.Empty
                .UpdateDelay = CInt(Core.Tools.GetRegistryValue("UpdateDelay", 300, "Settings", "BelvoDex"))
                .AutoSize = True
            End With

            TemplateSaveFileNameTextBox.Text = ""

            ' When the user has chosen to skip the welcome page, the wizard opens directly on page
            ' 1.
            If WelcomeDontShowThisPageUltraCheckEditor.Checked Then
                WizardTemplate1.GotoPage(1)
            End If

            'Check if user has defined a filename default
            Dim myExportPath As String = Core.Tools.GetRegistryValue("SieExportFileName", "", "Common", "BelvoDex").ToString()
            If myExportPath.Length > 0 Then
                If File.Exists(myExportPath) Then
                    mySieExportPath = Path.GetDirectoryName(myExportPath)
                End If
            End If
            SieFileNameTextBox.Text = String.Format("{0}\{1}.si", mySieExportPath, ClientTable.Rows(0).Item("Name"))
            mySieFileName = SieFileNameTextBox.Text

            ' Missing values fall back to the current time as text, which CDate then parses.
            SieFromDateTimePicker.Value = CDate(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportFromDate", Now.ToString))
            SieToDateTimePicker.Value = CDate(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportToDate", Now.ToString))
            ' Or evaluates both sides. Finish is offered if the file exists or the path is longer
            ' than 10 characters; "C:\x\a.si" has 9 characters, so it qualifies only if it exists.
            If IO.File.Exists(SieFileNameTextBox.Text) Or SieFileNameTextBox.TextLength > 10 Then
                DataSourceWizardPage.HasFinishButton = True
            End If
            ' The defaults (period True, day False) mean that with no saved values the period
            ' button ends up checked.
            GroupByPeriodRadioButton.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportGroupByPeriod", True))
            GroupByDayRadioButton.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "SieExportGroupByDay", False))

            ' Finish decides between export and SIE from these Visible flags. This starting state,
            ' with only the data source group shown, therefore selects neither.
            DataSourceGroupBox.Visible = True
            ExportGroupBox.Visible = False
            SieGroupBox.Visible = False
            With ActionComboBox
                ' Restores the last chosen action, defaulting to 0. A stored index outside the
                ' item range throws and ends Load through the catch.
                .SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Common", "ImportActionSelectedIndex", 0))
                .BringToFront()
            End With

            SieEmailTextBox.Text = CStr(Core.Tools.GetRegistryValue("SendSieFileToEmail", "", "Common", "BelvoDex"))

            ' Pressing Enter triggers the wizard's Next button.
            Me.AcceptButton = WizardTemplate1.btnNext
        Catch ex As Exception
            ' Errors anywhere in Load are reported here; the steps after the failing one do not
            ' run.
            ErrorHandler(ex, "ImportDialog_Load")
        End Try
    End Sub

    'Finish
    Private Sub WizardTemplate1_CancelClick() Handles WizardTemplate1.CancelClick
        ' Closing raises FormClosed, which saves the current settings.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Export runs when the export group is visible; otherwise the SIE file is created when the SIE
    ''' group is visible. If neither is visible, only DialogResult is set. The wait cursor is reset
    ''' in Finally even on error.
    ''' </summary>
    Private Sub WizardTemplate1_FinishClick() Handles WizardTemplate1.FinishClick
        Try
            Me.Cursor = Cursors.WaitCursor
            'Do we export or import ?
            If ExportGroupBox.Visible Then
                Export(ExportFileNameTextBox.Text)
            ElseIf SieGroupBox.Visible Then
                'Grouping
                Dim myGrouping As Grouping = Grouping.Day
                If GroupByDayRadioButton.Checked Then
                    myGrouping = Grouping.Day
                ElseIf GroupByPeriodRadioButton.Checked Then
                    myGrouping = Grouping.Period
                End If
                ' The result of CreateFileByDate is shown to the user through its ToString text.
                MsgBox(CreateFileByDate(SieFileNameTextBox.Text, SieFromDateTimePicker.Value, SieToDateTimePicker.Value, myGrouping).ToString, MsgBoxStyle.Information, "Export")
            End If
            ' Reached only without an exception, so a failed export leaves DialogResult unchanged
            ' and the dialog open.
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
