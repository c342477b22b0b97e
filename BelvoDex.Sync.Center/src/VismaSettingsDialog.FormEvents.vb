' The Load, Shown and FormClosing handlers of VismaSettingsDialog: Load shows the settings OkUltraButton_Click stores,
' FormClosing keeps the groups' expanded state and the dialog's size, Shown puts the focus on the first field.
Partial Public Class VismaSettingsDialog

    ''' <summary>
    ''' Subkey for the dialog's layout only: Load reads the expanded states and size from it, and
    ''' FormClosing writes them back. It is kept apart from the Integration settings keys.
    ''' </summary>
    Private Const SettingsDialogLocation As String = "Integration\Visma Administration\SettingsDialog"

    ''' <summary>
    ''' The order of steps matters. The connection string is read before GetBelvoDexAccounts uses
    ''' it, and the company root before GetCompanies. Layout is applied last, once every group's
    ''' expanded state is known.
    ''' </summary>
    Private Sub VismaSettingsDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The settings GetPayways and the OK's database part fill (System.vb leaves every section Nothing).
            If Globals.Integration.VismaAdministration Is Nothing Then Globals.Integration.VismaAdministration = New Integration.System.VismaAdministrationClass
            ' The registry default and the If fallback are both True, so every group starts
            ' expanded when no state has been stored or the lookup gives Nothing.
            BelvoDexGroup.Expanded = If(GetRegistryValue("ExpandGroupBelvoDex", True, SettingsDialogLocation, "BelvoDex"), True)
            ConnectionGroup.Expanded = If(GetRegistryValue("ExpandGroupConnection", True, SettingsDialogLocation, "BelvoDex"), True)
            PaywayUltraExpandableGroupBox.Expanded = If(GetRegistryValue("ExpandGroupPayway", True, SettingsDialogLocation, "BelvoDex"), True)
            OtherUltraExpandableGroupBox.Expanded = If(GetRegistryValue("ExpandGroupOther", True, SettingsDialogLocation, "BelvoDex"), True)
            ScheduleGroup.Expanded = If(GetRegistryValue("ExpandGroupSchedule", True, SettingsDialogLocation, "BelvoDex"), True)
            LogGroup.Expanded = If(GetRegistryValue("ExpandGroupLog", True, SettingsDialogLocation, "BelvoDex"), True)
            ' With no stored size, each fallback is the form's current width or height, so the
            ' size set in the designer stays.
            Me.Size = New Size(If(GetRegistryValue("Width", Me.Width, SettingsDialogLocation, "BelvoDex"), Me.Width), If(GetRegistryValue("Height", Me.Height, SettingsDialogLocation, "BelvoDex"), Me.Height))

            myConnectionString = CStr(If(GetRegistryValue("ConnectionString", "", "Integration\Visma Administration\Client", "BelvoDex"), ""))
            ' This reverses the collapse done on OK, so the name survives a round trip: "A & B" is
            ' shown as "A && B" and saved back as "A & B".
            BelvoDexCompay.Text = CStr(If(GetRegistryValue("ClientName", "", "Integration\Visma Administration\Client", "BelvoDex"), "")).Replace("&", "&&")

            ServerUltraTextEditor.Text = GetRegistryValue("Server", "", "Integration\Visma Administration\Connection", "BelvoDex")
            UserIDUltraTextEditor.Text = GetRegistryValue("User ID", "", "Integration\Visma Administration\Connection", "BelvoDex")
            PasswordUltraTextEditor.Text = GetRegistryValue("Password", "", "Integration\Visma Administration\Connection", "BelvoDex")
            ApiLoggUltraCheckEditor.Checked = GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")

            CustomerNumberRequiredTextEditor.Text = GetRegistryValue("CustomerNumber", "", "Integration\Visma Administration\Other", "BelvoDex")
            ProfitCentreTextEditor.Text = GetRegistryValue("ProfitCentre", "", "Integration\Visma Administration\Other", "BelvoDex")
            ShowArtNoOnReceiptUltraCheckEditor.Checked = GetRegistryValue("ShowArtNoOnReceipt", False, "Integration\Visma Administration\Other", "BelvoDex")
            PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Checked = GetRegistryValue("StockPlaceOnDeliveryNote", False, "Integration\Visma Administration\Other", "BelvoDex")
            ' With no stored value the option set gets Nothing, so no invoicing choice is
            ' preselected.
            HowToInvoiceUltraOptionSet.Value = GetRegistryValue("TransferReceiptsToVisma", Nothing, "Integration\Visma Administration\Other", "BelvoDex")
            ' This registry value holds only when no connection string is stored. Otherwise
            ' GetBelvoDexAccounts below overwrites it with the company's SettingsTable value.
            GiftcardAccountRequiredTextEditor.Text = GetRegistryValue("GiftcardAccount", "", "Integration\Visma Administration\Other", "BelvoDex")
            ' The company's gift card and outlay (Utlägg) accounts, as the company file's Bläddra shows them.
            If myConnectionString.Length > 0 Then GetBelvoDexAccounts()

            ' The time and interval combos are filled here. This handler reads only the Active
            ' flag from the Schedule key.
            Schedule.FillCombos(ScheduleFromTimeUltraCombo, ScheduleToTimeUltraCombo, ScheduleIntervalUltraCombo, "Visma Administration")
            ScheduleActiveUltraCheckEditor.Checked = GetRegistryValue("Active", False, "Integration\Visma Administration\Schedule", "BelvoDex")
            ' The default log folder is BelvoDex\Loggfiler under the user's Documents folder. It
            ' need not exist yet, because OK creates it before saving.
            LogPathRequiredTextEditor.Text = GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Loggfiler", "Log", "BelvoDex")
            EmailRequiredTextEditor.Text = GetRegistryValue("Email", "", "Log", "BelvoDex")

            ' The company list comes from the stored Visma company root; choosing a company loads its payways
            ' (CompaniesUltraCombo_ValueChanged).
            CompanyRootLabel.Text = GetRegistryValue("CompanyRootPath", "", "Integration\Visma Administration\Connection", "BelvoDex")
            ' A stored root that no longer exists leaves the company list unfilled instead of
            ' raising an error.
            If CompanyRootLabel.Text.Length > 0 AndAlso IO.Directory.Exists(CompanyRootLabel.Text) Then GetCompanies()
            ' GetVersion does nothing when VismaTools.CompanyPath2016 is empty. When it cannot
            ' talk to Visma, it hides the company controls and replaces the info text in red.
            GetVersion()
            ' Called directly with Nothing arguments, since the handler ignores them. It stacks
            ' the groups for the expanded states set above before the form is shown.
            GroupBox_ExpandedStateChanged(Nothing, Nothing)
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub VismaSettingsDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Focus is set only when the group is expanded, because the editor sits inside that
            ' group.
            If BelvoDexGroup.Expanded Then BelvoDexCompay.Focus()
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This runs on every close, whether by OK or Cancel, so the layout is kept either way. A
    ''' failure is reported but does not set e.Cancel, so the form still closes.
    ''' </summary>
    Private Sub VismaSettingsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            SetRegistryValue("ExpandGroupBelvoDex", BelvoDexGroup.Expanded, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("ExpandGroupConnection", ConnectionGroup.Expanded, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("ExpandGroupPayway", PaywayUltraExpandableGroupBox.Expanded, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("ExpandGroupOther", OtherUltraExpandableGroupBox.Expanded, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("ExpandGroupSchedule", ScheduleGroup.Expanded, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("ExpandGroupLog", LogGroup.Expanded, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("Width", Me.Width, SettingsDialogLocation, "BelvoDex")
            SetRegistryValue("Height", Me.Height, SettingsDialogLocation, "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
End Class
