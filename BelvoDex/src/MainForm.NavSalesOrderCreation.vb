' Turns the current receipt into a sales order in Dynamics NAV (or NAV 365 BC) and records the
' result on the receipt. NavCreateSalesOrder drives the whole flow: it shows the order guide
' dialog, optionally reprices the rows through NavRecalcPrices, saves the receipt as invoiced,
' builds a SalesDocument from RowsTable, sends it to the configured NAV version and writes the
' order number back to CashTable. NavRemoveOldOrder deletes the earlier order identified by the
' NavSalesOrderNo field once the new one exists. Behaviour is steered by registry values under
' "Integration\Dynamics NAV", such as realtime creation, the NAV version, posting and the location
' code.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports BelvoDex.Pos
Imports System.Threading
Imports BelvoDex.Core
Imports BelvoDex.Design
Imports BelvoDex.Common
Imports BelvoDex.Sparakvittot

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Fields and Properties "

    '
    ' SqlTables...
    '

#End Region ' Fields and Properties

#Region " Helpers "

    ''' <summary>
    ''' Needs the NAV2015 licence app and the current receipt loaded in CashTable and RowsTable.
    ''' Every path ends in the Finally block, which calls NewReceipt(True), so the on-screen receipt
    ''' is always replaced when this returns.
    ''' </summary>
    Private Sub NavCreateSalesOrder()

        ' The scanner state is captured before the Try so that the Finally block reopens the port
        ' only if it was open on entry.
        Dim SerialPortIsOpen As Boolean = myBarCodeScannerSerialPort.IsOpen

        Try
            '
            ' Now check if the licensemanager is present...
            '
            If Globals.LicenseInfo.IsAppPresent("NAV2015") = False Then Exit Sub

            ' The licence check above exits before the cursor and status panels change, but the
            ' Finally block still runs and resets them.
            Me.Cursor = Cursors.WaitCursor

            StatusbarDataPanel(True)
            StatusbarInternetPanel(True)

            ' Initialises the NAV connection before the dialog opens, with a timeout of 10000 for
            ' later NAV calls.
            BelvoDex.Sync.Dynamics.NAV.Data.Initilize()
            Sync.Dynamics.NAV.Data.TimeOut = 10000

            ' The serial port is closed while the dialog is open; UseBarCodeScanner tells the
            ' dialog whether a scanner was in use.
            If SerialPortIsOpen Then myBarCodeScannerSerialPort.Close()

            Dim dlg As New NavCreateOrderGuideDialog
            With dlg
                .UseBarCodeScanner = SerialPortIsOpen
                ' Clears the filter and customer id so the dialog does not start from an earlier
                ' selection.
                .FilterGrid.FilterTextBox.Text = ""
                .CustomerID = 0
                '
                ' First set the profiles values...
                '
                Dim TimeMark As DateTime = DateTime.Now
                ' TimeMark and ExecutionTime are reused later to time the order creation call and
                ' log its duration.
                Dim ExecutionTime As TimeSpan = Nothing

                ' The last chosen customer is prefilled only when it differs from the registry
                ' default CustomerNo. When it equals the default, or no customer was chosen yet,
                ' the dialog gets no customer number or name from here.
                If Globals.NavCustomerNo.Length > 0 And Globals.NavCustomerNo <> Core.Tools.GetRegistryValue("CustomerNo", "", "Integration\Dynamics NAV", "BelvoDex") Then
                    .CustomerNumber = Globals.NavCustomerNo
                    .CustomerName = Globals.NavCustomerName
                End If

                ' Reloads every column of CustomersTable so the customer list is current.
                myCustomersTable = New SqlTable(ConnectionString, "CustomersTable", True, "*", "", "", False)

                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    ' Lets the form repaint after the dialog closes, before the long NAV work
                    ' starts.
                    Application.DoEvents()
                    ' Globals.NavCustomerNo must be set before NavRecalcPrices runs, because that
                    ' method looks the customer up by this global.
                    Globals.NavCustomerNo = .CustomerNumber
                    Globals.NavCustomerName = .CustomerName
                    '
                    ' Store the Identification or marking and reference in Global parameters...
                    '
                    Globals.CustomerIdentification = .IdentificationTextBox.Text
                    Globals.CustomerReference = .ReferenceTextBox.Text
                    '
                    ' Now check each post in OrderLiness table because
                    ' some items may NOT have a customer specific pricelist in NAV...
                    '
                    If Core.Tools.GetRegistryValue("CheckSalesPriceForAllItems", True, "Integration\Dynamics NAV", "BelvoDex") Then NavRecalcPrices()
                    '
                    ' Now save the ReceiptHead...
                    '
                    If CashTable.Rows(0)("Number") = 0 Then
                        ' Only a receipt that has not been saved yet (Number = 0) gets paid as a
                        ' NAV order and is saved as invoiced. Prices are recalculated just above
                        ' so the saved totals use the customer prices.
                        SetPayedAmount(Globals.PayType.DynamicsNAVOrder, "Försäljningsorder", ReceiptTotal(False), myCurrency, "")
                        SaveReceipt(Globals.ReceiptStatus.Invoiced)
                        SaveAfterPayment(False)
                    End If
                    '
                    ' Is this a Moms report customer?
                    '
                    If Globals.LicenseInfo.IsAppPresent("REPMOMS") Then REPMOMS_CheckReceiptRowsForVat()
                    '
                    ' Check if we should create orders in Realtime...
                    '
                    If Core.Tools.GetRegistryValue("CreateOrderInRealtime", True, "Integration\Dynamics NAV", "BelvoDex") = False Then
                        ''
                        '' When not in realtime we only generate and saves the orders
                        '' into NAV2009 or Visma.NET as posible to do during the sale.
                        '' later the real sales invoice order is created by the nightly tast PosToVismaNET.exe
                        ''
                        If dlg.DeliveryNoteRadioButton.Checked Then
                            ' Reached only when CreateOrderInRealtime is False: no NAV order is
                            ' built here. The receipt is only processed through VismaDelveryNote3,
                            ' with True in the first call for a delivery note.
                            VismaDelveryNote3(CashID, True, False, True)
                            VismaDelveryNote3(CashID, False, False, True) 'Set the receiptstate to invoiced
                        Else
                            ' For a non delivery note sale the identification is cleared in
                            ' CashTable on a separate thread, so the call does not wait for the
                            ' database.
                            Dim updatePar As New SqlRunQueryInSeprarateThreadParameters
                            updatePar.Commmand = $"UPDATE CashTable Set CustomerIdentification=NULL WHERE ID={CashID}"
                            SqlRunQueryInNewThread(updatePar)
                            VismaDelveryNote3(CashID, False, False, True) 'Set the receiptstate to invoiced
                            VismaDelveryNote3(CashID, False, False, True) 'Set the receiptstate to invoiced

                        End If
                        ''
                        '' Now when the order is created, we can remove the old Order from NAV2009...
                        ''
                        NavRemoveOldOrder()

                        ' Exit Try skips the realtime order creation below, but the Finally block
                        ' still runs and restores the scanner port, cursor and status panels.
                        NewReceipt(True)
                        Exit Try
                    End If

                    ' Realtime path: builds the NAV sales order header and lines from the receipt
                    ' in memory.
                    Dim NavSalesOrder As New Sync.Dynamics.NAV.SalesDocument


                    With NavSalesOrder
                        .SellToCustomerNo = dlg.CustomerNumber
                        ' The receipt number becomes the external document number, so the NAV
                        ' order can be traced back to the receipt.
                        .ExternalDocumentNo = CashTable.Rows(0)("Number")
                        .LocationCode = ""
                        .DocumentDate = DateTime.Now.Date
                        .PostingDate = DateTime.Now.Date
                        .RequestedDeliveryDate = dlg.DeliveryDateTimePicker.Value
                        ' True because every line price below comes from PriceInclVat.
                        .PricesIncludingVAT = True
                        If CBool(Core.Tools.GetRegistryValue("UseSalesPersonCode", False, "Integration\Dynamics NAV", "BelvoDex")) Then
                            ' PadRight(10).Substring(0, 10).Trim keeps at most 10 characters. For
                            ' example "ANNA" gives "ANNA", and "ABCDEFGHIJKL" gives "ABCDEFGHIJ".
                            .SalesPersonCode = CashTable.Rows(0)("UserName").ToString.PadRight(10).Substring(0, 10).Trim
                        End If
                        '
                        ' Store Customer Reference in the YourRefrence field...
                        '
                        If CashTable.Rows(0)("CustomerReference") IsNot DBNull.Value Then
                            ' Left unset when CustomerReference is DBNull.
                            .YourRefrence = CashTable.Rows(0)("CustomerReference").ToString ' For Navision 2009...
                        End If

                        '
                        ' Now add the orderlines...
                        '
                        For Each dr As DataRow In RowsTable.Rows
                            ' Rows with State 2 are deleted rows and add no lines. All other rows
                            ' are mapped by the first branch that matches, so the order of the
                            ' ElseIf tests decides the line type.
                            Dim NavSalesOrderLine As New Sync.Dynamics.NAV.SalesDocumentLine
                            If Not dr("State") = 2 Then ' Not already deleted.
                                Dim ItemNumber As String = ""
                                Dim ItemNumberRES As String = ""
                                Dim ItemNumberVAT As String = ""
                                ' A MemberCardNumber prefix of "GLA:", "RES:" or "VAT:" is 4
                                ' characters long, so Substring(4) keeps only the code after it.
                                ' For example "RES:MONT" gives "MONT".
                                If dr("MemberCardNumber") IsNot DBNull.Value Then
                                    If dr("MemberCardNumber").ToString.StartsWith("GLA:") Then
                                        ItemNumber = dr("MemberCardNumber").ToString.Substring(4)
                                    ElseIf dr("MemberCardNumber").ToString.StartsWith("RES:") Then
                                        ItemNumberRES = dr("MemberCardNumber").ToString.Substring(4)
                                    ElseIf dr("MemberCardNumber").ToString.StartsWith("VAT:") Then
                                        ItemNumberVAT = dr("MemberCardNumber").ToString.Substring(4)
                                    End If
                                End If

                                ' The G/L account ("GLA:") and resource ("RES:") branches apply
                                ' only to rows without an article number. They always set
                                ' QuantityToShip, so those quantities are shipped whether or not
                                ' the order is a delivery note.
                                If dr("Number").ToString.Length = 0 And ItemNumber.Length > 0 Then
                                    With NavSalesOrderLine
                                        .Type = Sync.Dynamics.NAV.navSales_Order.Type.G_L_Account
                                        .No = ItemNumber
                                        .Quantity = dr("Quantity")
                                        .UnitPrice = dr("PriceInclVat")
                                        .QuantityToShip = .Quantity
                                        .UnitOfMeasureCode = dr("Unit")
                                        .Description = dr("Description")
                                    End With
                                    NavSalesOrder.Lines.Add(NavSalesOrderLine)
                                ElseIf dr("Number").ToString.Length = 0 And ItemNumberRES.Length > 0 Then
                                    With NavSalesOrderLine
                                        .Type = Sync.Dynamics.NAV.navSales_Order.Type.Resource
                                        .No = ItemNumberRES
                                        .Quantity = dr("Quantity")
                                        .UnitPrice = dr("PriceInclVat")
                                        .QuantityToShip = .Quantity
                                        .UnitOfMeasureCode = dr("Unit")
                                        .Description = dr("Description")
                                    End With
                                    NavSalesOrder.Lines.Add(NavSalesOrderLine)
                                ElseIf dr("Number").ToString.Length = 0 And dr("ArticleID") = -1 And dr("Description").ToString.Contains("Presentkort") Then
                                    With NavSalesOrderLine
                                        .Type = Sync.Dynamics.NAV.navSales_Order.Type.G_L_Account
                                        .No = Core.Tools.GetRegistryValue("GiftcardAtSale", "2422", "Integration\Dynamics NAV\Accounts", "BelvoDex")
                                        .Quantity = dr("Quantity")
                                        .UnitPrice = dr("PriceInclVat")
                                        If dlg.DeliveryNoteRadioButton.Checked Then .QuantityToShip = .Quantity
                                        .UnitOfMeasureCode = dr("Unit")
                                    End With
                                    NavSalesOrder.Lines.Add(NavSalesOrderLine)
                                ElseIf dr("Number").ToString.Length = 0 And dr("SalesAccountNumber") = Globals.SettingsTable.Rows(0)("AbstractionAccountNumber") Then
                                    With NavSalesOrderLine
                                        .Type = Sync.Dynamics.NAV.navSales_Order.Type.G_L_Account
                                        .No = dr("SalesAccountNumber")
                                        .Description = dr("Description").ToString.PadRight(50).Trim
                                        .Quantity = dr("Quantity")
                                        .UnitPrice = dr("PriceInclVat")
                                        .QuantityToShip = .Quantity
                                        .UnitOfMeasureCode = ""
                                    End With
                                    NavSalesOrder.Lines.Add(NavSalesOrderLine)
                                ElseIf dr("Number").ToString.Length = 0 Then
                                    ' The text is padded to 200 and cut into LongText.Length \ 50
                                    ' chunks of 50, which covers only the first 200 characters. A
                                    ' 120 character text gives 4 chunks. The fourth chunk is all
                                    ' spaces and is skipped, so 3 comment lines are added.
                                    Dim LongText As String = dr("Description").ToString.PadRight(200)
                                    For Each str As String In (From pos In Enumerable.Range(0, LongText.Length \ 50) Select LongText.Substring(pos * 50, 50))
                                        If str.Trim.Length > 0 Then
                                            NavSalesOrderLine = New Sync.Dynamics.NAV.SalesDocumentLine
                                            NavSalesOrderLine.Description = str.Trim
                                            NavSalesOrder.Lines.Add(NavSalesOrderLine)
                                        End If
                                    Next
                                ElseIf dr("Number").ToString.Length > 0 Then
                                    '
                                    ' An registered Item...
                                    ' First add a row with the Description because the Quantity 
                                    ' and the price has to be placed on a seperat row...
                                    '
                                    Dim LongText As String = dr("Description").ToString.PadRight(200)
                                    ' A registered article carries the first 50 characters of its
                                    ' description. The rest is re-padded to 200 for the
                                    ' continuation lines below.
                                    Dim Description As String = LongText.Substring(0, 50).Trim
                                    LongText = LongText.Substring(50).PadRight(200)

                                    ' Unlike the G/L lines, QuantityToShip is set only for a
                                    ' delivery note, and a "VAT:" prefix here sets the VAT product
                                    ' posting group on the article line.
                                    With NavSalesOrderLine
                                        .No = dr("Number")
                                        .Description = Description
                                        .Quantity = dr("Quantity")
                                        .UnitPrice = dr("PriceInclVat")
                                        .LineDiscountPercent = dr("Discount")
                                        If dlg.DeliveryNoteRadioButton.Checked Then .QuantityToShip = .Quantity
                                        .UnitOfMeasureCode = dr("Unit")
                                        If Not dr("MemberCardNumber") Is DBNull.Value Then
                                            If dr("MemberCardNumber").ToString.StartsWith("VAT:") Then
                                                .VatProdPostingGroup = dr("MemberCardNumber").ToString.Substring(4)
                                            End If
                                        End If

                                        '
                                        ' Is the item a VARIANT Article?
                                        '
                                        If Not dr("ArticleTags") Is DBNull.Value Then
                                            If dr("ArticleTags").ToString.StartsWith("VARIANT:") Then
                                                NavSalesOrderLine.VariantCode = dr("ArticleTags").ToString.Replace("VARIANT:", "")
                                            End If
                                        End If

                                        ' Single quotes are doubled so that an article number
                                        ' containing a quote still forms a valid DataTable.Select
                                        ' filter. The registry LocationCode is set only when the
                                        ' matching article is a stock product.
                                        Dim ArtDr As DataRow() = Globals.ArticlesTable.Select(String.Format("Number='{0}'", dr("Number").ToString.Replace("'", "''")))
                                        If ArtDr.Length > 0 Then
                                            If ArtDr(0)("StockProduct") Then
                                                .LocationCode = Core.Tools.GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex")
                                            End If
                                        End If
                                    End With

                                    NavSalesOrder.Lines.Add(NavSalesOrderLine)

                                    ' Continuation lines are added only when the description is
                                    ' longer than 50 characters. They follow the article line as
                                    ' description-only lines, in text order.
                                    If dr("Description").ToString.Length > 50 Then
                                        For Each str As String In (From pos In Enumerable.Range(0, LongText.Length \ 50) Select LongText.Substring(pos * 50, 50))
                                            If str.Trim.Length > 0 Then
                                                NavSalesOrderLine = New Sync.Dynamics.NAV.SalesDocumentLine
                                                NavSalesOrderLine.Description = str.Trim
                                                NavSalesOrder.Lines.Add(NavSalesOrderLine)
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End With

                    ' The complete order is serialised to JSON and logged under this method's name
                    ' before it is sent.
                    Dim json As New System.Web.Script.Serialization.JavaScriptSerializer()
                    Dim jo As String = json.Serialize(NavSalesOrder)
                    Globals.JsonLogg(jo, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    '
                    ' And Create the order in NAV...
                    '
                    Dim SalesOrderNo As String = "0"
                    TimeMark = DateTime.Now
                    ' The registry Version picks the API: "2013" (also the default) uses
                    ' CreateSalesOrder, "365 BC" uses CreateSalesOrderBC365, and any other value
                    ' uses CreateSalesOrder2015. All three return an object whose No becomes
                    ' SalesOrderNo.
                    If Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "2013" Then
                        Dim NavSalesOrderOut = Sync.Dynamics.NAV.Data.CreateSalesOrder(NavSalesOrder)
                        SalesOrderNo = NavSalesOrderOut.No
                    ElseIf Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "365 BC" Then
                        Dim NavSalesOrderOut = Sync.Dynamics.NAV.Data.CreateSalesOrderBC365(NavSalesOrder)
                        SalesOrderNo = NavSalesOrderOut.No
                    Else
                        Dim NavSalesOrderOut = Sync.Dynamics.NAV.Data.CreateSalesOrder2015(NavSalesOrder)
                        SalesOrderNo = NavSalesOrderOut.No
                    End If

                    ' Measures only the NAV order creation call, because TimeMark was reset just
                    ' before it.
                    ExecutionTime = DateTime.Now - TimeMark
                    Globals.Logg($"Skapat försäljningsorder {SalesOrderNo} - Tidsåtgång: {ExecutionTime}", "BelvoDex")

                    '
                    ' Update the CaschTable with the SalesOrderNo in field CustomerInvoiceNumber...
                    '
                    Dim CashT As New SqlTable(ConnectionString, "CashTable", True, "*", $"ID={CashID}", "", False)
                    ' The receipt row is read again from the database by CashID, so the write-back
                    ' works on the row saved earlier, not on the in-memory CashTable.
                    CashT = New SqlTable(ConnectionString, "CashTable", True, "*", $"ID={CashID}", "", False)
                    If CashT.Rows.Count > 0 Then
                        ' A blank order number is stored as "(okänd)", so CustomerInvoiceNumber is
                        ' never left empty after an order was sent.
                        If SalesOrderNo.Trim.Length > 0 Then
                            CashT.Rows(0)("CustomerInvoiceNumber") = SalesOrderNo
                        Else
                            CashT.Rows(0)("CustomerInvoiceNumber") = "(okänd)"
                        End If
                        CashT.Rows(0)("SyncDateTime") = DateTime.Now
                        CashT.Rows(0)("SyncBy") = Environment.MachineName.ToString & "\" & Environment.UserName

                        CashT.Rows(0)("CustomerNumber") = dlg.CustomerNumber
                        CashT.Rows(0)("CustomerName") = dlg.CustomerName
                        CashT.Rows(0)("CustomerReference") = dlg.ReferenceTextBox.Text
                        ' The identification is stored only for delivery notes. In the
                        ' non-realtime branch it is cleared instead for other sales.
                        If dlg.DeliveryNoteRadioButton.Checked Then
                            CashT.Rows(0)("CustomerIdentification") = dlg.IdentificationTextBox.Text
                        End If
                        ' RemoveOldNavOrder= keeps the number of the earlier NAV order on the
                        ' receipt when one is being replaced.
                        If NavSalesOrderNo.Length > 0 Then
                            CashT.Rows(0)("ExtraInfo") = "RemoveOldNavOrder=" & NavSalesOrderNo
                        End If
                        ' The row changes are written to the database only by this Save call.
                        CashT.Save(False)
                    End If

                    Application.DoEvents() 'Update the GUI if the log window is open.

                    ' Both calls run after the order number is saved to CashTable. The first call
                    ' passes True only for a delivery note.
                    If dlg.DeliveryNoteRadioButton.Checked Then
                        VismaDelveryNote3(CashID, True, False, True)
                        VismaDelveryNote3(CashID, False, False, True) 'Set the receiptstate to invoiced
                    Else
                        VismaDelveryNote3(CashID, False, False, True) 'Set the receiptstate to invoiced
                        VismaDelveryNote3(CashID, False, False, True) 'Set the receiptstate to invoiced
                    End If

                    ' Posting is tried only for a delivery note, and only when DeliverOrder,
                    ' PostSalesInvoices and the Post_Sales_Doc web service setting are all True.
                    ' All three default to False.
                    If dlg.DeliveryNoteRadioButton.Checked And Core.Tools.GetRegistryValue("DeliverOrder", False, "Integration\Dynamics NAV", "BelvoDex") Then
                        If Core.Tools.GetRegistryValue("PostSalesInvoices", False, "Integration\Dynamics NAV", "BelvoDex") And
                           Core.Tools.GetRegistryValue("Post_Sales_Doc", False, "Integration\Dynamics NAV\WebServices", "BelvoDex") Then
                            Try
                                ' A failed post is only logged, through PostStatus or the caught
                                ' exception. The order already exists in NAV and the rest of the
                                ' flow goes on.
                                Dim PostStatus As Sync.Dynamics.NAV.PostSalesDocResponse = Sync.Dynamics.NAV.Data.PostSalesDocument(SalesOrderNo.ToString, Sync.Dynamics.NAV.Data.DocumentType.Order)
                                If PostStatus.Success Then
                                    Globals.Logg($"- Bokfört försäljningsorder {SalesOrderNo}", "BelvoDex")
                                Else
                                    Globals.Logg($"- FEL: Det gick inte att bokföra försäljningsorder {SalesOrderNo} - {PostStatus.Message}", "BelvoDex")
                                End If
                            Catch ex As Exception
                                Globals.Logg($"- FEL: Det gick inte att bokföra försäljningsorder {SalesOrderNo} - {ex.Message}", "BelvoDex")
                            End Try
                        End If
                    End If

                    ' The old order is removed only after the new order was created and recorded.
                    NavRemoveOldOrder()
                End If

            End With


        Catch ex As Exception
            ' Any failure, from the NAV calls, the dialog or the database, is logged with the
            ' class and method name and shown to the user. The receipt is still reset in Finally.
            Globals.ErrorHandler(ex, Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & "." & Reflection.MethodInfo.GetCurrentMethod.Name)
            MsgBox(String.Format("Ett fel har uppstått när vi försökte skapa ordern i Dynamics NAV.{0}{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Critical, "Försäljningsorder")
        Finally
            ' The port is reopened only if it was open on entry and is closed now, so a scanner
            ' that was off stays off.
            If SerialPortIsOpen AndAlso Not myBarCodeScannerSerialPort.IsOpen Then myBarCodeScannerSerialPort.Open()
            Me.Cursor = Cursors.Default
            StatusbarDataPanel(False)
            StatusbarInternetPanel(False)
            ' Always starts a new receipt, also after errors or when the dialog was cancelled.
            NewReceipt(True)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the NAV order whose number is held in NavSalesOrderNo. It does nothing when the
    ''' NAV2015 app is missing or that number is empty.
    ''' </summary>
    Private Sub NavRemoveOldOrder()

        Try
            '
            ' Now check if the licensemanager is present...
            '
            If Globals.LicenseInfo.IsAppPresent("NAV2015") And NavSalesOrderNo.Length > 0 Then
                ' DoEvents lets the status text show before the NAV call blocks.
                SetStatusText($"Tar bort tidigare order {NavSalesOrderNo} från Dynamics NAV...")
                Application.DoEvents()

                Try
                    ' Moves the customer control back to its first tab before the deletion.
                    myCustomersUserControl.UltraTabControl1.SelectedTab = myCustomersUserControl.UltraTabControl1.Tabs(0)

                    Sync.Dynamics.NAV.Data.Initilize()
                    Sync.Dynamics.NAV.Data.TimeOut = 10000

                    ' DeleteSalesOrder returning False means NAV kept the order, so the user is
                    ' told to delete it by hand. NavSalesOrderNo is not changed here.
                    If Not Sync.Dynamics.NAV.Data.DeleteSalesOrder(NavSalesOrderNo) Then
                        MsgBox($"Den gamla försäljningsordern {NavSalesOrderNo} i Dynamics NAV kunde inte tas bort!{vbCrLf}{vbCrLf}Ta bort försäljningsordern manuellt i Dynamics NAV.", MsgBoxStyle.Critical, "Ta bort")
                    End If

                Catch ex As Exception
                    ' Errors from the NAV call are shown with the message for support. Errors
                    ' outside this inner block go only to Globals.ErrorHandler.
                    MsgBox($"Ett allvarligt fel uppstod när vi försökte ta bort tidigare försäljningsorder {NavSalesOrderNo} från Dynamics NAV{vbCrLf}Meddelande till supporten är:{vbCrLf}{ex.Message}", MsgBoxStyle.Critical, "Dynamics NAV")
                End Try
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the row prices with the sales prices for the price group of Globals.NavCustomerNo,
    ''' then recalculates the receipt totals. Rows without an article number keep their price.
    ''' </summary>
    Private Sub NavRecalcPrices()

        Try
            Dim TimeMark As DateTime = DateTime.Now
            Dim ExecutionTime As TimeSpan = Nothing


            SetStatusText("Hämtar och räknar om priserna för den här kunden")

            StatusbarDataPanel(True)
            StatusbarInternetPanel(True)

            ' Only the first customer in the returned list is used. Nothing in RowsTable changes
            ' when the list is Nothing or the customer has no price group.
            Dim customers As List(Of Sync.Dynamics.NAV.navCustomer_Card.Customer_Card) = Sync.Dynamics.NAV.Data.GetCustomerList(Globals.NavCustomerNo, Nothing, Nothing)
            If customers IsNot Nothing Then

                ExecutionTime = DateTime.Now - TimeMark
                Globals.Logg($"Hämtat kund {customers(0).Name} - Tidsåtgång: {ExecutionTime}", "BelvoDex")
                SetStatusText($"Hämtat kund {customers(0).Name} - Tidsåtgång: {ExecutionTime}")
                '
                ' Now check each post in OrderLiness table becaause
                ' some items may NOT have a customer specific pricelist in NAV...
                '
                If Not customers(0).Customer_Price_Group Is Nothing Then
                    ' Each row is priced by its own NAV call, so the time taken grows with the
                    ' number of rows. Each call's duration is logged.
                    For Each dr As DataRow In RowsTable.Rows
                        If dr("Number").ToString.Length > 0 Then
                            TimeMark = DateTime.Now
                            ' The lookup is by price group and article number, not by customer
                            ' number.
                            Dim SalesPricesList As List(Of Sync.Dynamics.NAV.navSales_Prices.Sales_Prices) = Sync.Dynamics.NAV.Data.GetSalesPrices(customers(0).Customer_Price_Group, dr("Number").ToString)

                            ' A row with no price for this group keeps its current price, and only
                            ' the missing price is logged.
                            If SalesPricesList IsNot Nothing Then
                                ExecutionTime = DateTime.Now - TimeMark
                                If SalesPricesList.Count > 0 Then
                                    Globals.Logg($"Hämtat pris för artikel {SalesPricesList(0).Item_No} - Tidsåtgång: {ExecutionTime}", "BelvoDex")
                                    SetStatusText($"Hämtat pris för artikel {SalesPricesList(0).Item_No} - Tidsåtgång: {ExecutionTime}")

                                    If SalesPricesList.Count > 0 Then
                                        '
                                        ' If the PriceIncludes VAT is FALSE we need to add the VAT...
                                        '
                                        If Not SalesPricesList(0).Price_Includes_VAT Then
                                            ' Net prices are turned into gross prices using
                                            ' VatAddProcent as a fraction. For example 100 with
                                            ' 0.25 gives 100 + 100 * 0.25 = 125.
                                            SalesPricesList(0).Unit_Price = SalesPricesList(0).Unit_Price + (SalesPricesList(0).Unit_Price * dr("VatAddProcent"))
                                        End If
                                        ' CalcRow gets only the new unit price, with Nothing for
                                        ' its other arguments, and recalculates that row from it.
                                        CalcRow(dr, Nothing, SalesPricesList(0).Unit_Price, Nothing)
                                    End If
                                Else
                                    Globals.Logg($"Inget pris finns för artikel {dr("Number")} och kund {customers(0).Name} - Tidsåtgång: {ExecutionTime}", "BelvoDex")
                                End If

                            End If

                        End If
                    Next

                    ' Totals and the paid amount are recalculated once, after all rows are
                    ' repriced, so the receipt saved afterwards matches the new row prices.
                    SumTotalsAndRecalcPayedAmount(True)
                End If
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        Finally
            ' The status panels are switched off here even when this runs inside
            ' NavCreateSalesOrder, which switched them on.
            SetStatusText(Nothing)
            StatusbarDataPanel(False)
            StatusbarInternetPanel(False)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a Visma.NET sales order by delegating to VismaCreateOrder2.
    ''' </summary>
    Private Sub VismaNetCreateSalesOrder()

        Try
            '
            ' Try to use the newer API...
            '
            VismaCreateOrder2()

        Catch ex As Exception
            ' Errors from VismaCreateOrder2 are passed to Globals.ErrorHandler with an empty
            ' context and not rethrown, so the caller sees no failure.
            Globals.ErrorHandler(ex, "")
        End Try


    End Sub

#End Region ' Helpers



End Class
