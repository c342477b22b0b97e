' Turns a cash sale's pending rows into bongs (printed order slips), then prints or previews them.
' Create reads the sale, its waiting rows and the article, group, category and settings tables. It
' picks a category, printer and type for each row, sorts the rows, and writes one BongTable record
' for each run of equal device token, type and printer, with the run's rows in BongRowsTable.
' Print loads one saved bong by ID and hands it to PrintOneBong, once for its own printer and
' optionally again for the hot printer. Preview draws the same rows into a PictureBox, and
' DecimalToIntegerIfNoDecimal formats quantities and table numbers for all of them.
Imports BelvoDex.Core
Imports BelvoDex.Pos

Public Class Bongs

    ''' <summary>
    ''' Values stored in CashRowsTable.BongStatus: Create only picks rows at 1 and moves each row it
    ''' handles to 2, so a cash row becomes a bong row once.
    ''' </summary>
    Public Enum CashBongStatus
        WaitingForBongToBeCreated = 1
        BongIsNowCreated = 2
    End Enum
    ''' <summary>
    ''' Stored in BongTable.Status; Create writes Created for each new bong.
    ''' </summary>
    Public Enum BongStatus
        Created = 1
        Printed = 2
        Finished = 3
    End Enum
    ''' <summary>
    ''' BongRowsTable.Status value; Create gives every new bong row Ordered.
    ''' </summary>
    Public Enum BongRowsStatus
        Deleted = 0
        Ordered = 1
    End Enum
    ''' <summary>
    ''' Values for an article's HotValue, copied onto bong rows; None stays when the article isn't
    ''' hot or its HotValue is null.
    ''' </summary>
    Public Enum BongHotValue
        None = 0
        Stove = 1
        Frier = 2
        Oven = 3
    End Enum

    ''' <summary>
    ''' Builds bongs for sale cashID and returns their IDs in the order they were created. A
    ''' non-empty printToOtherPrinterName replaces each category's own printer, although the second
    ''' bar or kitchen routing below can still override it. Throws if the sale is missing, and
    ''' throws CreateBongsException if no rows are waiting for a bong.
    ''' </summary>
    Public Shared Function Create(connectionstring As String, cashID As Long, printToOtherPrinterName As String) As List(Of BongList)
        Try
            Dim myCash As New SqlTable(connectionstring, "CashTable", True, "*", $"ID={cashID}", "", False)
            ' A plain exception for an unknown sale ID; the catch below rethrows it to the caller.
            If myCash.Rows.Count = 0 Then Throw New Exception
            ' Only rows still waiting are taken, so calling again after more rows are added bongs
            ' just the new rows.
            Dim myCashRows As New SqlTable(connectionstring, "CashRowsTable", True, "*", $"CashID={cashID} AND BongStatus={CInt(CashBongStatus.WaitingForBongToBeCreated)}", "", False)
            ' Every cash row adds one staged row below, so passing this check means
            ' sortedBongRows(0) later has a row to read.
            If myCashRows.Rows.Count = 0 Then Throw New CreateBongsException("There is no rows to create bongs at.", New Exception)
            Dim newBongList As New List(Of BongList)
            Dim myArticles As New SqlTable(connectionstring, "ArticlesTable", "SELECT ID, ArticleGroupID, BongHot, HotValue, Advertisement FROM ArticlesTable", False)
            Dim myArticleGroups As New SqlTable(connectionstring, "ArticleGroupsTable", "SELECT ID, CategoryID FROM ArticleGroupsTable", False)
            Dim myCategories As New SqlTable(connectionstring, "ArticleGroupCategoryTable", True, "*", "", "", False)
            Dim myBongs As New SqlTable(connectionstring, "BongTable", True, "*", "", "", True)
            ' Staging table with BongRowsTable's columns plus extra ones used for sorting and
            ' grouping; the rows written to the database are copied out of it into myBongRows2.
            Dim newBongRows As New SqlTable(connectionstring, "BongRowsTable", True, "*", "", "", True)
            With newBongRows
                .Columns.Add("Category", GetType(String))
                .Columns.Add("BongPrinterName", GetType(String))
                .Columns.Add("Typ", GetType(Integer))
                .Columns.Add("DeviceToken", GetType(String))
                .Columns.Add("TableCode", GetType(Integer))
                .Columns.Add("CreatedBy", GetType(String))
            End With
            Dim mySettings As New SqlTable(connectionstring, "SettingsTable", True, "*", "", "", False)

            For Each r As DataRow In myCashRows.Rows
                ' Defaults kept when the article, its group or its category is not found: not hot,
                ' no advertisement, category "Mat" (therefore Typ 2) and the caller's printer
                ' name.
                Dim hot As Boolean = False
                Dim hotvalue As Integer = CInt(BongHotValue.None)
                Dim advertisement As String = ""
                Dim category As String = "Mat"
                Dim printerName As String = printToOtherPrinterName
                ' An empty token replaces null so the DeviceToken sort and the text comparison in
                ' the grouping loop see strings; the change is also saved back with the cash row.
                If r("BongDeviceToken") Is DBNull.Value Then r("BongDeviceToken") = ""
                Dim selArticle() As DataRow = myArticles.Select($"ID={r("ArticleID")}")
                If selArticle.Length > 0 Then
                    Dim selArticleGroup() As DataRow = myArticleGroups.Select($"ID={selArticle(0)("ArticleGroupID")}")
                    If selArticleGroup.Length > 0 Then
                        Dim selCategory() As DataRow = myCategories.Select($"ID='{selArticleGroup(0)("CategoryID")}'")
                        If selCategory.Length > 0 Then
                            category = selCategory(0)("Description").ToString
                            ' A category's own printer is used only when the caller passed no
                            ' printer name.
                            If printerName.Length = 0 Then
                                If selCategory(0)("BongPrinterName") IsNot DBNull.Value Then
                                    printerName = selCategory(0)("BongPrinterName")
                                End If
                            End If
                            ' Reads the first settings row. With UseTwoBars on, UseTwoKitchen is
                            ' never checked, because it sits only in the ElseIf. A category
                            ' containing "dryck" at a table numbered above 99 goes to
                            ' Bar2PrinterName, but only when that name matches an installed
                            ' printer, ignoring case. For example, table 105 with that printer
                            ' installed switches to it, while table 99 keeps the earlier choice.
                            If CBool(mySettings.Rows(0)("UseTwoBars")) Then
                                If category.ToLower.Contains("dryck") Then
                                    If Not myCash.Rows(0)("TableNumber") Is DBNull.Value Then
                                        If myCash.Rows(0)("TableNumber") > 99 Then
                                            Dim bar2PrinterName As String = mySettings.Rows(0)("Bar2PrinterName")
                                            ' Errors while listing installed printers are
                                            ' swallowed, so printerName keeps the value already
                                            ' chosen.
                                            Try
                                                If bar2PrinterName.Length > 0 Then
                                                    For Each installedPrinterName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                                        If installedPrinterName.ToLower.Equals(bar2PrinterName.ToLower) Then
                                                            printerName = bar2PrinterName
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    End If
                                End If
                            ElseIf CBool(mySettings.Rows(0)("UseTwoKitchen")) Then
                                ' The same routing applies to categories containing "mat", using
                                ' KitchenTwoPrinterName.
                                If category.ToLower.Contains("mat") Then
                                    If Not myCash.Rows(0)("TableNumber") Is DBNull.Value Then
                                        If myCash.Rows(0)("TableNumber") > 99 Then
                                            Dim kitchen2 As String = mySettings.Rows(0)("KitchenTwoPrinterName")
                                            Try
                                                If kitchen2.Length > 0 Then
                                                    For Each installedPrinterName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                                        If installedPrinterName.ToLower.Equals(kitchen2.ToLower) Then
                                                            printerName = kitchen2
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' A row counts as hot only when BongHot is true; a null HotValue leaves None
                    ' even for a hot article.
                    If Not selArticle(0)("BongHot") Is DBNull.Value Then
                        If CBool(selArticle(0)("BongHot")) Then
                            hot = True
                            If Not selArticle(0)("HotValue") Is DBNull.Value Then
                                hotvalue = CInt(selArticle(0)("HotValue"))
                            End If
                        End If
                    End If
                    If Not selArticle(0)("Advertisement") Is DBNull.Value Then
                        advertisement = selArticle(0)("Advertisement")
                    End If
                End If
                ' The staged row copies the cash row's full description before that description is
                ' cut further down.
                Dim row As DataRow = newBongRows.NewRow
                row("BongID") = 0
                row("Description") = r("Description")
                row("Quantity") = r("Quantity")
                row("CashID") = cashID
                row("RowID") = r("ID")
                row("ArticleID") = r("ArticleID")
                row("TableNumber") = myCash.Rows(0)("TableNumber")
                row("Status") = CInt(BongRowsStatus.Ordered)
                row("Advertisement") = advertisement
                row("Hot") = hot
                row("HotValue") = hotvalue
                row("Category") = category
                row("BongPrinterName") = printerName
                ' Typ drives grouping. Hot articles get 3 whatever their category, non-hot
                ' categories containing "mat" get 2, and all others get 1. For example, a hot
                ' "Mat" article gets 3, a non-hot one gets 2, and a "Dryck" article gets 1. Since
                ' only hot rows get 3, all rows of one bong share the same Hot value.
                If hot Then
                    row("Typ") = 3
                ElseIf category.ToLower.Contains("mat") Then
                    row("Typ") = 2
                Else
                    row("Typ") = 1
                End If
                row("DeviceToken") = r("BongDeviceToken")
                row("TableCode") = myCash.Rows(0)("TableCode")
                row("CreatedBy") = r("CreatedBy")
                newBongRows.Rows.Add(row)

                ' Marks the cash row as bonged and keeps only the text before the first CRLF. For
                ' example, "Burger" + CRLF + "no onion" becomes "Burger" in CashRowsTable, while
                ' the bong row keeps both lines. These edits reach the database only at
                ' myCashRows.Save, after the bong rows are saved.
                r.BeginEdit()
                r("BongStatus") = CInt(CashBongStatus.BongIsNowCreated)
                If r("Description").ToString.Contains(vbCrLf) Then
                    r("Description") = r("Description").ToString.Substring(0, r("Description").ToString.IndexOf(vbCrLf))
                End If
                r.EndEdit()
            Next

            ' Sorting places rows with the same device token, type and printer next to each other,
            ' so one pass can open a new bong whenever any of the three changes.
            Dim sortedBongRows As DataView = newBongRows.DefaultView
            sortedBongRows.Sort = "DeviceToken,Typ,BongPrinterName"

            Dim myBongs2 As New SqlTable(connectionstring, "BongTable", True, "*", "", "", True)
            Dim myBongRows2 As New SqlTable(connectionstring, "BongRowsTable", True, "*", "", "", True)
            ' These starting values can never match a row, because Typ is always 1 to 3, so the
            ' first row always opens a bong.
            Dim lastDeviceToken As String = ""
            Dim lastTyp As Integer = 0
            Dim lastPrinter As String = CStr(sortedBongRows(0)("BongPrinterName"))
            Dim quantity As Double = 0
            Dim mySql As New SQLData(connectionstring)
            ' The lambda reads quantity and myBongs2.ID when it runs, not when it is defined, so
            ' it writes the running total to the bong opened most recently. Replacing the comma
            ' gives a SQL decimal literal under comma-decimal cultures: 3,5 becomes 3.5.
            Dim saveQuantity = Sub() mySql.RunQuery($"UPDATE BongTable SET Quantity={quantity.ToString.Replace(",", ".")} WHERE ID={myBongs2.ID}", False, True, 0)
            For Each br As DataRowView In sortedBongRows
                If lastDeviceToken <> br("DeviceToken") Or lastTyp <> br("Typ") Or lastPrinter <> br("BongPrinterName") Then
                    ' Before the next bong opens, the finished bong's total is written and reset;
                    ' this is skipped for the first group because no bong is open yet.
                    If newBongList.Count > 0 Then
                        saveQuantity()
                        quantity = 0
                    End If
                    'Vi behöver skapa en ny bong
                    Dim nb As DataRow = myBongs2.NewRow
                    ' The bong's printer, category, hot flag, device token and creator come from
                    ' the first row of its group; table number and table state come from the sale.
                    nb("CashID") = cashID
                    nb("PrinterWord") = br("BongPrinterName")
                    nb("Status") = BongStatus.Created
                    nb("CreatedDateTime") = Now
                    nb("CreatedBy") = br("CreatedBy")
                    nb("TableNumber") = myCash.Rows(0)("TableNumber")
                    nb("ICCID") = DBNull.Value
                    nb("DeviceToken") = br("DeviceToken")
                    nb("Category") = br("Category")
                    nb("Advertisement") = DBNull.Value
                    nb("TableState") = myCash.Rows(0)("TableState")
                    nb("ReadyStatus") = DBNull.Value
                    nb("Hot") = br("Hot")
                    nb("TableCode") = br("TableCode")
                    myBongs2.Rows.Add(nb)
                    ' Each bong is saved right away so that myBongs2.ID, used for its rows and the
                    ' returned list, refers to it.
                    myBongs2.Save(True)
                    lastDeviceToken = br("DeviceToken").ToString
                    lastTyp = br("Typ")
                    lastPrinter = br("BongPrinterName")
                    newBongList.Add(New BongList With {.ID = myBongs2.ID})
                End If
                ' Bong rows are only added here and are saved together after the loop.
                Dim nbr As DataRow = myBongRows2.NewRow
                nbr("BongID") = myBongs2.ID
                nbr("Description") = br("Description")
                nbr("Quantity") = br("Quantity")
                nbr("CashID") = cashID
                nbr("RowID") = br("ID")
                nbr("ArticleID") = br("ArticleID")
                nbr("TableNumber") = br("TableNumber")
                nbr("Status") = br("Status")
                nbr("Advertisement") = br("Advertisement")
                nbr("Hot") = br("Hot")
                nbr("HotValue") = br("HotValue")
                myBongRows2.Rows.Add(nbr)
                ' Adds up the quantity of every row in the current bong. For example, 2 + 1.5 gives 3.5.
                quantity += br("Quantity")
            Next
            ' Bong rows are saved first, then the cash rows' new statuses.
            myBongRows2.Save(True)
            myCashRows.Save(True)
            ' The last bong's total is written here, since no later group change triggers it
            ' inside the loop.
            saveQuantity()

            'Returnera nyskapade bonglistan
            Return newBongList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Prints a saved bong and returns True; a missing bong, bong rows, client row or settings row
    ''' throws. The normal copy always prints, and a second copy goes to the hot printer only when
    ''' hot is requested and the bong is marked Hot.
    ''' </summary>
    Public Shared Function Print(connectionstring As String, bongID As Long, Optional hot As Boolean = True) As Boolean
        Try
            Dim myBong As New SqlTable(connectionstring, "BongTable", True, "*", $"ID={bongID}", "", False)
            If myBong.Rows.Count = 0 Then Throw New Exception
            Dim myBongRows As New SqlTable(connectionstring, "BongRowsTable", True, "*", $"BongID={bongID}", "", False)
            If myBongRows.Rows.Count = 0 Then Throw New Exception
            Dim myClient As New SqlTable(connectionstring, "ClientTable", True, "*", "", "", False)
            If myClient.Rows.Count = 0 Then Throw New Exception
            Dim mySettings As New SqlTable(connectionstring, "SettingsTable", True, "*", "", "", False)
            If mySettings.Rows.Count = 0 Then Throw New Exception
            PrintOneBong(myBong, myBongRows, myClient, mySettings, False)
            If hot Then
                If CBool(myBong.Rows(0)("Hot")) Then
                    PrintOneBong(myBong, myBongRows, myClient, mySettings, hot)
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Lays out one bong on a page 68 wide: client name, table, bong ID with creation time,
    ''' creator, then one line per row with quantity and description. When hot is true, the printer
    ''' comes from BongHotPrinterName instead of the bong's PrinterWord. A name that matches no
    ''' installed printer, ignoring case, leaves the document's default printer.
    ''' </summary>
    Private Shared Sub PrintOneBong(myBongTable As DataTable, myBongRowsTable As DataTable, myClientTable As DataTable, mySettingsTable As DataTable, Optional hot As Boolean = False)
        Try
            With New PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)
                Dim printerName As String = ""
                If hot Then
                    printerName = mySettingsTable.Rows(0)("BongHotPrinterName").ToString
                Else
                    If Not myBongTable.Rows(0)("PrinterWord") Is DBNull.Value Then
                        If myBongTable.Rows(0)("PrinterWord").Length > 0 Then
                            printerName = myBongTable.Rows(0)("PrinterWord")
                        End If
                    End If
                End If
                If printerName.Length > 0 Then
                    For Each sPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                        If sPrinter.ToString.ToLower = printerName.ToLower Then
                            .Document.PrinterSettings.PrinterName = sPrinter
                            Exit For
                        End If
                    Next
                End If

                .SetMargins(2, 0, 0, 0, False)
                .PageWidth = 68
                ' PadRight(20) lets Substring(0, 10) run on short tokens: "abc" is padded and
                ' trimmed back to "abc", while a longer token keeps its first 10 characters.
                .Document.DocumentName = "BelvoDex - Bong " & DecimalToIntegerIfNoDecimal(myBongTable.Rows(0)("ID")) & " - " & myBongTable.Rows(0)("DeviceToken").ToString.PadRight(20).Substring(0, 10).Trim & "... för " & myClientTable.Rows(0)("Name").ToString
                .DrawText(myClientTable.Rows(0)("Name").ToString, -2, 0, "", FontStyle.Bold, "Clarendon", 21.7, False, True)
                ' LastEndPos is where the last drawing ended; adding to it leaves a gap before the
                ' next line.
                .LastEndPos += 5
                .FontName = "Arial"
                .DrawText($"Bord {If(myBongTable.Rows(0)("TableNumber") Is DBNull.Value, "", DecimalToIntegerIfNoDecimal(myBongTable.Rows(0)("TableNumber")))}", 0, .LastEndPos, "", FontStyle.Bold, "", 20, False, True)
                .DrawText($"{myBongTable.Rows(0)("ID")} - {myBongTable.Rows(0)("CreatedDateTime"):HH:mm}", 0, .LastEndPos, "", FontStyle.Regular, "", 14, False, True)
                If myBongTable.Rows(0)("CreatedBy").ToString.Length > 0 Then
                    .DrawText(CStr(myBongTable.Rows(0)("CreatedBy")), 0, .LastEndPos, "", FontStyle.Bold, "", 20, False, True)
                End If
                .LastEndPos += 4
                For Each r As DataRow In myBongRowsTable.Rows
                    Try
                        ' Padding and then cutting to 25 keeps at most 25 characters of the
                        ' description. A drawing error starts a new page at position 10 and
                        ' continues with the next row.
                        .DrawText($"{DecimalToIntegerIfNoDecimal(r("Quantity"))} {r("Description").ToString.PadRight(25).Substring(0, 25).Trim}", 0, .LastEndPos, "", FontStyle.Bold, "", 14, False, False)
                    Catch ex As Exception
                        .NewPage()
                        .LastEndPos = 10
                    End Try
                Next
                .LastEndPos += 5
                .DrawText("Vi använder BelvoDex Kassa från kassasystem.example", 0, .LastEndPos, "", FontStyle.Regular, "", 6, False, True)
                .Print(1)
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Draws the bong's client name and rows into a PictureBox through StarReceiptDocument, without
    ''' printing; it throws if the bong or its rows are missing.
    ''' </summary>
    Public Shared Sub Preview(connectionstring As String, bongID As Long, pictureBox As PictureBox)
        Try
            Dim myBong As New SqlTable(connectionstring, "BongTable", True, "*", $"ID={bongID}", "", False)
            If myBong.Rows.Count = 0 Then Throw New Exception
            Dim myBongRows As New SqlTable(connectionstring, "BongRowsTable", True, "*", $"BongID={bongID}", "", False)
            If myBongRows.Rows.Count = 0 Then Throw New Exception
            Dim myClient As New SqlTable(connectionstring, "ClientTable", True, "*", "", "", False)


            With New StarReceiptDocument(pictureBox, $"Bord {If(myBong.Rows(0)("TableNumber") Is DBNull.Value, "", DecimalToIntegerIfNoDecimal(myBong.Rows(0)("TableNumber")))}")
                ' PaperSize is in hundredths of an inch, so 283 is about 72 mm wide (2.83 × 25.4 ≈
                ' 71.9), with a very long height for a roll.
                .PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("72 mm x kvittens", 283, 11822)
                .FontSize = 22
                .FontName = "Clarendon"
                .DrawText(myClient.Rows(0)("Name").ToString, 0, 0, FontStyle.Bold)
                ' Leaves four row spaces under the name; each item line then advances 1.3 spaces.
                .PosTop += .SpaceBetweenRows * 4
                .FontName = "Arial"
                For Each r As DataRow In myBongRows.Rows
                    .FontSize = 14
                    .DrawText($"{DecimalToIntegerIfNoDecimal(r("Quantity"))} {r("Description").ToString.PadRight(25).Substring(0, 25).Trim}", 0, .PosTop, FontStyle.Bold)
                    .PosTop += .SpaceBetweenRows * 1.3
                Next
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Drops a zero decimal part by inspecting the number's culture text: "12,00" gives "12", while
    ''' "12,50" stays "12,50". It only splits on a comma, so under a culture with a point separator
    ''' the text comes back unchanged. Any conversion error also returns value.ToString. Callers
    ''' pass DataRow values, which VB converts to Decimal at the call.
    ''' </summary>
    Public Shared Function DecimalToIntegerIfNoDecimal(value As Decimal) As String
        Try
            Dim v As String = CStr(value)
            If v.Contains(",") Then
                If CDbl(v.Substring(v.IndexOf(",") + 1)) > 0 Then
                    Return value.ToString
                Else
                    Return v.Substring(0, v.IndexOf(","))
                End If
            Else
                Return value.ToString
            End If
        Catch ex As Exception
            Return value.ToString
        End Try
    End Function
End Class
