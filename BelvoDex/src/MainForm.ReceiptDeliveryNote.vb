' Builds and prints a delivery-note receipt from a stored sale, and handles two customer-tab
' events that work with sales orders from Dynamics NAV. The receipt routine reads the sale header
' and its rows from the database and lays them out top to bottom on a StarReceiptDocument. It does
' this by moving the shared PosTop cursor down after each item it draws. Everything printed comes
' from the shop's client record, the form's receipt settings and the sale itself. The NAV parts
' run only when the NAV2015 license app is present. They use Dynamics.NAV.Data after setting it up
' with Initilize and a 10000 timeout.
Option Strict Off
Imports System.Threading
Imports System.Drawing.Printing
Imports BelvoDex.Core
Imports BelvoDex.Pos
Imports BelvoDex.Pos.Printing
Imports BelvoDex.Sync

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the delivery note for the sale with the given id and, when printIt is True, sends
    ''' it to the printer. With signLine the title gets a store-copy suffix and a signature block is
    ''' added near the end. The drawing order matters: each DrawText uses the current PosTop, so
    ''' moving a block changes where everything after it lands on the page.
    ''' </summary>
    Private Sub VismaDelveryNote3(ByVal id As Long, Optional ByVal signLine As Boolean = False, Optional ByVal isInvoice As Boolean = False, Optional ByVal printIt As Boolean = True)
        Tools.WriteConsole("")
        Try
            StatusbarDataPanel(True)

            ' Only the first row of this header table is read further down, so an id with no
            ' matching sale raises an error that the outer Catch handles.
            Dim CashTable As New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("ID={0}", (id)), "", False)

            ' The rows are read in whatever order the query returns them, and that is the order
            ' they are printed in.
            Dim CashRowsTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", id), "", False)

            ' NAV is set up here because the row loop may later ask it for shelf numbers.
            If LicenseInfo.IsAppPresent("NAV2015") Then
                Dynamics.NAV.Data.Initilize()
                Dynamics.NAV.Data.TimeOut = 10000
            End If
            ' The title includes the sale id, and the store-copy marker when signLine is set.
            myReceipt = New StarReceiptDocument(myHistoryTabUserControl.HistoryReceiptPictureBox, String.Format("Följesedel {0}{1}", id, IIf(signLine, " BUTIKENS EX", "")))

            Try
                ' Tries to set a 72 mm roll paper size; any failure is ignored so printing can
                ' still go ahead with the default page settings.
                myReceipt.PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New PaperSize("72 mm x kvittens", 283, 1182200)
            Catch ex As Exception

            End Try
            With myReceipt
                Try
                    ' Index 0 of the combo box is skipped, so the chosen receipt printer is used
                    ' only when the box is checked and an entry after the first one is selected.
                    If ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
                        .PrintDocument.Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                    End If
                Catch ex As Exception

                End Try

                ' The shop header comes from the first ClientTable row, so that table must already
                ' hold at least one row.
                Dim dr As DataRow = ClientTable.Rows(0)
                .FontName = ReceiptControl.HeaderLabel.Font.Name
                .FontSize = ReceiptControl.HeaderLabel.Font.Size

                ' The shop name is drawn in the font of the on-screen receipt header unless the
                ' "DontPrintNameOnReceipt" registry flag is set.
                If Tools.GetRegistryValue("DontPrintNameOnReceipt", False, "Cash") = False Then
                    .DrawText(dr.Item("Name").ToString, 0, 0, ReceiptControl.HeaderLabel.Font.Style, False)
                End If


                .FontName = "Arial"
                .FontSize = 8
                .PosTop = 15
                ' The comma appears only when both the street and the zip code are present. For
                ' example, "Storgatan 1" with "12345" and "Stad" gives "Storgatan 1, 12345 Stad",
                ' and an empty street gives " 12345 Stad" with no comma.
                .DrawText(dr.Item("PostalAddress1").ToString & IIf((dr.Item("PostalAddress1").ToString.Length > 0) And (dr.Item("PostalZipCode").ToString.Length > 0), ", ", "") & dr.Item("PostalZipCode").ToString & " " & dr.Item("PostalCity").ToString, 0, .PosTop)


                .PosTop += .SpaceBetweenRows
                .DrawText(String.Concat(Translate("ReceiptPhone"), " ", dr.Item("Phone").ToString), 0, .PosTop)

                .PosTop += .SpaceBetweenRows
                .DrawText(Translate("ReceiptCorporateNumber") & " " & dr.Item("OrgNumber"), 0, .PosTop)
                .PosTop += .SpaceBetweenRows * 2
                .DrawTextMulti(ReceiptAdvertisingTextOnTopTextBox.Text, 0, .PosTop, .PageWith)

                .PosTop += .SpaceBetweenRows

                .FontSize = 16

                Dim deliveryNoteTitle As String = "F Ö L J E S E D E L"
                ' With NAV licensed, a sale that has no customer identification is titled as an
                ' order confirmation instead of a delivery note.
                If LicenseInfo.IsAppPresent("NAV2015") And CashTable.Rows(0)("CustomerIdentification") Is DBNull.Value Then
                    deliveryNoteTitle = "ORDERBEKRÄFTELSE"
                End If

                .DrawText(deliveryNoteTitle, 0, .PosTop, FontStyle.Bold)
                .PosTop += .SpaceBetweenRows * 2
                .FontSize = 8

                'Printrader

                Dim sum As Decimal = 0
                Dim discountsum As Decimal = 0
                For Each dr2 As DataRow In CashRowsTable.Rows
                    ' Rows whose State is 2 are skipped entirely, so they add nothing to the sum,
                    ' the discount or the printed lines. Null quantities and prices are then
                    ' written back as 0 in the in-memory row, so the arithmetic below never meets
                    ' DBNull.
                    If Not dr2.Item("State") = 2 Then
                        'Om det är en rad förutom den som anger total summering
                        If dr2.Item("Quantity") Is DBNull.Value Then
                            dr2.Item("Quantity") = 0
                        End If
                        If dr2.Item("PriceInclVat") Is DBNull.Value Then
                            dr2.Item("PriceInclVat") = 0
                        End If

                        ' This is the gross sum before discounts, for example quantity 3 at 20.00
                        ' adds 60.00.
                        sum = sum + dr2.Item("Quantity") * dr2.Item("PriceInclVat")

                        'Summera rabatten
                        If Not dr2.Item("Discount") Is DBNull.Value Then
                            If dr2.Item("Discount") <> 0 Then
                                If Not dr2.Item("Quantity") Is DBNull.Value Then
                                    If Not dr2.Item("PriceInclVat") Is DBNull.Value Then
                                        If Not dr2.Item("TotalInclVat") Is DBNull.Value Then
                                            ' The discount for a row is its gross minus its stored
                                            ' total. For example, 2 × 50.00 with TotalInclVat
                                            ' 90.00 adds 10.00, and only rows with a non-zero
                                            ' Discount count.
                                            discountsum = discountsum + ((dr2.Item("Quantity") * dr2.Item("PriceInclVat")) - dr2.Item("TotalInclVat"))
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If Not dr2.Item("Quantity") Is DBNull.Value Then

                            Try
                                Dim cDescription As String = ""
                                ' The article number prefixes the description unless it is empty
                                ' or "0", joined with " - ".
                                If dr2.Item("Number").ToString.Length > 0 And dr2.Item("Number").ToString <> "0" Then
                                    cDescription = dr2.Item("Number")
                                End If

                                ' A row with both quantity and price at zero is printed as free
                                ' text. It uses the row's own FontSize, FontBold and FontAlign,
                                ' and the font size goes back to 8 afterwards.
                                If dr2.Item("Quantity") = 0 And dr2.Item("PriceInclVat") = 0 Then
                                    .FontSize = dr2.Item("FontSize")
                                    cDescription &= IIf(cDescription.Length > 0, " - ", "") & dr2.Item("Description")


                                    ' The two alignment arguments are the results of testing
                                    ' FontAlign against 2 and against 1; any other value passes
                                    ' False for both.
                                    .DrawTextMulti(cDescription, 0,
                                                   myReceipt.PosTop, .PageWith,
                                                   IIf(dr2.Item("FontBold"), FontStyle.Bold, FontStyle.Regular),
                                                   IIf(dr2.Item("FontAlign") = 2, True, False), IIf(dr2.Item("FontAlign") = 1, True, False), True, "Black", dr2.Item("FontSize"))


                                    .PosTop += .SpaceBetweenRows
                                    .FontSize = 8
                                Else
                                    cDescription = cDescription & IIf(cDescription.Length > 0, " - ", "") & dr2.Item("Description")

                                    ' Priced rows go through DrawReceiptRow, which gets the
                                    ' quantity, unit, price, total and discount together with the
                                    ' translated discount label.
                                    .DrawReceiptRow(dr2.Item("Quantity"),
                                                    cDescription,
                                                    dr2.Item("PriceInclVat"),
                                                    dr2.Item("TotalInclVat"),
                                                    dr2.Item("Unit").ToString,
                                                    dr2.Item("Discount"), Translate("ReceiptDiscountWith"))


                                    ' The stock place is printed when either the Visma or the NAV
                                    ' integration key turns on "StockPlaceOnDeliveryNote".
                                    If Tools.GetRegistryValue("StockPlaceOnDeliveryNote", False, "Integration\Visma Administration\Other") Or Tools.GetRegistryValue("StockPlaceOnDeliveryNote", False, "Integration\Dynamics NAV") Then
                                        ' Single quotes are doubled because DataTable.Select uses
                                        ' them to delimit string literals, so an article number
                                        ' with a quote would otherwise break the filter.
                                        Dim drs() As DataRow = ArticlesTable.Select((String.Format("Number='{0}'", dr2.Item("Number").ToString.Replace("'", "''"))))
                                        If drs.Length > 0 Then
                                            myReceipt.DrawText("Lagerplats: " & drs(0)("PlaceInStock"), 0, myReceipt.PosTop)

                                            If LicenseInfo.IsAppPresent("NAV2015") Then
                                                Dim items As List(Of Dynamics.NAV.navItem_Card.Item_Card)
                                                ' This is a live NAV lookup for every printed
                                                ' article row, so a slow service holds up the layout
                                                ' until the 10000 timeout.
                                                items = Dynamics.NAV.Data.GetItemList(dr2.Item("Number"), Nothing)

                                                If items.Count > 0 Then
                                                    If Not items(0).Shelf_No Is Nothing Then
                                                        ' The shelf is drawn on the same line as the stock
                                                        ' place, positioned like the amount columns at the
                                                        ' page width.
                                                        myReceipt.DrawText("Hylla: " & items(0).Shelf_No, .PageWith, .PosTop, FontStyle.Regular, True)

                                                    End If
                                                End If

                                            End If


                                            ' The extra spacing is added only when the article was
                                            ' found, so rows without a stock place line stay
                                            ' tightly packed.
                                            .PosTop += .SpaceBetweenRows * 2
                                        End If
                                    End If

                                End If

                            Catch ex As OutOfPageException
                                ' Errors are caught per row, so one bad row is reported and the
                                ' loop carries on with the next one.
                                ErrorHandler(ex, "VismaDeliverNote3_Rows.OutOfPageExpection")

                            Catch ex As Exception
                                ErrorHandler(ex, "VismaDeliverNote3_Rows")
                            End Try
                        End If
                    End If
                Next

                .DrawText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -", 0, .PosTop)
                .PosTop += .SpaceBetweenRows

                PrintCashRowsTable = RowsTable.Clone(True)

                ' The gross sum and the discount lines are shown only when some discount was
                ' collected; otherwise only the total appears.
                If discountsum <> 0 Then
                    'Summa
                    .DrawText(Translate("ReceiptSum"), 0, .PosTop)
                    .DrawText(String.Format("{0:0.00}{1}", sum, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, FontStyle.Regular, True)

                    .PosTop += .SpaceBetweenRows
                    .DrawText(Translate("ReceiptDiscount"), 0, .PosTop)
                    ' The discount is shown as positive for a sale with a positive total and
                    ' negated otherwise. For example, 10.00 appears as 10.00 on a sale and as
                    ' -10.00 on a return.
                    .DrawText(String.Format("{0:0.00}{1}",
                        IIf(CashTable.Rows(0).Item("Total") > 0, discountsum, discountsum * (-1)),
                                            Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, FontStyle.Regular, True)

                    .PosTop += .SpaceBetweenRows
                End If

                'Avrundning
                If CashTable.Rows(0)("RoundOff") <> 0 Then
                    ' The rounding line appears only when the stored RoundOff is non-zero.
                    .DrawText(Translate("ReceiptDiff"), 0, .PosTop)
                    .DrawText(String.Format("{0:0.00}{1}", CashTable.Rows(0)("RoundOff"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, FontStyle.Regular, True)
                    .PosTop += .SpaceBetweenRows
                End If

                .FontSize = 12
                .DrawText("SUMMA", 0, .PosTop, FontStyle.Bold)
                ' Amounts use two decimals followed by the current thread culture's currency
                ' symbol. The total is drawn one unit further right than the other amounts.
                .DrawText(String.Format("{0:0.00}{1}", CashTable.Rows(0).Item("Total"),
                          Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith + 1, .PosTop, FontStyle.Bold, True)

                .PosTop += .SpaceBetweenRows * 2


                .FontSize = 8

                .PosTop += .SpaceBetweenRows
                .DrawText(String.Format("{0}: ", Translate("ReceiptDateTime")), 0, .PosTop)
                ' The date and time are formatted with the current culture's short date and short
                ' time patterns. The values are placed 20 units in, so they line up after the
                ' labels.
                .DrawText(String.Format("{0:d} {0:t}", CashTable.Rows(0).Item("CreatedDateTime")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows
                .DrawText(String.Format("{0}: ", "Nummer"), 0, .PosTop)
                ' The format "0." prints the number with no decimals.
                .DrawText(String.Format("{0:0.}", CashTable.Rows(0).Item("Number")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows
                .DrawText(String.Format("{0}: ", "Kassa"), 0, .PosTop)
                .DrawText(String.Format("{0:0.}", CashTable.Rows(0).Item("CashierID")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows
                .DrawText(String.Format("{0}: ", "Säljare"), 0, .PosTop)
                .DrawText(String.Format("{0}", CashTable.Rows(0).Item("UserName")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows * 2

                .DrawText(String.Format("{0}: ", "Kundnr"), 0, .PosTop)
                .DrawText(String.Format("{0}", CashTable.Rows(0).Item("CustomerNumber")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows
                .DrawText(String.Format("{0}: ", "Företag"), 0, .PosTop)
                .DrawText(String.Format("{0}", CashTable.Rows(0).Item("CustomerName")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows
                .DrawText(String.Format("{0}: ", "Referens"), 0, .PosTop)
                .DrawText(String.Format("{0}", CashTable.Rows(0).Item("CustomerReference")), 20, .PosTop)
                .PosTop += .SpaceBetweenRows

                ' The order line appears only when the sale has a customer invoice number.
                If Not CashTable.Rows(0).Item("CustomerInvoiceNumber") Is DBNull.Value Then
                    .DrawText(String.Format("{0}", "Order:"), 0, .PosTop)
                    .DrawText(CashTable.Rows(0).Item("CustomerInvoiceNumber"), 20, .PosTop)
                    .PosTop += .SpaceBetweenRows
                End If

                .PosTop += .SpaceBetweenRows
                .DrawTextMulti(ReceiptAdvertisingTextOnBottomTextBox.Text, 0, .PosTop, .PageWith)
                .PosTop += .SpaceBetweenRows

                ' The signature block draws a full-width line, a signature label, the customer
                ' identification if there is one, and a store-copy marker.
                If signLine Then
                    .PosTop += .SpaceBetweenRows * 3
                    .DrawLine(0, .PosTop, .PageWith, 0)
                    .DrawText("Underskrift:", 0, .PosTop + 1)
                    .PosTop += .SpaceBetweenRows * 2

                    If Not CashTable.Rows(0).Item("CustomerIdentification") Is DBNull.Value Then
                        .DrawText(String.Format("{0}: ", "Legimationskontroll"), 0, .PosTop)
                        .PosTop += .SpaceBetweenRows
                        .DrawText(String.Format("{0}", CashTable.Rows(0).Item("CustomerIdentification")), 0, .PosTop)
                        .PosTop += .SpaceBetweenRows
                    End If

                    .PosTop += .SpaceBetweenRows * 2
                    .DrawText("BUTIKENS EX", 0, .PosTop)
                    .PosTop += .SpaceBetweenRows
                End If


                ' The printer name is checked without regard to case. Printers whose name contains
                ' "epson" get an extra character drawn in the "control" font at the end.
                If .PrintDocument.Document.PrinterSettings.PrinterName.ToLower.Contains("epson") Then
                    .FontSize = 10
                    .FontName = "control"
                    .DrawText("A", 0, .PosTop)
                End If

                .PosTop += .SpaceBetweenRows
                .FontSize = 7
                ' With printIt False nothing is printed and the closing text line is left out. The
                ' layout has still been drawn into the preview picture box passed to the document.
                If printIt Then
                    .DrawText(Translate("Print_WeUseBelvoDex"), 0, .PosTop)
                    ' Prints one copy.
                    myReceipt.PrintDocument.Print(1)
                End If

            End With


        Catch ex As OutOfPageException
            ' These handlers catch errors from the header and summary sections, while row errors
            ' have already been handled inside the loop.
            ErrorHandler(ex, "PrintReceiptEnd.OutOfPageException")
        Catch ex As Exception
            ErrorHandler(ex, "PrintReceiptEnd")
        Finally
            ' The data status indicator is always turned off, even when loading or printing fails.
            StatusbarDataPanel(False)
        End Try

    End Sub

    Private Sub myCustomersUserControl_NavSalesOrderSelected(ByVal row As DataRow) Handles myCustomersUserControl.NavSalesOrderSelected
        Try
            ' Exit Sub inside Try still runs the Finally block, so the cursor is reset here as
            ' well.
            If Not LicenseInfo.IsAppPresent("NAV2015") Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            ' The Order tool is enabled only while a sales order row is selected, and a Nothing
            ' row disables it.
            UltraToolbarsManager1.Tools.Item("tabCustomers.Order").SharedProps.Enabled = IIf(row Is Nothing, False, True)

        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the customer control's sales order table with the NAV sales orders of the given
    ''' customer number, showing the status as a Swedish label.
    ''' </summary>
    Private Sub myCustomersUserControl_NavFetchSalesOrderToGrid(ByVal customerNo As String) Handles myCustomersUserControl.NavFetchSalesOrderToGrid
        Dim list As List(Of Dynamics.NAV.navSales_Order.Sales_Order)

        Try

            If Not LicenseInfo.IsAppPresent("NAV2015") Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            StatusbarInternetPanel(True)

            Dynamics.NAV.Data.Initilize()
            Dynamics.NAV.Data.TimeOut = 10000

            ' The order list is fetched before the table is cleared, so if the fetch fails the
            ' rows already shown stay in place.
            list = Dynamics.NAV.Data.GetSalesOrderList(Nothing, Nothing, customerNo)

            myCustomersUserControl.NavSalesOrderTable.Rows.Clear()

            For Each order As Dynamics.NAV.navSales_Order.Sales_Order In list

                ' Any status not matched below, including Open, shows as "Öppen".
                Dim cStatus As String = "Öppen"
                Select Case order.Status
                    Case Dynamics.NAV.navSales_Order.Status.Released
                        cStatus = "Släppt"
                    Case Dynamics.NAV.navSales_Order.Status.PendingApproval
                        cStatus = "Väntar på godkännande"
                    Case Dynamics.NAV.navSales_Order.Status.PendingPrepayment
                        cStatus = "Väntar på förskottsbetalning"
                End Select

                ' The values are added by position, so their order must match the column order of
                ' NavSalesOrderTable.
                myCustomersUserControl.NavSalesOrderTable.Rows.Add({order.No,
                                                                   order.Document_Date,
                                                                   order.External_Document_No,
                                                                   order.Location_Code,
                                                                   cStatus
                                                                                 })
            Next

        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            ' The cursor and the internet status indicator are restored whether the fetch
            ' succeeded, failed or exited early.
            Me.Cursor = Cursors.Default
            StatusbarInternetPanel(False)
        End Try

    End Sub

End Class
