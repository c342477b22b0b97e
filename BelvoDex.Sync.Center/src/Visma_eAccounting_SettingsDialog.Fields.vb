' A settings dialog that gathers the accounting integration's options, bank-account mappings,
' company-file connection, schedule and log settings, and writes them to the registry when OK is
' pressed. The company-file browse handler sets the shared connection string that the OK handler
' later saves. On the way, it can stamp unsynced receipts in that database as synced and fills in
' the client name. The token button runs a browser authorization form, then loads the service's
' cost centers into a combo. The cost-center and bank-account loaders both bind service data
' behind a leading blank entry and reselect the saved registry values. The remaining handlers
' restack the expandable groups and show help text for the focused field.
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinEditors

Partial Public Class Visma_eAccounting_SettingsDialog
    Inherits System.Windows.Forms.Form

    ' *** VARIABLES ***
    Dim MyDocumentsCompanyFolder As String
    ''' <summary>
    ''' Set and queried by the browse handler, and persisted by the OK handler, so it links the
    ''' company-file pick to the saved settings.
    ''' </summary>
    Dim myConnectionString As String

    ''' <summary>
    ''' Help panel whose text is replaced by each Enter handler below; nothing resets it when focus
    ''' leaves a field.
    ''' </summary>
    Friend WithEvents InfoUltraLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BelvoDexGroup As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents ScheduleGroup As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents ScheduleActiveUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Shows the client name read from the chosen company file; it is saved with any doubled
    ''' ampersand collapsed to one.
    ''' </summary>
    Friend WithEvents BelvoDexCompay As RequiredTextEditor
    Friend WithEvents LogGroup As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents LogPathRequiredTextEditor As RequiredTextEditor
    ''' <summary>
    ''' The from and to values are saved as 24-hour "HH:mm" text, and the interval value is saved as
    ''' a Short.
    ''' </summary>
    Friend WithEvents ScheduleFromTimeUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ScheduleToTimeUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ScheduleIntervalUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents EmailRequiredTextEditor As RequiredTextEditor
    Friend WithEvents ConnectionGroup As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents OptionsUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    ''' <summary>
    ''' A value equal to "invoice" enables the customer number field and the bank-account group; any
    ''' other value disables both.
    ''' </summary>
    Friend WithEvents HowToTransferReceiptUltraOptionSet As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents CustomerNumberUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' Enabled once an access token has been obtained, when it is also filled by GetCostCenters.
    ''' </summary>
    Friend WithEvents CostCentersUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents OrderUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GiftCardRequiredTextEditor As RequiredTextEditor

    ''' <summary>
    ''' The log folder is ensured first, and any failure there shows a warning and returns before
    ''' any setting is written. Every later write runs in the outer Try, so an exception after some
    ''' writes goes to ErrorHandler and leaves the dialog open, and this handler does not roll back
    ''' the writes made before it.
    ''' </summary>
    Private Sub OkUltraButton_Click(sender As Object, e As EventArgs) Handles OkUltraButton.Click
        Try
            Try
                ' Directory.CreateDirectory throws on an empty or malformed path, so a blank log
                ' path field also ends here with the warning instead of being saved.
                If Not IO.Directory.Exists(LogPathRequiredTextEditor.Text) Then IO.Directory.CreateDirectory(LogPathRequiredTextEditor.Text)
            Catch ex As Exception
                MsgBox("Katalog för loggfiler är felaktig! - Kontrollera inställningarna på nytt.", MsgBoxStyle.Critical, "Inställningar")
                Exit Sub
            End Try

            '***** VISMA eEKONOMI *****

            'Transfer to accounting
            Tools.SetRegistryValue("TransferReceipts", TransferReceiptsUltraCheckEditor.Checked, "Integration\Visma eEkonomi", "BelvoDex")

            'HowToTransferReceipts
            Tools.SetRegistryValue("HowToTransferReceipts", HowToTransferReceiptUltraOptionSet.Value, "Integration\Visma eEkonomi", "BelvoDex")

            'CustomerNumber
            Tools.SetRegistryValue("CustomerNumber", CustomerNumberUltraTextEditor.Text, "Integration\Visma eEkonomi", "BelvoDex")

            'CostCenterItem1
            Tools.SetRegistryValue("CostCenterItemId1", CostCentersUltraCombo.Value, "Integration\Visma eEkonomi", "BelvoDex")

            'WeUseOrder
            Tools.SetRegistryValue("WeUserOrder", OrderUltraCheckEditor.Checked, "Integration\Visma eEkonomi", "BelvoDex")

            'ArticleNumberForGiftCard
            Tools.SetRegistryValue("ArticleNumberForGiftCard", GiftCardRequiredTextEditor.Text, "Integration\Visma eEkonomi", "BelvoDex")

            'InvoiceCount
            Tools.SetRegistryValue("InvoiceCount", InvoiceCountRequiredTextEditor.Text, "Integration\Visma eEkonomi", "BelvoDex")

            'BankAccountForCash
            Tools.SetRegistryValue("BankAccountForCash", BankCashUltraCombo.Value, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")

            'BankAccountForCard
            Tools.SetRegistryValue("BankAccountForCard", BankCardUltraCombo.Value, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")

            'BankAccountForGiftcard
            Tools.SetRegistryValue("BankAccountForGiftcard", BankGiftcardUltraCombo.Value, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")

            'BankAccountForSwish
            Tools.SetRegistryValue("BankAccountForSwish", BankSwishUltraCombo.Value, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")

            'BankAccountForKlarna
            Tools.SetRegistryValue("BankAccountForKlarna", BankKlarnaUltraCombo.Value, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")

            'BankAccountForOther
            Tools.SetRegistryValue("BankAccountForOther", BankOtherUltraCombo.Value, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")


            '***** COMPANY/CLIENT *****
            Tools.SetRegistryValue("ClientName", BelvoDexCompay.Text.Replace("&&", "&"), "Integration\Visma eEkonomi\Client", "BelvoDex")
            ' Within this class the connection string is assigned only when a company file is
            ' picked with the browse button, so this writes the last pick that was not cancelled.
            Tools.SetRegistryValue("ConnectionString", myConnectionString, "Integration\Visma eEkonomi\Client", "BelvoDex")


            '***** SCHEDULE *****

            Tools.SetRegistryValue("Active", ScheduleActiveUltraCheckEditor.Checked, "Integration\Visma eEkonomi\Schedule", "BelvoDex")
            ' CShort throws on a value that cannot convert to a Short or that exceeds its range
            ' (for example 40000), which sends control to the outer catch with the schedule only
            ' partly written.
            Tools.SetRegistryValue("Interval", CShort(ScheduleIntervalUltraCombo.Value), "Integration\Visma eEkonomi\Schedule", "BelvoDex")
            ' The HH:mm format applies when the combo value is a DateTime, so 8:05 PM is stored as
            ' "20:05"; the to-time below is stored the same way.
            Tools.SetRegistryValue("Start", String.Format("{0:HH:mm}", ScheduleFromTimeUltraCombo.Value), "Integration\Visma eEkonomi\Schedule", "BelvoDex")
            Tools.SetRegistryValue("Stop", String.Format("{0:HH:mm}", ScheduleToTimeUltraCombo.Value), "Integration\Visma eEkonomi\Schedule", "BelvoDex")


            '***** LOGG *****
            Tools.SetRegistryValue("Path", LogPathRequiredTextEditor.Text, "Log", "BelvoDex")
            ' Stored as the fixed value 1 on every save, independent of any control on the form.
            Tools.SetRegistryValue("Destination", 1, "Log", "BelvoDex")
            Tools.SetRegistryValue("Email", EmailRequiredTextEditor.Text, "Log", "BelvoDex")


            '***** AVSLUTA *****
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' DialogResult is set before Close so the caller of ShowDialog receives OK.
            Me.Close()
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Restacks the groups in a fixed top-to-bottom order after any one expands or collapses. Each
    ''' group starts 3 pixels above the previous group's bottom so their borders overlap; for
    ''' example, if ConnectionGroup's bottom is at 120, BelvoDexGroup is placed at y = 117.
    ''' Exceptions here are ignored, so a layout failure leaves the groups where they were.
    ''' </summary>
    Private Sub GroupBox_ExpandedStateChanged(sender As Object, e As EventArgs) Handles ConnectionGroup.ExpandedStateChanged, BelvoDexGroup.ExpandedStateChanged, OptionsUltraExpandableGroupBox.ExpandedStateChanged, BankUltraExpandableGroupBox.ExpandedStateChanged, ScheduleGroup.ExpandedStateChanged, LogGroup.ExpandedStateChanged
        Try
            ConnectionGroup.Location = New Point(0, 0)
            BelvoDexGroup.Location = New Point(0, ConnectionGroup.Bottom - 3)
            OptionsUltraExpandableGroupBox.Location = New Point(0, BelvoDexGroup.Bottom - 3)
            BankUltraExpandableGroupBox.Location = New Point(0, OptionsUltraExpandableGroupBox.Bottom - 3)
            ScheduleGroup.Location = New Point(0, BankUltraExpandableGroupBox.Bottom - 3)
            LogGroup.Location = New Point(0, ScheduleGroup.Bottom - 3)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each Enter handler from here on only swaps the help text for its field and has no other
    ''' effect.
    ''' </summary>
    Private Sub CustomerNumber_Enter(sender As Object, e As EventArgs) Handles CustomerNumberUltraTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du det kundnummer som skall användas i kassan när kvitton skapas för kontantkunder. Kunden måste vara en privatkund i Visma eEkonomi och markerad som inklusive moms."
    End Sub
    Private Sub BelvoDexCompayRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles BelvoDexCompay.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja företagsfil i BelvoDex Kassa som du skall synkronisera mot."
    End Sub
    Private Sub ScheduleActiveUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles ScheduleActiveUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här aktiverar om synkronisering mellan systemen skall vara igång" & vbNewLine & vbNewLine & "Om du någon gång vill pausa synkronisering avaktiverar du helt enkelt schemaläggningen."
    End Sub
    Private Sub ScheduleFromTimeUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleFromTimeUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du mellan vilka tider som synkroniseringen skall ske."
    End Sub
    Private Sub ScheduleIntervalUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleIntervalUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du hur ofta synroniseringen skall ske." & vbNewLine & vbNewLine & "Tänk på att ju mer artiklar och kunder du har, desto längre tid tar synkroniseringen och det är då lämpligare med högre intervall."
    End Sub
    Private Sub LogPathRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles LogPathRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja katalog där du vill spara loggfilerna."
    End Sub
    Private Sub EmailRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles EmailRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Om ett fel uppstår i synkroniseringen som exempelvis att en inställning saknas på en kund, artikel eller annat så avbryts synkroniseringen och ett epost meddelande skickas till den här epost adressen."
    End Sub
    Private Sub InvoiceCountRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles InvoiceCountRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Anger hur många fakturor du vill skicka varje gång synken körs vilket kan vara bra om du behöver testa att skicka över ett kvitto i taget. Sätter du standardvärdet 0 så skickas samtliga kvitton."
    End Sub

    ''' <summary>
    ''' Picks a company file, derives its connection string, and counts receipts whose SyncDateTime
    ''' is empty and whose State is 0. If the user does not want those sent, a second prompt can
    ''' stamp them as synced or cancel the whole pick. Finally the client name is read from the
    ''' first ClientTable row.
    ''' </summary>
    Private Sub BelvoDexCompanyUltraButton_Click(sender As Object, e As EventArgs) Handles BelvoDexCompanyUltraButton.Click
        Try
            Dim OpenFileDialog As New OpenFileDialog
            With OpenFileDialog
                .Filter = "BelvoDex Företagsfiler (*.belvodex)|*.belvodex"
                .FilterIndex = 1
                .Title = "Öppna BelvoDex Företagsfil"
                .InitialDirectory = MyDocumentsCompanyFolder
                .FileName = ""

                If .ShowDialog(Me) = DialogResult.OK Then
                    ' *** GET CLIENT INFO FROM DATABASE
                    Dim SqlDatabase As New SqlDatabase
                    ' The connection string is replaced here, before the prompts below. Cancelling
                    ' later restores the previous one.
                    Dim previousConnectionString As String = myConnectionString
                    ' If this call throws, the assignment never happens, so the previous
                    ' connection string stays in place and the catch reports the error.
                    myConnectionString = SqlDatabase.GetConnectionStringFromClientFile(.FileName)

                    ' GET UNSYNCED CASHTABLE
                    Dim CashTable = New SqlTable(myConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0", "", False)
                    ' When no receipts are unsynced, neither prompt appears and the client name is
                    ' loaded directly.
                    If CashTable.Rows.Count > 0 Then
                        If MsgBox($"Det här företaget innehåller {CashTable.Rows.Count} kvitton som inte har synkroniserats med Visma eEkonomi.{vbNewLine}{vbNewLine}Vill du att dessa kvitton skall skickas över när du manuellt synkroniserar eller slår på schemaläggningen?",
                               MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Kontroll") = vbNo Then
                            ' Only the two answers handled below change anything. Any other answer
                            ' falls through: the receipts stay unstamped, the new connection
                            ' string is kept, and the client name is still loaded.
                            Dim answer As DialogResult = MsgBox($"{CashTable.Rows.Count} kvitton kommer nu att flaggas som synkade och klara.{vbNewLine}{vbNewLine}Är du säker? Åtgärden kan inte ångras.",
                                                                MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore, "Kontroll")

                            If answer = DialogResult.Yes Then
                                ' Only the date part is stored. Only the State=0 rows counted
                                ' above are stamped.
                                Dim sqlCommand As String = $"UPDATE CashTable SET SyncDateTime='{Date.Now:yyyy-MM-dd}' WHERE SyncDateTime IS NULL AND State=0"
                                ' The update runs against the newly chosen company database, not
                                ' the previously saved one.
                                Dim sqlData As New SQLData(myConnectionString)
                                sqlData.RunQuery(sqlCommand, False, True, 0)

                            ElseIf answer = DialogResult.Cancel Then
                                ' Restoring the old string and leaving here keeps the displayed
                                ' client name unchanged, so the name and the connection string
                                ' stay paired.
                                myConnectionString = previousConnectionString
                                Exit Sub
                            End If
                        End If
                    End If

                    ' GET CLIENT
                    Dim ClientTable = New SqlTable(myConnectionString, "ClientTable", True, "*", "", "", False)
                    ' An empty ClientTable leaves the previous client name shown even though the
                    ' connection string now points at the new file.
                    If ClientTable.Rows.Count > 0 Then
                        BelvoDexCompay.Text = ClientTable.Rows(0)("Name").ToString
                    End If

                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The folder browser opens at the path already typed, and cancelling leaves the field as it
    ''' was.
    ''' </summary>
    Private Sub LogPathUltraButton_Click(sender As Object, e As EventArgs) Handles LogPathUltraButton.Click
        Try
            Dim FolderBrowserDialog As New FolderBrowserDialog
            With FolderBrowserDialog
                .SelectedPath = LogPathRequiredTextEditor.Text
                .ShowNewFolderButton = True
                .Description = "Välj katalog där du vill spara loggfilerna"
                If .ShowDialog(Me) = DialogResult.OK Then LogPathRequiredTextEditor.Text = .SelectedPath
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The authorization form is modal and is disposed by Using. Cost centers are enabled and
    ''' loaded only when it returns OK, so a cancelled authorization leaves the combo as it was.
    ''' </summary>
    Private Sub GetToken_Click(sender As Object, e As EventArgs) Handles GetToken.Click
        Try
            Using TokenRequestForm As New Visma_eAccouning_GetAccessTokenInWebBrowserForm
                If TokenRequestForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    MsgBox("Du är nu redo att synkronisera och hämta dina artiklar. Spara och stäng inställningarna med knappen OK och högerklicka på Sync Center där du väljer Synkronisera.", MsgBoxStyle.Information, "BelvoDex är godkänd")
                    CostCentersUltraCombo.Enabled = True
                    GetCostCenters()
                End If
            End Using
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub


    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub Visma_eAccounting_SettingsDialog_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' The comparison is against the literal "invoice", and the bank group simply mirrors the
    ''' customer field's state. Exceptions are swallowed, so a failure here leaves both enabled
    ''' states unchanged.
    ''' </summary>
    Private Sub HowToTransferReceiptUltraOptionSet_ValueChanged(sender As Object, e As EventArgs) Handles HowToTransferReceiptUltraOptionSet.ValueChanged
        Try
            CustomerNumberUltraTextEditor.Enabled = HowToTransferReceiptUltraOptionSet.Value = "invoice"
            BankUltraExpandableGroupBox.Enabled = CustomerNumberUltraTextEditor.Enabled
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Flattens the items of every cost center into one list, so the combo offers the items and not
    ''' the cost centers themselves. The saved item id is then reselected.
    ''' </summary>
    Private Sub GetCostCenters()
        Try
            Dim visma As New Visma_eAccounting
            Dim costCenters = visma.GetCostCenters
            Dim list As New List(Of Visma_eAccounting.CostCenterItem)
            ' A default-constructed item goes first so the combo has an empty choice, for example
            ' when no cost center should be used.
            list.Add(New Visma_eAccounting.CostCenterItem)

            For Each costCenter In costCenters
                For Each item In costCenter.Items
                    list.Add(item)
                Next
            Next
            With CostCentersUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                ' The registry default is an empty string when nothing has been saved yet.
                .Value = Tools.GetRegistryValue("CostCenterItemId1", "", "Integration\Visma eEkonomi", "BelvoDex")
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fires when the combo's layout is built after binding; BeginUpdate and EndUpdate wrap the
    ''' changes so the grid redraws once. Columns are looked up by name, so a bound item type
    ''' without CostCenterId, Id or IsActive throws and is reported by ErrorHandler.
    ''' </summary>
    Private Sub CostCentersUltraCombo_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles CostCentersUltraCombo.InitializeLayout
        Try
            With e.Layout.Grid
                .BeginUpdate()
                .DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                .Text = ""
                .AllowDrop = False
                .TabStop = False
                With .DisplayLayout
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    .ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                    .ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                    .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    .EmptyRowSettings.Style = Infragistics.Win.UltraWinGrid.EmptyRowStyle.ExtendRowSelector
                    .Override.MinRowHeight = 25
                    .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                End With
                With .DisplayLayout.Bands(0)
                    .ColHeadersVisible = False
                    .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                    .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    .Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                    .Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Layout.Override
                        .AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                        .AllowDelete = Infragistics.Win.DefaultableBoolean.False
                        .AllowUpdate = Infragistics.Win.DefaultableBoolean.False
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
                    End With
                    ' The id columns stay bound for ValueMember but are hidden, so the dropdown
                    ' shows only the remaining fields.
                    .Columns("CostCenterId").Hidden = True
                    .Columns("Id").Hidden = True
                    .Columns("IsActive").Hidden = True
                End With
                .EndUpdate()
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the service's bank accounts once and binds that same list object to all six
    ''' payment-type combos. Each combo then reselects its own saved account id from the
    ''' BankAccounts registry key.
    ''' </summary>
    Private Sub GetBankAccounts()
        Try
            Dim visma As New Visma_eAccounting
            Dim bankAccounts = visma.GetBankAccounts

            Dim list As New List(Of Visma_eAccounting.BankAccount)
            ' A default-constructed account goes first as the empty choice for any payment type
            ' that has no mapping.
            list.Add(New Visma_eAccounting.BankAccount)

            For Each bankaccount In bankAccounts
                list.Add(bankaccount)
            Next

            ' Each combo repeats the same binding; only the registry value name differs, matching
            ' the names written by the OK handler.
            With BankCashUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                .Value = Tools.GetRegistryValue("BankAccountForCash", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            End With
            With BankCardUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                .Value = Tools.GetRegistryValue("BankAccountForCard", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            End With

            With BankGiftcardUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                .Value = Tools.GetRegistryValue("BankAccountForGiftcard", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            End With

            With BankSwishUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                .Value = Tools.GetRegistryValue("BankAccountForSwish", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            End With

            With BankKlarnaUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                .Value = Tools.GetRegistryValue("BankAccountForKlarna", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            End With

            With BankOtherUltraCombo
                .DataSource = list
                .ValueMember = "Id"
                .DisplayMember = "Name"
                .Value = Tools.GetRegistryValue("BankAccountForOther", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

End Class
