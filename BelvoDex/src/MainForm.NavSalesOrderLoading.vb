' Loads a Dynamics NAV sales order into the receipt on MainForm. NavGetSalesOrder fetches one
' order by number and refuses it unless it is Open and no line has a shipped quantity. It then
' turns each order line into a receipt row: text lines, G/L account and resource lines with VAT
' added when the order's prices exclude VAT, and item lines matched against the local article
' table, by variant when licensed. It resolves the bill-to customer locally, creates it from NAV
' data if missing, and puts customer and order number in Globals, where the save routines read the
' order number for their messages.
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Web.UI.Page
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports System.Management
Imports Microsoft.Win32
Imports BelvoDex.Framework.Bpti
Imports BelvoDex.Core
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports BelvoDex.Integration



Partial Public Class MainForm : Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements BelvoDex.Plugins.IPluginHost

    ''' <summary>
    ''' Does nothing unless the NAV2015 app is licensed. That Return sits inside the Try, so the
    ''' Finally block still runs, but at that point the cursor and status panels have not been
    ''' changed yet.
    ''' </summary>
    Private Sub NavGetSalesOrder(ByVal salesOrderNo As String, Optional ByVal filterCustomerListAndMarkCustomer As Boolean = False)
        Try
            If Not Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                Return
            End If

            ' The Finally block resets the cursor and both status panels, and it also runs on
            ' every early Return below. They therefore never stay in the busy state.
            Me.Cursor = Cursors.WaitCursor
            StatusbarDataPanel(True)
            StatusbarInternetPanel(True)
            ' The NAV data layer is initialized and given its timeout before any NAV call in this
            ' method. Every other routine here starts the same way.
            Sync.Dynamics.NAV.Data.Initilize()
            Sync.Dynamics.NAV.Data.TimeOut = 10000
            Dim saleordercol As List(Of Sync.Dynamics.NAV.navSales_Order.Sales_Order)


            ' Only the first returned order is used. An empty list shows the not-found message in
            ' the Else branch.
            saleordercol = Sync.Dynamics.NAV.Data.GetSalesOrderList(salesOrderNo, Nothing, Nothing)
            If saleordercol.Count > 0 Then
                NewReceipt(True)
                Dim saleorder As Sync.Dynamics.NAV.navSales_Order.Sales_Order = saleordercol(0)

                ' Only an Open order is accepted. The receipt was already cleared above, so a
                ' refused order leaves an empty receipt.
                If saleorder.Status <> Sync.Dynamics.NAV.navSales_Order.Status.Open Then
                    MsgBox($"Ordern måste ha status Öppen för att du skall kunna hämta den till kvittot.{vbCrLf}{vbCrLf}Nuvaranade status är: {saleorder.Status}", MsgBoxStyle.Exclamation, "Öppna order")
                    Return
                End If

                If myNavOrder Is Nothing Then
                    myNavOrder = New Sync.Dynamics.NAV.navSales_Order.Sales_Order
                End If
                myNavOrder = saleorder


                ' A single line with any shipped quantity rejects the whole order. The check runs
                ' before any row is added, and myNavOrder is cleared so no half-loaded order stays
                ' behind.
                For Each L In saleorder.SalesLines
                    If L.Quantity_Shipped > 0 Then
                        NewReceipt(True)
                        myNavOrder = Nothing
                        MsgBox("Den här ordern är delleverad i NAV och kan inte hämtas upp i kassan utan måste slutföras i NAV.", MsgBoxStyle.Information, "Hämta order")
                        Return
                    End If
                Next


                ' Lines are routed in a fixed order: text line first, then G/L account, then
                ' resource, then any other line with a number. A line with neither number nor
                ' description, and not of G/L or resource type, adds no row.
                For Each SL As Sync.Dynamics.NAV.navSales_Order.Sales_Order_Line In saleorder.SalesLines
                    If SL.No Is Nothing And SL.Description IsNot Nothing Then
                        ' Textrad
                        AddRow(-1, "", SL.Description,
                               0, 0, 0, 0, 0, "", False, 0, 0, 8, 0, False, Nothing, False, False, 0, "")
                    ElseIf SL.Type = Sync.Dynamics.NAV.navSales_Order.Type.G_L_Account Then

                        ' When the order's prices exclude VAT, the percent comes from the first
                        ' VAT posting setup whose product posting group matches this line. If
                        ' nothing matches, the percent stays 0 and the price is unchanged. For
                        ' example, Unit_Price 200 with a matching 25 percent gives 200 + 50 = 250.
                        Dim SellPrice As Decimal = SL.Unit_Price
                        If Not saleorder.Prices_Including_VAT Then
                            ' The setup list is fetched outside the inner Try, so a failure here
                            ' goes to the outer handler and stops the whole load.
                            Dim navVatSetup = Sync.Dynamics.NAV.Data.GetVatPostingSetupList(Nothing, 0)
                            Try
                                Dim GlaVattProcent As Decimal
                                For Each VPS In navVatSetup
                                    If SL.VAT_Prod_Posting_Group = VPS.VAT_Prod_Posting_Group Then
                                        GlaVattProcent = VPS.VAT_Percent
                                        Exit For
                                    End If
                                Next
                                Dim AddedVat = SellPrice * GlaVattProcent / 100
                                SellPrice += AddedVat
                            Catch ex As Exception
                                If Diagnostics.Debugger.IsAttached Then
                                    Diagnostics.Debugger.Break()
                                End If
                                SellPrice *= 1.25
                            End Try
                        End If

                        Dim aRow As DataRow = AddRow(-1, "", SL.Description,
                                                     SellPrice, 0, SL.Quantity, 0, 0, "", False, 0, 0, 8, 0, False, Nothing, False, False, 0, "")
                        If aRow IsNot Nothing Then
                            ' The MemberCardNumber column marks the row with a GLA: prefix plus
                            ' the account number. Resource lines get a RES: prefix instead, so the
                            ' two kinds can be told apart.
                            aRow("MemberCardNumber") = "GLA:" & SL.No
                        End If

                    ElseIf SL.Type = Sync.Dynamics.NAV.navSales_Order.Type.Resource Then

                        ' Same VAT handling as the G/L branch, including the per-line setup fetch
                        ' and the 1.25 fallback.
                        Dim SellPrice As Decimal = SL.Unit_Price
                        If Not saleorder.Prices_Including_VAT Then
                            Dim navVatSetup = Sync.Dynamics.NAV.Data.GetVatPostingSetupList(Nothing, 0)
                            Try
                                Dim GlaVattProcent As Decimal
                                For Each VPS In navVatSetup
                                    If SL.VAT_Prod_Posting_Group = VPS.VAT_Prod_Posting_Group Then
                                        GlaVattProcent = VPS.VAT_Percent
                                        Exit For
                                    End If
                                Next
                                Dim AddedVat = SellPrice * GlaVattProcent / 100
                                SellPrice += AddedVat
                            Catch ex As Exception
                                If Diagnostics.Debugger.IsAttached Then
                                    Diagnostics.Debugger.Break()
                                End If
                                SellPrice *= 1.25
                            End Try
                        End If

                        Dim aRow As DataRow = AddRow(-1, "", SL.Description,
                                                     SellPrice, 0, SL.Quantity, 0, 0, "", False, 0, 0, 8, 0, False, Nothing, False, False, 0, "")

                        If aRow IsNot Nothing Then
                            aRow("MemberCardNumber") = "RES:" & SL.No
                        End If

                    ElseIf SL.No IsNot Nothing Then
                        Dim AddedMatchingRow As Boolean = False

                        ' The variant path runs only with the NAV2015VARIANT license and a variant
                        ' code on the line. If the variant or the article is not found locally,
                        ' AddedMatchingRow stays False and the plain article path below handles
                        ' the line.
                        If Globals.LicenseInfo.IsAppPresent("NAV2015VARIANT") Then
                            If SL.Variant_Code IsNot Nothing Then

                                ' Först hitta korrekt post i ArticleVariantTable
                                Dim avT As New Core.SqlTable(Globals.ConnectionString,
                                                             "ArticleVariantTable",
                                                             True, "*",
                                                             $"ArticleNumber='{Replace(SL.No, "'", "''")}' AND Code='{Replace(SL.Variant_Code, "'", "''")}'",
                                                             "", False)
                                If avT.Rows.Count > 0 Then

                                    Dim SelArt() As DataRow = Globals.ArticlesTable.Select($"Number='{Replace(SL.No, "'", "''")}'")
                                    If SelArt.Length > 0 Then
                                        Dim ArticleID As Integer = SelArt(0)("ID")
                                        Dim ArticleNumber As String = SelArt(0)("Number")
                                        ' The row name is the variant description. The price,
                                        ' purchase price, group and VatID come from the local
                                        ' article, not from NAV's Unit_Price; only quantity and
                                        ' line discount come from the order line.
                                        Dim ArticleName As String = avT.Rows(0)("Description")
                                        Dim SellPriceInclVat As Decimal = SelArt(0)("SellPriceInclVat")
                                        Dim PurchasePrice As Decimal = SelArt(0)("PurchasePrice")
                                        Dim CountPerPrice As Decimal = SL.Quantity
                                        Dim Disc As Decimal = SL.Line_Discount_Percent
                                        Dim ArticleGroupID As Integer = SelArt(0)("ArticleGroupID")
                                        Dim ArticleGroup As String = ""
                                        Dim TimeRegArticle As Boolean = False
                                        Dim Quantity As Integer = 0
                                        Dim RowAmount As Decimal = 0
                                        Dim VatPercent As Integer = 8
                                        Dim OriginalPriceID As Integer = 0
                                        Dim OriginalArticle As Boolean = False

                                        ' The last argument tags the row with VARIANT: plus the
                                        ' variant code.
                                        Dim aRow = AddRow(ArticleID, ArticleNumber, ArticleName,
                                                          SellPriceInclVat, PurchasePrice, CountPerPrice, Disc, ArticleGroupID, ArticleGroup,
                                                          TimeRegArticle, Quantity, RowAmount, VatPercent, OriginalPriceID,
                                                          OriginalArticle, Nothing, False, False, SelArt(0)("VatID"), "VARIANT:" & SL.Variant_Code)

                                        AddedMatchingRow = True

                                    End If
                                End If
                            End If
                        End If

                        If Not AddedMatchingRow Then
                            Dim ArticleNumber As String = SL.No
                            Dim SelArt() As DataRow = Globals.ArticlesTable.Select($"Number='{Replace(ArticleNumber, "'", "''")}'")
                            If SelArt.Length > 0 Then

                                ' Non-variant items take NAV's Unit_Price. When prices exclude
                                ' VAT, the AddProcent of the article's local VAT row is added, so
                                ' 80 with AddProcent 25 becomes 100.
                                Dim SellPrice As Decimal = SL.Unit_Price
                                If Not saleorder.Prices_Including_VAT Then
                                    Dim VatRow = Globals.GetVatRow(SelArt(0)("VatID"))
                                    Dim AddedVat = SellPrice * (VatRow("AddProcent") / 100)
                                    SellPrice += AddedVat
                                End If

                                AddDataRowToGrid(SelArt(0), SL.Quantity, SellPrice, False, SL.Line_Discount_Percent, "")
                            Else
                                ' An item number missing from the local article table adds no row,
                                ' so the receipt can end up with fewer lines than the order.
                                If Diagnostics.Debugger.IsAttached Then
                                    Diagnostics.Debugger.Break()
                                End If
                            End If
                        End If
                    End If
                Next

                ' With no bill-to customer on the order, the sell-to customer is used. This
                ' changes the loaded order object itself.
                If myNavOrder.Bill_to_Customer_No Is Nothing Then
                    myNavOrder.Bill_to_Customer_No = myNavOrder.Sell_to_Customer_No
                End If

                ' The local customers table is queried by the bill-to number. When it returns no
                ' rows, the same empty table is reused to insert the customer fetched from NAV.
                myCustomersTable = New Core.SqlTable(Globals.ConnectionString, "CustomersTable", True, "*",
                                                     $"Number='{Replace(myNavOrder.Bill_to_Customer_No, "'", "''")}'", "", False)
                If myCustomersTable.Rows.Count > 0 Then
                    Globals.NavCustomerName = myCustomersTable.Rows(0)("Name")
                    Globals.NavSalesOrderNo = salesOrderNo
                    Globals.NavCustomerNo = myNavOrder.Bill_to_Customer_No
                    myCustomerID = myCustomersTable.Rows(0)("ID")
                Else
                    Dim navCustomers As List(Of Sync.Dynamics.NAV.navCustomer_Card.Customer_Card) =
                    Sync.Dynamics.NAV.Data.GetCustomerList(myNavOrder.Bill_to_Customer_No, Nothing, Nothing)
                    If navCustomers.Count > 0 Then

                        Dim NewRow As DataRow = myCustomersTable.NewRow
                        NewRow("Name") = navCustomers(0).Name
                        NewRow("Number") = navCustomers(0).No
                        myCustomersTable.Rows.Add(NewRow)
                        myCustomersTable.Save(True)
                        ' Lägg till kund i databasen
                        Globals.NavCustomerName = navCustomers(0).Name
                        Globals.NavSalesOrderNo = salesOrderNo
                        Globals.NavCustomerNo = myNavOrder.Bill_to_Customer_No
                        ' The new customer's ID is read from the table's ID after Save, not from
                        ' the added row.
                        myCustomerID = myCustomersTable.ID
                    End If
                End If

                ' Rows are recalculated before the totals are summed and the paid amount is
                ' recomputed. After that the first row is selected, the buttons are refreshed, and
                ' the header shows customer and order number.
                CalcAllRows()
                SumTotalsAndRecalcPayedAmount(True)
                SelectReceiptGridRow()
                SetButtonState()
                ReceiptControl.HeaderLabel.Text = Globals.NavCustomerName & vbCrLf & "Order - " & salesOrderNo

                UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("homeTab")
            Else
                MsgBox($"Ordernummer {salesOrderNo} kan inte hittas i Dynamics NAV!", MsgBoxStyle.Exclamation, "Hämta order")
                Return
            End If


        Catch ex As Exception
            ' Any exception, including NAV connection failures, goes to the shared error handler.
            ' Rows already added stay on the receipt.
            Globals.ErrorHandler(ex, "Mainform.NavGetSalesOrder")
        Finally
            Me.Cursor = Cursors.Default
            StatusbarDataPanel(False)
            StatusbarInternetPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the NAV data layer. If initialization fails, the message is logged and shown with
    ''' the order number from Globals.NavSalesOrderNo, and the method returns.
    ''' </summary>
    Private Sub NavSaveSalesOrderHead()

        Try
            Sync.Dynamics.NAV.Data.Initilize()
            Sync.Dynamics.NAV.Data.TimeOut = 10000
        Catch ex As Exception
            Globals.Logg("Fel vid uppdatering av order i NAV" & vbCrLf & ex.Message, "BelvoDex")
            MsgBox($"Ett allvarligt fel uppstod när vi försökte uppdatera huvudet på försäljningsordern {Globals.NavSalesOrderNo} i Dynamics NAV{vbCrLf}" &
                   "Mer information finns i loggen.", MsgBoxStyle.Critical, "Dynamics NAV")
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Shows a status text with the current order number, initializes the NAV data layer and passes
    ''' over each row of RowsTable. Any exception in these steps is logged and reported the same way
    ''' as for the head.
    ''' </summary>
    Private Sub NavSaveSalesOrderRows()
        Try
            SetStatusText($"Uppdaterar order {Globals.NavSalesOrderNo} i Dynamics NAV...")
            Sync.Dynamics.NAV.Data.Initilize()
            Sync.Dynamics.NAV.Data.TimeOut = 10000

            For Each R As DataRow In RowsTable.Rows

            Next

        Catch ex As Exception
            Globals.Logg("Fel vid uppdatering av order i NAV" & vbCrLf & ex.Message, "BelvoDex")
            MsgBox($"Ett allvarligt fel uppstod när vi försökte uppdatera raderna på försäljningsordern {Globals.NavSalesOrderNo} i Dynamics NAV{vbCrLf}" &
                   "Mer information finns i loggen.", MsgBoxStyle.Critical, "Dynamics NAV")
            Return
        End Try

    End Sub

End Class
