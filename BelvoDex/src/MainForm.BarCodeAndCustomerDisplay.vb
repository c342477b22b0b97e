' Handles scans from a barcode reader for the main form and drives a two-line, 40-character
' customer display. A scan enters MainForm_BarCodeScanned, which chooses between quantity and
' discount prefixes, an article-register lookup on the Articles tab, weight-coded EAN prices and
' licence-dependent identifier lookups. Matched rows go on to CheckArticle, AddDataRowToGrid or
' AddRow. On every exit from its Try block the handler clears myBarCodeBuffer, which CopyBarCode
' otherwise copies to the clipboard, and resets the buttons. The display methods all write through
' DisplayText, which remembers the last text so that repeating it sends nothing to the device.
Imports System.ServiceProcess
Imports BelvoDex.Core
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.DirectoryServices.AccountManagement
Imports System.EventArgs
Imports BBS.BAXI
Imports BelvoDex.Plugins
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports BelvoDex.iPhone.Classes
Imports BelvoDex.iPhone
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements IPluginHost

    ''' <summary>
    ''' Handles one complete scan. Any exception is passed to ErrorHandler with the scanned code, so
    ''' a bad scan never escapes to the caller.
    ''' </summary>
    Private Sub MainForm_BarCodeScanned(barCode As String)
        Tools.WriteConsole("")
        Try
            ' While this flag is set, scans are dropped. The member-card branch below sets it for
            ' the duration of ZalneRiaAddMemberCard, so a second scan arriving during that call is
            ' ignored. An Exit Sub here still runs the Finally block, which clears the buffer.
            If myUseCardTerminal Then
                Exit Sub
            End If
            DebugLogg(String.Format("BarCodeScanned: {0}", barCode))
            ' The empty-code test comes before the CR/LF strip, so a code made only of line breaks
            ' passes this test and is then searched for as an empty string.
            If barCode.Length = 0 Then Exit Sub

            ' Scanners usually end a code with a line break. Stripping it keeps the Select filters
            ' and dialogs free of control characters.
            barCode = barCode.Replace(vbCr, "").Replace(vbLf, "")

            Dim Rows() As DataRow = Nothing
            ' The cached article table is loaded lazily on the first scan. Every
            ' ArticlesTable.Select below depends on it being present.
            If ArticlesTable Is Nothing Then GetArticlesTable()
            If LicenseInfo.IsAppPresent("WWATCH2") Then
                ' The member-card branch runs only for this one client organisation number and
                ' only when the WWATCH2 app is licensed. A meeting must be open first, and if none
                ' can be opened the scan is discarded.
                If ClientTable.Rows(0).Item("OrgNumber") = "556165-9565" Then
                    If wwMeetingID = 0 Then
                        If Not ZalneRiaOpenMeeting() Then
                            Exit Sub
                        End If
                    End If
                    If barCode.Length > 9 Then

                        ' Codes longer than nine characters that start with w or m
                        ' (case-insensitive) are member cards. They never reach the article
                        ' lookups below.
                        If barCode.Substring(0, 1).ToString.ToLower = "w" Or barCode.Substring(0, 1).ToString.ToLower = "m" Then
                            myBarCodeBuffer = ""
                            myUseCardTerminal = True
                            ZalneRiaAddMemberCard(barCode)
                            myUseCardTerminal = False
                            Exit Sub
                        End If
                    End If
                End If
            End If


            ' Prefix syntax: "3*12345" sets quantity 3 on article 12345, and "10/12345" sets a 10
            ' percent discount on it. If a code contains both characters, the asterisk wins.
            If barCode.Contains("*") Or barCode.Contains("/") Then
                DebugLogg(String.Format("BarCodeScanned: {0}", barCode))
                SetStatusText(Nothing)


                ' A prefixed scan is meant for the sale view. If another file tab is open, the
                ' ribbon is switched back to HomeTab.
                If FileUltraTabControl.SelectedTab.Key <> "Sale" Then
                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HomeTab")
                End If
                Dim ArticleNumber As String = ""
                Dim Quantity As Decimal = 0
                Dim Procent As Decimal = 0
                If barCode.Contains("*") Then
                    ' The prefix is converted to Decimal by implicit conversion. A non-numeric
                    ' prefix such as "x*123" throws, and the exception ends up in ErrorHandler.
                    Quantity = barCode.Substring(0, barCode.IndexOf("*"))
                    ArticleNumber = barCode.Substring(barCode.IndexOf("*") + 1)
                ElseIf barCode.Contains("/") Then
                    Procent = barCode.Substring(0, barCode.IndexOf("/"))
                    ArticleNumber = barCode.Substring(barCode.IndexOf("/") + 1)
                End If
                ' A non-empty article part is looked up first as an article number and then as a
                ' barcode. A bare prefix such as "3*" falls through to the Else branch and applies
                ' to the current receipt row instead.
                If ArticleNumber.Length > 0 Then

                    ' Single quotes are doubled so the value stays inside the DataTable filter's
                    ' string literal.
                    Rows = ArticlesTable.Select(String.Format("Number='{0}'", ArticleNumber.Replace("'", "''")))

                    If Rows.Length > 0 Then
                        ' The quantity or discount is applied only after CheckArticle accepts the
                        ' row, so SetQuantity and SetDiscountProcentOnRow act on the row
                        ' CheckArticle has just added or selected.
                        If CheckArticle(Rows(0), "") Then
                            If Quantity > 0 Then
                                SetQuantity(Quantity)
                            ElseIf Procent > 0 Then
                                SetDiscountProcentOnRow(Procent)
                            End If
                        End If
                    Else
                        Rows = ArticlesTable.Select(String.Format("BarCode='{0}'", ArticleNumber.Replace("'", "''")))
                        If Rows.Length > 0 Then
                            If CheckArticle(Rows(0), "") Then
                                If Quantity > 0 Then
                                    SetQuantity(Quantity)
                                ElseIf Procent > 0 Then
                                    SetDiscountProcentOnRow(Procent)
                                End If
                            End If
                        Else
                            ' Neither the number lookup nor the barcode lookup found the article
                            ' part, so the user is shown the code as typed after the prefix.
                            Dim dialog As New InformationDialog
                            With dialog
                                .TextLabel.Text = String.Format("Artikelnumret{0}{1}{0}finns inte på någon vara!", vbCrLf, ArticleNumber)
                                .Height = 170
                                .ShowDialog(Me)
                            End With
                        End If
                    End If
                Else
                    ' With no article part, the active grid row supplies myRowID. The change is
                    ' applied only if GetCashRow still finds that row in the cash data.
                    If myRowID > 0 Then
                        Dim ugr As UltraGridRow = ReceiptControl.UltraGrid1.ActiveRow
                        If ugr IsNot Nothing Then
                            myRowID = ugr.Cells("RowID").Value
                        End If

                        Dim Row As DataRow = GetCashRow(myRowID, "RowID")

                        If Row IsNot Nothing Then
                            If Quantity > 0 Then
                                SetQuantity(Quantity)
                            ElseIf Procent > 0 Then
                                SetDiscountProcentOnRow(Procent)
                            End If
                        End If
                    End If
                End If

            Else
                ' Unprefixed scans depend on which file tab is showing. The Articles tab maintains
                ' the article register, and every other tab adds to the sale.
                Select Case FileUltraTabControl.SelectedTab.Key
                    Case "Articles"
                        StatusbarDataPanel(True)
                        ' This local table shadows the cached ArticlesTable field for the rest of
                        ' this case. It queries the database directly by barcode, so the result
                        ' reflects saved data rather than the cache.
                        Dim ArticlesTable As New SqlTable(ConnectionString, "ArticlesTable", True, "*", String.Format("BarCode='{0}'", barCode.Replace("'", "''")), "", False)
                        If ArticlesTable.Rows.Count = 0 Then
                            ' Ingen artikel med den streckkoden
                            ' Dialog vill du skapa ny eller lägga in streckkod på aktuell artikel.

                            Dim dialog As New YesNoCancelDialog
                            With dialog
                                ' ID 0 means no article is open in the editor, so there is nothing
                                ' to attach the code to. The No button is hidden and the third
                                ' button is moved into its place.
                                If myArticlesUserControl.ID = 0 Then
                                    .TextLabel.Text = String.Format("Streckkoden{0}{1}{0}finns inte på någon vara!{0}{0}{0}Vill du skapa en ny vara med den här streckkoden?", vbCrLf, barCode)
                                    .NoUltraButton.Visible = False
                                    .ErrorUltraButton.Location = .NoUltraButton.Location
                                    .Height = 218
                                Else
                                    .TextLabel.Text = String.Format("Streckkoden{0}{1}{0}finns inte på någon vara!{0}{0}{0}Vill du skapa en ny vara med den här streckkoden eller lägga in streckkoden på aktuell vara?", vbCrLf, barCode)
                                    .NoUltraButton.Text = "Aktuell"
                                    .NoUltraButton.Font = .ErrorUltraButton.Font
                                End If
                                ' Yes creates a new article pre-filled with the code. No
                                ' (relabelled "Aktuell") writes the code into the open article's
                                ' barcode field. Any other result leaves the handler, and the
                                ' Finally block still runs.
                                Select Case .ShowDialog(Me)
                                    Case Windows.Forms.DialogResult.Yes
                                        ' Skapa ny artikel med streckkoden i artikelregistret
                                        With myArticlesUserControl
                                            With .FilterGrid.FilterTextBox
                                                ' The filter text is cleared before Add so the new
                                                ' article is not hidden by an old search.
                                                .Text = ""
                                                .Focus()
                                            End With
                                            .Add(barCode)
                                        End With

                                    Case Windows.Forms.DialogResult.No
                                        ' Lägg in streckkod på aktuell artikel
                                        With myArticlesUserControl
                                            .BarCodeTextEditor.Text = barCode
                                        End With
                                    Case Else
                                        Exit Sub
                                End Select
                            End With

                        Else
                            ' Streckkoden är på en vara. Visa den artikeln.
                            If myArticlesUserControl.FilterGrid.FilterTextBox.Text <> barCode Then
                                ' The filter combo is reset to its first entry before the grid is
                                ' refreshed by BarCode, so the search is not narrowed by another
                                ' filter choice.
                                If myArticlesUserControl.FilterGrid.FilterComboBox.SelectedIndex <> 0 Then
                                    myArticlesUserControl.FilterGrid.FilterComboBox.SelectedIndex = 0
                                End If
                                myArticlesUserControl.FilterGrid.FilterTextBox.Text = barCode
                                myArticlesUserControl.FilterGrid.RefreshGrid("BarCode", barCode, True, False)


                                ' The code exists in the database but the filtered grid is empty.
                                ' The message tells the user to press Uppdatera to load all
                                ' articles from the database.
                                If myArticlesUserControl.FilterGrid.Table.Rows.Count = 0 Then
                                    Dim dialog As New OkCancelDialog
                                    With OkCancelDialog
                                        .TextLabel.Text = "Streckkoden finns på en vara men kan inte visas förrän du tryckt på knappen Uppdatera för att hämta alla artiklar från databasen."
                                        .ErrorUltraButton.Visible = False
                                        .Height = 150
                                        .AcceptButton = Nothing
                                        .KeyPreview = False
                                        .ShowDialog(Me)
                                    End With
                                End If


                            End If

                        End If
                    Case Else
                        ' For sale scans the status text is cleared and the ribbon is returned to
                        ' HomeTab, so the receipt is showing when the row is added.
                        SetStatusText(Nothing)
                        If UltraToolbarsManager1.Ribbon.SelectedTab.Key <> "HomeTab" Then
                            UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HomeTab")
                        End If

                        If LicenseInfo.IsAppPresent("EANWEIGHT") Then
                            ' Weight-coded EAN-13: digit 0 is "2", digit 1 picks the layout,
                            ' digits 2–7 are the article number, digits 8–11 the value and digit
                            ' 12 the check digit. Example: in 2001234512957, digit 1 is "0", the
                            ' article part is "012345" and the value part is "1295".
                            If barCode.Substring(0, 1) = "2" And barCode.Length = 13 Then
                                ' The article part is matched both with and without leading zeros.
                                ' In the example, "012345" is tried as both "12345" and "012345".
                                Rows = ArticlesTable.Select(String.Format("Number='{0}' OR Number='{1}'", CInt(barCode.Substring(2, 6)).ToString, barCode.Substring(2, 6)))
                                If Rows.Length > 0 Then
                                    Dim price As Decimal = 0
                                    Dim Quantity As Decimal = 1
                                    ' Pris med inkl moms
                                    Select Case barCode.Substring(1, 1)
                                        Case "0"
                                            ' Layout 0 reads the price as two whole and two
                                            ' decimal digits, so "1295" becomes "12,95". The
                                            ' string is converted with the current culture, so the
                                            ' comma acts as a decimal separator only under a
                                            ' comma-decimal culture.
                                            price = String.Format("{0},{1}", barCode.Substring(8, 2), barCode.Substring(10, 2))
                                            AddDataRowToGrid(Rows(0), 1, price, True, 0, "")
                                        Case "1"
                                            ' Layout 1 splits the price three plus one ("129,5"),
                                            ' and layout 2 takes all four digits as a whole price
                                            ' ("1295"). All three price layouts add quantity 1 at
                                            ' that price.
                                            price = String.Format("{0},{1}", barCode.Substring(8, 3), barCode.Substring(11, 1))
                                            AddDataRowToGrid(Rows(0), 1, price, True, 0, "")
                                        Case "2"
                                            price = String.Format("{0}", barCode.Substring(8, 4))
                                            AddDataRowToGrid(Rows(0), 1, price, True, 0, "")
                                        Case "3"
                                            ' Layouts 3 to 5 encode a quantity instead of a price:
                                            ' "1,295", "12,95" or "129,5". The article's own price
                                            ' is used, since price is passed as Nothing.
                                            Quantity = String.Format("{0},{1}", barCode.Substring(8, 1), barCode.Substring(9, 3))
                                            AddDataRowToGrid(Rows(0), Quantity, Nothing, False, 0, "")
                                        Case "4"
                                            Quantity = String.Format("{0},{1}", barCode.Substring(8, 2), barCode.Substring(10, 2))
                                            AddDataRowToGrid(Rows(0), Quantity, Nothing, False, 0, "")
                                        Case "5"
                                            Quantity = String.Format("{0},{1}", barCode.Substring(8, 3), barCode.Substring(11, 1))
                                            AddDataRowToGrid(Rows(0), Quantity, Nothing, False, 0, "")
                                    End Select


                                Else
                                    Dim dialog As New InformationDialog
                                    With dialog
                                        .TextLabel.Text = String.Format("Varan med nummer{0}{1}{0}finns inte i registret!.", vbCrLf, CInt(barCode.Substring(2, 6).ToString))
                                        .Height = 170
                                        .AcceptButton = Nothing
                                        .KeyPreview = False
                                        .ShowDialog(Me)
                                    End With
                                End If
                                ' Every code that qualifies as weight-coded ends here, including
                                ' one whose layout digit is not 0 to 5, which adds nothing. Such
                                ' codes never reach the lookups below.
                                Exit Sub
                            End If
                        End If

                        ' With NAV2015 or VBS licensed, the code is first resolved through the
                        ' separate identifier table. The article table's BarCode and Number
                        ' columns are only a fallback.
                        If LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS") Then
                            Dim FoundArticle As Boolean = False
                            ' Kolla i streckkodsregistret och sök artikelnummer i artikelregistret
                            If ArticleIdentifierTable Is Nothing Then GetArticleIdentifierTable()


                            ' The identifier table maps a scanned Code to an ArticleNumber, a
                            ' VariantCode and a Unit. It is loaded lazily like the article table.
                            Dim FilterRows() As DataRow = ArticleIdentifierTable.Select(String.Format("Code='{0}'", barCode.Replace("'", "''")))
                            If FilterRows.Length > 0 Then
                                If LicenseInfo.IsAppPresent("NAV2015VARIANT") Then
                                    ' With variants licensed, the variant is fetched from the
                                    ' database by article number and variant code. Finding it adds
                                    ' a variant line directly, bypassing CheckArticle.
                                    Dim ArticleVariantTable As New SqlTable(ConnectionString, "ArticleVariantTable", True, "*", String.Format("ArticleNumber='{0}' AND Code='{1}'", FilterRows(0).Item("ArticleNumber").ToString.Replace("'", "''"), FilterRows(0).Item("VariantCode").ToString.Replace("'", "''")), "", False)
                                    If ArticleVariantTable.Rows.Count > 0 Then
                                        Rows = ArticlesTable.Select(String.Format("Number='{0}'", ArticleVariantTable.Rows(0).Item("ArticleNumber").ToString.Replace("'", "''")))
                                        If Rows.Length > 0 Then


                                            Dim ArticleID As Integer = Rows(0).Item("ID")
                                            Dim ArticleNumber As String = Rows(0).Item("Number")
                                            ' The receipt line text is the article description,
                                            ' then a new line, " - ", the variant code and the
                                            ' variant description. The line is tagged "VARIANT:"
                                            ' plus the code in the last AddRow argument.
                                            Dim ArticleDescription As String = Rows(0).Item("Description") & vbCrLf & " - " & ArticleVariantTable.Rows(0).Item("Code") & " " & ArticleVariantTable.Rows(0).Item("Description")
                                            Dim price As Decimal = Rows(0).Item("SellPriceInclVat")
                                            Dim PurchasePrice As Decimal = Rows(0).Item("PurchasePrice")
                                            Dim Quantity As Decimal = 1
                                            Dim Discount As Decimal = 0
                                            Dim ArticleGroupID As Integer = Rows(0).Item("ArticleGroupID")
                                            Dim row As DataRow
                                            Dim Note As String = ""
                                            Dim Pallet As Boolean = False
                                            Dim Weight As Integer = 0
                                            Dim Volume As Decimal = 0
                                            Dim MachineCode As Integer = 8
                                            Dim VatID As Integer = 0
                                            Dim NoAddOnSave As Boolean = False
                                            ' AddRow receives quantity 1, no discount and the
                                            ' article's own price, purchase price and VatID. The
                                            ' remaining arguments are fixed defaults for this
                                            ' path.
                                            row = AddRow(ArticleID, ArticleNumber, ArticleDescription, price, PurchasePrice, Quantity, Discount, ArticleGroupID, Note, Pallet, Weight, Volume, MachineCode, VatID, NoAddOnSave, Nothing, False, False, Rows(0).Item("VatID"), "VARIANT:" & ArticleVariantTable.Rows(0).Item("Code"))
                                            FoundArticle = True
                                        End If
                                    End If

                                End If
                                ' If there is no variant match, the identifier's article number is
                                ' used, and its Unit is handed to CheckArticle.
                                If Not FoundArticle Then
                                    Rows = ArticlesTable.Select(String.Format("Number='{0}'", FilterRows(0).Item("ArticleNumber").ToString.Replace("'", "''")))
                                    If Rows.Length > 0 Then
                                        DebugLogg("Found in ArticleIdeintifierTable")
                                        CheckArticle(Rows(0), FilterRows(0).Item("Unit"))
                                        FoundArticle = True
                                    End If
                                End If
                            End If

                            ' Codes absent from the identifier table are tried as a barcode and
                            ' then as an article number in the cached article table.
                            If Not FoundArticle Then
                                Rows = ArticlesTable.Select(String.Format("BarCode='{0}'", barCode.Replace("'", "''")))

                                If Rows.Length > 0 Then
                                    DebugLogg("Found as barcode in NAV or VBS")
                                    CheckArticle(Rows(0), "")
                                Else
                                    Rows = ArticlesTable.Select(String.Format("Number='{0}'", barCode.Replace("'", "''")))
                                    If Rows.Length > 0 Then
                                        DebugLogg("Found as number in NAV or VBS")
                                        CheckArticle(Rows(0), "")
                                    Else
                                        Dim dialog As New InformationDialog
                                        With dialog
                                            .TextLabel.Text = String.Format("Streckkoden{0}{1}{0}finns inte på någon vara!{0}{0}Gå till fliken varor om du vill skapa en ny vara och läs av streckkoden på nytt för att skapa en ny vara.", vbCrLf, barCode)
                                            .Height = 170
                                            .AcceptButton = Nothing
                                            .KeyPreview = False
                                            .ShowDialog(Me)
                                        End With
                                    End If
                                End If
                            End If
                        Else
                            ' Without those licences, the cached table is searched by barcode and
                            ' then by article number. Each search branch has its own not-found
                            ' dialog.
                            Rows = ArticlesTable.Select(String.Format("BarCode='{0}'", barCode.Replace("'", "''")))
                            If Rows.Length > 0 Then
                                DebugLogg("Found as barcode")
                                ' A negative ID makes the handler reload the article table through
                                ' GetArticlesTable and search again before using the row. The
                                ' fresh row's ID is stored in myRowArticleID.
                                If Rows(0).Item("ID") < 0 Then
                                    If Debugger.IsAttached Then
                                        Debugger.Break()
                                    End If
                                    GetArticlesTable()
                                    Rows = ArticlesTable.Select(String.Format("BarCode='{0}'", barCode.Replace("'", "''")))
                                    If Rows.Length > 0 Then
                                        If Rows(0).Item("ID") < 0 Then
                                            If Debugger.IsAttached Then
                                                Debugger.Break()
                                            End If
                                        End If
                                        myRowArticleID = Rows(0).Item("ID")
                                        CheckArticle(Rows(0), "")
                                    Else
                                        Dim dialog As New InformationDialog
                                        With dialog
                                            .TextLabel.Text = String.Format("Streckkoden{0}{1}{0}finns inte på någon vara!{0}{0}Gå till fliken varor om du vill skapa en ny vara och läs av streckkoden på nytt för att skapa en ny vara.", vbCrLf, barCode)
                                            .Height = 170
                                            .AcceptButton = Nothing
                                            .KeyPreview = False
                                            .ShowDialog(Me)
                                        End With
                                    End If
                                Else
                                    CheckArticle(Rows(0), "")
                                End If
                            Else
                                ' The article-number search repeats the barcode branch's
                                ' negative-ID reload and re-search.
                                Rows = ArticlesTable.Select(String.Format("Number='{0}'", barCode.Replace("'", "''")))
                                If Rows.Length > 0 Then
                                    DebugLogg("Found as number")
                                    If Rows(0).Item("ID") < 0 Then
                                        If Debugger.IsAttached Then
                                            Debugger.Break()
                                        End If
                                        GetArticlesTable()
                                        Rows = ArticlesTable.Select(String.Format("Number='{0}'", barCode.Replace("'", "''")))
                                        If Rows.Length > 0 Then
                                            If Rows(0).Item("ID") < 0 Then
                                                If Debugger.IsAttached Then
                                                    Debugger.Break()
                                                End If
                                            End If
                                            myRowArticleID = Rows(0).Item("ID")
                                            CheckArticle(Rows(0), "")
                                        Else
                                            Dim dialog As New InformationDialog
                                            With dialog
                                                .TextLabel.Text = String.Format("Streckkoden{0}{1}{0}finns inte på någon vara!{0}{0}Gå till fliken varor om du vill skapa en ny vara och läs av streckkoden på nytt för att skapa en ny vara.", vbCrLf, barCode)
                                                .Height = 170
                                                .AcceptButton = Nothing
                                                .KeyPreview = False
                                                .ShowDialog(Me)
                                            End With

                                        End If
                                    Else
                                        CheckArticle(Rows(0), "")
                                    End If
                                Else
                                    Dim dialog As New InformationDialog
                                    With dialog
                                        .TextLabel.Text = String.Format("Streckkoden{0}{1}{0}finns inte på någon vara!{0}{0}Gå till fliken varor om du vill skapa en ny vara och läs av streckkoden på nytt för att skapa en ny vara.", vbCrLf, barCode)
                                        .Height = 170
                                        .AcceptButton = Nothing
                                        .KeyPreview = False
                                        .ShowDialog(Me)
                                    End With
                                End If
                            End If
                        End If

                        ' Button states are refreshed by whichever button set is on screen: the
                        ' cash panel or the kiosk layout.
                        If myCashButtonsPanel.Visible Then
                            SetButtonState()
                        Else
                            KioskSetButtonState(True)
                        End If

                End Select

            End If
        Catch ex As Exception
            ErrorHandler(ex, String.Format("MainForm_BarCodeScanned: {0}", barCode))
        Finally
            ' Runs on every exit from the Try, including each Exit Sub above. The next scan
            ' therefore starts with an empty buffer, and the status bar data panel switched on for
            ' the Articles lookup is turned off again.
            myBarCodeBuffer = ""
            SetButtonState()
            StatusbarDataPanel(False)
        End Try

    End Sub

    ''' <summary>
    ''' Copies whatever is in the scan buffer at the moment of the call. Clipboard failures are
    ''' ignored.
    ''' </summary>
    Private Sub CopyBarCode()
        Try
            Clipboard.Clear()
            Clipboard.SetText(myBarCodeBuffer)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes two 20-character rows to the customer display as one 40-character string. PadRight
    ''' pads short rows but does not cut long ones, so a row over 20 characters pushes text into the
    ''' second row.
    ''' </summary>
    Private Sub DisplayText(row1 As String, row2 As String)
        Tools.WriteConsole(String.Format("{0}{1}{2}", row1, row2, vbCrLf))
        Try
            ' Compares against the unpadded text last sent, so refreshing identical content costs
            ' no device traffic. The cache is updated only after both sends succeed.
            If myCurrentCustomerDisplayText = row1 & row2 Then Exit Sub
            Tools.WriteConsole(row1 & " " & row2)
            Dim row As String
            row = row1.PadRight(20) & row2.PadRight(20)
            ' ESC followed by "@" is sent before the text on every write.
            SendToDisplay(Chr(27) & "@")
            ' Swedish letters are sent as the ASCII characters that the Swedish 7-bit national
            ' character set shows as them: å→}, ä→{, ö→|, Å→], Ä→[, Ö→\.
            SendToDisplay(row.Replace("å", "}").Replace("ä", "{").Replace("ö", "|").Replace("Å", "]").Replace("Ä", "[").Replace("Ö", "\"))
            myCurrentCustomerDisplayText = row1 & row2
        Catch ex As Exception
            ErrorHandler(ex, "DisplayText")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the welcome text box contents split over the two display rows.
    ''' </summary>
    Private Sub DisplayWelcome()
        Tools.WriteConsole("")
        Try
            Dim text As String
            ' Padding to 40 makes both Substring calls valid for short text. Characters beyond the
            ' 40th are dropped, and a 25-character text shows 20 characters on row one and 5 on
            ' row two.
            text = DisplayWelcomeTextBox.Text.PadRight(40)
            DisplayText(text.Substring(0, 20), text.Substring(20, 20))

        Catch ex As Exception
            ErrorHandler(ex, "DisplayWelcome")
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Fills missing quantity, price, currency-price and unit values on the active receipt row so
    ''' SetRowStatusInfo gets usable values. These defaults are written into the grid cells
    ''' themselves.
    ''' </summary>
    Private Sub DisplayCurrentGridRow()
        Tools.WriteConsole("")
        Try

            If CashTable Is Nothing Then Exit Sub
            If CashTable.Rows.Count = 0 Then Exit Sub
            Dim ugr As UltraGridRow
            ugr = ReceiptControl.UltraGrid1.ActiveRow
            If ugr IsNot Nothing Then
                ' The first cash row receives the default currency if it has none. DisplayTotal
                ' compares that column with myCurrency to choose its layout.
                If CashTable.Rows(0).Item("Currency") Is DBNull.Value Then CashTable.Rows(0).Item("Currency") = myCurrency
                If ugr.Cells("Quantity").Value Is DBNull.Value Then ugr.Cells("Quantity").Value = 0
                If ugr.Cells("Quantity").Value Is Nothing Then ugr.Cells("Quantity").Value = 0
                If ugr.Cells("PriceInclVat").Value Is DBNull.Value Then ugr.Cells("PriceInclVat").Value = 0
                If ugr.Cells("PriceInclVat").Value Is Nothing Then ugr.Cells("PriceInclVat").Value = 0

                If ugr.Cells("CurrencyPrice").Value Is DBNull.Value Then ugr.Cells("CurrencyPrice").Value = 0
                If ugr.Cells("CurrencyPrice").Value Is Nothing Then ugr.Cells("CurrencyPrice").Value = 0

                If ugr.Cells("Unit").Value Is DBNull.Value Then ugr.Cells("Unit").Value = ""
                ' Line breaks are removed from the description, so variant descriptions built with
                ' vbCrLf show on one line.
                SetRowStatusInfo(ugr.Cells("Description").Value.ToString.Replace(vbCrLf, ""), ugr.Cells("Quantity").Value, ugr.Cells("Unit").Value, ugr.Cells("Number").Value)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "DisplayCurrentGridRow")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the receipt total on the customer display. It returns at once when a debugger is
    ''' attached, so nothing is sent while debugging.
    ''' </summary>
    Private Sub DisplayTotal()
        If Debugger.IsAttached Then Exit Sub
        Tools.WriteConsole("")
        Try
            If CashTable Is Nothing Then Exit Sub
            If CashTable.Rows.Count = 0 Then Exit Sub
            If CashTable.Rows(0).Item("Currency").ToString = myCurrency Then
                ' In the default currency, row one reads "Totalt" and row two shows the total from
                ' ReceiptTotal, right-aligned to 20 characters with the culture's currency symbol.
                DisplayText("Totalt", String.Format("{0:0.00} {1}", ReceiptTotal(False), Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol).PadLeft(20))
            Else
                Dim tCurr As String
                ' In a foreign currency, row one shows "Total" followed by the foreign total. The
                ' formatted amount is padded on the left so the row reaches 20 characters when the
                ' amount string is at most 15.
                tCurr = String.Format("{0:0.00} {1}", myReceiptCurrencyTotal, Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol.PadRight(2))
                ' Example: a foreign total of 12.5 under a Swedish culture gives "12,50 kr" (8
                ' characters), so Space(7) makes row one "Total" plus seven spaces plus "12,50
                ' kr", 20 characters in all. Row two still shows the total in the default
                ' currency.
                DisplayText("Total" & Space(15 - tCurr.Length) & tCurr, String.Format("{0:0.00} {1}", ReceiptTotal(False), Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol).PadLeft(20))
            End If
        Catch ex As Exception
            ErrorHandler(ex, "DisplayTotal")
        Finally
        End Try
    End Sub

End Class
