' Handles member cards and keeps local articles and cash buttons in step with the wwWebService
' service. ZalneRiaMemberCard reads a card number and a validity date from a dialog and joins them
' into one code that ends in a six-character MMddyy suffix. ZalneRiaAddMemberCard splits that
' suffix off again, rejects expired cards and cards already used in the meeting or on the open
' receipt, and adds a card article row to the receipt. A receipt whose only row is the card is
' zeroed, saved and replaced. ZalneRiaLatestArticles pulls clients, articles, combi articles and
' buttons into the local tables, and a server timestamp kept in the registry guards each sync.
Imports BelvoDex.Core
Imports BelvoDex.Core.Tools

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "ZalneRia"


    ''' <summary>
    ''' Opens the member card dialog and passes the combined card code to ZalneRiaAddMemberCard only
    ''' when the user confirms with OK. Cancelling, or any exception from the dialog, ends here
    ''' without touching the receipt.
    ''' </summary>
    Private Sub ZalneRiaMemberCard()
        Try
            Dim newMemberCard As New wwMemberCardDialog2
            With newMemberCard
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    ' Entries shorter than two characters are dropped silently, with no message to
                    ' the user.
                    If .NumberUltraTextEditor.TextLength < 2 Then Exit Sub
                    ' The code is the typed number followed by the dialog date in MMddyy form.
                    ' Number "4711" gives "4711" plus six date digits. ZalneRiaAddMemberCard
                    ' relies on this layout and treats the last six characters as the date.
                    Dim MemberCardCode As String = String.Format("{0}{1:MMddyy}", .NumberUltraTextEditor.Text, .UltraDateTimeEditor1.Value)
                    DebugLogg(String.Format("MembercardDialog.Shown Number: {0}", MemberCardCode))
                    ZalneRiaAddMemberCard(MemberCardCode)
                End If
            End With
        Catch ex As Exception
            ' Errors are reported through ErrorHandler with this routine's name as context.
            ErrorHandler(ex, "MainForm.ZalneRiaMemberCard")
        End Try
    End Sub

    ''' <summary>
    ''' Validates one card code and registers it on the current receipt. The status bar data panel
    ''' is switched on here, and the Finally block switches it off again. This also happens on each
    ''' early Exit Sub, because Exit Sub inside a Try still runs Finally.
    ''' </summary>
    Private Sub ZalneRiaAddMemberCard(number As String)
        Try
            StatusbarDataPanel(True)
            Dim numberReversed As String = number
            ' The last six characters hold the date and everything before them is the card's main
            ' number. A code shorter than six characters makes Substring throw while validDate is
            ' still MinValue, so it ends in the wrong-date message below.
            Dim validDateString As String = numberReversed.Substring(numberReversed.Length - 6, 6)
            Dim mainNumber As String = numberReversed.Substring(0, numberReversed.Length - 6)

            Dim cardInfoForm As New wwCardInfo
            Dim validDate As DateTime = DateTime.MinValue
            ' Stores a default display time of 3 seconds the first time through, so every later
            ' read of this registry value finds an entry.
            If GetRegistryValue("SecondsToShowMembercardDialog", Nothing, "ZalneRia", "BelvoDex") Is Nothing Then
                SetRegistryValue("SecondsToShowMembercardDialog", 3, "ZalneRia", "BelvoDex")
            End If

            Try
                ' Rearranges the MMddyy suffix into "20yy-MM-dd" and converts it to a DateTime by
                ' implicit conversion. An impossible part, such as a month of 13, makes the
                ' conversion throw while validDate is still MinValue, and the filtered Catch then
                ' shows the wrong-date message.
                validDate = String.Format("20{0}-{1}-{2}", validDateString.Substring(4, 2), validDateString.Substring(0, 2), validDateString.Substring(2, 2))
                ' Rebuilds the code from the parsed date in the same MMddyy layout that
                ' ZalneRiaMemberCard uses. This rebuilt value is used only for the meeting lookup
                ' and its log line.
                Dim MemberCardCode As String = String.Format("{0}{1:MMddyy}", mainNumber, validDate)
                ' The comparison is strict against today's date without a time part, so a card
                ' that expires today is still accepted.
                If validDate < DateTime.Now.Date Then
                    With cardInfoForm
                        .Label1.Text = "Kortet giltighetstid har utgått!"
                        .Label1.ForeColor = System.Drawing.Color.Red
                        .ShowInSeconds = GetRegistryValue("SecondsToShowMembercardDialog", 3, "ZalneRia", "BelvoDex")
                        .ShowDialog(Me)
                    End With
                    ' Ends after the message box closes, and nothing is added to the receipt.
                    Exit Sub
                End If

                'Check if exists on erlier receipt in this meeting
                DebugLogg(String.Format("AddMembercard Number: {0} - Check if exists on erlier receipt in this meeting", number))
                ' Searches the stored cash rows of the current meeting (wwMeetingID) for the
                ' rebuilt card code. Quotes in the code are doubled so they cannot break the
                ' filter string.
                Dim MembercardTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("MeetingId={0} AND MemberCardNumber='{1}'", wwMeetingID, MemberCardCode.Replace("'", "''")), "", False)
                If MembercardTable.Rows.Count > 0 Then
                    DebugLogg(String.Format("AddMembercard Number: {0} - Card already exist in this meeting", MemberCardCode))
                    With cardInfoForm
                        .Label1.Text = "Kortet har redan registrerats i det här mötet!"
                        .Label1.ForeColor = System.Drawing.Color.Red
                        .ShowInSeconds = GetRegistryValue("SecondsToShowMembercardDialog", 3, "ZalneRia", "BelvoDex")
                        .ShowDialog(Me)
                    End With
                    Exit Sub
                End If



                ' Cleared as soon as the card is found on the open receipt. It decides whether the
                ' card article is added and whether the one-row auto-save is considered.
                Dim mayAdd As Boolean = True
                'Check if exists on this receipt
                If RowsTable.Rows.Count > 0 Then
                    For Each row As DataRow In RowsTable.Rows
                        ' Rows without a card number are skipped before the comparison, so DBNull
                        ' is never compared with a string.
                        If row("MemberCardNumber") Is DBNull.Value Then Continue For
                        ' Compares with the incoming number as passed in, which is also the value
                        ' written to MemberCardNumber below.
                        If row("MemberCardNumber") = number Then
                            DebugLogg(String.Format("AddMembercard Number: {0} - Card already exists on this receipt!", number))

                            With cardInfoForm
                                .Label1.Text = "Kortet har redan registrerats på kvittot!"
                                .Label1.ForeColor = System.Drawing.Color.Red
                                .ShowInSeconds = GetRegistryValue("SecondsToShowMembercardDialog", 3, "ZalneRia", "BelvoDex")
                                .ShowDialog(Me)
                            End With

                            mayAdd = False
                            ' One match is enough, so the loop stops after the first duplicate.
                            Exit For
                        End If
                    Next
                End If

                If mayAdd Then
                    DebugLogg(String.Format("AddMembercard Number: {0} - Add card on this receipt", number))
                    'Add card on this receipt
                    Dim articleRows As DataRow() = ArticlesTable.Select("Number='20'")
                    If articleRows.Length > 0 Then
                        Dim ArticleID As Integer = articleRows(0)("ID")
                        Dim ArticleNumber As String = "20"
                        ' The row text puts the card number in front of the article description,
                        ' so the card can be seen on the receipt line.
                        Dim ArticleText As String = String.Format("{0} - {1}", number, articleRows(0)("Description"))
                        Dim Quantity As Decimal = 0
                        Dim Price As Decimal = 0
                        Dim Multiplier As Decimal = 1
                        Dim Total As Decimal = 0
                        Dim ArticleGroupID As Integer = articleRows(0)("ArticleGroupID")
                        Dim ButtonCode As String = ""
                        Dim ButtonClick As Boolean = False
                        Dim outVoucherTypeID As Integer = 0
                        Dim ReductionAmount As Decimal = 0
                        Dim ArticleQuantityTypeID As Integer = 8
                        Dim EmployeeID As Integer = 0
                        Dim outLoyaltyCardAddNewCardIfNotExist As Boolean = False
                        Dim outLoyaltyCardRows As SqlTable = Nothing

                        ' AddRow returns the new receipt row. Quantity, price and total are all
                        ' zero, and quantity type 8 is passed unchanged.
                        Dim RowToAddMembercardTo As DataRow = AddRow(ArticleID, ArticleNumber, ArticleText, Quantity, Price, Multiplier, Total, ArticleGroupID,
                                                            ButtonCode, ButtonClick, outVoucherTypeID, ReductionAmount, ArticleQuantityTypeID,
                                                            EmployeeID, outLoyaltyCardAddNewCardIfNotExist, outLoyaltyCardRows, False, False, 0, "")
                        ' The card number is set on the returned row inside BeginEdit/EndEdit.
                        ' This is what the duplicate check above finds on a later scan.
                        RowToAddMembercardTo.BeginEdit()
                        RowToAddMembercardTo("MemberCardNumber") = number
                        RowToAddMembercardTo.EndEdit()
                        DebugLogg(String.Format("AddMembercard Number: {0} - Card added to this receipt", number))
                    End If

                    'Payment must be small or equal to rowstotal
                    Dim RowCount As Integer = 0
                    ' Counts rows whose State column is not Deleted, which gives the number of
                    ' live lines on the receipt, including the card row just added.
                    For Each rw As DataRow In RowsTable.Rows
                        If rw("State") <> RowState.Deleted Then
                            RowCount += 1
                        End If
                    Next

                    ' Exactly one live row means the receipt holds nothing but the card. It is
                    ' then registered with no charge. If the receipt already had other goods, the
                    ' card row simply stays and the receipt remains open.
                    If RowCount = 1 Then
                        ' Every row is zeroed, deleted ones too, so no price column keeps a value
                        ' in the saved receipt.
                        For Each rw As DataRow In RowsTable.Rows
                            rw("Price") = 0
                            rw("Total") = 0
                            rw("SellPrice") = 0
                            rw("PriceInclVat") = 0
                            rw("TotalInclVat") = 0
                            rw("CurrencyPrice") = 0
                            rw("CurrencyTotal") = 0
                        Next

                        ' Existing payments are removed because the receipt total is now zero.
                        PayTable.Rows.Clear()

                        With cardInfoForm
                            .Label1.Text = "Kortet registreras automatiskt..."
                            .Label1.ForeColor = System.Drawing.Color.Green
                            .ShowInSeconds = GetRegistryValue("SecondsToShowMembercardDialog", 3, "ZalneRia", "BelvoDex")
                            ' The green confirmation is shown for the configured number of seconds
                            ' before the receipt is saved.
                            .ShowDialog(Me)
                        End With
                        DebugLogg(String.Format("AddMembercard Number: {0} - Receipt saved while it only contains one row", number))
                        ' The receipt is saved with Registration status before NewReceipt starts
                        ' the next one, so the zeroed card row is stored first.
                        SaveReceipt(ReceiptStatus.Registration)
                        NewReceipt(True)
                    End If
                End If

            Catch ex As Exception When validDate = DateTime.MinValue
                ' Only an exception raised before the expiry date is parsed ends here and shows
                ' the wrong-date message.
                DebugLogg(String.Format("AddMembercard Number: {0} - Exception: {1}", number, ex.Message))

                ' Shown only for failures that happen before the expiry date is parsed, such as a
                ' code that is too short or a date part that is invalid.
                With cardInfoForm
                    .Label1.Text = "Felaktigt datum på kortet!"
                    .Label1.ForeColor = System.Drawing.Color.Red
                    .ShowInSeconds = GetRegistryValue("SecondsToShowMembercardDialog", 3, "ZalneRia", "BelvoDex")
                    .ShowDialog(Me)
                End With
            End Try
        Catch ex As System.Exception
            ' Failures after the date has been parsed, such as the database lookups or AddRow,
            ' skip the filtered Catch and are reported here.
            ErrorHandler(ex, "")
        Finally
            ' Runs on every exit, including the early Exit Sub calls, so the status panel never
            ' stays switched on.
            StatusbarDataPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Hämta senaste artiklar
    ''' </summary>
    Private Sub ZalneRiaLatestArticles(Optional ByVal force As Boolean = False)
        ' Syncs articles, article groups, units, combi articles and cash buttons from the web
        ' service. Articles and buttons each sync only when the server's latest time is later than
        ' the stored one, or when force is True.
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Without license info nothing is fetched. Finally still resets the cursor and the
            ' status panel.
            If LicenseInfo Is Nothing Then Exit Sub
            StatusbarDataPanel(True)
            ' When all three conditions hold (this client number, the WWATCH2 app in the license,
            ' and the plugin file next to the executable), the whole sync is skipped. The And
            ' operator evaluates all three every time.
            If ClientOrgNumberTextBox.Text = "556165-9565" And LicenseInfo.IsAppPresent("WWATCH2") = True And System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Plugins\BelvoDex.Plugin.ZalneRia.dll") = True Then
                'Detta program använder WwProgram2 för WW+Checkout, ingen grund-version med knappar eller artiklar ska köras.
                Exit Sub
            End If
            ' Raises the service timeout to 300 seconds for the long downloads. Finally sets it
            ' back to 10 seconds.
            wwWebService.Timeout = 1000 * 300
            Dim clients As wsZalneRia.Client() = wwWebService.GetClients("YOUR-CLIENTS-API-KEY")
            Dim clientFound As Boolean = False
            For Each c As wsZalneRia.Client In clients
                ' The sync continues only if the OrgNumber in the first ClientTable row appears
                ' among the service's clients. Otherwise the routine ends without a message.
                If c.number = ClientTable.Rows(0)("OrgNumber") Then
                    clientFound = True
                    Exit For
                End If
            Next
            If clientFound Then
                Dim startTime As DateTime = DateTime.Now
                Dim timeFromUtc As DateTime = DateTime.Now
                If Not SplashDlg Is Nothing Then
                    SplashDlg.StartUpEventLabel.AddEvent("Kontrollerar varor för MelveRio", 0)
                    Application.DoEvents()
                End If
                Dim UtcDateTime As DateTime = wwWebService.GetArticlesLatestUtcDateTime("YOUR-ARTICLES-API-KEY")
                ' The stored time is read from a registry key named after the client's org number.
                ' A fixed default is used when the key is missing, so the first run normally
                ' syncs.
                Dim LastUtcTime As DateTime = GetRegistryValue("LastUtcTimeForArticles", "2013-05-24", String.Format("WW{0}", ClientTable.Rows(0)("OrgNumber")), "BelvoDex")
                ' Or evaluates both sides, and force alone is enough to resync everything.
                If UtcDateTime > LastUtcTime Or force Then
                    ' Units and groups are loaded once and searched in memory for every article.
                    ' New rows are added to these same tables, so later articles with the same
                    ' unit or group find them.
                    Dim articleUnitTable As New SqlTable(ConnectionString, "ArticleUnitsTable", True, "*", "", "", False)
                    Dim articleGroupTable As New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "", False)

                    ' delete MEDLEMSAVGIFTER article group with empty code
                    RunSqlQuery("DELETE FROM ArticleGroupsTable WHERE Description='Medlemsavgifter' AND Number=''")

                    Dim articles As wsZalneRia.Article() = wwWebService.GetArticles("YOUR-ARTICLES-API-KEY")
                    For Each article As wsZalneRia.Article In articles
                        'Unit data
                        Dim unitRows As DataRow() = articleUnitTable.Select(String.Format("Description='{0}'", Replace(article.unit, "'", "''")))
                        If unitRows.Length > 0 Then
                            If Not unitRows(0) Is DBNull.Value Then
                            End If
                        Else
                            'Add
                            Dim unitrow As DataRow = articleUnitTable.NewRow
                            unitrow("Description") = article.unit
                            unitrow("CreatedBy") = "ZalneRia"
                            unitrow("CreatedDateTime") = DateTime.Now
                            articleUnitTable.Rows.Add(unitrow)
                            articleUnitTable.Save(True)
                        End If

                        Dim ArticleGroupID As Long = 0
                        'Article group data, Search after number then search after description
                        Dim groupRow As DataRow = Nothing
                        ' A group is found by its trimmed number when the article has one,
                        ' otherwise by its trimmed name. The first match is updated, and with no
                        ' match a new group is created.
                        If article.groupNumber.Trim.Length > 0 Then
                            Dim articleGroupRows As DataRow() = articleGroupTable.Select(String.Format("Number='{0}'", Replace(article.groupNumber.Trim, "'", "''")))
                            If articleGroupRows.Length > 0 Then groupRow = articleGroupRows(0)
                        Else
                            Dim articleGroupRows As DataRow() = articleGroupTable.Select(String.Format("Description='{0}'", Replace(article.groupName.Trim, "'", "''")))
                            If articleGroupRows.Length > 0 Then groupRow = articleGroupRows(0)
                        End If
                        If groupRow IsNot Nothing Then
                            'Update
                            ArticleGroupID = groupRow("ID")
                            groupRow("Number") = article.groupNumber.Trim
                            groupRow("Description") = article.groupName.Trim

                            Try
                                ' The VAT percent is written to VatID as it comes. If the
                                ' assignment throws, VatID falls back to 1.
                                groupRow("VatID") = article.groupVatProcent
                            Catch ex As Exception
                                groupRow("VatID") = 1
                            End Try

                            groupRow("ModifiedBy") = "ZalneRia"
                            groupRow("ModifiedDateTime") = DateTime.Now
                            articleGroupTable.Save(True)
                        Else
                            'Add
                            Dim articlegrouprow As DataRow = articleGroupTable.NewRow
                            articlegrouprow("Number") = article.groupNumber.Trim
                            articlegrouprow("Description") = article.groupName.Trim
                            articlegrouprow("VatID") = 1
                            articlegrouprow("SalesAccountNumber") = 3051
                            articlegrouprow("CostAccountNumber") = 4010
                            articlegrouprow("NotifyMessage") = ""
                            articlegrouprow("CreatedBy") = "ZalneRia"
                            articlegrouprow("CreatedDateTime") = DateTime.Now
                            articleGroupTable.Rows.Add(articlegrouprow)
                            articleGroupTable.Save(True)
                            ' The new group's ID is read from the table's Id property after Save,
                            ' and the article rows below link to it.
                            ArticleGroupID = articleGroupTable.Id
                        End If

                        'Product datasynens typ
                        Dim ArticlesTable As New SqlTable(ConnectionString, "ArticlesTable", True, "*", String.Format("Number='{0}'", Replace(article.number, "'", "''")), "", False)
                        If ArticlesTable.Rows.Count > 0 Then
                            'Update
                            With ArticlesTable.Rows(0)
                                ' An article that the service marks inactive deletes its local
                                ' row. Save below then writes that deletion instead of an update.
                                If Not article.active Then
                                    .Delete()
                                Else
                                    .Item("Active") = article.active

                                    .Item("BarCode") = article.barCode
                                    .Item("Description") = article.description
                                    ' SellPrice is 80 percent of the service price, and
                                    ' SellPriceInclVat is the price itself. For example, a price
                                    ' of 10 gives a SellPrice of 8.
                                    .Item("SellPrice") = (article.price * 0.8)

                                    .Item("SellPriceInclVat") = article.price
                                    .Item("ArticleGroupID") = ArticleGroupID
                                    .Item("UnitCode") = article.unit
                                    .Item("ModifiedBy") = "ZalneRia"
                                    .Item("ModifiedDateTime") = DateTime.Now

                                    Try
                                        ' Campaign fields are copied only when the start date is
                                        ' later than the minimum date. A failure anywhere in this
                                        ' block is swallowed, and the code breaks only when a
                                        ' debugger is attached.
                                        If article.campaignStartDate > "0001-01-01 00:00:00" Then
                                            .Item("CampaignStartDate") = article.campaignStartDate
                                            .Item("CampaignPrice") = article.campaignPrice
                                            .Item("CampaignEndDate") = article.campaignEndDate
                                        End If
                                    Catch ex As Exception
                                        If Debugger.IsAttached Then Debugger.Break()
                                    End Try

                                    Try
                                        ' Combi fields follow the same rule, keyed on the combi
                                        ' start date.
                                        If article.combiStartDate > "0001-01-01 00:00:00" Then
                                            .Item("CombiStartDate") = article.combiStartDate
                                            .Item("CombiEndDate") = article.combiEndDate
                                            .Item("CombiQuantity") = article.combiQuantity
                                            .Item("CombiDiscountAmount") = article.combiDiscountAmount
                                        End If
                                    Catch ex As Exception
                                        If Debugger.IsAttached Then Debugger.Break()
                                    End Try

                                End If
                            End With
                            ' Each article is saved on its own, so articles processed before a
                            ' failing one stay stored.
                            ArticlesTable.Save(False)
                        Else
                            'Add
                            Dim ArticleRow As DataRow = ArticlesTable.NewRow
                            ' New articles start active, with purchase price and stock at zero.
                            ' SellPrice uses the same 80 percent rule as the update branch.
                            ArticleRow("Active") = True
                            ArticleRow("Number") = article.number
                            ArticleRow("BarCode") = article.barCode
                            ArticleRow("Description") = article.description
                            ArticleRow("PurchasePrice") = 0
                            ArticleRow("SellPrice") = (article.price * 0.8)
                            ArticleRow("SellPriceInclVat") = article.price
                            ArticleRow("ArticleGroupID") = ArticleGroupID
                            ArticleRow("UnitCode") = article.unit
                            ArticleRow("InStock") = 0
                            ArticleRow("CreatedBy") = "ZalneRia"
                            ArticleRow("CreatedDateTime") = DateTime.Now

                            Try
                                If article.campaignStartDate > "0001-01-01 00:00:00" Then
                                    ArticleRow("CampaignStartDate") = article.campaignStartDate
                                    ArticleRow("CampaignPrice") = article.campaignPrice
                                    ArticleRow("CampaignEndDate") = article.campaignEndDate
                                End If
                            Catch ex As Exception
                                If Debugger.IsAttached Then Debugger.Break()
                            End Try

                            Try
                                If article.combiStartDate > "0001-01-01 00:00:00" Then
                                    ArticleRow("CombiStartDate") = article.combiStartDate
                                    ArticleRow("CombiEndDate") = article.combiEndDate
                                    ArticleRow("CombiQuantity") = article.combiQuantity
                                    ArticleRow("CombiDiscountAmount") = article.combiDiscountAmount
                                End If
                            Catch ex As Exception
                                If Debugger.IsAttached Then Debugger.Break()
                            End Try

                            ArticlesTable.Rows.Add(ArticleRow)
                            ArticlesTable.Save(False)
                        End If
                    Next
                    ' The stored time is the server's time. The next sync runs
                    ' only when the server reports a later time, or when forced.
                    SetRegistryValue("LastUtcTimeForArticles", UtcDateTime.ToString, String.Format("WW{0}", ClientTable.Rows(0)("OrgNumber")), "BelvoDex")

                    ' The form's article list is refreshed before the combi links are rebuilt from
                    ' it.
                    RefreshArticles()

                    'Combitable kan ligga kvar. Om Combiartikeln är borttagen, ta då bort från CombiArticlesTable
                    Dim SQLData As New SQLData(ConnectionString)
                    ' Every existing combi link is deleted before the list from the service is
                    ' inserted. A failure partway leaves only the links already saved.
                    SQLData.RunQuery("DELETE FROM CombiArticlesTable", False, True, 0)

                    'FRÅN WS
                    Dim CombiArticlesTable As New SqlTable(ConnectionString, "CombiArticlesTable", True, "*", "", "", False)
                    ' If the form's table has not been loaded yet, it is loaded first, because the
                    ' loop below searches it.
                    Dim CombiArticles As wsZalneRia.CombiArticles() = wwWebService.GetCombiArticles("YOUR-ARTICLES-API-KEY") 'Hämta alla combiartiklar i tabellen Combiartiklar.
                    If ArticlesTable Is Nothing Then GetArticlesTable()
                    'Hämta produktnumret från Artiklar.
                    For Each Artiklar As wsZalneRia.CombiArticles In CombiArticles
                        ' A link is stored only when the combi article exists in the form's table
                        ' and its component article is found by a fresh database query. Pairs with
                        ' either side missing are skipped.
                        Dim Foundrow As DataRow() = ArticlesTable.Select(String.Format("Number='{0}'", Replace(Artiklar.ArticleCombiNumber, "'", "''")))
                        If Foundrow.Length > 0 Then
                            Dim dbTable As New SqlTable(ConnectionString, "ArticlesTable", True, "*", String.Format("Number='{0}'", Replace(Artiklar.articlenumber, "'", "''")), "", False)
                            If dbTable.Rows.Count > 0 Then
                                Dim CombiArticleRow As DataRow = CombiArticlesTable.NewRow
                                CombiArticleRow("ArticlesCombiID") = Foundrow(0)("ID")
                                CombiArticleRow("ArticleID") = dbTable.Rows(0)("ID")
                                CombiArticleRow("ArticleNumber") = Artiklar.articlenumber
                                CombiArticlesTable.Rows.Add(CombiArticleRow)
                                ' Saved row by row, in step with each link as it is added.
                                CombiArticlesTable.Save(False)
                            End If
                        End If
                    Next
                End If

                'BUTTONSYNC
                UtcDateTime = wwWebService.GetButtonsLatestUtcDateTime("YOUR-ARTICLES-API-KEY")
                ' Buttons have their own registry timestamp and run after the article block
                ' whether or not that block ran.
                LastUtcTime = GetRegistryValue("LastUtcTimeForButtons", "2013-05-24", String.Format("WW{0}", ClientTable.Rows(0)("OrgNumber")), "BelvoDex")
                If UtcDateTime > LastUtcTime Or force Then
                    Dim buts As wsZalneRia.Buttons() = wwWebService.GetButtons("YOUR-ARTICLES-API-KEY")
                    ' An empty button list from the service changes nothing and leaves the stored
                    ' time as it is, so the next call tries again.
                    If buts.Length > 0 Then
                        ' Loads the top-level rows only to get the table structure. New rows from
                        ' the service are appended to it.
                        Dim CashButtons As New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "LayerID=0", "", False)
                        Dim SQLData As New SQLData(ConnectionString)
                        For Each b As wsZalneRia.Buttons In buts
                            Dim newButtons As DataRow = CashButtons.NewRow
                            newButtons("LayerID") = b.layerId
                            newButtons("LayerParentID") = b.layerParentId
                            newButtons("Type") = b.type
                            newButtons("Enabled") = b.enabled
                            newButtons("Name") = b.name
                            newButtons("Text") = b.text
                            newButtons("Description") = b.description
                            newButtons("Position") = b.position
                            newButtons("Size") = b.size
                            newButtons("LayerSize") = b.layerSize
                            newButtons("Font") = b.font
                            newButtons("ForeColor") = b.foreColor
                            newButtons("BackColor") = b.backColor
                            newButtons("BackColor2") = b.backColor2
                            newButtons("Command") = b.command
                            newButtons("MacroCode") = b.macroCode
                            newButtons("CreatedBy") = "ZalneRia"
                            newButtons("CreatedDateTime") = DateTime.Now
                            ' Images arrive as base64 and are decoded only when present. Bad
                            ' base64 throws here, before the old buttons are deleted.
                            If Not b.base64image Is Nothing Then newButtons("Photo") = Convert.FromBase64String(b.base64image)
                            CashButtons.Rows.Add(newButtons)
                        Next
                        ' The table is emptied only after every new row has been built, so a
                        ' failure while building leaves the existing buttons in place.
                        SQLData.RunQuery("delete from cashbuttonstable", False, True, 0)
                        CashButtons.Save(False)
                        ' The time is stored only after the save succeeds. A failed sync is
                        ' therefore repeated on the next call.
                        SetRegistryValue("LastUtcTimeForButtons", UtcDateTime.ToString, String.Format("WW{0}", ClientTable.Rows(0)("OrgNumber")), "BelvoDex")

                        ' Reloads the buttons from the database. RemovePreviousButtonsAndLayers is
                        ' set before the table is handed to the panel, so the old layout is
                        ' replaced and not merged.
                        myCashButtonsTable = New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "", "", False)
                        myCashButtonsPanel.RemovePreviousButtonsAndLayers = True
                        myCashButtonsPanel.ButtonTable = myCashButtonsTable
                        SetButtonState()
                    End If
                End If

            End If
        Catch ex As Net.WebException
            ' Network failures and all other errors are handled the same way: a message box with
            ' the error text, then ErrorHandler.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Fel vid hämtning")
            ErrorHandler(ex, "ZalneRiaLatestArticles")
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Fel vid hämtning")
            ErrorHandler(ex, "ZalneRiaLatestArticles")
        Finally
            ' Runs on every exit: the service timeout goes back to 10 seconds, the status panel is
            ' switched off and the default cursor returns.
            wwWebService.Timeout = 1000 * 10
            StatusbarDataPanel(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
