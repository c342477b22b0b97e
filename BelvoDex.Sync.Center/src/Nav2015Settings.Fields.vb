' Event handlers for a Dynamics NAV settings form. Focus handlers put help text in the shared
' InfoUltraLabel. Check-box handlers enable or clear dependent options. One handler copies the
' connection fields into Data on every edit and rebuilds its DebugLog. Two builders turn the same
' fields into web-service URLs, and a company-file picker switches myConnectionString, can stamp
' pending receipts as synced in that database, and shows the company name.
Imports BelvoDex.Core
Imports BelvoDex.Sync.Dynamics.NAV
Imports System.Web
Imports BelvoDex.Integration.BelvoDex
Imports BelvoDex.Sync.Businesslogic

Partial Public Class Nav2015Settings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Enter handler here replaces InfoUltraLabel's text with help for the field that just got
    ''' focus, and the label keeps whatever text was set last.
    ''' </summary>
    Private Sub CheckSalesLineDiscountUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles CheckSalesLineDiscountUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Med det här valet så hämtas alltid rabatten i realtid från förs.radrabatter. Du kan också ange ett datumintervall då rabatten skall gälla."
    End Sub

    Private Sub Timeout_Enter(sender As Object, e As EventArgs) Handles Timeout.Enter
        InfoUltraLabel.Text = "Här anger du antal minuter som gäller som tidsgräns för att hämta och skicka information med NAV. Om du får fel i loggen som säger just timeout så kan du prova att öka det här några minuter."
    End Sub

    Private Sub SearchDescriptionUltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles SearchDescriptionUltraCheckEditor.Enter
        InfoUltraLabel.Text = "Om du inte använder sökbeskrivning på artiklar i Dynamics NAV, kryssa ur den här för att göra synkroniseringen snabbare."
    End Sub


    ''' <summary>
    ''' The Handles clause decides the trigger, not the method name: this runs when
    ''' RepProdTemplateUltraCombo gets focus.
    ''' </summary>
    Private Sub RepVatUltraCombo_Enter(sender As Object, e As EventArgs) Handles RepProdTemplateUltraCombo.Enter
        InfoUltraLabel.Text = "Den här produktbokföringsmallen identifierar om en eller flera rader på ett kvitto har reparationsmoms på 12% och att resten av raderna på kvittot då skall räknas om."
    End Sub

    Private Sub RepSetVatProductPostingGroupRequiredTextEditor1_Enter(sender As Object, e As EventArgs) Handles RepSetVatProductPostingGroupRequiredTextEditor1.Enter
        InfoUltraLabel.Text = "Den här mallen sätts på övriga rader på kvittot (standard MOMS12)."

    End Sub

    ''' <summary>
    ''' The link label's own text holds the toggle state. While it contains "klartext", clicking
    ''' unmasks the password and relabels the link, so the next click masks it again.
    ''' </summary>
    Private Sub PasswordLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles PasswordLinkLabel.LinkClicked
        Try
            If PasswordLinkLabel.Text.Contains("klartext") Then
                PasswordLinkLabel.Text = "Dölj lösenord"
                ' Nothing converts to the null character, which clears the mask so the password
                ' shows as typed.
                PasswordUltraTextEditor.PasswordChar = Nothing
            Else
                PasswordLinkLabel.Text = "Lösenord i klartext"
                PasswordUltraTextEditor.PasswordChar = "*"

            End If
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Wired to every connection field, so Data mirrors the form after any single edit. All eight
    ''' field values are copied each time, not just the one that changed, along with FetchSize and a
    ''' fresh DebugLog.
    ''' </summary>
    Private Sub ServerUltraTextEditor_TextChanged(sender As Object, e As EventArgs) Handles ServerUltraTextEditor.TextChanged, UseSslUltraCheckEditor.CheckedChanged, PortUltraTextEditor.TextChanged, InstanceUltraTextEditor.TextChanged, UserNameUltraTextEditor.TextChanged, PasswordUltraTextEditor.TextChanged, CompaniesUltraCombo.TextChanged, CustomerNumberUltraTextEditor.TextChanged
        Try


            Data.ServerName = ServerUltraTextEditor.Text
            Data.ServerPort = PortUltraTextEditor.Text
            Data.ServerInstance = InstanceUltraTextEditor.Text
            Data.ServerUsername = UserNameUltraTextEditor.Text
            Data.ServerPassword = PasswordUltraTextEditor.Text
            Data.ServerCompany = CompaniesUltraCombo.Text
            Data.ServerUseSsl = UseSslUltraCheckEditor.Checked
            Data.SendCustomerNo = CustomerNumberUltraTextEditor.Text
            ' FetchSize comes from Tools.GetRegistryValue with 1000 as the fallback argument, so
            ' FetchSizeRequiredTextEditor is not read by this handler.
            Data.FetchSize = Tools.GetRegistryValue("FetchSize", 1000, "Integration\Dynamics NAV", "BelvoDex")

            ' A new DebugLog is built on every keystroke in any connection field and replaces
            ' Data.DebugLog. Its active flag and path come from the "Log" settings, with 0 and
            ' "C:\" as fallbacks, and its destination is always a text file.
            Dim log As New BelvoDex.Sync.Dynamics.NAV.DebugLog
            log.Active = Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")
            log.Destination = Dynamics.NAV.DebugLog.Destinations.Textfile
            log.Path = Tools.GetRegistryValue("Path", "C:\", "Log", "BelvoDex")

            Data.DebugLog = log
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Example: SSL checked, server srv, port 1234, instance Inst and tenant t1 give scheme https,
    ''' host srv:1234, path Inst/WS/SystemService and query tenant=t1. An empty tenant drops the
    ''' query part, and after an exception ErrorHandler runs and the function returns Nothing.
    ''' </summary>
    Private Function GetSystemUrl() As String
        Try
            Return String.Format("http{0}://{1}:{2}/{3}/WS/SystemService{4}", IIf(UseSslUltraCheckEditor.Checked = True, "s", ""), ServerUltraTextEditor.Text, PortUltraTextEditor.Text, InstanceUltraTextEditor.Text, IIf(TenantUltraTextEditor.TextLength > 0, "?tenant=" & TenantUltraTextEditor.Text, ""))
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Same base as GetSystemUrl, but the path ends in the company name, encoded so "My Co" becomes
    ''' "My%20Co". A non-empty tenant is added as a "/tenant=" path segment rather than a query
    ''' string.
    ''' </summary>
    Private Function GetCompanyUrl() As String
        Try
            Return String.Format("http{0}://{1}:{2}/{3}/WS/{4}{5}", IIf(UseSslUltraCheckEditor.Checked = True, "s", ""), ServerUltraTextEditor.Text, PortUltraTextEditor.Text, InstanceUltraTextEditor.Text, HttpUtility.UrlPathEncode(CompaniesUltraCombo.Text), IIf(TenantUltraTextEditor.TextLength > 0, "/tenant=" & TenantUltraTextEditor.Text, ""))

        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Function

    Private Sub ItemUnitPriceInclVatUltraOptionSet_ValueChanged(sender As Object, e As EventArgs) Handles ItemUnitPriceInclVatUltraOptionSet.ValueChanged
        Try

        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub UseSalesPricesUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles UseSalesPricesUltraCheckEditor.CheckedChanged
        Try
            ' The price-incl-VAT option only applies while sales prices are not used, so it is
            ' disabled whenever that box is checked.
            ItemUnitPriceInclVatUltraOptionSet.Enabled = Not UseSalesPricesUltraCheckEditor.Checked
            ' Calls the option set's change handler directly with Nothing for sender and e, so
            ' that handler must not read either argument.
            ItemUnitPriceInclVatUltraOptionSet_ValueChanged(Nothing, Nothing)
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub CheckSalesPriceUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSalesPriceUltraCheckEditor.CheckedChanged
        Try
            ' The all-customers option depends on the sales-price check: it is enabled only while
            ' that box is checked and is unchecked when it is cleared, so it is not left on by
            ' itself.
            CheckSalesPriceForAllCustomersUltraCheckEditor.Enabled = CheckSalesPriceUltraCheckEditor.Checked
            If Not CheckSalesPriceUltraCheckEditor.Checked Then
                CheckSalesPriceForAllCustomersUltraCheckEditor.Checked = False
            End If
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Picks a .belvodex company file, points myConnectionString at the database it names, deals
    ''' with receipts not yet sent and shows the company name. Cancelling the file dialog changes
    ''' nothing.
    ''' </summary>
    Private Sub BelvoDexCompanyUltraButton_Click(sender As Object, e As EventArgs) Handles BelvoDexCompanyUltraButton.Click
        Try
            Dim openDialog As New OpenFileDialog
            With openDialog
                .Filter = "BelvoDex Företagsfiler (*.belvodex)|*.belvodex"
                .FilterIndex = 1
                .Title = "Öppna BelvoDex Företagsfil"
                .InitialDirectory = MyDocumentsCompanyFolder
                .FileName = ""

                If (.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                    Dim db As New SqlDatabase
                    ' Stored in the field as well, so later code uses the connection of the last
                    ' file chosen. Cancel below sets the previous one back.
                    Dim previousConnectionString As String = myConnectionString
                    myConnectionString = db.GetConnectionStringFromClientFile(.FileName)

                    ' AND binds tighter than OR, so this filter selects the same rows as the
                    ' UPDATE below: a null SyncDateTime with State 0 or 5.
                    Dim cashTable As New SqlTable(myConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0 OR SyncDateTime IS NULL AND State=5", "", False)
                    If cashTable.Rows.Count > 0 Then
                        ' The default button is No. Yes matches no Case, so the receipts stay
                        ' pending and will be sent on the next sync; only No leads to marking
                        ' them.
                        Select Case MsgBox(String.Format("Det här företaget innehåller {0} kvitton som kommer att skapa en försäljningsfaktura per kvitto i Dynamics NAV.{1}{1}Vill du att dessa kvitton skall skickas över när du manuellt synkroniserar eller slår på schemaläggningen?", cashTable.Rows.Count, vbNewLine), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Kontroll")

                            Case MsgBoxResult.No
                                ' OkCancel (1) plus AbortRetryIgnore (2) adds up to YesNoCancel
                                ' (3), which is why the answer is checked for Yes and Cancel. Yes
                                ' runs the update, Cancel restores the old connection and leaves,
                                ' and No keeps the new connection without changing any rows.
                                Dim response As DialogResult = MsgBox(String.Format("{0} kvitton kommer nu att flaggas som synkade och klara.{1}{1}Är du säker? Åtgärden kan inte ångras.", cashTable.Rows.Count, vbNewLine), MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Kontroll")
                                If response = Windows.Forms.DialogResult.Yes Then
                                    ' Stamps today's date, with no time part, into every CashTable
                                    ' row with State 0 or 5 whose SyncDateTime is null. A filled
                                    ' SyncDateTime is what marks a receipt as sent.
                                    Dim updateQuery As String = String.Format("UPDATE CashTable SET SyncDateTime='{0:yyyy-MM-dd}' WHERE SyncDateTime IS NULL AND (State=0 OR State=5)", Now)
                                    Dim mySqlData As New SQLData(myConnectionString)
                                    mySqlData.RunQuery(updateQuery, False, True, 0)


                                Else
                                    If response = Windows.Forms.DialogResult.Cancel Then
                                        ' Exits before ClientTable is read, so the company name
                                        ' box keeps its old value along with the restored
                                        ' connection.
                                        myConnectionString = previousConnectionString
                                        Exit Sub
                                    End If
                                End If


                        End Select
                    End If

                    ' Shows the Name from the first ClientTable row. An empty table leaves the
                    ' text box as it was, while myConnectionString still points to the new file.
                    Dim clientTable As New SqlTable(myConnectionString, "ClientTable", True, "*", "", "", False)
                    If clientTable.Rows.Count > 0 Then
                        BelvoDexCompayRequiredTextEditor.Text = clientTable.Rows(0).Item("Name").ToString
                    End If
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub LogPathUltraButton_Click(sender As Object, e As EventArgs) Handles LogPathUltraButton.Click
        Try

            Dim myFolderDialog As New FolderBrowserDialog
            With myFolderDialog
                ' The dialog opens at the path already typed, and only OK overwrites the box, so
                ' cancelling keeps the old path.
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


    Private Sub PostSalesDocUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles PostSalesDocUltraCheckEditor.CheckedChanged
        Try

            ' Automatic invoice posting needs sales-document posting, so it is disabled and
            ' unchecked whenever PostSalesDoc is cleared.
            PostInvoicesUltraCheckEditor.Enabled = PostSalesDocUltraCheckEditor.Checked
            If Not PostSalesDocUltraCheckEditor.Checked Then
                PostInvoicesUltraCheckEditor.Checked = False
            End If
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub ScheduleActiveUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles ScheduleActiveUltraCheckEditor.CheckedChanged
        Try

        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub CheckVersion()
        Try
            ' "DynamicsNAV80" is tested first, so it wins if both strings appear. Any other
            ' instance name, e.g. "DynamicsNAV71", leaves VersionUltraCombo unchanged, and
            ' exceptions here are not passed to ErrorHandler.
            If InstanceUltraTextEditor.Text.Contains("DynamicsNAV80") Then
                VersionUltraCombo.Text = "2015"
            ElseIf InstanceUltraTextEditor.Text.Contains("DynamicsNAV70") Then
                VersionUltraCombo.Text = "2013"
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub PostSalesDocRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles PostSalesDocRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Den här webbtjänsten behöver skapas i Dynamics NAV efter att du importerat den här codeuniten." & vbNewLine & vbNewLine _
        & "Maila till support@supplier.example om att du behöver codeuniten och ange då också om du har version 2013 eller 2015 av NAV." & vbNewLine & vbNewLine _
        & "Först när den finns på plats kan du kryssa i att programmet skall bokföra fakturor per automatik."

    End Sub

    Private Sub FetchSizeRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles FetchSizeRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anges antal poster som skall hämtas i varje omgång. Finns fler posten hämtas dessa i omgångar och med det antal du anger här." & vbNewLine & vbNewLine _
        & "Får du exempelvis timeout så tyder det på att det tar för lång tid att hämta en stor mängd poster och du kan då minska värdet här för att istället göra många mindre hämtningar som då tar kortare tid."


    End Sub

    Private Sub Sales_Linde_DiscountsUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles Sales_Line_DiscountsUltraCheckEditor.CheckedChanged
        Try
            ' Unchecking disables the real-time line-discount option but keeps its checked value,
            ' unlike the dependent boxes above, which are also cleared.
            CheckSalesLineDiscountUltraCheckEditor.Enabled = Sales_Line_DiscountsUltraCheckEditor.Checked

        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub CustomerTemplateNoRequiredTextEditor_Enter(sender As Object, e As EventArgs) Handles CustomerTemplateNoRequiredTextEditor.Enter
        InfoUltraLabel.Text = "Här anger du ett kundnummer för den kund du använder som mall i NAV när du lägger upp nya kunder."
    End Sub

    Private Sub CustomerTemplateNoRequiredTextEditor_ValueChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub GenProductPostingGroupsUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles GenProductPostingGroupsUltraCheckEditor.CheckedChanged
        ' The repair template combo is usable only while GenProductPostingGroupsUltraCheckEditor
        ' is checked; its selection is kept when the box is disabled.
        RepProdTemplateUltraCombo.Enabled = GenProductPostingGroupsUltraCheckEditor.Checked
    End Sub

    Private Sub Variant_UltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles Variant_UltraCheckEditor.CheckedChanged
        ' Requires the "NAV2015VARIANT" app from LicenseInfo. Setting Checked to False raises this
        ' handler again, which then finds the box unchecked and does nothing.
        If Variant_UltraCheckEditor.Checked And Not LicenseInfo.IsAppPresent("NAV2015VARIANT") Then
            Variant_UltraCheckEditor.Checked = False
            ' DoEvents lets the check box repaint as unchecked before the modal message box blocks
            ' the UI thread.
            Application.DoEvents()
            MsgBox("Varianthantering kräver att du har tillägget för varianthantering aktiverat! Lägg till det i BelvoDex Kassa och starta om Sync Center.", MsgBoxStyle.Exclamation, "Varianthantering")
        End If
    End Sub

    Private Sub Variant_UltraCheckEditor_Enter(sender As Object, e As EventArgs) Handles Variant_UltraCheckEditor.Enter
        InfoUltraLabel.Text = "Med varianthantering kan du läsa av streckkoder i kassan och får rätt benämning på varan."
    End Sub

End Class
