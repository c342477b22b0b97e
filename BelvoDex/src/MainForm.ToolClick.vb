Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ribbon's one dispatcher: each tool key (InitializeRibbon, AddUsersToRibbon) goes to the sub that does
    ''' its job. A state button arrives with its new Checked; keys with no sub here do nothing.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' Each key is written out before the Try, so clicks on keys that reach no Case still show
        ' up.
        Core.Tools.WriteConsole(e.Tool.Key)
        ' Any exception thrown by a dispatched sub, or by a cast or a cell read below, lands in
        ' the Catch, so one failing tool is reported and the ribbon's event never sees it.
        Try
            ' Keys are compared as whole strings, and Select Case runs only the first Case that
            ' matches, so a key must appear in just one Case.
            Select Case e.Tool.Key

                ' --- File tab
                Case "tabFile.New"
                    ShowClientDialog(False)
                Case "tabFile.Settings"
                    ' The File tab's own selection shows the settings page while the toggle is down and the
                    ' file page when it is up.
                    If UltraToolbarsManager1.Ribbon.SelectedTab IsNot Nothing AndAlso UltraToolbarsManager1.Ribbon.SelectedTab.Key = "FileTab" Then
                        ' The tab-selected handler is called directly, with event args built from
                        ' the tab already selected, so it picks its page again without a real tab
                        ' change; on any other tab this toggle does nothing here.
                        UltraToolbarsManager1_AfterRibbonTabSelected(UltraToolbarsManager1, New RibbonTabEventArgs(UltraToolbarsManager1.Ribbon.SelectedTab))
                    End If
                Case "tabFile.DesignClick"
                    ' Designing the cash buttons locks the till's tools; leaving design mode unlocks them. While designing, every
                    ' button shows and takes the designer's menu (ButtonContextMenuStrip_Opening), the empty ones a paste; after, the
                    ' till's state hides and disables them again.
                    SetDesignMode(Not myDesignStateButtonTool.Checked)
                    If myDesignStateButtonTool.Checked Then
                        ' Buttons the till had disabled are enabled too, so every one of them can
                        ' open the designer's menu.
                        For Each button In myCashButtonsPanel.Buttons
                            button.Enabled = True
                        Next
                        ' Redraws the layer that is already active instead of switching layers, so
                        ' buttons the till state had hidden come back on the same page.
                        myCashButtonsPanel.ShowLayer(myCashButtonsPanel.ActiveLayerID)
                    Else
                        ' Leaving design mode hands the buttons back to SetButtonState, which
                        ' works out their visibility and enabling again.
                        SetButtonState()
                    End If
                Case "tabFile.PrintXSlip"
                    ' The X slip goes straight to the printer named in ReceiptPrinterComboBox,
                    ' while the Z slip below goes through ZPrintDialogs first.
                    ZPrintSlip(ZX_ReportType.X, ReceiptPrinterComboBox.Text)
                Case "tabFile.PrintZSlip"
                    ZPrintDialogs(True)
                Case "BackupButtonTool"
                    ' The Using block disposes the modal dialog once ShowDialog returns.
                    Using dialog As New BackupGuideDialog(False)
                        dialog.ShowDialog(Me)
                    End Using
                Case "tabFile.Import"
                    ' The client name comes from the first row of ClientTable; if that table is
                    ' empty, Rows(0) throws and ErrorHandler reports it.
                    Using dialog As New ImportGuideDialog(Globals.ClientTable.Rows(0)("Name").ToString, Globals.Version)
                        dialog.ShowDialog(Me)
                    End Using
                Case "tabHome.Exchange"
                    ' Reuses the menu item's click handler and passes the ribbon tool as its
                    ' sender.
                    EuroSettingsToolStripMenuItem_Click(e.Tool, EventArgs.Empty)
                Case "tabArticle.Excel", "tabCustomers.Excel"
                    ' Exports the grid of the page shown (articles, statistics or customers).
                    FileExportExcel()
                Case "GetLicense"
                    ' CheckLicense runs after GetLicense, so the check sees whatever GetLicense
                    ' has just fetched.
                    GetLicense()
                    CheckLicense()
                Case "tabHelp.Update"
                    UpdateCheck(False)
                Case "Kiosk"
                    KioskInitilize()
                Case "Clock"
                    ClockOpenBrowser()
                Case "tabFile.Screen"
                    ' The customer's screen: the receipt beside the article's picture, while the button is down.
                    If myScreenStateButtonTool.Checked AndAlso myExternalDisplayForm Is Nothing Then
                        myExternalDisplayReceiptControl = New BongTabReceiptControl With {.Dock = DockStyle.Left, .Width = 420}
                        ' The grids are bound to the till's own RowsTable and PayTable, so rows
                        ' added or paid on the till show on the customer's screen without copying.
                        myExternalDisplayReceiptControl.UltraGrid1.DataSource = RowsTable
                        myExternalDisplayReceiptControl.UltraGrid2.DataSource = PayTable
                        myExternalDisplayReceiptControl.HeaderLabel.Text = ClientName
                        myExternalDisplayForm = New ExternalDisplayForm
                        myExternalDisplayForm.Controls.Add(myExternalDisplayReceiptControl)
                        myExternalDisplayForm.Show(Me)
                        ' Whether the window fills its screen follows the menu item's check mark
                        ' at the moment it opens.
                        myExternalDisplayForm.MaximizeWindow(ExternalScreenMaximizeToolStripMenuItem.Checked)
                    ElseIf Not myScreenStateButtonTool.Checked AndAlso myExternalDisplayForm IsNot Nothing Then
                        ' The field is emptied before Close, so any code run while the form closes
                        ' finds no display form left to use.
                        Dim display As ExternalDisplayForm = myExternalDisplayForm
                        myExternalDisplayForm = Nothing
                        display.Close()
                    End If
                    ' The button's state is saved on every click, even when neither branch above
                    ' ran.
                    Core.Tools.SetRegistryValue("Active", myScreenStateButtonTool.Checked, "ExternalDisplay", "BelvoDex")
                Case "tabFile.PrintHistory"
                    ' Each click creates a new dialog and keeps it in the field while it is shown
                    ' modally.
                    myHistoryDialog = New HistoryDialog
                    myHistoryDialog.ShowDialog(Me)
                Case "PluginManagerDialog"
                    ' The plug-in manager that LoadPlugins put on the File page's Plugins tab.
                    With FileUltraTabControl.Tabs("Plugins")
                        ' The tab is made both active and selected, so it is brought forward and
                        ' not only focused.
                        .Active = True
                        .Selected = True
                    End With

                ' --- Going to a tab
                Case "tabArticle.GotoHome", "Bong.GotoHome"
                    ' Two keys from different tabs share this target.
                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HomeTab")
                Case "GotoArticles"
                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("ArticlesTab")
                Case "Bong.Goto"
                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("BongTab")

                ' --- Till
                Case "tabHome.PriceQuestion"
                    PriceQuestion()
                Case "tabHome.Euro"
                    SwitchToEuro()
                Case "Park"
                    ParkReceipt()
                Case "tabHome.Logout"
                    UserLogOut()
                Case "Sparakvittot"
                    ' A receipt picked in the history list, else the receipt on the till (0 until it is saved).
                    Dim row As UltraGridRow = ActiveHistoryRow()
                    If row IsNot Nothing AndAlso UltraToolbarsManager1.Ribbon.SelectedTab.Key = "HistoryTab" Then
                        ' The history path sends the receipt's Number cell, whereas the refund and
                        ' reopen cases below send its ID cell.
                        SendReceiptToSparakvittot(CLng(row.Cells("Number").Value))
                    Else
                        SendReceiptToSparakvittot(0)
                    End If
                Case "nordicEtail.PickList"
                    ElbeBexPickList()
                ' Both product-info keys lead to the same sub.
                Case "nordicEtail.ProductInfo", "nordicEtail.ProductInfoOnReceipts"
                    ElbeBexProductInfo()
                Case "Rentatec.Customer"
                    VismaCreateOrder()
                Case "wwMeeting"
                    ZalneRiaOpenMeeting()
                Case "wwMemberCard"
                    ZalneRiaMemberCard()
                Case "wwGetData"
                    ZalneRiaSync()
                Case "Galsarix.Seller"
                    GalsarixShowSeller()
                Case "Galsarix.Settings"
                    GalsarixSettings()

                ' --- Card terminals: Bambora, Xenta (BPTI) and Baxi
                Case "Bambora.ManualCardPayment"
                    ' The card payment as the card button starts it, with the number keyed in on the terminal.
                    SetCardPayments()
                    ' SetCardPayments runs first so the payment rows exist before authorization
                    ' starts; "T"c is passed as a Char literal.
                    BamboraAuthorize("T"c)
                Case "Bambora.InitilizeRequest"
                    BamboraInitilize()
                Case "Bambora.SoftwareRequest"
                    BamboraSoftware()
                Case "Xenta.Activate"
                    ' The terminal setting's check box connects and disconnects the terminal.
                    BabsCheckBox.Checked = myXentaActiveStateButtonTool.Checked
                Case "Xenta.English"
                    ' Each Xenta key builds a new parameter object carrying just its Command.
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.changeLanguage})
                Case "Xenta.CashBack"
                    ' The Baxi menu holds the same tool.
                    If myBaxiTerminal IsNot Nothing Then
                        BaxiCashBack()
                    Else
                        Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.cashBack})
                    End If
                Case "Xenta.ManualCardPayment"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.sendCardData})
                Case "Xenta.NotSentTransactions"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.unsentTransactions})
                Case "Xenta.LastTransactions"
                    ' Of the Xenta commands here, only this one sets Count, asking for the last
                    ' single transaction.
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.transLogByNbr, .Count = 1})
                Case "Xenta.OpenBunch"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.currentBatch})
                Case "Xenta.CloseBunch"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.batchReport})
                Case "Xenta.TestConnection"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.testHostConnection})
                Case "Xenta.PrintConfiguration"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.terminalConfig})
                Case "Xenta.Close"
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.close})
                Case "Baxi.OpenBunch"
                    BaxiXReport()
                Case "Baxi.CloseBunch"
                    BaxiZReport()
                Case "Baxi.Reversal"
                    BaxiReversal()

                ' --- CashGuard
                Case "CashGuard.Activate"
                    ' Logs in when the button goes down without a connection, out when it goes up with one.
                    If CashGuardConnectStateButton.Checked = (Me.CashGuard Is Nothing) Then CashGuardLogin()
                Case "CashGuard.Online"
                    ' Without a connection the Online button changes state but nothing is sent to
                    ' the machine.
                    If Me.CashGuard IsNot Nothing Then
                        If CashGuardOnlineStateButton.Checked Then
                            CashGuardEnable()
                        Else
                            CashGuardDisable()
                        End If
                    End If
                Case "CashGuard.Change"
                    CashGuardChange()
                Case "CashGuard.RegretLastNote"
                    CashGuardRegretLastNote()
                Case "CashGuard.RegretAll"
                    CashGuardRegretAll()
                Case "CashGuard.1000", "CashGuard.500", "CashGuard.200", "CashGuard.100", "CashGuard.50", "CashGuard.20"
                    ' A note the machine cannot read is taken as cash, each note on its own payment row.
                    SetPayedAmount(PayType.Cash, "Oläslig sedel", CDec(e.Tool.Key.Substring("CashGuard.".Length)), "SEK")
                    ' The paid total is recomputed after each added note row.
                    ReCalcPayedAmount("SEK")

                ' --- Articles
                Case "tabArticle.New"
                    ' A new article is started with an empty string as its argument.
                    myArticlesUserControl.Add("")
                Case "tabArticle.Save"
                    myArticlesUserControl.SaveArticle()
                Case "tabArticle.Undo"
                    myArticlesUserControl.UndoChanges()
                Case "tabArticle.Delete"
                    myArticlesUserControl.Delete()
                Case "tabArticle.Refresh"
                    myArticlesUserControl.RefreshGrid()
                Case "tabArticle.First", "tabArticle.PageUp", "tabArticle.Previous", "tabArticle.Next", "tabArticle.PageDown", "tabArticle.Last"
                    ' The tool itself is passed on; the cast throws if the tool is not a
                    ' ButtonTool, and ErrorHandler catches that.
                    ArticlesNavigate(CType(e.Tool, ButtonTool))
                Case "tabArticle.ArticleGroups"
                    myArticlesUserControl.ShowArticleGroups()
                Case "tabArticle.Sell"
                    ' The article shown goes on the receipt, and the till is shown.
                    If myArticlesUserControl.ID > 0 Then
                        GetArticleByID(myArticlesUserControl.ID)
                        UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HomeTab")
                    End If

                ' --- Receipts (history)
                Case "tabHistory.Refresh", "tabHistory.Today", "tabHistory.TodayAll", "tabHistory.Yesterday"
                    ' The list follows whichever of Today, Today all and Yesterday is down.
                    HistoryGridRefreshGrid()
                Case "tabHistory.PageUp", "tabHistory.Previous", "tabHistory.Next", "tabHistory.PageDown"
                    ' The history tab has no First or Last key, unlike the article and customer
                    ' tabs.
                    HistoryNavigate(CType(e.Tool, ButtonTool))
                Case "tabHistory.PrintCopy"
                    HistoryCopyPrint()
                Case "tabHistory.Correction"
                    HistoryCorrectReceipt()
                Case "tabHistory.Refund", "UnPark"
                    ' The receipt picked in the list is put on the till, refunded or reopened.
                    Dim row As UltraGridRow = ActiveHistoryRow()
                    ' With no row picked, nothing is opened or refunded and the tab stays on
                    ' History.
                    If row IsNot Nothing Then
                        If e.Tool.Key = "UnPark" Then
                            OpenParkedReceipt(CLng(row.Cells("ID").Value))
                        Else
                            RefundOldReceipt(CLng(row.Cells("ID").Value))
                        End If
                        UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HomeTab")
                    End If
                Case "tabHistory.Klarna", "tabHistory.Swish", "tabHistory.SveaEkonomi"
                    Dim row As UltraGridRow = ActiveHistoryRow()
                    If row IsNot Nothing Then
                        ' The outer Case admits only these three keys, so Case Else is reached
                        ' only for SveaEkonomi.
                        Select Case e.Tool.Key
                            Case "tabHistory.Klarna"
                                KlarnaRefund(CLng(row.Cells("ID").Value))
                            Case "tabHistory.Swish"
                                SwishRefund(CLng(row.Cells("ID").Value))
                            Case Else
                                SveaEkonomiRefund(CLng(row.Cells("ID").Value))
                        End Select
                    End If
                Case "tabHistory.sync"
                    SetSyncedToAllReceipts()
                Case "tabHistory.check"
                    CheckReceipts()

                ' --- Statistics
                Case "tabStat.Chart.Column", "tabStat.Chart.Line", "tabStat.Chart.Pie", "tabStat.Chart.Bar", "tabStat.Chart.Area",
                     "tabStat.Chart.Dot", "tabStat.Chart.Bubble", "tabStat.Chart.Radar", "tabStat.Chart.Donut"
                    ' The button's tag is the chart type's short name.
                    If CType(e.Tool, StateButtonTool).Checked Then SetChart(CStr(e.Tool.Tag))
                Case "tabStat.Chart.3D"
                    ' The 3D toggle applies the chart type of the button already down again; with
                    ' none down, nothing changes.
                    If myChartTypeOptionSet.SelectedTool IsNot Nothing Then SetChart(CStr(myChartTypeOptionSet.SelectedTool.Tag))

                ' --- Bongs
                Case "Bong.Refresh"
                    ' Reloads the ticket grid, passing 0 to RefreshGrid.
                    myBongTabUserControl.RefreshGrid(0)
                Case "Valnonia.Filter.Food", "Valnonia.Filter.Drinks", "Valnonia.Filter.Hot", "Valnonia.Filter.Pushed"
                    ' A filter pressed again stays down (ValnoniaSetBongFilter presses it when none is).
                    If CType(e.Tool, StateButtonTool).Checked OrElse myValnoniaBongFilterOptionSet.SelectedTool Is Nothing Then ValnoniaSetBongFilter(e.Tool.Key)
                Case "Valnonia.Ready"
                    Dim row As UltraGridRow = myValnoniaBongTabUserControl.UltraGrid1.ActiveRow
                    ' Only the active row is removed; with no row active, nothing happens.
                    If row IsNot Nothing Then ValnoniaBongRemove(row)
                Case "Valnonia.Refresh"
                    ' Calls the timer's callback directly, so the list refreshes now instead of at
                    ' the next tick.
                    ValnoniaBongRefreshTimerCallback()
                Case "Valnonia.Clear"
                    ValnoniaBongClear()
                Case "Valnonia.Push"
                    ' The guest's phone of the ticket picked in the list is told that the order is ready.
                    Dim pushRow As UltraGridRow = myValnoniaBongTabUserControl.UltraGrid1.ActiveRow
                    ' Rows whose DeviceToken cell gives empty text are skipped, since there is no
                    ' phone to notify.
                    If pushRow IsNot Nothing AndAlso pushRow.Cells("DeviceToken").Value.ToString.Length > 0 Then
                        ' Token and text go into fields that PushIphoneNotification reads, so both
                        ' must be set before the call; category "A" with ID 17 gives "A 17: din
                        ' beställning är klar".
                        myPushDeviceToken = pushRow.Cells("DeviceToken").Value.ToString
                        myPushMessage = $"{pushRow.Cells("Category").Value} {pushRow.Cells("ID").Value}: din beställning är klar"
                        PushIphoneNotification()
                    End If
                Case "Bong.Print", "Valnonia.Print"
                    ' The ticket picked in the list, printed again.
                    Dim bong As UltraGridRow = If(e.Tool.Key = "Bong.Print", myBongTabUserControl.BongFilterGrid.Grid.ActiveRow, myValnoniaBongTabUserControl.UltraGrid1.ActiveRow)
                    If bong IsNot Nothing Then
                        With bong.Cells
                            ' Null cells fall back to defaults: TableNumber and TableState become
                            ' 0, and CreatedDateTime becomes the current time. The ticket is
                            ' printed on the printer chosen in ReceiptPrinterComboBox.
                            Globals.BongPrint(CInt(.Item("ID").Value), If(IsDBNull(.Item("TableNumber").Value), 0D, CDec(.Item("TableNumber").Value)), If(IsDBNull(.Item("TableState").Value), 0, CInt(.Item("TableState").Value)),
                                              If(IsDBNull(.Item("CreatedDateTime").Value), Date.Now, CDate(.Item("CreatedDateTime").Value)), .Item("PrinterWord").Value.ToString, True, Nothing, ReceiptPrinterComboBox.Text)
                        End With
                    End If

                ' --- Customers
                Case "tabCustomers.New"
                    myCustomersUserControl.Add()
                Case "tabCustomers.Save"
                    myCustomersUserControl.Save()
                Case "tabCustomers.Undo"
                    myCustomersUserControl.UndoChanges()
                Case "tabCustomers.Delete"
                    myCustomersUserControl.Delete()
                Case "tabCustomers.Refresh"
                    myCustomersUserControl.RefreshGrid()
                ' Customers keep all six paging keys and pass the tool on, as the article tab
                ' does.
                Case "tabCustomers.First", "tabCustomers.PageUp", "tabCustomers.Previous", "tabCustomers.Next", "tabCustomers.PageDown", "tabCustomers.Last"
                    CustomersNavigate(CType(e.Tool, ButtonTool))
                Case "tabCustomers.Sms"
                    myCustomersUserControl.SendSms()
                Case "tabCustomers.Order"
                    ' The order picked on the customer's order tab onto the receipt: NAV's sales order, else Visma Administration's.
                    If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                        NavGetSalesOrder(CStr(myCustomersUserControl.NavSalesOrderFilterGrid.Grid.Selected.Rows(0).Cells("Nummer").Value))
                    ElseIf myCustomersUserControl.OrderFilterGrid.Grid.ActiveRow IsNot Nothing Then
                        ' The order number is stored in Globals before VismaGetOrder, which reads
                        ' it from there.
                        Globals.OrderNumber = CDbl(myCustomersUserControl.OrderFilterGrid.Grid.ActiveRow.Cells("OrderNumber").Value)
                        VismaGetOrder()
                    End If
                Case "tabCustomers.Purchase"
                    ' The customer shown becomes the receipt's customer, as the order guide's customer does.
                    Dim customer As UltraGridRow = myCustomersUserControl.FilterGrid.Grid.ActiveRow
                    If customer IsNot Nothing Then
                        ' The customers table is created on first use, so it exists before the
                        ' customer-changed handler runs.
                        If myCustomersTable Is Nothing Then myCustomersTable = New Core.SqlTable(ConnectionString, "CustomersTable", True, "*", "", "", True)
                        ' The order guide's CustomerChanged handler is called directly with the
                        ' grid row's ID, number and name.
                        myVismaCreateOrderGuideDialog_CustomerChanged(CInt(customer.Cells("ID").Value), customer.Cells("Number").Value.ToString, customer.Cells("Name").Value.ToString)
                        UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HomeTab")
                    End If
                Case "tabCustomers.Receipts"
                    ' The history tab lists the receipts of the customer shown, which entering it then keeps.
                    Dim customer As UltraGridRow = myCustomersUserControl.FilterGrid.Grid.ActiveRow
                    If customer IsNot Nothing Then
                        ' The history grid's own table is cleared and refilled in place, so its
                        ' grid shows only this customer's receipts.
                        Dim receipts As Core.SqlTable = myHistoryTabUserControl.HistoryFilterGrid.Table
                        receipts.Rows.Clear()
                        ' The ID is passed as a parameter, and ORDER BY ID DESC lists the newest
                        ' receipt first; the adapter opens and closes its own connection around
                        ' Fill.
                        Using adapter As New SqlClient.SqlDataAdapter("SELECT * FROM CashTable WHERE CustomerID=@id ORDER BY ID DESC", ConnectionString)
                            adapter.SelectCommand.Parameters.AddWithValue("@id", CInt(customer.Cells("ID").Value))
                            adapter.Fill(receipts)
                        End Using
                        ' The flag is set before the tab changes, so the tab's entry already sees
                        ' it when it runs.
                        CustomerUserControlShowsHistory = True
                        UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("HistoryTab")
                    End If

                Case Else
                    ' The users' buttons (AddUsersToRibbon): the one pressed becomes the user, after its PIN.
                    If e.Tool.Key.StartsWith("mnuUser.User") AndAlso CType(e.Tool, StateButtonTool).Checked Then
                        ' The number after the prefix is the user's index: "mnuUser.User3" gives
                        ' 3.
                        ClickOnUserToolbar(CInt(e.Tool.Key.Substring("mnuUser.User".Length)))
                    End If
            End Select
        Catch ex As Exception
            ' The sub's name is passed along, so the report says where the error came from.
            ErrorHandler(ex, "UltraToolbarsManager1_ToolClick")
        End Try
    End Sub

    ''' <summary>The receipt row picked in the history list, or Nothing.</summary>
    Private Function ActiveHistoryRow() As UltraGridRow
        ' Returns Nothing before the history control exists, and callers then skip their work.
        If myHistoryTabUserControl Is Nothing Then Return Nothing
        Return myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow
    End Function

End Class
