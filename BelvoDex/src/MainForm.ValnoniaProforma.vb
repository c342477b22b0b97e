Imports System.Threading
Imports System.Web.HttpUtility
Imports BelvoDex.Data.Extensions

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

#Region "Declarations"

    ''' <summary>
    ''' Push API nyckel, används till push mddelanden till Android och iOS
    ''' </summary>
    ''' <remarks></remarks>
    Private Const myPushApiKey As String = "YOUR_PUSH_API_KEY"

#End Region

#Region "Valnonia Table Button UserControl"

#End Region

#Region "Valnonia Table Buttons"

    ''' <summary>
    ''' If a table is open in the current receipt (myTableNumber &gt; 0), it saves the rows and
    ''' prints one proforma. Otherwise it loads the open table (TableState &gt; 0) for the button's
    ''' table number. It then prints one proforma per CreatedBy/BongDeviceToken group, reopening the
    ''' table for that group before each print.
    ''' </summary>
    Private Sub ValnoniaTableButtonUserControl_Proforma() Handles ValnoniaTableButtonUserControl.Proforma
        Try
            Dim summaries As ReceiptRowsSummaries

            If myTableNumber > 0 Then
                summaries = SaveRows()

                Logg("Skriver proforma för öppet bord", "BelvoDex")
                ValnoniaPrintProforma()
            Else
                ' Kontrollera om det finns ett öppet bord för bordsknappen
                Dim ctCashTable As New Core.SqlTable(ConnectionString, "CashTable", True, "*", $"TableNumber={ValnoniaTableButtonUserControl.TableNumber.ToString.Replace(",", ".")} AND TableState>0", "", False)

                ' The table-number filter replaces "," with ".", so a split table number written
                ' as 4,1 under a comma-decimal culture reaches SQL as 4.1. Only the first matching
                ' CashTable row is used.
                If ctCashTable.Rows.Count > 0 Then
                    ' The grouping below only merges consecutive rows that share the same
                    ' CreatedBy/token key. Rows of one device therefore give a single proforma
                    ' only when they are adjacent in this table's row order.
                    Dim cashRowsTable = New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", ctCashTable.Rows(0)("ID")), "BongDeviceToken", False)


                    Dim lastToken = ""
                    Dim tokenIsSet As Boolean = False

                    Dim allTokens As New List(Of TableDeviceTokens)

                    For Each row As DataRow In cashRowsTable.Rows
                        ' Rows whose description contains "Bordskod" are skipped and never start a
                        ' group.
                        If Not row("Description").ToString.Contains("Bordskod") Then
                            Logg(String.Format("Skriver proforma för {0}", row("CreatedBy")), "BelvoDex")
                            ' DBNull values are replaced with "" so the concatenation and Length
                            ' checks below work on strings.
                            If row("CreatedBy") Is DBNull.Value Then
                                row("CreatedBy") = ""
                            End If
                            If row("BongDeviceToken") Is DBNull.Value Then
                                row("BongDeviceToken") = ""
                            End If

                            ' The key is CreatedBy, a space, then the token. Because of the space,
                            ' its length is at least 1, so the Length > 0 test in the ElseIf
                            ' always passes.
                            Dim currToken As String = row("CreatedBy") & " " & row("BongDeviceToken")

                            ' The first row with both fields empty creates a single entry with the
                            ' fixed CreatedBy "S E R V I S" and an empty token. After that,
                            ' tokenIsSet blocks this branch, and lastToken becomes " ".
                            If (Not tokenIsSet And row("CreatedBy").ToString.Length = 0 And row("BongDeviceToken").ToString.Length = 0) Then
                                ' Bordet har aldrig blivit splittat sedan öppnades med servicekort
                                Dim tableDeviceToken As New TableDeviceTokens
                                With tableDeviceToken
                                    .CashID = ctCashTable.Rows(0)("ID")
                                    .CreatedBy = "S E R V I S"
                                    .BongDeviceToken = ""
                                End With
                                allTokens.Add(tableDeviceToken)

                                lastToken = row("CreatedBy") & " " & row("BongDeviceToken")
                                tokenIsSet = True
                            ElseIf lastToken <> currToken And currToken.Length > 0 Then
                                Dim tableDeviceToken As New TableDeviceTokens
                                With tableDeviceToken
                                    .CashID = ctCashTable.Rows(0)("ID")
                                    .CreatedBy = row("CreatedBy")
                                    .BongDeviceToken = row("BongDeviceToken")
                                End With
                                allTokens.Add(tableDeviceToken)

                                lastToken = row("CreatedBy") & " " & row("BongDeviceToken")
                            End If
                        End If
                    Next

                    ' Each entry reopens the table for that token and creator, then prints. Each
                    ' proforma therefore shows the receipt that the reopen call loaded.
                    For Each tableDeviceToken As TableDeviceTokens In allTokens
                        ValnoniaTableButtonUserControl_OpenTableByDeviceToken(ctCashTable.Rows(0)("TableNumber"), tableDeviceToken.BongDeviceToken, tableDeviceToken.CreatedBy)

                        ValnoniaPrintProforma()
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ValnoniaTableButtonUserControl.Proforma")
        End Try
    End Sub

#End Region

#Region "Valnonia Proforma and Receipt"

    ''' <summary>
    ''' Draws a proforma into ReceiptPictureBox from CashTable row 0, ClientTable row 0 and the rows
    ''' of ReceiptControl's grid, then prints it. Afterwards it drops the document and starts a new
    ''' receipt. Both tables must hold at least one row, otherwise the outer handler receives the
    ''' exception.
    ''' </summary>
    Private Sub ValnoniaPrintProforma()
        Try
            Me.myReceipt = New Pos.StarReceiptDocument(ReceiptPictureBox, $"BelvoDex - Proforma {CashTable.Rows(0)("Number")} {myValnoniaNickName}")

            Try
                ' A failure to set the paper size is ignored, and printing continues with the
                ' existing page settings.
                myReceipt.PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New Printing.PaperSize("72 mm x kvittens", 283, 1182200)
            Catch ex As Exception

            End Try


            With myReceipt
                ' The named printer is used only when the checkbox is ticked and an index above 0
                ' is chosen; index 0 keeps the document's default printer.
                If ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
                    .PrintDocument.Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                End If

                ' ClientTable is loaded once and then reused for later prints.
                If ClientTable Is Nothing Then
                    ClientTable = New Core.SqlTable(ConnectionString, "ClientTable", True, "*", "", "", False)
                End If

                Dim clientRow As DataRow = ClientTable.Rows(0)

                .FontName = ReceiptControl.HeaderLabel.Font.Name
                .FontSize = ReceiptControl.HeaderLabel.Font.Size

                .DrawText(clientRow("Name").ToString, 0, 0, ReceiptControl.HeaderLabel.Font.Style, False, False, True, "Black")
                ' PosTop is the vertical drawing cursor; each printed line is followed by
                ' advancing it, usually by SpaceBetweenRows.
                .PosTop = 18

                Dim myMaxFontSize As Integer = 20

                .FontName = "Arial"
                .FontSize = 8

                ' ", " is inserted only when both address and zip code are present. Address A, zip
                ' Z and city C print "A, Z C"; with no zip they print "A C".
                .DrawText(clientRow("PostalAddress1").ToString & IIf(clientRow("PostalAddress1").ToString.Length > 0 And clientRow("PostalZipCode").ToString.Length > 0, ", ", "") & clientRow("PostalZipCode").ToString & " " & clientRow("PostalCity").ToString, 0, myReceipt.PosTop, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows

                .DrawText(Translate("ReceiptPhone") & " " & clientRow("Phone").ToString, 0, myReceipt.PosTop, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows

                .DrawText(Translate("ReceiptCorporateNumber") & " " & clientRow("OrgNumber"), 0, myReceipt.PosTop, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 2

                .FontSize = myMaxFontSize

                Dim myText As String = String.Format("{0} {1}", DecimalToIntegerIfNoDecimal(CashTable.Rows(0)("TableNumber")), Translate("Table"))

                .DrawText(myText, 0, .PosTop, FontStyle.Bold, False, True, True, "Black")
                .PosTop += .SpaceBetweenRows * 2

                If myValnoniaNickName.Length > 0 Then
                    .DrawText(myValnoniaNickName, 0, .PosTop, FontStyle.Bold, False, True, True, "Black")
                ElseIf Not CashTable.Rows(0)("CreatedBy").ToString.Contains("\") Then
                    .DrawText(CashTable.Rows(0)("CreatedBy"), 0, .PosTop, FontStyle.Bold, False, True, True, "Black")
                End If

                .PosTop += .SpaceBetweenRows * 4

                .FontSize = 8

                Dim totalSum As Decimal = 0
                Dim totalDiscount As Decimal = 0
                Dim totalVat As Decimal = 0
                Dim totalInclVat As Decimal = 0

                ' Rows that are filtered out in the grid, and rows whose Quantity is DBNull, add
                ' nothing to the print or the totals.
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ReceiptControl.UltraGrid1.Rows
                    If Not row.IsFilteredOut Then
                        If Not row.Cells("Quantity").Value Is System.DBNull.Value Then
                            Dim myDescription As String = CStr(row.Cells("Description").Value)


                            ' A drawing failure is logged, and the row still goes into the totals
                            ' below.
                            Try
                                ' A row with quantity 0 and price 0 is treated as a text line. It
                                ' uses the row's own font size and bold flag, and passes FontAlign
                                ' = 2 and FontAlign = 1 as the two alignment flags. The font size
                                ' is reset to 8 afterwards.
                                If CBool(row.Cells("Quantity").Value = 0 And row.Cells("PriceInclVat").Value = 0) Then
                                    .FontSize = CInt(row.Cells("FontSize").Value)
                                    .DrawTextMulti(myDescription, 0, myReceipt.PosTop, .PageWith, CInt(IIf(CBool(row.Cells("FontBold").Value), FontStyle.Bold, FontStyle.Regular)), row.Cells("FontAlign").Value = 2, row.Cells("FontAlign").Value = 1, True, "Black", row.Cells("FontSize").Value)

                                    .PosTop += myReceipt.SpaceBetweenRows
                                    .FontSize = 8
                                Else
                                    .DrawReceiptRow(row.Cells("Quantity").Value, myDescription, row.Cells("PriceInclVat").Value, row.Cells("TotalInclVat").Value, row.Cells("Unit").Value.ToString, row.Cells("Discount").Value, Translate("ReceiptDiscountWith"))
                                End If
                            Catch exOutOfPaperExpection As Pos.Printing.OutOfPageException
                                ErrorHandler(exOutOfPaperExpection, "ValnoniaProforma_Rows.OutOfPageExpection")
                            Catch ex As Exception
                                ErrorHandler(ex, "ValnoniaProforma_Rows")
                            End Try

                            ' The discount is gross minus TotalInclVat. Example: quantity 2, price
                            ' 50 and total 90 add 10 to totalDiscount and 100 to totalSum, which
                            ' gives totalInclVat = 90.
                            If row.Cells("Discount").Value <> 0 Then totalDiscount += ((row.Cells("Quantity").Value * row.Cells("PriceInclVat").Value) - row.Cells("TotalInclVat").Value)

                            totalSum += (row.Cells("Quantity").Value * row.Cells("PriceInclVat").Value)

                            totalVat += row.Cells("Vat").Value

                            totalInclVat = totalSum - totalDiscount
                        End If
                    End If
                Next

                Dim totalDiff As Decimal = 0

                totalInclVat += totalDiff

                .DrawText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -", 0, myReceipt.PosTop, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows

                .DrawText(Translate("ReceiptSum"), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                ' Amounts use two decimals with the current culture's number format and currency
                ' symbol, and are drawn at PageWith with the right-align flag set.
                .DrawText(String.Format("{0:0.00}{1}", totalSum, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, FontStyle.Regular, True, False, True, "Black")
                .PosTop += .SpaceBetweenRows

                If totalDiscount <> 0 Then
                    .DrawText(Translate("ReceiptDiscount").ToString, 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    ' The discount prints as a negative amount unless the grand total is negative.
                    ' A discount of 10 on a total of 90 prints as -10.00.
                    .DrawText(String.Format("{0:0.00}{1}", IIf(totalInclVat < 0, totalDiscount, totalDiscount * -1), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, FontStyle.Regular, True, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If

                If totalDiff <> 0 Then
                    .DrawText(Translate("ReceiptDiff"), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(String.Format("{0:0.00}{1}", totalDiff, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, FontStyle.Regular, True, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If

                .FontSize = 12
                .DrawText(Translate("ReceiptTotally"), 0, .PosTop, FontStyle.Bold, False, False, True, "Black")
                .DrawText(String.Format("{0:0.00}{1}", totalInclVat, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith + 1, .PosTop, FontStyle.Bold, True, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 3

                .FontSize = 8

                .FontSize = 16
                .DrawText(Translate("ReceiptNonReceipt"), 0, .PosTop, FontStyle.Bold, False, True, True, "Black")
                .PosTop += .SpaceBetweenRows * 3

                .FontSize = 8
                .PosTop += .SpaceBetweenRows
                .FontSize = 7
                .DrawText(Translate("Print_WeUseBelvoDex"), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")

                .PrintDocument.Print(1)

            End With

            ' The document is released after printing and a new receipt is started.
            myReceipt = Nothing

            NewReceipt(True)

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Saves and parks the current receipt, loads its rows ordered by RowID and shows
    ''' SplitTableDialog. OK copies the rows left in the dialog's table into a new receipt for
    ''' tableNumber. Ignore prints one paid receipt per device-token group, then reopens the parked
    ''' receipt and pays and prints it last.
    ''' </summary>
    Private Sub ValnoniaTableButtonUserControl_SplitTable(tableNumber As Decimal) Handles ValnoniaTableButtonUserControl.SplitTable
        Try
            Dim summaries = SaveRows()

            Logg("Splittar nota", "BelvoDex")

            Dim parkedCash = Globals.CashID
            SaveReceipt(ReceiptStatus.Parked)

            Dim mySplitRows = New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", Globals.CashID), "RowID", False)

            Dim mySplitTableDialog As New SplitTableDialog
            With mySplitTableDialog
                .SplitRowsTable = mySplitRows
                Dim myResult As DialogResult = .ShowDialog(Me)
                If myResult = DialogResult.OK Then
                    myCashIDBeforeSplit = Globals.CashID
                    myTableNumberBeforeSplit = myTableNumber
                    NewReceipt(True)

                    With .SplitRowsTable
                        Try
                            ' Adding State fails if the column already exists; that failure is
                            ' ignored and the existing column is used.
                            .Columns.Add(New DataColumn("State", GetType(Integer)))
                        Catch ex As Exception
                        End Try

                        For Each row As DataRow In .Rows
                            row("State") = 3
                            RowsTable.ImportRow(row)

                            ' The imported row is the last row of RowsTable; SplittedFromID links
                            ' it back to the source row's ID.
                            RowsTable.Rows(RowsTable.Rows.Count - 1)("SplittedFromID") = row("ID")

                        Next row
                    End With
                    myTableNumber = tableNumber
                    CalcAllRows()
                    Call SumTotalsAndRecalcPayedAmount(True)

                    SelectReceiptGridRow()

                ElseIf myResult = Windows.Forms.DialogResult.Ignore Then
                    For Each row As DataRow In mySplitRows.Rows
                        ' DBNull tokens become "", so they sort first and compare as empty
                        ' strings.
                        If row("BongDeviceToken") Is DBNull.Value Then row("BongDeviceToken") = ""
                        If Debugger.IsAttached Then
                            Console.WriteLine(row("ID") & " - " & row("Description") & " - " & row("BongDeviceToken"))
                        End If
                    Next

                    Dim myView As DataView = mySplitRows.DefaultView
                    myView.Sort = "BongDeviceToken"
                    ' Reading view(0) requires at least one split row; with none, the exception
                    ' goes to the outer handler.
                    Dim lastDeviceToken As String = myView(0)("BongDeviceToken")

                    myCashIDBeforeSplit = Globals.CashID
                    myTableNumberBeforeSplit = myTableNumber
                    NewReceipt(True)


                    For Each row As DataRowView In myView
                        If Debugger.IsAttached Then
                            Console.WriteLine(row("ID") & " - " & row("Description") & " - " & row("BongDeviceToken") & " - " & lastDeviceToken)
                        End If

                        ' A receipt is completed only when the token changes and the previous
                        ' token is not empty. Rows with an empty token therefore join the first
                        ' non-empty token's receipt. Example: tokens "", "", a, a, b flush one
                        ' receipt holding the first four rows when b is reached.
                        If row("BongDeviceToken") <> lastDeviceToken And lastDeviceToken.Length > 0 Then
                            CalcAllRows()
                            SumTotalsAndRecalcPayedAmount(True)
                            ' Each completed group is paid in full in cash for
                            ' ReceiptTotal(False), recalculated in "SEK", then printed with
                            ' Receipt() before a new receipt starts.
                            SetPayedAmount(PayType.Cash, "Kontant", ReceiptTotal(False), myCurrency, "")
                            ReCalcPayedAmount("SEK")

                            myTableNumber = tableNumber

                            ' DoEvents lets pending UI messages run before the receipt is printed.
                            Application.DoEvents()

                            Receipt()
                            NewReceipt(True)
                        End If
                        ' The original split row is found by ID; rows whose description contains
                        ' "- Bordskod" are not copied.
                        Dim myRows() As DataRow = mySplitRows.Select(String.Format("ID={0}", row("ID")))
                        If myRows.Length > 0 Then
                            If Not myRows(0)("Description").ToString.Contains("- Bordskod") Then
                                RowsTable.ImportRow(myRows(0))
                                RowsTable.Rows(RowsTable.Rows.Count - 1)("SplittedFromID") = row("ID")
                                RowsTable.Rows(RowsTable.Rows.Count - 1)("State") = 3
                            End If

                        End If

                        lastDeviceToken = row("BongDeviceToken")

                    Next

                    ' After the loop, the parked receipt is reopened, given the new table number,
                    ' paid in cash for its total and printed.
                    OpenParkedReceipt(parkedCash, "")
                    CashTable.Rows(0)("TableNumber") = tableNumber

                    CalcAllRows()
                    SumTotalsAndRecalcPayedAmount(True)
                    SetPayedAmount(PayType.Cash, "Kontant", ReceiptTotal(False), myCurrency, "")
                    ReCalcPayedAmount("SEK")
                    myTableNumber = tableNumber

                    Application.DoEvents()

                    Receipt()
                    NewReceipt(True)
                End If

            End With


        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ValnoniaTableButtonUserControl.SplitTable")
        End Try
    End Sub

    ''' <summary>
    ''' Moves every row with this device token from the current CashID into a new parked receipt
    ''' with table number tableNumber + 0.1, for example 4 becomes 4.1. It then opens that receipt
    ''' and shows the payment view. Returns False when no rows match or when an exception occurs.
    ''' </summary>
    Private Function ValnoniaCreateReceiptForOneDeviceTokenFromReceipt(tableNumber As Decimal, deviceToken As String) As Boolean
        Try
            StatusbarDataPanel(True)

            Dim ctCashTable As New Core.SqlTable(ConnectionString, "CashTable", True, "*", $"ID={CashID}", "", False)

            Dim summaries = SaveRows()

            Logg($"Skapar ett kvitto för {deviceToken}", "BelvoDex")

            ' A Nothing token is treated as "", and single quotes are doubled so the token stays
            ' inside the SQL string literal.
            Dim deviceRowsTable = New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", $"CashID={CashID} AND BongDeviceToken='{If(deviceToken, "").Replace("'", "''")}'", "", False)

            If deviceRowsTable.Rows.Count > 0 Then
                NewReceipt(True)
                ' Carries over TableCode from the current cash row and marks the new receipt as an
                ' unchanged table with state 1.
                myTableCode = ctCashTable.Rows(0)("TableCode")
                myTableNumber = tableNumber + 0.1
                myTableHasChanged = False
                myTableState = 1
                ' CreatedBy comes from the first matching row; a DBNull value makes CStr throw,
                ' and the function then returns False.
                myCreatedBy = CStr(deviceRowsTable.Rows(0)("CreatedBy"))

                ' The rows are reassigned to CashID as it stands after this save, then written
                ' with Save(True) before the receipt is reopened.
                SaveReceipt(ReceiptStatus.Parked)

                For Each row As DataRow In deviceRowsTable.Rows
                    row("CashID") = CashID
                Next

                deviceRowsTable.Save(True)

                OpenParkedReceipt(CashID, "")
                ShowPayWay()

                Return True
            Else
                MsgBox("Kan inte hitta några rader för den här telefonen! - Det här felet skall aldrig uppstå - Meddela BelvoDex !!!", MsgBoxStyle.Question, "Splitt")
                Return False
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ValnoniaCreateReceiptForOneDeviceTokenFromReceipt")
            Return False
        Finally
            ' Runs on success, on the not-found path and after errors, so the status panel is
            ' always switched back off.
            StatusbarDataPanel(False)
        End Try
    End Function

    ''' <summary>
    ''' Sends myPushMessage to myPushDeviceToken through iPhone.Push, using the push key constant
    ''' and a certificate file; any exception goes to ErrorHandler.
    ''' </summary>
    Private Sub PushIphoneNotification()
        Try
            Dim push As New iPhone.Push
            Call push.Send(myPushApiKey, "push.example.pfx", "CERTIFICATE_PASSWORD", myPushDeviceToken, myPushMessage, False, "sound")

        Catch ex As Exception
            ErrorHandler(ex, "PushIphoneNotification")
        End Try
    End Sub

#End Region


End Class
