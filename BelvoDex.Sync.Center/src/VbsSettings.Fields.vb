' Event logic for a settings form that edits an integration's options and saves them with
' SetRegistryValue when OK is pressed. The company-file button turns a chosen file into a
' connection string and keeps it in myConnectionString, which the OK handler later saves. That
' button can also mark the company's waiting receipts as already synced. Focus handlers fill one
' shared help label, the expandable group boxes restack whenever one opens or closes, and
' CheckedChanged handlers chain the order options so release depends on picking and picking
' depends on transfer.
Imports BelvoDex.Core.Tools

Partial Class VbsSettings
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves every setting on the form, grouped into registry subkeys under the same root, then
    ''' closes with OK. The log folder is checked first so that a bad path stops the save before any
    ''' value is written. A CLng on non-numeric text, for example "abc" in the port field, throws
    ''' and goes to the outer Catch. The calls made before that point have already run, and the form
    ''' stays open.
    ''' </summary>
    Private Sub OkUltraButton_Click(sender As Object, e As EventArgs) Handles OkUltraButton.Click
        Try


            Try
                ' CreateDirectory throws on an invalid or inaccessible path. That lands in the
                ' inner Catch, which shows the message and returns without saving.
                If Not System.IO.Directory.Exists(LogPathRequiredTextEditor.Text) Then System.IO.Directory.CreateDirectory(LogPathRequiredTextEditor.Text)
            Catch ex As Exception
                MsgBox("Katalog för loggfiler är felaktig! - Kontrollera inställningarna på nytt.", MsgBoxStyle.Critical, "Inställningar")
                Return
            End Try

            ' Empty batch fields get defaults here so that CLng further down does not fail on
            ' empty text. A batch date of "0" becomes 0, which the field's help text describes as
            ' no date filter.
            If OrderBatchSizeRequiredTextEditor.TextLength = 0 Then OrderBatchSizeRequiredTextEditor.Text = "100"
            If OrderBatchDateRequiredTextEditor.TextLength = 0 Then OrderBatchDateRequiredTextEditor.Text = "0"


            ' Each doubled ampersand becomes a single one before storing, so "A && B" is saved as
            ' "A & B".
            SetRegistryValue("ClientName", BelvoDexCompayRequiredTextEditor.Text.Replace("&&", "&"), "Integration\Visma Business\Client", "BelvoDex")
            ' myConnectionString is only assigned by BelvoDexCompanyUltraButton_Click. If no
            ' company file was picked while the form was open, the value the field already holds
            ' is written.
            SetRegistryValue("ConnectionString", myConnectionString, "Integration\Visma Business\Client", "BelvoDex")

            SetRegistryValue("Active", ScheduleActiveUltraCheckEditor.Checked, "Integration\Visma Business\Schedule", "BelvoDex")
            ' The combo's Value is cast to Short. A Nothing value converts to 0 rather than
            ' throwing.
            SetRegistryValue("Interval", CType(ScheduleIntervalUltraCombo.Value, Short), "Integration\Visma Business\Schedule", "BelvoDex")
            ' With a DateTime value, the HH:mm pattern stores 24-hour text, for example 2:05 PM
            ' becomes "14:05". The Stop value below uses the same format.
            SetRegistryValue("Start", String.Format("{0:HH:mm}", ScheduleFromTimeUltraCombo.Value), "Integration\Visma Business\Schedule", "BelvoDex")
            SetRegistryValue("Stop", String.Format("{0:HH:mm}", ScheduleToTimeUltraCombo.Value), "Integration\Visma Business\Schedule", "BelvoDex")

            SetRegistryValue("Server", ConnectionServerTextEditor.Text, "Integration\Visma Business\Connection", "BelvoDex")
            ' The port is saved even when the SSL box has disabled its editor, so the text must
            ' still be numeric.
            SetRegistryValue("Port", CLng(ConnectionPortTextEditor.Text), "Integration\Visma Business\Connection", "BelvoDex")
            SetRegistryValue("Username", ConnectionUsernameTextEditor.Text, "Integration\Visma Business\Connection", "BelvoDex")
            SetRegistryValue("Password", ConnectionPasswordTextEditor.Text, "Integration\Visma Business\Connection", "BelvoDex")
            SetRegistryValue("Timeout", CLng(ConnectionTimeoutTextEditor.Text), "Integration\Visma Business\Connection", "BelvoDex")
            SetRegistryValue("SOAPVersion", CLng(ConnectionSoapVersionTextEditor.Text), "Integration\Visma Business\Connection", "BelvoDex")
            SetRegistryValue("UseSsl", ConnectionUseSslUltraCheckEditor.Checked, "Integration\Visma Business\Connection", "BelvoDex")
            SetRegistryValue("CompanyNo", CLng(ConnectionCompanyNoRequiredTextEditor.Text), "Integration\Visma Business\Connection", "BelvoDex")


            ' The option set's Value is stored as it is, without any conversion.
            SetRegistryValue("PriceInclVat", ItemUnitPriceInclVatUltraOptionSet.Value, "Integration\Visma Business\Price", "BelvoDex")


            SetRegistryValue("Cash", PaymentCashRequiredTextEditor.Text, "Integration\Visma Business\Payment", "BelvoDex")
            SetRegistryValue("Creditcard", PaymentCardRequiredTextEditor.Text, "Integration\Visma Business\Payment", "BelvoDex")
            SetRegistryValue("Giftcard", PaymentGiftcardRequiredTextEditor.Text, "Integration\Visma Business\Payment", "BelvoDex")
            SetRegistryValue("Autogiro", PaymentAutogiroRequiredTextEditor.Text, "Integration\Visma Business\Payment", "BelvoDex")
            SetRegistryValue("Rounding", PaymentRoundingRequiredTextEditor.Text, "Integration\Visma Business\Payment", "BelvoDex")


            SetRegistryValue("Transfer", OrderTransferUltraCheckEditor.Checked, "Integration\Visma Business\Order", "BelvoDex")
            SetRegistryValue("PickNow", OrderPickNowUltraCheckEditor.Checked, "Integration\Visma Business\Order", "BelvoDex")
            SetRegistryValue("Release", OrderReleaseUltraCheckEditor.Checked, "Integration\Visma Business\Order", "BelvoDex")
            SetRegistryValue("Invoice", OrderInvoiceUltraCheckEditor.Checked, "Integration\Visma Business\Order", "BelvoDex")
            SetRegistryValue("DirectPost", OrderAccountingUltraCheckEditor.Checked, "Integration\Visma Business\Order", "BelvoDex")
            ' These two conversions rely on the defaults filled in above when the fields were left
            ' empty.
            SetRegistryValue("BatchSize", CLng(OrderBatchSizeRequiredTextEditor.Text), "Integration\Visma Business\Order", "BelvoDex")
            SetRegistryValue("BatchDate", CLng(OrderBatchDateRequiredTextEditor.Text), "Integration\Visma Business\Order", "BelvoDex")
            ' OrderType is stored as the combo's raw Value, so its type depends on how the combo's
            ' items were set up.
            SetRegistryValue("OrderType", OrderTypeUltraCombo.Value, "Integration\Visma Business\Order", "BelvoDex")
            SetRegistryValue("AllowCopies", OrderCopiesAllowedUltraCheckEditor.Checked, "Integration\Visma Business\Order", "BelvoDex")

            ' The customer number, warehouse and R1 fields must all be numeric or CLng throws. Any
            ' throw aborts the save at that point.
            SetRegistryValue("CashReceiptCustomerNo", CLng(CustomerNoRequiredTextEditor.Text), "Integration\Visma Business\Other", "BelvoDex")
            SetRegistryValue("Warehouse", CLng(WarehouseRequiredTextEditor.Text), "Integration\Visma Business\Other", "BelvoDex")
            SetRegistryValue("R1", CLng(R1UltraTextEditor.Text), "Integration\Visma Business\Other", "BelvoDex")

            ' The path saved here is the one that was just created or confirmed to exist at the
            ' start of this method.
            SetRegistryValue("Path", LogPathRequiredTextEditor.Text, "Log", "BelvoDex")
            SetRegistryValue("Destination", 1, "Log", "BelvoDex")
            SetRegistryValue("Email", EmailRequiredTextEditor.Text, "Log", "BelvoDex")

            ' DialogResult is set to OK only after every write has succeeded, so a caller using
            ' ShowDialog sees OK only for a complete save.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stacks the eight expandable boxes top to bottom in a fixed order, each starting 3 pixels
    ''' above the bottom of the one before so the borders overlap. For example, if the first box
    ''' ends at y=120, the second starts at 117. Every box is repositioned on each change, so
    ''' expanding or collapsing one shifts all the boxes below it. Any exception is swallowed and
    ''' the layout is left as far as it got.
    ''' </summary>
    Private Sub GroupBox_ExpandedStateChanged(sender As Object, e As EventArgs) Handles BelvoDexUltraExpandableGroupBox.ExpandedStateChanged, ScheduleUltraExpandableGroupBox.ExpandedStateChanged, ConnectionUltraExpandableGroupBox.ExpandedStateChanged, PriceUltraExpandableGroupBox.ExpandedStateChanged, PaymentsUltraExpandableGroupBox.ExpandedStateChanged, OrderUltraExpandableGroupBox.ExpandedStateChanged, OtherUltraExpandableGroupBox.ExpandedStateChanged, LogUltraExpandableGroupBox.ExpandedStateChanged
        Try


            BelvoDexUltraExpandableGroupBox.Location = New Point(0, 0)
            ScheduleUltraExpandableGroupBox.Location = New Point(0, BelvoDexUltraExpandableGroupBox.Bottom - 3)
            ConnectionUltraExpandableGroupBox.Location = New Point(0, ScheduleUltraExpandableGroupBox.Bottom - 3)
            PriceUltraExpandableGroupBox.Location = New Point(0, ConnectionUltraExpandableGroupBox.Bottom - 3)
            PaymentsUltraExpandableGroupBox.Location = New Point(0, PriceUltraExpandableGroupBox.Bottom - 3)
            OrderUltraExpandableGroupBox.Location = New Point(0, PaymentsUltraExpandableGroupBox.Bottom - 3)
            OtherUltraExpandableGroupBox.Location = New Point(0, OrderUltraExpandableGroupBox.Bottom - 3)
            LogUltraExpandableGroupBox.Location = New Point(0, OtherUltraExpandableGroupBox.Bottom - 3)


        Catch ex As Exception
        End Try

    End Sub



    ''' <summary>
    ''' This and the following Enter handlers replace the whole text of InfoUltraLabel with help for
    ''' the control that just got focus. Nothing is appended, so only one help text shows at a time.
    ''' </summary>
    Private Sub BelvoDexCompayRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles BelvoDexCompayRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja företagsfil i BelvoDex Kassa som du skall synkronisera mot."
    End Sub

    Private Sub ScheduleActiveUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles ScheduleActiveUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här aktiverar om synkronisering mellan systemen skall vara igång" & vbNewLine & vbNewLine &
                            "Om du någon gång vill pausa synkronisering avaktiverar du helt enkelt schemaläggningen."
    End Sub

    Private Sub ScheduleFromTimeUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleFromTimeUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du mellan vilka tider som synkroniseringen skall ske."
    End Sub

    Private Sub ScheduleIntervalUltraCombo_Enter(sender As Object, e As EventArgs) Handles ScheduleIntervalUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du hur ofta synroniseringen skall ske." & vbNewLine & vbNewLine &
                            "Tänk på att ju mer artiklar och kunder du har, desto längre tid tar synkroniseringen och det är då lämpligare med högre intervall."
    End Sub

    Private Sub ServerUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles ConnectionServerTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du serverns namn eller IP nummer i ditt lokala nätverk." & vbNewLine & vbNewLine &
                            "Om du har en publik servern utanför ditt lokala nätverk (exempelvis hosting) så anger du domän adressen, exempelvis: mittforetag.hostingpartner.se"
    End Sub

    Private Sub PortUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles ConnectionPortTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du den port som webbtjänsten svarar på i servern." & vbNewLine & vbNewLine &
                            "Standard är 80 för http:// och 443 för https://"
    End Sub

    Private Sub UserNameUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles ConnectionUsernameTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du det användarkonto som den här butiken skall ansluta med." & vbNewLine & vbNewLine &
                            "Användare i Business skall ha en ""Named User"" licens" & vbNewLine & vbNewLine &
                            "Har du flera butiker behöver du en användare per butik, annars kommer synkroniseringen att misslyckas om två eller flera butiker försöker synkan samtidigt."
    End Sub

    Private Sub ConnectionTimeoutTextEditor_Enter(sender As Object, e As EventArgs) Handles ConnectionTimeoutTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du det den tidsgräns som programmet skall försöka nå servern och hämta data innan anropet avbryts." & vbNewLine & vbNewLine &
                            "Standard är 240 sekunder (4 minuter) men har stora datamängder kan du behöva öka det här värdet något." & vbNewLine & vbNewLine &
                            "Tänk bara på att hela synkroniseringen måste hinnas med innan nästa synkronisering enligt schemaläggningen startar, det är ju liksom ingen mening med att det synkar hela tiden utan försök ha en kvart eller lämplig tid mellan synkarna, du ser i loggfilen hur lång tid det tar."
    End Sub

    ''' <summary>
    ''' Runs on every change of Checked, not only on focus. With SSL on, the port editor is disabled
    ''' because GetUrl then leaves the port out. The help text embeds the address built from the
    ''' current server and port values.
    ''' </summary>
    Private Sub ConnectionUseSslUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles ConnectionUseSslUltraCheckEditor.CheckedChanged
        ConnectionPortTextEditor.Enabled = Not ConnectionUseSslUltraCheckEditor.Checked
        InfoUltraLabel.Text = String.Format("Om du har ett SSL certifikat (vanligt vid publika servrar och hosting) så anger du det här." & vbNewLine & vbNewLine &
                                        "Port ovan används då inte och adressen är då {0}", GetUrl)
    End Sub

    Private Function GetUrl() As String
        Try
            If ConnectionUseSslUltraCheckEditor.Checked Then
                Return String.Format("https://{0}", ConnectionServerTextEditor.Text)
            Else : Return String.Format("http://{0}:{1}", ConnectionServerTextEditor.Text, ConnectionPortTextEditor.Text)
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Sub ConnectionSoapVersionTextEditor_Enter(sender As Object, e As EventArgs) Handles ConnectionSoapVersionTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du vilken version av serverkod som du fått installerad av oss."
    End Sub

    Private Sub ConnectionCompanyNoRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles ConnectionCompanyNoRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du vilket företagsnummer i Business som vi skall synkroniserat mot."
    End Sub

    Private Sub ItemUnitPriceInclVatUltraOptionSet_Enter(sender As Object, e As EventArgs) Handles ItemUnitPriceInclVatUltraOptionSet.Enter
        InfoUltraLabel.Text = "Här anger du från var priset på dina artiklar i kassan skall hämtas och hur momsen skall hanteras." & vbNewLine & vbNewLine &
                            "Har du i Visma Business redan priser på artikelkortet inkl moms väljer du det övre alterantivet." & vbNewLine & vbNewLine &
                            "Om du i Visma Business lägger order mot fakturakunder så har du troligen priserna exkl moms på artikelkortet och då behöver priserna räknas om till kassan som alltid säljer allt inkl moms." & vbNewLine & vbNewLine &
                            "Priserna hämtas från kundens prislista i rabattmatrisen. Om inget specifikt pris finns för prislistan hämtas det pris som finns utan prislista."
    End Sub

    ''' <summary>
    ''' One handler serves all five payment-article editors, so they share the same help text.
    ''' </summary>
    Private Sub PayementArticles_Enter(sender As Object, e As EventArgs) Handles PaymentCashRequiredTextEditor.Enter, PaymentCardRequiredTextEditor.Enter, PaymentGiftcardRequiredTextEditor.Enter, PaymentAutogiroRequiredTextEditor.Enter, PaymentRoundingRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du vilka artiklar du använder för betalsätt på ordern." & vbNewLine & vbNewLine &
                            "Tänk på att dessa artiklar måste undantas lagerhaneringen och får inte ha någon momshantering."
    End Sub

    Private Sub OrderTransferUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles OrderTransferUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du om order skall skapas för kvitton eller tillfälligt slås av."
    End Sub

    Private Sub OrderPickNowUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles OrderPickNowUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du om order skall plockas när de skapas i Business."
    End Sub

    Private Sub OrderReleaseUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles OrderReleaseUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du om order skall frisläppas efter att de plockats i Business."
    End Sub

    Private Sub OrderInvoiceUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles OrderInvoiceUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du om order skall faktureras efter att de frisläppts i Business."
    End Sub

    Private Sub OrderAccountingUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles OrderAccountingUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du om order skall direktbokföras efter att de fakturerats i Business."
    End Sub

    Private Sub OrderTypeUltraCombo_Enter(sender As Object, e As EventArgs) Handles OrderTypeUltraCombo.Enter
        InfoUltraLabel.Text = "Här anger du om vilken typ av order du vill skall skapas i Business."
    End Sub

    Private Sub OrderCopiesAllowedUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles OrderCopiesAllowedUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Här anger du om du tillåter dubletter av kvittonummer (vår referens på ordern) mot det här lagerstället på de order som skapas." & vbNewLine & vbNewLine &
                              "Kontrollen görs mot både vår referens och lagerställe."
    End Sub

    Private Sub OrderBatchSizeRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles OrderBatchSizeRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du antal kvitton som skall skickas över varje gång som synroniseringen körs." & vbNewLine & vbNewLine &
                            "Exempelvis så kan du slå av schemaläggningen och sätta ett (1) i antal här för att manuellt synkronisera och skicka över ett kvitto i taget i samband med de första testerna."
    End Sub

    Private Sub OrderBatchDateRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles OrderBatchDateRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du om du bara vill skicka över kvitton för ett visst datum." & vbNewLine & vbNewLine &
            "Det här är användbart i testsyfte när du sätter upp synken första gången och du vill stämma av en dags kvitton i Business innan du går vidare med nästa dag. Datumformatet som måste anges är i numeriskt format dvs 20160101. Standard är 0 (noll) som anger att inget datumurval skall ske."
    End Sub

    Private Sub CustomerNumberUltraTextEditor_Enter(sender As Object, e As EventArgs) Handles CustomerNoRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du det kundnummer som skall användas för att skapa order vid återredovisning av kvitton i kassan."
    End Sub

    Private Sub WarehouseRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles WarehouseRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du vilket nummer på lagerställe som butiken är upplagt mot."
    End Sub

    Private Sub R1UltraTextEditor_Enter(sender As Object, e As EventArgs) Handles R1UltraTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du vilket nummer för resultatenhet R1 som skall sättas på order." & vbNewLine & vbNewLine &
                            "Använder du R2 eller R3 kan du sätta det på kunden i Business och ordern får då det här värdet."
    End Sub


    Private Sub LogPathRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles LogPathRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Tryck på knappen Bläddra för att välja katalog där du vill spara loggfilerna."
    End Sub

    Private Sub EmailRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles EmailRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Om ett fel uppstår i synkroniseringen som exempelvis att en inställning saknas på en kund, artikel eller annat så avbryts synkroniseringen och ett epost meddelande skickas till den här epost adressen."
    End Sub

    ''' <summary>
    ''' The link's own text holds the toggle state. If it contains "klartext", the password is
    ''' currently masked. Setting PasswordChar to ChrW(0) turns masking off so the text is readable,
    ''' and "*" turns it back on. The label text is switched each time so the next click goes the
    ''' other way.
    ''' </summary>
    Private Sub PasswordLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles PasswordLinkLabel.LinkClicked
        Try


            If PasswordLinkLabel.Text.Contains("klartext") Then
                PasswordLinkLabel.Text = "Dölj lösenord"
                ConnectionPasswordTextEditor.PasswordChar = ChrW(0)
            Else
                PasswordLinkLabel.Text = "Lösenord i klartext"
                ConnectionPasswordTextEditor.PasswordChar = "*"c
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub BelvoDexCompanyUltraButton_Click(sender As Object, e As EventArgs) Handles BelvoDexCompanyUltraButton.Click
        Try

            ' The dialog only offers files of the company file type. FileName is cleared so no
            ' earlier name is preselected.
            Dim fd As OpenFileDialog = New OpenFileDialog()

            With fd
                .Filter = "BelvoDex Företagsfiler (*.belvodex)|*.belvodex"
                .FilterIndex = 1
                .Title = "Öppna BelvoDex Företagsfil"
                .InitialDirectory = MyDocumentsCompanyFolder


                .FileName = ""


                ' Cancelling the file dialog leaves both the connection string and the company
                ' name unchanged.
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                    Dim db As New Core.SqlDatabase
                    ' The connection string changes as soon as a file is chosen. Cancelling the
                    ' receipt question below sets the previous one back.
                    Dim previousConnectionString As String = myConnectionString
                    myConnectionString = db.GetConnectionStringFromClientFile(.FileName)

                    ' AND binds tighter than OR, so this filter selects the same rows as
                    ' "SyncDateTime IS NULL AND (State=0 OR State=5)". That matches the WHERE
                    ' clause of the UPDATE below, so the count shown to the user equals the number
                    ' of rows flagged.
                    Dim ct As New Core.SqlTable(myConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0 OR SyncDateTime IS NULL AND State=5", "", False)

                    If ct.Rows.Count > 0 Then
                        ' DefaultButton2 makes No the default answer. Answering Yes leaves the
                        ' receipts unsynced so they are sent later. Only No leads to the flagging
                        ' question.
                        If MsgBox(String.Format("Det här företaget innehåller {0} kvitton som kommer att skapa en order per kvitto i Visma Business.{1}{1}Vill du att dessa kvitton skall skickas över när du manuellt synkroniserar eller slår på schemaläggningen?", ct.Rows.Count, vbNewLine), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Kontroll") = MsgBoxResult.No Then

                            ' MsgBoxResult and DialogResult share the numeric values for Yes, No
                            ' and Cancel, so the cast keeps the meaning of the answer. Answering
                            ' No here flags nothing, and the method continues to read the company
                            ' name.
                            Dim dr As DialogResult = CType(MsgBox(String.Format("{0} kvitton kommer nu att flaggas som synkade och klara.{1}{1}Är du säker? Åtgärden kan inte ångras.", ct.Rows.Count, vbNewLine), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Kontroll"), DialogResult)
                            If dr = Windows.Forms.DialogResult.Yes Then
                                ' This update marks only the unsynced State 0 and 5 rows counted
                                ' above. Only the date part is written, with no time of day.
                                Dim sql As String = String.Format("UPDATE CashTable SET SyncDateTime='{0:yyyy-MM-dd}' WHERE SyncDateTime IS NULL AND (State=0 OR State=5)", Date.Now)
                                Dim sqlData As New Core.SQLData(myConnectionString)
                                ' The UPDATE runs at once on the selected company's database,
                                ' before OK is pressed. Cancelling the settings form afterwards
                                ' does not undo it.
                                sqlData.RunQuery(sql, False, True, 0)

                            ElseIf dr = Windows.Forms.DialogResult.Cancel Then
                                ' Cancel returns before the company name is filled in, with the
                                ' previous connection string.
                                myConnectionString = previousConnectionString
                                Return
                            End If

                        End If

                    End If

                    ' The company name is taken from the first row of ClientTable. If that table
                    ' is empty, the name field keeps its old text while the connection string has
                    ' already changed.
                    Dim t As New Core.SqlTable(myConnectionString, "ClientTable", True, "*", "", "", False)
                    If t.Rows.Count > 0 Then
                        BelvoDexCompayRequiredTextEditor.Text = t.Rows(0)("Name").ToString
                    End If


                End If
            End With

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The browser opens at the folder currently in the field. Only OK copies the chosen path back,
    ''' and the folder is checked or created later when the settings are saved.
    ''' </summary>
    Private Sub LogPathUltraButton_Click(sender As Object, e As EventArgs) Handles LogPathUltraButton.Click
        Try


            Dim fbd As New FolderBrowserDialog

            With fbd
                .SelectedPath = LogPathRequiredTextEditor.Text
                .ShowNewFolderButton = True
                .Description = "Välj katalog där du vill spara loggfilerna"

                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    LogPathRequiredTextEditor.Text = .SelectedPath
                End If
            End With

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub InstanceUltraTextEditor_Leave(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Turning transfer off forces pick-now off and disables it. That change fires the pick-now
    ''' handler below, which in turn clears and disables release, so one click resets the whole
    ''' chain. The batch, order type and copies controls are enabled only while transfer is on. The
    ''' invoice and direct-post boxes are not touched here, and every value is still saved on OK
    ''' whether or not its control is enabled.
    ''' </summary>
    Private Sub OrderTransferUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles OrderTransferUltraCheckEditor.CheckedChanged
        If Not OrderTransferUltraCheckEditor.Checked Then
            OrderPickNowUltraCheckEditor.Checked = False
            OrderPickNowUltraCheckEditor.Enabled = False
        Else
            OrderPickNowUltraCheckEditor.Enabled = True
        End If
        OrderBatchSizeRequiredTextEditor.Enabled = OrderTransferUltraCheckEditor.Checked
        OrderBatchDateRequiredTextEditor.Enabled = OrderTransferUltraCheckEditor.Checked
        OrderTypeUltraCombo.Enabled = OrderTransferUltraCheckEditor.Checked
        OrderCopiesAllowedUltraCheckEditor.Enabled = OrderTransferUltraCheckEditor.Checked
    End Sub

    ''' <summary>
    ''' Release is allowed only while pick-now is checked. Unchecking pick-now also clears release,
    ''' so a saved Release value of true implies PickNow is true, unless release was checked before
    ''' this handler ran.
    ''' </summary>
    Private Sub OrderPickNowUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles OrderPickNowUltraCheckEditor.CheckedChanged
        If Not OrderPickNowUltraCheckEditor.Checked Then
            OrderReleaseUltraCheckEditor.Checked = False
            OrderReleaseUltraCheckEditor.Enabled = False
        Else
            OrderReleaseUltraCheckEditor.Enabled = True
        End If

    End Sub
End Class
