' Backs a settings form for an accounting integration, keeping every value in the application's
' registry area through Tools.GetRegistryValue and Tools.SetRegistryValue. On Load it first writes
' defaults for a few keys that are missing. It then reads the group expansion states, schedule
' times and interval, transfer options, log settings and window bounds into the controls, and
' fetches cost centers and bank accounts when allowed. On FormClosing it writes the expansion
' states and window bounds back to the same keys, so the next Load restores the layout. Shown runs
' after Load and only moves the focus.
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Core
Partial Public Class Visma_eAccounting_SettingsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that methods of this class can handle the events of these controls
    ''' with Handles clauses; the bank group's Expanded state is saved and restored under the
    ''' ExpandGroupBank key.
    ''' </summary>
    Friend WithEvents BankUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel3 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BankCashUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BankOtherUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents BankCardUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents BankGiftcardUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents BankSwishUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents BankKlarnaUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TransferReceiptsUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Shows the stored InvoiceCount value, with 0 as the default, which becomes the text "0" when
    ''' assigned to Text.
    ''' </summary>
    Friend WithEvents InvoiceCountRequiredTextEditor As RequiredTextEditor
    Friend WithEvents Label20 As System.Windows.Forms.Label

#Region "Events"

    ''' <summary>
    ''' Load reads every stored setting into the controls and then runs two handlers by hand so that
    ''' dependent controls match the loaded state. Any exception stops the rest of the loading, is
    ''' logged, and is passed to ErrorHandler.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' A Nothing result means the key does not exist yet, so a default is written. Each
            ' such check reads with a default, so it only detects a missing key when that default
            ' is Nothing.
            Dim TestRegistryValue As Object = Tools.GetRegistryValue("ExpandGroupConnection", _
                                                                   True, _
                                                                   "Integration\Visma eEkonomi\SettingsDialog", _
                                                                   "BelvoDex")
            ' ExpandGroupConnection is read with default True, so the Nothing test here only holds
            ' if Tools returns Nothing for a missing key regardless of the default given.
            If TestRegistryValue Is Nothing Then
                ' Standard
                Tools.SetRegistryValue("ExpandGroupConnection", _
                                       True, _
                                       "Integration\Visma eEkonomi\SettingsDialog", _
                                       "BelvoDex")
            End If
            ' 
            TestRegistryValue = Tools.GetRegistryValue("CustomerNumber", _
                                                                   Nothing, _
                                                                   "Integration\Visma eEkonomi\Other", _
                                                                   "BelvoDex")
            ' Seeds an empty customer number under the Other subkey; the customer number editor
            ' below reads the CustomerNumber key from the integration key itself.
            If TestRegistryValue Is Nothing Then
                ' Standard
                Tools.SetRegistryValue("CustomerNumber", _
                                       "", _
                                       "Integration\Visma eEkonomi\Other", _
                                       "BelvoDex")
            End If
            '
            '
            TestRegistryValue = Tools.GetRegistryValue("Active", _
                                                                   Nothing, _
                                                                   "Integration\Visma eEkonomi\Schedule", _
                                                                   "BelvoDex")
            ' A new installation therefore starts with the schedule inactive.
            If TestRegistryValue Is Nothing Then
                ' Standard
                Tools.SetRegistryValue("Active", _
                                       False, _
                                       "Integration\Visma eEkonomi\Schedule", _
                                       "BelvoDex")
            End If
            '
            '
            TestRegistryValue = Tools.GetRegistryValue("ClientName", _
                                                                   Nothing, _
                                                                   "Integration\Visma eEkonomi\Client", _
                                                                   "BelvoDex")
            ' Seeding ClientName before it is read below means the later read, with its .Replace
            ' call, gets a string rather than Nothing.
            If TestRegistryValue Is Nothing Then
                ' Standard
                Tools.SetRegistryValue("ClientName", _
                                       "", _
                                       "Integration\Visma eEkonomi\Client", _
                                       "BelvoDex")
            End If
            '
            '
            BelvoDexGroup.Expanded = Tools.GetRegistryValue("ExpandGroupBelvoDex", _
                                                                   True, _
                                                                   "Integration\Visma eEkonomi\SettingsDialog", _
                                                                   "BelvoDex")
            ScheduleGroup.Expanded = Tools.GetRegistryValue("ExpandGroupSchedule", _
                                                                   True, _
                                                                   "Integration\Visma eEkonomi\SettingsDialog", _
                                                                   "BelvoDex")

            ConnectionGroup.Expanded = Tools.GetRegistryValue("ExpandGroupConnection", _
                                                                   True, _
                                                                   "Integration\Visma eEkonomi\SettingsDialog", _
                                                                   "BelvoDex")
            OptionsUltraExpandableGroupBox.Expanded = Tools.GetRegistryValue("ExpandGroupOption", _
                                                                   True, _
                                                                   "Integration\Visma eEkonomi\SettingsDialog", _
                                                                   "BelvoDex")
            BankUltraExpandableGroupBox.Expanded = Tools.GetRegistryValue("ExpandGroupBank", _
                                                                   True, _
                                                                   "Integration\Visma eEkonomi\SettingsDialog", _
                                                                   "BelvoDex")
            LogGroup.Expanded = Tools.GetRegistryValue("ExpandGroupLog", _
                                                       True, _
                                                       "Integration\Visma eEkonomi\SettingsDialog", _
                                                       "BelvoDex")
            '
            '
            ' Sätt max. bredd bara. 
            BelvoDexGroup.Width = UltraPanel1.Width
            ScheduleGroup.Width = UltraPanel1.Width
            ConnectionGroup.Width = UltraPanel1.Width
            OptionsUltraExpandableGroupBox.Width = UltraPanel1.Width
            LogGroup.Width = UltraPanel1.Width
            '
            '
            BelvoDexCompay.Text = Tools.GetRegistryValue("ClientName", "", "Integration\Visma eEkonomi\Client", "BelvoDex").Replace("&", "&&")
            ' myConnectionString is kept in the form's state rather than shown in a control.
            myConnectionString = Tools.GetRegistryValue("ConnectionString", "", "Integration\Visma eEkonomi\Client", "BelvoDex")

            ScheduleActiveUltraCheckEditor.Checked = Tools.GetRegistryValue("Active", False, "Integration\Visma eEkonomi\Schedule", "BelvoDex")

            '
            'Schemalägg tidpunkter
            '
            'Från tid
            '
            Dim Hours As New DataTable("Hours")
            ' Both the start and end combos are bound to this one DataTable, so their lists are
            ' identical.
            Hours.Columns.Add("Hour", GetType(String))
            '
            For Each Hour As Integer In Enumerable.Range(1, 23)
                ' Range(1, 23) yields 1 through 23, giving 23 rows "01:00" to "23:00" with no
                ' "00:00" row. Stored times must use this exact text, such as "09:00", to match a
                ' row.
                Hours.Rows.Add(String.Format("{0:00}:00", Hour))
            Next
            '
            With ScheduleFromTimeUltraCombo
                .DataSource = Hours
                .ValueMember = "Hour"
                .DisplayMember = "Hour"
                ' Dölj "kolumnheader". 
                With CType(.DisplayLayout.Bands(0), UltraGridBand)
                    .HeaderVisible = False
                    .ColHeadersVisible = False
                    With .Columns(0)
                        ' Sizes the single visible column to fit its widest entry.
                        .AutoSizeMode = ColumnAutoSizeMode.AllRowsInBand
                    End With
                End With
                '
                .Enabled = True
                ' The first row is selected before the stored value is assigned, so the combo has
                ' a selection even before Value is set.
                If .Rows.Count > 0 Then .SelectedRow = .Rows(0)
                ' The value is matched against the "Hour" strings; the default "09:00" is the
                ' ninth row.
                .Value = Tools.GetRegistryValue("Start", "09:00", "Integration\Visma eEkonomi\Schedule", "BelvoDex")
            End With
            '
            'Till tid
            '
            With ScheduleToTimeUltraCombo
                .DataSource = Hours
                .ValueMember = "Hour"
                .DisplayMember = "Hour"
                ' Dölj "kolumnheader". 
                With CType(.DisplayLayout.Bands(0), UltraGridBand)
                    .HeaderVisible = False
                    .ColHeadersVisible = False
                    With .Columns(0)
                        .AutoSizeMode = ColumnAutoSizeMode.AllRowsInBand
                    End With
                End With
                ' 
                .Enabled = True
                If .Rows.Count > 0 Then .SelectedRow = .Rows(0)
                ' Same binding as the start combo; the default end time "19:00" is the 19th row of
                ' the shared table.
                .Value = Tools.GetRegistryValue("Stop", "19:00", "Integration\Visma eEkonomi\Schedule", "BelvoDex")
            End With
            '
            '
            Dim Minutes As New DataTable("Minutes")
            With Minutes
                ' Minutes is the stored value and HourMinute is the shown text, so a stored 120 is
                ' displayed as "02:00".
                .Columns.Add("Minutes", GetType(Int16))
                .Columns.Add("HourMinute", GetType(String))
                .Rows.Add(5, "00:05")
                .Rows.Add(15, "00:15")
                .Rows.Add(30, "00:30")
                .Rows.Add(45, "00:45")
                .Rows.Add(60, "01:00")
                .Rows.Add(120, "02:00")
                .Rows.Add(180, "03:00")
            End With
            '
            With ScheduleIntervalUltraCombo
                .DataSource = Minutes
                .ValueMember = "Minutes"
                .DisplayMember = "HourMinute"
                ' Dölj "kolumnheader". 
                With CType(.DisplayLayout.Bands(0), UltraGridBand)
                    .HeaderVisible = False
                    .ColHeadersVisible = False
                    ' Hides the numeric Minutes column so that the dropdown lists only the
                    ' hour:minute text.
                    .Columns(0).Hidden = True
                End With
                ' 
                .Enabled = True
                If .Rows.Count > 0 Then .SelectedRow = .Rows(0)
                ' The default of 60 matches the "01:00" row; a stored number must equal one of the
                ' seven Minutes values to match a row.
                .Value = Tools.GetRegistryValue("Interval", 60, "Integration\Visma eEkonomi\Schedule", "BelvoDex")
            End With
            '
            '
            TransferReceiptsUltraCheckEditor.Checked = Tools.GetRegistryValue("TransferReceipts", False, "Integration\Visma eEkonomi", "BelvoDex")
            ' The option set's value defaults to "voucher" when nothing is stored.
            HowToTransferReceiptUltraOptionSet.Value = Tools.GetRegistryValue("HowToTransferReceipts", "voucher", "Integration\Visma eEkonomi", "BelvoDex")
            CustomerNumberUltraTextEditor.Text = Tools.GetRegistryValue("CustomerNumber", "", "Integration\Visma eEkonomi", "BelvoDex")
            OrderUltraCheckEditor.Checked = Tools.GetRegistryValue("WeUserOrder", False, "Integration\Visma eEkonomi", "BelvoDex")
            GiftCardRequiredTextEditor.Text = Tools.GetRegistryValue("ArticleNumberForGiftCard", "", "Integration\Visma eEkonomi", "BelvoDex")
            InvoiceCountRequiredTextEditor.Text = Tools.GetRegistryValue("InvoiceCount", 0, "Integration\Visma eEkonomi", "BelvoDex")
            '
            ' Log-tab.
            ' 
            LogPathRequiredTextEditor.Text = Tools.GetRegistryValue("Path", "C:\", "Log", "BelvoDex")
            EmailRequiredTextEditor.Text = Tools.GetRegistryValue("Email", "", "Log", "BelvoDex")
            '
            Me.Size = New System.Drawing.Size(Tools.GetRegistryValue("Width", Me.MinimumSize.Width, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex"), Tools.GetRegistryValue("Height", Me.MinimumSize.Height, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex")) ' Ska läsas in från registry.
            ' The stored position is applied only when Top is greater than 0. On a first run (Top
            ' defaults to 0), or if the form was closed at or above the top of the screen, the
            ' default start position is kept.
            If Tools.GetRegistryValue("Top", 0, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex") > 0 Then Me.Location = New System.Drawing.Point(Tools.GetRegistryValue("Left", 0, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex"), Tools.GetRegistryValue("Top", 0, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex"))

            ' Cost centers can only be fetched once an access token has been stored, so the combo
            ' is enabled only when the token text is non-empty.
            CostCentersUltraCombo.Enabled = IIf(Tools.GetRegistryValue("AccessToken", "", "Integration\Visma eEkonomi\Connection", "BelvoDex").ToString.Length > 0, True, False)
            If CostCentersUltraCombo.Enabled Then GetCostCenters()
            ' The bank account lookup depends on the bank group's Enabled state, which is not set
            ' in this method.
            If BankUltraExpandableGroupBox.Enabled Then GetBankAccounts()

            ' Runs the handlers directly with Nothing for sender and e, so that layout and
            ' dependent controls follow the values loaded above. Both handlers must therefore cope
            ' with null arguments.
            GroupBox_ExpandedStateChanged(Nothing, Nothing)
            '
            TransferReceiptsUltraCheckEditor_CheckedChanged(Nothing, Nothing)
        Catch Ex As Exception
            If Ex.InnerException IsNot Nothing Then
                ' The inner exception's full ToString, including its stack trace, is appended to
                ' the outer message. Both branches log at Information level before ErrorHandler is
                ' called.
                Logg(Ex.Message & " " & Ex.InnerException.ToString, EventLogEntryType.Information)
            Else
                Logg(Ex.Message, EventLogEntryType.Information)
            End If

            ErrorHandler(Ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the layout for the next Load: the six group expansion states and the form's bounds.
    ''' Schedule and option values are not written here.
    ''' </summary>
    Private Sub Settings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Tools.SetRegistryValue("ExpandGroupBelvoDex", _
                                  BelvoDexGroup.Expanded, _
                                  "Integration\Visma eEkonomi\SettingsDialog", _
                                  "BelvoDex")
            '
            '
            Tools.SetRegistryValue("ExpandGroupSchedule", _
                                  ScheduleGroup.Expanded, _
                                  "Integration\Visma eEkonomi\SettingsDialog", _
                                  "BelvoDex")
            '
            '
            Tools.SetRegistryValue("ExpandGroupConnection", _
                                  ConnectionGroup.Expanded, _
                                  "Integration\Visma eEkonomi\SettingsDialog", _
                                  "BelvoDex")
            '
            '
            Tools.SetRegistryValue("ExpandGroupOption", _
                                  OptionsUltraExpandableGroupBox.Expanded, _
                                  "Integration\Visma eEkonomi\SettingsDialog", _
                                  "BelvoDex")
            Tools.SetRegistryValue("ExpandGroupBank", _
                                  BankUltraExpandableGroupBox.Expanded, _
                                  "Integration\Visma eEkonomi\SettingsDialog", _
                                  "BelvoDex")
            Tools.SetRegistryValue("ExpandGroupLog", _
                                  LogGroup.Expanded, _
                                  "Integration\Visma eEkonomi\SettingsDialog", _
                                  "BelvoDex")
            '
            '
            Tools.SetRegistryValue("Width", Me.Width, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex")
            Tools.SetRegistryValue("Height", Me.Height, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex")
            ' Top is stored as-is, even when it is zero or negative, but Load restores the
            ' position only when it is positive.
            Tools.SetRegistryValue("Top", Me.Top, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex")
            Tools.SetRegistryValue("Left", Me.Left, "Integration\Visma eEkonomi\SettingsDialog", "BelvoDex")
        Catch Ex As Exception
            ErrorHandler(Ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Focus is set here rather than in Load because a control can only take focus once the form is
    ''' visible. The company field is skipped when its group is collapsed, since it is then hidden.
    ''' </summary>
    Private Sub Settings_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If BelvoDexGroup.Expanded Then BelvoDexCompay.Focus()
        Catch Ex As Exception
            ErrorHandler(Ex, Nothing)
        End Try
    End Sub

#End Region

End Class
