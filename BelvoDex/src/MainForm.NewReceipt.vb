' Resets the sales form to an empty receipt and returns its devices and timers to their idle
' state. The cash header, row and payment tables bound to the receipt grids are rebuilt from the
' database on first use, when a grid has no data source, or when the ResetGrid registry flag is
' set; otherwise their rows are only cleared, so the grid bindings stay in place. Next, the
' per-receipt fields are zeroed and one blank header row is inserted. Connected card terminals,
' the kiosk panel and the background timers are then returned to idle. Exceptions go to
' ErrorHandler, and the Finally block always restores the status bar, logout timer and scrollbars,
' then ends the process if Windows tablet mode is on.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Threading
Imports BBS.BAXI
Imports BelvoDex.CashGuard.CashGuardIntegration
Imports BelvoDex.Core.Cash
Imports BelvoDex.Design
Imports BelvoDex.Sync.Dynamics.NAV
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.UltraChart.Shared.Styles
Imports BelvoDex.Core.ReceiptReferences
IMPORTS BelvoDex.Sync.Visma.Administration

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, Plugins.IPluginHost
#Region "Protected Declarations"

    ''' <summary>
    ''' Text put on the terminal control's status label each time a new receipt starts while that
    ''' terminal is connected.
    ''' </summary>
    Private Const myBaxiStandardMessage As String = "SÄTT I/DRA KORT"

    ''' <summary>
    ''' Per-receipt values that NewReceipt resets to empty strings.
    ''' </summary>
    Private myPinchosNickName As String
    Private myPinchosDeviceToken As String

#End Region


#Region "Private Declarations"

    ''' <summary>
    ''' Cash-handling integration; when set and holding a non-zero amount, NewReceipt regrets all
    ''' deposited cash.
    ''' </summary>
    Private CashGuard As CashGuard.CashGuardIntegration

#End Region

    ''' <summary>
    ''' Steps run in order: the tables first, then the per-receipt fields, then the blank header
    ''' row, then the devices, so that the device and button code sees an empty receipt.
    ''' </summary>
    Private Sub NewReceipt(ByVal Optional SetDefaultPrinter As Boolean = True)
        Core.Tools.WriteConsole("")
        Try
            StatusbarDataPanel(True)
            logg("Nytt kvitto", "BelvoDex")
            DebugLogg("New receipt")
            ' Restarts the timer's 5-second period from now, so the display cycle begins fresh for
            ' the new receipt.
            If myShowSumOnDisplayTimer IsNot Nothing Then myShowSumOnDisplayTimer.Change(5000, 5000)
            ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

            ' Stops any running terminal demo sequence and rewinds its state to the first step.
            XentaDemoTimer.Enabled = False
            myXentaDemoTimerState = 0

            DebugLogg("Collaps payments")
            With ReceiptControl
                .ReceiptSplitContainer.Panel2Collapsed = True
                .HeaderLabel.Text = ClientName
            End With
            If myExternalDisplayForm IsNot Nothing Then
                With myExternalDisplayReceiptControl
                    .ReceiptSplitContainer.Panel2Collapsed = True
                    .HeaderLabel.Text = ClientName
                End With
                myExternalDisplayForm.ArticleUltraPictureBox.Image = Nothing
            End If

            MagneticCardTable.Rows.Clear()

            DeSelectAllRecieptGridRows()

            ' True forces all three tables to be rebuilt and rebound to their grids, even when
            ' they already exist.
            Dim ResetGrid As Boolean = BelvoDex.Core.Tools.GetRegistryValue("ResetGrid", False, "", "BelvoDex")

            If CashTable Is Nothing Or ResetGrid Then
                DebugLogg("New CashTable")
                CashTable = New Core.SqlTable(ConnectionString, "CashTable", True, "*", "", "", True)
            Else
                DebugLogg("CashTable clear")
                CashTable.Rows.Clear()
            End If

            If ReceiptControl.UltraGrid1.DataSource Is Nothing Or RowsTable Is Nothing Or ResetGrid Then
                DebugLogg("New RowsTable")
                RowsTable = New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", "", "", True)
                ' Adds a client-side Boolean column to the freshly loaded table; if the schema
                ' already has a column of that name, Add throws and the error is ignored.
                Try
                    RowsTable.Columns.Add(New DataColumn("CombiDiscountRowType", GetType(Boolean)))
                Catch ex As Exception

                End Try

                ' Binding happens after the extra column exists, so the grid sees it in its
                ' layout.
                ReceiptControl.UltraGrid1.DataSource = RowsTable
            Else
                DebugLogg("RowsTable clear")
                RowsTable.Rows.Clear()
            End If


            If ReceiptControl.UltraGrid2.DataSource Is Nothing Or PayTable Is Nothing Or ResetGrid Then
                DebugLogg("New PaymentTable")
                PayTable = New Core.SqlTable(ConnectionString, "CashPayTable", True, "*", "", "", True)
                ReceiptControl.UltraGrid2.DataSource = PayTable
            Else
                DebugLogg("PaymentTable clear")
                PayTable.Rows.Clear()
            End If

            ' Articles and groups are loaded only when missing, and the fetch counter is reset
            ' here. The increment below then makes it 1, so after a fetch the first receipt counts
            ' as 1.
            If ArticlesTable Is Nothing Or ArticleGroupsTable Is Nothing Then
                GetArticlesTable()
                ArticleGroupsTable = New Core.SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "", False)
                If LicenseInfo.IsAppPresent("COMBIDISCOUNT") Then
                End If
                myNoOfRecipitsSinceLastArticleFetch = 0
            End If

            SetStatusText(Nothing)

            DebugLogg("Set constants")
            myCleanCashUnitID = ""
            myCleanCashLastControlCode = ""

            ' CashID returns to 0 and the document counter to 1 for the receipt being started.
            CashID = 0
            myDocumentCounter = 1

            myTableHasChanged = False

            myNoOfRecipitsSinceLastArticleFetch += 1
            ' Row numbering for added rows starts at 1, while the current row and article IDs are
            ' set to -1, outside that range.
            NewRowID = 1
            myRowID = -1
            myRowArticleID = -1
            myTableNumber = Nothing
            myTableCode = Nothing
            myTableState = 0
            myPinchosNickName = ""
            myPinchosDeviceToken = ""

            myUseCardTerminal = False

            EnableButtonsForCreditcardPayment(True, False)

            myIsInRefundState = False
            myReceiptValue = Nothing
            myReceiptVAT = Nothing
            myReceiptRoundOff = Nothing
            myReceiptBalanceAmount = Nothing
            myReceiptCurrencyTotal = Nothing
            myRoundTotalAmount = False
            myPayedCardAmount = Nothing
            myPayedCashAmount = Nothing
            myPayedCashRefundAmount = Nothing
            myPayedGiftCardAmount = Nothing
            myPayedInvoiceAmount = Nothing
            myPayedAutoGiroAmount = Nothing
            myPayedCouponAmount = Nothing
            myPayedKlarnaAmount = Nothing
            myPayedSwishAmount = Nothing
            myKlarnaPayment = Nothing
            myPayedTip = Nothing
            myPayedWithDrawalAmount = Nothing
            myPayedSveaEkonomiAmount = Nothing

            mySparakvittotAccountNumber = ""
            mySwishResponseStringForExtraInfo = ""

            sveaEkonomiOrderResponse = Nothing
            sveaEkonomiPostRetries = Nothing

            customerMobileNumber = ""

            GiftCardID = 0
            GiftCardAmount = 0
            MagneticCardMode = DebitMode.Debit

            myCustomerID = -1
            CustomerNumber = ""
            CustomerName = ""
            CustomerOrderNumber = ""
            OrderNumber = 0
            Reference = ""
            YourOrderNumber = ""
            myCustomersTable = Nothing
            CustomerReference = ""
            CustomerIdentification = ""
            NavSalesOrderNo = ""
            NavCustomerNo = ""
            NavCustomerName = ""

            ' When the licensed app is present, a fresh sales order object is created and the
            ' default customer number is read from the integration's registry key.
            If LicenseInfo.IsAppPresent("NAV2015") Then
                myNavOrder = New navSales_Order.Sales_Order
                NavCustomerNo = BelvoDex.Core.Tools.GetRegistryValue("CustomerNo", "", "Integration\Dynamics NAV", "BelvoDex")
            End If

            myGalsarixSeller = Nothing
            myKlarnaPayment = Nothing


            myCreatedBy = Environment.MachineName & "\" & Environment.UserName

            DebugLogg("Create empty CashRow")

            ' Builds the header row with every amount at zero, so totals start from a clean base
            ' before any rows or payments are added.
            Dim CashRow As DataRow
            CashRow = CashTable.NewRow
            CashRow("CashierID") = CashierIDUltraNumericEditor.Value
            CashRow("Number") = 0
            CashRow("State") = 0
            ' Reads the first settings row; if SettingsTable is empty this throws, and the
            ' exception goes to ErrorHandler.
            CashRow("IncludingVAT") = SettingsTable.Rows(0).Item("CashSalesInclVAT")
            CashRow("ValueExclVAT") = 0
            CashRow("VAT") = 0
            CashRow("RoundOff") = 0
            CashRow("Total") = 0
            CashRow("CashAmount") = 0
            CashRow("GiftCardAmount") = 0
            CashRow("CardAmount") = 0
            CashRow("CardCashBackAmount") = 0
            CashRow("BackToCustomerAmount") = 0
            CashRow("Quantity") = 0
            CashRow("DiscountAmount") = 0
            CashRow("ControlBoxID") = ""
            CashRow("ControlBoxCode") = ""
            CashRow("CreatedDateTime") = Date.Now
            ' The business day changes at 06:00. A receipt at 02:30 gets the previous day's short
            ' date, while one at 06:00 gets the current day.
            CashRow("CreatedDate") = IIf(Date.Now.Hour < 6, FormatDateTime(Date.Now.AddDays(-1), DateFormat.ShortDate), FormatDateTime(Date.Now, DateFormat.ShortDate))

            CashRow("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
            CashRow("UserID") = 0
            CashRow("UserName") = ""
            CashRow("Correction") = False
            CashRow("Refund") = False
            CashRow("Currency") = myCurrency

            ' The exchange rate comes from the currency's row. A stored 0 is replaced by 1, so a
            ' missing rate acts as 1:1 instead of zeroing converted amounts.
            CashRow("CurrencyExchange") = GetCurrencyRow(CashRow("Currency").ToString)("Exchange")
            If CashRow("CurrencyExchange") = 0 Then CashRow("CurrencyExchange") = 1
            CashRow("TableState") = 0
            CashRow("TableNumber") = 0
            CashRow("TableCode") = 0

            ' The row is added to the table only after every field is set.
            CashTable.Rows.Add(CashRow)
            DebugLogg("CashRow added")

            EuroStateButtonTool.Checked = False
            DebugLogg("Get currency")

            DebugLogg("Display")
            DisplayWelcome()

            DebugLogg("Clear status text")
            If UltraStatusBar1.Panels.Count > 1 Then myResultStatusPanel1.Text = ""

            ' Tells the connected terminal a new customer is starting and clears its declined flag
            ' from the previous receipt.
            If bptiTerminal IsNot Nothing Then
                Bpti_Function(New Bpti_FunctionParamenters With {
                              .Command = Bpti_FunctionParamenters.Commands.newCustomer})
                bptiTerminal.Decliced = False
            End If
            DebugLogg("Check Baxi")

            ' Puts the terminal control back to its standard prompt and green theme, clears the
            ' text left for printing, and disables cash-back until a new card flow enables it.
            If myBaxiTerminal IsNot Nothing Then
                With XentaUserControl
                    .StatusLabel.Text = myBaxiStandardMessage
                    .Theeme = XentaUserControl.ColorTheeme.Green
                End With
                myBaxiPrintText = ""

                UltraToolbarsManager1.Tools("Xenta.CashBack").SharedProps.Enabled = False
            End If

            If BamboraTerminal IsNot Nothing Then
                ' The idle display call runs on a worker task so a slow terminal does not block
                ' the UI thread.
                Task.Run(Sub() BamboraDisplayIdle())

                UltraToolbarsManager1.Tools("Bambora.ManualCardPayment").SharedProps.Enabled = False
            End If

            ' Kiosk mode is assumed when the cash buttons are hidden. Its info text comes from the
            ' registry, with a built-in default, and the panel is shown at its first layer.
            If Not myCashButtonsPanel.Visible And myKioskUserControl IsNot Nothing Then
                myKioskUserControl.Label1.Text = BelvoDex.Core.Tools.GetRegistryValue("Infotext", "Välj den den vara eller varor du vill handla och tryck på betala när du är klar.", "Kiosk", "BelvoDex")
                myKioskButtonsPanel.ShowLayer(0)
                myKioskButtonsPanel.Visible = True
            End If

            ' The receipt-sending timer restarts its 60-second period. The transfer timer first
            ' fires after 1 second and then every 60 seconds, so data moves soon after each
            ' receipt.
            If wwSendReciptsTimer IsNot Nothing Then wwSendReciptsTimer.Change(60000, 60000)
            If transferDataTimer IsNot Nothing Then transferDataTimer.Change(1000, 60000)

            EnableButtonsForCreditcardPayment(True, False)

            SetButtonState()

            If CashGuard IsNot Nothing Then
                ' Any amount still held by the cash machine from the previous receipt is
                ' regretted, so it does not carry into the new one.
                If CashGuardAmount <> 0 Then CashGuardRegretAll()
            End If

        Catch ex As Exception
            ' The error is reported here, and the Finally block still runs, so the UI is restored
            ' even after a partial reset.
            ErrorHandler(ex, "NewReceipt")
        Finally
            StatusbarDataPanel(False)
            SetStatusText(Nothing)
            ' The logout timer follows the checkbox, so automatic logout is re-armed only when the
            ' cashier enabled it.
            myLogoutTimer.Enabled = LogoutCheckBox.Checked
            WaitModeClose()
            ReceiptControl.UltraGrid1.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Default
            ' Processes pending window messages so the cleared grids and status bar repaint before
            ' control returns.
            Application.DoEvents()
            DebugLogg("NewReceipt Done")
            ' Windows stores tablet mode as 1 under this key. When it is set, the user is told,
            ' and End stops the process at once, skipping normal form closing.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\ImmersiveShell", "TabletMode", 0) = 1 Then
                logg("Windows körs under Tablet Mode och programmet avslutas.", "BelvoDex")
                DebugLogg("TabletMode found, quitting.")
                MsgBox("Det här programmet kan inte användas i Surfplatteläge!", MsgBoxStyle.Information, "Tablet Mode")
                End
            End If

        End Try
    End Sub
End Class
