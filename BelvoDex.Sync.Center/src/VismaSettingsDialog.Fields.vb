' Saves and edits the settings shown in this synchronization dialog. The OK handler checks the log
' folder and writes the dialog's fields to the registry. When a company file is open, it also
' copies payment and account choices into the shared Globals.Integration object, stores that
' object as JSON in the company's SettingsTable, and then writes the remaining registry values
' before closing with OK. Choosing a company file replaces myConnectionString, which the OK
' handler and GetBelvoDexAccounts both read, and it can mark pending receipts as synced.
' GetVersion opens a VismaAdk on VismaTools.CompanyPath2016, which the OK handler sets, and then
' either shows the version or hides the company controls. Enter handlers put help text for the
' focused control into InfoUltraLabel.
Imports System.Web.Script.Serialization
Imports BelvoDex.Core
Imports BelvoDex.Sync.Visma

Partial Public Class VismaSettingsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves in a fixed order, and each failure point leaves a different amount stored. A bad log
    ''' folder stops before any write. A failed SettingsTable save stops after the client,
    ''' connection, payway and other registry values are written, but before the schedule, log,
    ''' GiftcardAccount and ApiLogg values. The dialog stays open in both cases.
    ''' </summary>
    Private Sub OkUltraButton_Click(sender As Object, e As EventArgs) Handles OkUltraButton.Click
        Try
            ' The log folder is created here, ahead of everything else, so a path that cannot
            ' exist is rejected before any setting changes.
            Try
                If Not IO.Directory.Exists(LogPathRequiredTextEditor.Text) Then
                    IO.Directory.CreateDirectory(LogPathRequiredTextEditor.Text)
                End If
            Catch ex As Exception
                MsgBox("Katalog för loggfiler är felaktig! - Kontrollera inställningarna på nytt.", MsgBoxStyle.Critical, "Inställningar")
                ' Returning here keeps the dialog open with nothing saved, so the user can correct
                ' the path.
                Return
            End Try
            ' Doubled ampersands become single ones before saving; for example, "A && B" in the
            ' editor is stored as "A & B".
            SetRegistryValue("ClientName", BelvoDexCompay.Text.Replace("&&", "&"), "Integration\Visma Administration\Client", "BelvoDex")
            SetRegistryValue("ConnectionString", myConnectionString, "Integration\Visma Administration\Client", "BelvoDex")
            SetRegistryValue("CompanyRootPath", CompanyRootLabel.Text, "Integration\Visma Administration\Connection", "BelvoDex")
            ' GetVersion reads this shared path, so it must be updated for the next version check
            ' to use the newly chosen company.
            VismaTools.CompanyPath2016 = CompaniesUltraCombo.Value
            SetRegistryValue("CompanyName", CompaniesUltraCombo.Text, "Integration\Visma Administration\Connection", "BelvoDex")
            SetRegistryValue("CompanyPath", CompaniesUltraCombo.Value, "Integration\Visma Administration\Connection", "BelvoDex")
            SetRegistryValue("ConnectionString", vismaConnectionString, "Integration\Visma Administration\Connection", "BelvoDex")
            SetRegistryValue("Type", myAdkFriendlyName, "Integration\Visma Administration\Connection", "BelvoDex")
            ' Any exception while reading the major or minor part of myAdkVersion is ignored here,
            ' so the remaining settings still get saved.
            Try
                SetRegistryValue("Version.Major", myAdkVersion.Major, "Integration\Visma Administration\Connection", "BelvoDex")
                SetRegistryValue("Version.Minor", myAdkVersion.Minor, "Integration\Visma Administration\Connection", "BelvoDex")
            Catch ex As Exception

            End Try
            SetRegistryValue("Server", ServerUltraTextEditor.Text, "Integration\Visma Administration\Connection", "BelvoDex")
            SetRegistryValue("User ID", UserIDUltraTextEditor.Text, "Integration\Visma Administration\Connection", "BelvoDex")
            SetRegistryValue("Password", PasswordUltraTextEditor.Text, "Integration\Visma Administration\Connection", "BelvoDex")

            ' Each payway value is the selected Value of its combo, not its displayed text.
            SetRegistryValue("Cash", PaywayCashRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")

            SetRegistryValue("Card", PaywayCardRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("Giftcard", PaywayGiftcardRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("Autogiro", PaywayAutogiroRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("Coupon", PaywayCouponRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("Klarna", PaywayKlarnaRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("SEQR", PaymentSeqrRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("RoundOff", RoundOffRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")
            SetRegistryValue("Swish", SwishRequiredComboBox.Value, "Integration\Visma Administration\Payway", "BelvoDex")


            SetRegistryValue("CustomerNumber", CustomerNumberRequiredTextEditor.Text, "Integration\Visma Administration\Other", "BelvoDex")
            SetRegistryValue("ProfitCentre", ProfitCentreTextEditor.Text, "Integration\Visma Administration\Other", "BelvoDex")
            SetRegistryValue("ShowArtNoOnReceipt", ShowArtNoOnReceiptUltraCheckEditor.Checked, "Integration\Visma Administration\Other", "BelvoDex")
            SetRegistryValue("StockPlaceOnDeliveryNote", PrintStockPlaceOnDeliveryNoteUltraCheckEditor.Checked, "Integration\Visma Administration\Other", "BelvoDex")
            SetRegistryValue("TransferReceiptsToVisma", HowToInvoiceUltraOptionSet.Value, "Integration\Visma Administration\Other", "BelvoDex")
            ' The database part runs only when a company file has been chosen, because
            ' myConnectionString is filled from that file.
            If myConnectionString.Length > 0 Then
                Try
                    ' These assignments change the shared Globals.Integration object in place, so
                    ' the JSON built just below includes them.
                    With Globals.Integration.VismaAdministration
                        .ApiLogg = ApiLoggUltraCheckEditor.Checked
                        .CompanyName = CompaniesUltraCombo.Text
                        .CompanyRootPath = CompanyRootLabel.Text
                        .CompanyPath = CompaniesUltraCombo.Value

                        .CustomerNumber = CustomerNumberRequiredTextEditor.Text
                        .ProfitCentre = ProfitCentreTextEditor.Text
                        .PaymentCash = PaywayCashRequiredComboBox.Value
                        .PaymentCard = PaywayCardRequiredComboBox.Value
                        .PaymentGiftcard = PaywayGiftcardRequiredComboBox.Value
                        .PaymentAutogiro = PaywayAutogiroRequiredComboBox.Value
                        .PaymentKlarna = PaywayKlarnaRequiredComboBox.Value
                        .PaymentSeqr = PaymentSeqrRequiredComboBox.Value
                        .GiftcardAccount = GiftcardAccountRequiredTextEditor.Text
                        .AbstrationAccount = AbstractionAccountRequiredTextEditor.Text
                        .PaymentRoundOff = RoundOffRequiredComboBox.Value

                    End With

                    Dim aSerializer As New JavaScriptSerializer
                    ' The whole Globals.Integration object is serialized, not only its
                    ' VismaAdministration part.
                    Dim s As String = aSerializer.Serialize(Globals.Integration)

                    ' The settings live in the first row of SettingsTable; an empty table throws
                    ' here and ends in the catch below.
                    Dim cashSetting As New SqlTable(myConnectionString, "SettingsTable", True, "*", "", "", False)
                    ' A non-numeric account number makes CInt throw. The catch below then reports it
                    ' and ends the save with the dialog still open, before the registry writes after it.
                    cashSetting.Rows(0).Item("GiftCertificateAccountNumber") = CInt(GiftcardAccountRequiredTextEditor.Text)
                    cashSetting.Rows(0).Item("AbstractionAccountNumber") = CInt(AbstractionAccountRequiredTextEditor.Text)

                    ' The stored JSON is replaced when the schedule is active, or when the column
                    ' is still empty. With the schedule off and earlier JSON in the column, that
                    ' earlier JSON is kept unchanged.
                    If ScheduleActiveUltraCheckEditor.Checked OrElse cashSetting.Rows(0).Item("Integration") Is DBNull.Value Then
                        cashSetting.Rows(0).Item("Integration") = s
                    End If


                    ' This saves the account numbers and the possibly updated JSON back to the
                    ' company database in one step.
                    cashSetting.Save(False)
                Catch ex As Exception
                    ErrorHandler(ex, Nothing)
                    ' Returning leaves the schedule and log settings unwritten and keeps the
                    ' dialog open.
                    Return
                End Try
            End If
            ' The gift card account is written only after the database save succeeds, or when no
            ' company file is open.
            SetRegistryValue("GiftcardAccount", GiftcardAccountRequiredTextEditor.Text, "Integration\Visma Administration\Other", "BelvoDex")
            SetRegistryValue("Active", ScheduleActiveUltraCheckEditor.Checked, "Integration\Visma Administration\Schedule", "BelvoDex")
            ' CShort throws on a non-numeric interval, and the outer catch then reports it with
            ' the dialog still open.
            SetRegistryValue("Interval", CShort(ScheduleIntervalUltraCombo.Value), "Integration\Visma Administration\Schedule", "BelvoDex")
            ' A DateTime value is stored as hours and minutes only; for example, 08:30:15 becomes
            ' "08:30".
            SetRegistryValue("Start", String.Format("{0:HH:mm}", ScheduleFromTimeUltraCombo.Value), "Integration\Visma Administration\Schedule", "BelvoDex")
            SetRegistryValue("Stop", String.Format("{0:HH:mm}", ScheduleToTimeUltraCombo.Value), "Integration\Visma Administration\Schedule", "BelvoDex")
            SetRegistryValue("Path", LogPathRequiredTextEditor.Text, "Log", "BelvoDex")
            ' The log destination is always written as 1, whatever the dialog shows.
            SetRegistryValue("Destination", 1, "Log", "BelvoDex")
            SetRegistryValue("Email", EmailRequiredTextEditor.Text, "Log", "BelvoDex")

            SetRegistryValue("ApiLogg", ApiLoggUltraCheckEditor.Checked, "Integration\Visma Administration\Connection", "BelvoDex")
            ' Setting DialogResult before Close lets the caller see that the settings were saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Any other failure is reported here, and the dialog stays open with the writes made
            ' before the failure kept.
            ErrorHandler(ex, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Restacks all six groups top to bottom whenever any of them expands or collapses. Each group
    ''' overlaps the one above by 3 pixels; e.g. if BelvoDexGroup ends at 120, ConnectionGroup starts
    ''' at 117. The order here fixes the visual order.
    ''' </summary>
    Private Sub GroupBox_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BelvoDexGroup.ExpandedStateChanged, ScheduleGroup.ExpandedStateChanged, LogGroup.ExpandedStateChanged, PaywayUltraExpandableGroupBox.ExpandedStateChanged, ConnectionGroup.ExpandedStateChanged, OtherUltraExpandableGroupBox.ExpandedStateChanged
        ' Errors while moving the groups are ignored, which leaves them where they were.
        Try

            ' The first group is pinned to the top, so every position below is measured from it.
            BelvoDexGroup.Location = New Point(0, 0)
            ConnectionGroup.Location = New Point(0, BelvoDexGroup.Bottom - 3)
            PaywayUltraExpandableGroupBox.Location = New Point(0, ConnectionGroup.Bottom - 3)
            OtherUltraExpandableGroupBox.Location = New Point(0, PaywayUltraExpandableGroupBox.Bottom - 3)
            ScheduleGroup.Location = New Point(0, OtherUltraExpandableGroupBox.Bottom - 3)
            LogGroup.Location = New Point(0, ScheduleGroup.Bottom - 3)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each Enter handler resets the label colour to black, because GetVersion can leave it red
    ''' after a failed connection.
    ''' </summary>
    Private Sub BelvoDexCompayRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles BelvoDexCompay.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja företagsfil i BelvoDex Kassa som du skall synkronisera mot."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub ScheduleActiveUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles ScheduleActiveUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här aktiverar om synkronisering mellan systemen skall vara igång" & vbCrLf & vbCrLf &
        "Om du någon gång vill pausa synkronisering avaktiverar du helt enkelt schemaläggningen."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Both the start and stop time combos share this help text.
    ''' </summary>
    Private Sub ScheduleFromTimeUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleToTimeUltraCombo.Enter, ScheduleFromTimeUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du mellan vilka tider som synkroniseringen skall ske."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub ScheduleIntervalUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleIntervalUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du hur ofta synroniseringen skall ske." & vbCrLf & vbCrLf &
        "Tänk på att ju mer artiklar och kunder du har, desto längre tid tar synkroniseringen och det är då lämpligare med högre intervall."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub LogPathRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles LogPathRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja katalog där du vill spara loggfilerna."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub EmailRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles EmailRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Om ett fel uppstår i synkroniseringen som exempelvis att en inställning saknas på en kund, artikel eller annat så avbryts synkroniseringen och ett epost meddelande skickas till den här epost adressen."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' The checkbox value is saved both in the registry and in
    ''' Globals.Integration.VismaAdministration.ApiLogg.
    ''' </summary>
    Private Sub ApiLoggUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles ApiLoggUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Om Visma support ber dig om en API logg kan du kryssa i den här kryssrutan och köra synkroniseringen på nytt." & vbCrLf & vbCrLf &
        "Filen APIAdkLogg.txt skapas i katalogen för gemensamma filer som du kan maila till Vismas support."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub CompaniesUltraCombo_Enter(sender As Object, e As EventArgs) Handles CompaniesUltraCombo.Enter
        InfoUltraLabel.Text = "Klicka ner listan och markera det företag du vill synkronisera mot."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' All nine payment combos, including round-off and Swish, share this one help text.
    ''' </summary>
    Private Sub PaywayLabel_Enter(sender As Object, e As EventArgs) Handles PaywayCashRequiredComboBox.Enter, PaywayCardRequiredComboBox.Enter, PaywayGiftcardRequiredComboBox.Enter, PaywayAutogiroRequiredComboBox.Enter, PaywayCouponRequiredComboBox.Enter, PaywayKlarnaRequiredComboBox.Enter, PaymentSeqrRequiredComboBox.Enter, RoundOffRequiredComboBox.Enter, SwishRequiredComboBox.Enter
        InfoUltraLabel.Text = "Här markerar du det betalsätt som skall gälla för de olika betalsätten som finns i kassan." & vbCrLf & vbCrLf &
            "Om betalsättet inte finns i listan lägger du upp det i Visma och visar dessa inställningar på nytt." & vbCrLf & vbCrLf &
            "Tänk på att betalning med presentkort inte är en intäkt utan motbokning av ett skuldkonto." & vbCrLf & vbCrLf &
            "Standardkonto är 2422 där skulden tidigare bokats upp på konto 2421."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub CustomerNumberRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles CustomerNumberRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Ange det kundnummer i Visma för kassakunden som alla kontaktkvitton skall bokas mot." & vbCrLf & vbCrLf &
            "Den prislista som finns på kunden avgör vilket pris som hämtas för alla artiklar."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub ProfitCentreTextEditor_Enter(sender As Object, e As EventArgs) Handles ProfitCentreTextEditor.Enter
        InfoUltraLabel.Text = "Ange den resultatenhet i Visma som du vill att den här kassan skall använda när den skapar kund order och fakturor (valfritt)."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub GiftcardAccountRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles GiftcardAccountRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Ange det bokföringskonto som skall användas vid försäljning av presentkort." & vbCrLf & vbCrLf &
            "Ett tips är att ha ett konto för försäljning och ett annant konto för betalning, du kan då enkelt i din balansrapport se hur mycket presentkort du säljer per år samt hur många som blir inlösta." & vbCrLf & vbCrLf &
            "Standardkonto är 2421."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub AbstractionAccountRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles AbstractionAccountRequiredTextEditor.Enter
        InfoUltraLabel.Text = "När du använder standardknappen Utlägg i kassan för att ta ut kontanter behöver du här ange ett bokföringskonto som det skall bokas mot." & vbCrLf & vbCrLf &
            "Standardkonto är 1689."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Lets the user pick a company file, points myConnectionString at it, and handles that
    ''' company's unsynced receipts. It then loads the client name and the account numbers.
    ''' </summary>
    Private Sub BelvoDexCompanyUltraButton_Click(sender As Object, e As EventArgs) Handles BelvoDexCompanyUltraButton.Click
        Try
            Dim companyFileOpenDialog As New OpenFileDialog
            With companyFileOpenDialog
                .Filter = "BelvoDex Företagsfiler (*.belvodex)|*.belvodex"
                .FilterIndex = 1
                .Title = "Öppna BelvoDex Företagsfil"
                .InitialDirectory = MyDocumentsCompanyFolder
                .FileName = ""
                ' Cancelling the file picker changes nothing, because the connection string is
                ' only replaced inside this branch.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim sqlDB As New SqlDatabase
                    ' The old connection string is kept so that a Cancel in the receipt prompt can
                    ' restore it.
                    Dim previousConnectionString As String = myConnectionString
                    myConnectionString = sqlDB.GetConnectionStringFromClientFile(.FileName)
                    ' The receipts counted are those with no SyncDateTime and State 0, which is
                    ' the same filter the update below uses.
                    Dim cashfile As New SqlTable(myConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0", "", False)
                    If cashfile.Rows.Count > 0 Then
                        ' No is the default button, and answering Yes leaves the receipts
                        ' untouched so they are sent later. Only No leads to the offer to flag
                        ' them.
                        If MsgBox(String.Format("Det här företaget innehåller {0} kvitton som kommer att skapa en försäljningsfaktura per kvitto i Visma Administration.{1}{1}Vill du att dessa kvitton skall skickas över när du manuellt synkroniserar eller slår på schemaläggningen?", cashfile.Rows.Count, vbCrLf), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Kontroll") = MsgBoxResult.No Then
                            ' Yes flags the receipts, No leaves them unsynced, and Cancel returns
                            ' before the client name and accounts are loaded. The connection
                            ' string is then set back to the previously chosen file.
                            Dim dr As DialogResult = MsgBox(String.Format("{0} kvitton kommer nu att flaggas som synkade och klara.{1}{1}Är du säker? Åtgärden kan inte ångras.", cashfile.Rows.Count, vbCrLf), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Kontroll")
                            ' MsgBox returns a MsgBoxResult, and its Yes and Cancel values equal
                            ' those of DialogResult, so these comparisons match the button that
                            ' was pressed.
                            If dr = Windows.Forms.DialogResult.Yes Then
                                ' Only the rows counted above, with no SyncDateTime and State 0,
                                ' are updated. Only the date is stored; the time of day is dropped.
                                Dim sqlQuery As String = String.Format("UPDATE CashTable SET SyncDateTime='{0:yyyy-MM-dd}' WHERE SyncDateTime IS NULL AND State=0", Date.Now)
                                ' The update runs at once against the chosen company database,
                                ' before the user presses OK in this dialog.
                                Dim SQLData As New SQLData(myConnectionString)
                                SQLData.RunQuery(sqlQuery, False, True, 0)
                            ElseIf dr = Windows.Forms.DialogResult.Cancel Then
                                myConnectionString = previousConnectionString
                                Return
                            End If
                        End If
                    End If
                    ' The company name shown is taken from the first ClientTable row; an empty
                    ' table leaves the current text unchanged.
                    Dim clientFile As New SqlTable(myConnectionString, "ClientTable", True, "*", "", "", False)
                    If clientFile.Rows.Count > 0 Then
                        BelvoDexCompay.Text = clientFile.Rows(0).Item("Name").ToString
                    End If
                    ' This reloads the gift card and abstraction accounts from the newly chosen
                    ' database.
                    GetBelvoDexAccounts()
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the folder browser at the current path. Only a confirmed choice replaces the text, and
    ''' the folder itself is created later, when OK is pressed.
    ''' </summary>
    Private Sub LogPathUltraButton_Click(sender As Object, e As EventArgs) Handles LogPathUltraButton.Click
        Try
            Dim folderBrowserDialog As New FolderBrowserDialog
            With folderBrowserDialog
                .SelectedPath = LogPathRequiredTextEditor.Text
                .ShowNewFolderButton = True
                .Description = "Välj katalog där du vill spara loggfilerna"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    LogPathRequiredTextEditor.Text = .SelectedPath
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both account editors from the first SettingsTable row. An empty table, or a null
    ''' column that cannot convert to text, is handed to ErrorHandler, which leaves the editors as
    ''' they were.
    ''' </summary>
    Private Sub GetBelvoDexAccounts()
        Try
            Dim setting As New SqlTable(myConnectionString, "SettingsTable", True, "*", "", "", False)
            GiftcardAccountRequiredTextEditor.Text = setting.Rows(0).Item("GiftCertificateAccountNumber")
            AbstractionAccountRequiredTextEditor.Text = setting.Rows(0).Item("AbstractionAccountNumber")
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Opens a VismaAdk for the current company path to read its version and friendly name into
    ''' myAdkVersion and myAdkFriendlyName. The OK handler later saves both values.
    ''' </summary>
    Private Sub GetVersion()
        DebugLogg("GetVersion", EventLogEntryType.Information)
        ' Declared as Object, so the calls on it below are resolved at run time. Starting at
        ' Nothing lets the Finally block tell whether a connection was ever opened.
        Dim adk As Object = Nothing
        Try
            Try
                ' With no company path, the method returns before any connection is made, which
                ' leaves myAdkVersion and myAdkFriendlyName unchanged.
                If VismaTools.CompanyPath2016.Length = 0 Then Return
                adk = New VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, False)
                myAdkVersion = adk.GetVersion
                myAdkFriendlyName = adk.AdkFriendlyVersionName
                ' The friendly name is compared in lower case, so the text "okänd" in any letter
                ' case counts as a failed connection.
                If myAdkFriendlyName.ToString.ToLower.Contains("okänd") Then
                    ' The company picker and root path controls are hidden, so no company can be
                    ' chosen while the connection fails.
                    ConnectionCompanyLabel.Visible = False
                    CompaniesUltraCombo.Visible = False
                    CompanyRootLabel.Visible = False
                    CompanyRootPathUltraButton.Visible = False
                    InfoUltraLabel.Text = "Det går inte att kommunicera med Visma. Kontrollera din installation av Visma och att du har tillägget för Visma Integration i din Visma licens."
                    InfoUltraLabel.Appearance.ForeColor = Color.Red
                Else
                    ' The group caption shows the name, major and minor parts; for example, name X
                    ' with version 5.2 gives "  X version 5.2". The leading spaces come from the
                    ' format string.
                    ConnectionGroup.Text = String.Format("  {0} version {1}.{2}", myAdkFriendlyName, myAdkVersion.Major, myAdkVersion.Minor)
                End If
            Catch ex As Exception
                ' The inner catch reports the error, while the outer Finally still closes the
                ' connection.
                ErrorHandler(ex, Nothing)
            End Try
        Finally
            ' The connection is closed whether the version was read, the read failed, or the
            ' friendly name showed a failure.
            If adk IsNot Nothing Then
                adk.Close()
                adk = Nothing
            End If
        End Try
    End Sub

End Class
