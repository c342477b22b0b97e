' Reads the lines of a Visma Administration order into the receipt and cancels an order there,
' both keyed on Globals.OrderNumber. Loading picks its source by license and configuration: with
' the VISMAADMIN app and a stored connection string it queries the ARTRAD table over SQL,
' otherwise it asks a VismaAdk worker for the order. Each fetched line has its nulls replaced, is
' matched by article number against Globals.ArticlesTable and goes through AddRow; the receipt is
' then recalculated and the ribbon reset. Any worker that was opened is closed in a Finally block,
' whether the call succeeded or failed.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub VismaGetOrder()
        Try
            Globals.DebugLogg("VismaGetOrder")
            ' The method goes on if either check passes and returns only when both fail; And does
            ' not short-circuit, so both checks always run.
            If VismaTools.IsPresentForThisCompany() = False And Not Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then Return
            Dim Worker
            Worker = Nothing
            Try
                Dim OrderImported As Boolean = False
                Dim ConnStr As String
                Dim VismaDataTable As DataTable
                Dim VRow As DataRow

                If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                    ConnStr = BelvoDex.Core.Tools.GetRegistryValue("ConnectionString", "", "Integration\Visma Administration\Connection", "BelvoDex")
                    ' The worker is opened before the connection string is tested, so it exists in
                    ' both branches below and is closed in the Finally block either way.
                    Worker = VismaTools.VismaOpen(ConnStr)
                    Dim Sql As String
                    If ConnStr.Length > 0 Then
                        ' DOKNR is put into the SQL unquoted, and only rows with TYP 'O' and MAKUL
                        ' 0 are read.
                        Sql = String.Format("Select ARTNR AS Number, TXT AS Name, PRIS_ST_V AS Price, ANTAL1 AS Quantity, RABATT AS Discount FROM ARTRAD WHERE TYP='O' AND DOKNR={0} AND MAKUL=0 ", Globals.OrderNumber)
                        VismaDataTable = New BelvoDex.Core.SqlTable(ConnStr, "ViewTable", Sql, False)
                        Dim ChangedPrice As Decimal
                        For Each AdkRow As DataRow In VismaDataTable.Rows
                            ' Doubling single quotes escapes the article number for the
                            ' DataTable.Select filter, so O'Brien becomes O''Brien.
                            Dim AFou As DataRow() = Globals.ArticlesTable.Select(String.Format("Number='{0}'", AdkRow("Number").ToString().Replace("'", "''")))
                            If AFou.Length > 0 Then
                                Dim VatRow1 As DataRow = Globals.GetVatRow(AFou(0).Item("VatID"))
                                ' Only SQL-loaded rows that match a known article get this VAT
                                ' step: a price of 100 with AddProcent 25 becomes 100 * 0.25 + 100
                                ' = 125. Rows with no match, and all rows from the worker, keep
                                ' the price as fetched.
                                ChangedPrice = AdkRow("Price") * (VatRow1("AddProcent") / 100) + AdkRow("Price")
                                AdkRow("Price") = ChangedPrice
                            End If
                        Next
                    Else
                        Globals.DebugLogg(VismaTools.CompanyPath2016)
                        Globals.DebugLogg(VismaTools.CommonPath)
                        Globals.DebugLogg("API logg: " & BelvoDex.Core.Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex"))
                        Worker = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, (BelvoDex.Core.Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")))
                        VismaDataTable = Worker.GetOrder(Globals.OrderNumber)
                    End If
                Else
                    ' Without the VISMAADMIN app the worker uses CompanyPath and reads its logging
                    ' flag from the Sync registry key, not from the Connection key used above.
                    Worker = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, (BelvoDex.Core.Tools.GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex")))
                    VismaDataTable = Worker.GetOrder(Globals.OrderNumber)
                End If

                If VismaDataTable.Rows.Count > 0 Then
                    For Each VRow In VismaDataTable.Rows
                        ' Null columns become empty strings or zero, so the String and Decimal
                        ' conversions below do not fail on DBNull.
                        If VRow("Number") Is DBNull.Value Then
                            VRow("Number") = ""
                        End If
                        If VRow("Name") Is DBNull.Value Then
                            VRow("Name") = ""
                        End If
                        If VRow("Price") Is DBNull.Value Then
                            VRow("Price") = 0
                        End If
                        If VRow("Quantity") Is DBNull.Value Then
                            VRow("Quantity") = 0
                        End If
                        If VRow("Discount") Is DBNull.Value Then
                            VRow("Discount") = 0
                        End If
                        Dim Fou As DataRow() = Globals.ArticlesTable.Select(String.Format("Number='{0}'", VRow("Number").ToString().Replace("'", "''")))
                        ' A line whose number matches an article takes its ID, number, purchase
                        ' price and group from the articles table. A line with no match is still
                        ' added, with ID and group -1, an empty number and a cost of 0.
                        If Fou.Length > 0 Then
                            Dim ArticleID As Integer = Fou(0).Item("ID")
                            Dim ArticleNumber As String = Fou(0).Item("Number")
                            Dim ArticleName As String = VRow("Name")
                            Dim UnitPrice As Decimal = VRow("Price")
                            Dim CoastPrice As Decimal = Fou(0).Item("PurchasePrice")
                            Dim Quantity As Decimal = VRow("Quantity")
                            Dim Discount As Decimal = VRow("Discount")
                            Dim ArticleGroupID As Integer = Fou(0).Item("ArticleGroupID")
                            Dim TicketNumber As String = ""
                            Dim IsTicket As Boolean = False
                            Dim StockId As Integer = 0
                            Dim TicketAmount As Decimal = 0
                            Dim TicketDate As Integer = 8
                            Dim TicketParentId As Integer = 0
                            Dim RowTicket As Boolean = False
                            AddRow(ArticleID, ArticleNumber, ArticleName, UnitPrice, CoastPrice, Quantity, Discount, ArticleGroupID, TicketNumber, IsTicket, StockId, TicketAmount, TicketDate, TicketParentId, RowTicket, Nothing, False, False, 0, "")
                        Else
                            Dim ArticleID As Integer = -1
                            Dim ArticleNumber As String = ""
                            Dim ArticleName As String = VRow("Name")
                            Dim UnitPrice As Decimal = VRow("Price")
                            Dim CoastPrice As Decimal = 0
                            Dim Quantity As Decimal = VRow("Quantity")
                            Dim Discount As Decimal = VRow("Discount")
                            Dim ArticleGroupID As Integer = -1
                            Dim TicketNumber As String = ""
                            Dim IsTicket As Boolean = False
                            Dim StockId As Integer = 0
                            Dim TicketAmount As Decimal = 0
                            Dim TicketDate As Integer = 8
                            Dim TicketParentId As Integer = 0
                            Dim RowTicket As Boolean = False
                            AddRow(ArticleID, ArticleNumber, ArticleName, UnitPrice, CoastPrice, Quantity, Discount, ArticleGroupID, TicketNumber, IsTicket, StockId, TicketAmount, TicketDate, TicketParentId, RowTicket, Nothing, False, False, 0, "")
                        End If
                    Next
                    ' Every line is added before any recalculation, and the rows are calculated
                    ' before the totals are summed and the paid amount is recalculated.
                    CalcAllRows()
                    SumTotalsAndRecalcPayedAmount(True)
                    SelectReceiptGridRow()
                    SetButtonState()
                    ' The customer name goes into the receipt header only when the receipt holds
                    ' rows.
                    If RowsTable.Rows.Count > 0 Then
                        ReceiptControl.HeaderLabel.Text = Globals.CustomerName
                    End If
                    myCustomersUserControl.UltraTabControl1.SelectedTab = myCustomersUserControl.UltraTabControl1.Tabs(0)
                    ' These tab and ribbon changes run only after an order with at least one line
                    ' has been loaded.
                    UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps.Enabled = False
                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("homeTab")
                Else
                    ' An order with no lines, or none left after the SQL filter, only shows this
                    ' message and adds nothing to the receipt.
                    MsgBox("Det gick inte att hitta några rader på ordern!", MsgBoxStyle.Information, "Hämta order")
                End If
            Catch ex As Exception
                ' With a debugger attached the error handler is skipped, but the message box below
                ' is still shown.
                If Not Debugger.IsAttached Then
                    Globals.ErrorHandler(ex, "MainForm.VismaGetOrder")
                End If
                ' PadRight and Substring keep the first 50 characters: an 80-character message
                ' shows its first 50 characters and then "...", and a short message is padded and
                ' trimmed back to its own length.
                MsgBox($"Felmeddelande från Visma Administration{vbCrLf}{vbCrLf}{ex.Message.PadRight(50).Substring(0, 50).Trim()}...", MsgBoxStyle.Critical, "Visma Administration")
            Finally
                If Worker IsNot Nothing Then
                    Worker.Close()
                End If
                Worker = Nothing
            End Try
        Catch ex As Exception
            ' This outer handler catches errors raised outside the inner Try, such as in the
            ' license checks and the first log call.
            Globals.ErrorHandler(ex, "VismaGetOrder")
        End Try
    End Sub
    Private Sub VismaDeleteOrder()
        Dim VismaAdk As Sync.Visma.VismaAdk
        VismaAdk = Nothing
        Try
            ' An order number of 0 returns at once, before any worker is created.
            If Globals.OrderNumber = 0 Then
                Return
            End If
            If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                ' With the VISMAADMIN app, cancelling always uses CompanyPath2016 and the worker,
                ' even when a SQL connection string is configured.
                VismaAdk = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, (BelvoDex.Core.Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")))
            Else
                VismaAdk = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, (BelvoDex.Core.Tools.GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex")))
            End If
            Dim Ok As Boolean = VismaAdk.CancelOrder(Globals.OrderNumber)
            ' When CancelOrder returns False the user only gets a warning, and Globals.OrderNumber
            ' is left as it was.
            If Not Ok Then
                MsgBox("Det gick inte att makulera ordern!", MsgBoxStyle.Exclamation, "Visma Administration")
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "VismaGetOrder")
            ' Unlike the load method, the full exception message is shown here, without cutting it
            ' short.
            MsgBox($"Felmeddelande från Visma Administration{vbCrLf}{vbCrLf}{ex.Message}", MsgBoxStyle.Critical, "Visma Administration")
        Finally
            ' The worker is closed whether CancelOrder succeeded, failed or threw.
            If VismaAdk IsNot Nothing Then
                VismaAdk.Close()
            End If
            VismaAdk = Nothing
        End Try
    End Sub
End Class
