' Connects the main sales form to an external order service, to loaded plug-ins, and to the
' table-note workflow. An order fetched by number becomes a new receipt. The form implements the
' plug-in host interface, so plug-ins can add receipt rows and payments, save and print receipts,
' and put buttons on a shared ribbon tab. AddToolbarButton2 records each plug-in button key in
' myPluginToolKeys, which is how PluginToolClick routes clicks back to active plug-ins.
' LoadPlugins must run before the toolbar methods, because it creates MainPluginManager and the
' PluginsTab they look up.
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, Plugins.IPluginHost


#Region " Vsima.Net "



    ''' <summary>
    ''' Fetches sales order no and starts a fresh receipt. It binds the receipt to the local
    ''' customer whose Number matches the order's customer number. It then adds one row for each
    ''' order line whose inventory number exists in ArticlesTable. Lines with an empty inventory
    ''' number or no matching article are skipped without notice. Any exception goes to
    ''' ErrorHandler.
    ''' </summary>
    Private Sub VismaNetGetSalesOrder(no As String)
        Try
            'Hämtar order från Visma.Net och lägger upp som kund
            If Me.VismaNetAPI Is Nothing Then Me.VismaNetAPI = New Sync.VismaNET.Api()

            ' The API object is created on first use and kept on the form for later calls; a
            ' Nothing result is treated as not found.
            Dim o = Me.VismaNetAPI.GetSalesOrder(no)

            If o Is Nothing Then
                MsgBox(String.Format("Order nummer {0} kunde inte hittas!", no), MsgBoxStyle.Information, "Hämta försäljningsorder")
                Exit Sub
            End If


            ' The new receipt is started only after the order is found, so a failed lookup leaves
            ' the receipt in progress untouched.
            NewReceipt(True)

            ' A Nothing customer number becomes an empty string, and single quotes are doubled for
            ' the SQL filter; e.g. AB'1 becomes AB''1.
            Dim tempTab = New SqlTable(ConnectionString, "CustomersTable", True, "*", String.Format("Number='{0}'", If(o.customer.number, "").Replace("'", "''")), "", False)

            ' With no matching customer, the customer globals and header are not set here, but the
            ' order lines are still added.
            If tempTab.Rows.Count > 0 Then
                myCustomerID = tempTab.Rows(0)("ID")
                Globals.CustomerOrderNumber = no
                Globals.CustomerNumber = o.customer.number
                Globals.CustomerName = tempTab.Rows(0)("Name")
                ReceiptControl.HeaderLabel.Text = tempTab.Rows(0)("Name") & vbNewLine & "Order - " & no
            End If

            For Each item In o.Lines
                If Not String.IsNullOrEmpty(item.Inventory.number) Then

                    ' DataTable.Select needs the same quote doubling; only the first matching
                    ' article row is used.
                    Dim rowArticle = ArticlesTable.Select($"Number='{item.Inventory.number.Replace("'", "''")}'")
                    If rowArticle.Length > 0 Then
                        ' The order's own quantity, unit price and discount percent are passed
                        ' along with the article row.
                        AddDataRowToGrid(rowArticle(0), item.Quantity, item.UnitPrice, True, item.DiscountPercent, "")
                    End If
                End If
            Next

            ' Rows are calculated once after all lines are in, then totals and the paid amount,
            ' then selection and button state; the totals depend on the calculated rows.
            CalcAllRows()

            SumTotalsAndRecalcPayedAmount(True)
            SelectReceiptGridRow()
            SetButtonState()

            ' Returns the ribbon to homeTab after the order is loaded.
            UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("homeTab")

        Catch ex As System.Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


    Private Sub VismaNetDeleteOrder()
        Try

        Catch ex As System.Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

#Region "Plugins"

    ''' <summary>
    ''' Makes sure a Plugins folder exists beside the executable and puts a PluginManager control on
    ''' a new tab page. Plug-ins are loaded only when at least one file matches
    ''' BelvoDex.Plugin*.DLL. The plug-in manager dialog tool is made visible whenever the method
    ''' reaches its end without error.
    ''' </summary>
    Public Sub LoadPlugins()
        WriteConsole("")
        Try
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Plugins") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Plugins")
            MainPluginManager = New PluginManager()
            With MainTabControl
                .TabPages.Add("plugins", "Pluggar")
                .TabPages(0).Controls.Add(MainPluginManager)
                MainPluginManager.Dock = DockStyle.Fill
            End With
            Dim numPlugins As Integer = 0
            ' The splash event and DoEvents let the splash screen repaint before loading starts.
            If Directory.GetFiles(My.Application.Info.DirectoryPath & "\Plugins", "BelvoDex.Plugin*.DLL").Length > 0 Then
                SplashDlg.StartUpEventLabel.AddEvent("Laddar pluggar", 0)
                Application.DoEvents()
                ' The ribbon tab that AddToolbarGroup and AddToolbarButton place the plug-ins' tools on.
                If Not UltraToolbarsManager1.Ribbon.Tabs.Exists("PluginsTab") Then UltraToolbarsManager1.Ribbon.Tabs.Add("PluginsTab").Caption = "Pluggar"
                ' PluginsTab exists before MainPluginManager.LoadPlugins runs, so any toolbar call
                ' made while loading can find it.
                numPlugins = MainPluginManager.LoadPlugins()
            End If
            Me.UltraToolbarsManager1.Tools("PluginManagerDialog").SharedProps.Visible = True
        Catch ex As Exception
            ErrorHandler(ex, "LoadPlugins")
        End Try
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Saves the current receipt as Normal, reloads its data, prints it, logs the event and starts
    ''' a new receipt, then returns CashID. If saving or reloading fails it returns 0. On an
    ''' exception, ErrorHandler runs and the function returns the default Long, 0.
    ''' </summary>
    Public Function SaveAndPrintReceipt() As Long Implements Plugins.IPluginHost.SaveAndPrintReceipt
        Try
            If SaveReceipt(ReceiptStatus.Normal) Then
                If GetReceiptData(False, False) Then
                    PrintOneReceipt(CashID, True, True, True, True, False, False, False, True, False, "", False, Nothing)
                    WriteEventLog($"Plugin har sparat kvitto nr {CashID}", EventLogEntryType.Information, 0, 0, "Kassa")
                    NewReceipt(True)
                    Return CashID
                End If
            End If
            Return 0
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.Plugins.IPluginHost.SaveAndPrintReceipt")
        End Try
    End Function

    ''' <summary>
    ''' With a non-empty articleNumber, a row is added only if ArticlesTable has that Number, and it
    ''' uses that article's ID and ArticleGroupID. An unknown number adds nothing and returns -2. An
    ''' empty articleNumber adds a free-text row with ID and group -1. Price is passed as both the
    ''' incl-VAT and excl-VAT price, with zero purchase price and discount. On an exception the
    ''' result is 0.
    ''' </summary>
    Public Function AddReceiptRow(articleNumber As String, quantity As Decimal, price As Decimal, description As String, Optional fontSize As Int32 = 8, Optional align As Integer = 0, Optional fontBold As Boolean = False) As Integer Implements Plugins.IPluginHost.AddReceiptRow
        Try

            Dim rowCash As DataRow = Nothing
            Dim articleID As Integer = -1
            Dim groupID As Integer = -1

            ' A Nothing articleNumber throws here and is caught below.
            If articleNumber.Length > 0 Then
                Dim tempTab = New SqlTable(ConnectionString, "ArticlesTable", True, "*", String.Format("Number='{0}'", articleNumber.Replace("'", "''")), "", False)
                If tempTab.Rows.Count > 0 Then
                    articleID = tempTab.Rows(0)("ID")
                    groupID = tempTab.Rows(0)("ArticleGroupID")
                    rowCash = AddRow(articleID, articleNumber, description, price, 0.00, quantity, 0.00, groupID, "", False, 0, price, fontSize, align, fontBold, Nothing, False, False, 0, "")
                End If
            Else
                rowCash = AddRow(articleID, articleNumber, description, price, 0.00, quantity, 0.00, groupID, "", False, 0, price, fontSize, align, fontBold, Nothing, False, False, 0, "")
            End If

            ' After a row is added, the grid is refreshed, that row is calculated, and then
            ' totals, the paid amount and the row selection follow in that order.
            If Not IsNothing(rowCash) Then
                Me.ReceiptControl.UltraGrid1.Refresh()
                CalcRow(rowCash, Nothing, Nothing, Nothing)
                SumTotalsAndRecalcPayedAmount(True)
                SelectReceiptGridRow()
                WriteEventLog($"Plugin har skapat en kvittorad.{vbNewLine}Varunr: {articleNumber}{vbNewLine}Beskrivning: {description}{vbNewLine}Antal: {quantity}{vbNewLine}Pris: {price}", EventLogEntryType.Information, 0, 0, "Kassa")
                Return rowCash("ID")
            Else
                Return -2
            End If
        Catch ex As Exception
            ErrorHandler(ex, "AddReceiptRow")
        End Try
    End Function

    Public WriteOnly Property MainCursor As Cursor Implements Plugins.IPluginHost.MainCursor
        Set(value As Cursor)
            Me.Cursor = value
        End Set
    End Property

    ''' <summary>
    ''' Lets a plug-in read or replace the form's main tab control, the same control LoadPlugins
    ''' puts the manager page on.
    ''' </summary>
    Public Property MainTab As TabControl Implements Plugins.IPluginHost.MainTab
        Get
            WriteConsole("")
            Return Me.MainTabControl
        End Get
        Set(value As TabControl)
            WriteConsole("")
            Me.MainTabControl = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the global connection string that the SqlTable queries in this file also use.
    ''' </summary>
    Public ReadOnly Property ConnectionString As String Implements Plugins.IPluginHost.ConnectionString
        Get
            Return Globals.ConnectionString
        End Get
    End Property
#End Region

#Region "Methods"
    Public Function MessageBox(text As String) Implements Plugins.IPluginHost.MessageBox
        MsgBox(text, , "BelvoDex 3:e partsplugin")
    End Function

    ''' <summary>
    ''' Records the amount as the Cash pay type with the plug-in's description in the form's current
    ''' currency, then recalculates the paid amount against SEK. It returns True on success; on an
    ''' exception it returns the default, False.
    ''' </summary>
    Public Function AddReceiptPayment(description As String, amount As Decimal) As Boolean Implements Plugins.IPluginHost.AddReceiptPayment
        Try
            SetPayedAmount(PayType.Cash, description, amount, myCurrency, "")
            ReCalcPayedAmount("SEK")
            WriteEventLog($"Plugin har lagt till en betalning.{vbNewLine}Betalsätt: {description}{vbNewLine}Belopp: {amount}", EventLogEntryType.Information, 0, 0, "Kassa")
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.Plugins.IPluginHost.AddReceiptPayment")
        End Try
    End Function

    ''' <summary>
    ''' Always targets the shared PluginsTab created by LoadPlugins.
    ''' </summary>
    Public Function AddToolbarButton(addToGroupKey As String, buttonKey As String, buttonCaption As String, buttonImage As Image, buttonTooltip As String) As Boolean Implements Plugins.IPluginHost.AddToolbarButton
        If Not AddToolbarButton2("PluginsTab", addToGroupKey, buttonKey, buttonCaption, buttonImage, buttonTooltip) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Creates the button tool and finds or creates the group on the given ribbon tab. It registers
    ''' the key for PluginToolClick and adds the tool to the group at large size. A missing tab
    ''' throws, is reported through ErrorHandler, and the function returns the default, False.
    ''' </summary>
    Public Function AddToolbarButton2(addToTabKey As String, addToGroupKey As String, buttonKey As String, buttonCaption As String, buttonImage As Image, buttonTooltip As String) As Boolean Implements Plugins.IPluginHost.AddToolbarButton2

        Try
            Dim newButton = CreateButtonTool(buttonKey, buttonCaption, buttonImage, buttonImage, True, Shortcut.None, buttonTooltip, True)

            With Me.UltraToolbarsManager1.Ribbon
                With .Tabs(addToTabKey)
                    Dim grp As RibbonGroup = Nothing
                    Try
                        ' A lookup of a group that does not exist throws, and the Catch then
                        ' creates that group with a placeholder caption, expecting AddToolbarGroup
                        ' to have set a real one.
                        grp = .Groups(addToGroupKey)
                    Catch ex As Exception
                        grp = .Groups.Add(addToGroupKey)
                        grp.Caption = "Caption not assigned - Use AddToolbarGroup!"
                    End Try
                    With grp
                        ' The key is registered before the tool is placed, so the click handler
                        ' recognises it as a plug-in tool.
                        myPluginToolKeys.Add(newButton.Key.ToString)
                        .Tools.AddTool(newButton.Key.ToString)
                        .PreferredToolSize = RibbonToolSize.Large
                    End With
                End With
            End With
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "Plugins.IPluginHost.AddToolbarButton")
        End Try
    End Function

    ''' <summary>
    ''' Holds the keys of toolbar tools added through AddToolbarButton2. PluginToolClick ignores
    ''' clicks on any other tool. RemoveToolbarButton hides a tool without taking its key out of
    ''' this list.
    ''' </summary>
    Private ReadOnly myPluginToolKeys As New List(Of String)

    ''' <summary>A click on a plug-in's toolbar button goes to the active plug-ins' ToolClick(key).</summary>
    Private Sub PluginToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' The form's own tools raise this same event, so they are filtered out here.
        If Not myPluginToolKeys.Contains(e.Tool.Key) Then Exit Sub
        ' Every active plug-in receives the key, so each plug-in has to ignore keys it did not
        ' add.
        For Each myPlugin In MainPluginManager.EventPluginContainer
            Try
                ' A MissingMemberException from the call is swallowed so the remaining plug-ins
                ' are still called; other exceptions leave the loop.
                If myPlugin.Active Then myPlugin.Core.ToolClick(e.Tool.Key)
            Catch ex As MissingMemberException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Adds a group with the given caption on PluginsTab. Any exception is reported through
    ''' ErrorHandler and returns False.
    ''' </summary>
    Public Function AddToolbarGroup(groupKey As String, groupCaption As String) As Boolean Implements Plugins.IPluginHost.AddToolbarGroup
        Try
            With Me.UltraToolbarsManager1.Ribbon.Tabs("PluginsTab")
                .Groups.Add(groupKey)
                .Groups(groupKey).Caption = groupCaption
            End With

            Return True
        Catch ex As Exception
            ErrorHandler(ex, "Plugins.IPluginHost.AddToolbarGroup")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Hides the tool rather than deleting it, so its key stays registered. A failed lookup, or a
    ''' tool that is not a ButtonTool, returns False without being reported.
    ''' </summary>
    Public Function RemoveToolbarButton(buttonKey As String) As Boolean Implements Plugins.IPluginHost.RemoveToolbarButton
        Try
            With CType(Me.UltraToolbarsManager1.Tools(buttonKey), ButtonTool)
                .SharedProps.Visible = False
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function RemoveToolbarGroup(groupKey As String) As Boolean Implements Plugins.IPluginHost.RemoveToolbarGroup
        Try
            'No support of removing ribbon group
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "Plugins.IPluginHost.RemoveToolbarGroup")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows or hides the status bar data panel; any exception is ignored.
    ''' </summary>
    Public Sub ShowDataStatusbar(Optional visible As Boolean = False) Implements Plugins.IPluginHost.ShowDataStatusbar
        Try
            StatusbarDataPanel(visible)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passes the arguments straight to AddRow, with False, False, 0 and an empty string fixed for
    ''' AddRow's last four parameters. Unlike AddReceiptRow, it does not refresh the grid,
    ''' recalculate totals or log, and the caller gets the DataRow itself.
    ''' </summary>
    Public Function AddReceiptDatRow(articleID As Integer, number As String, description As String, sellPriceInclVat As Decimal, purchasePriceExclVat As Decimal, quantity As Decimal, discount As Decimal, groupID As Integer, Optional ByVal unitIdOrString As Object = "", Optional ByVal refund As Boolean = False, Optional salesAccountNumber As Integer = 0, Optional sellPriceExclVat As Decimal = 0.00, Optional fontSize As Integer = 8, Optional fontAlign As Integer = 0, Optional fontBold As Boolean = False, Optional ByRef table As SqlTable = Nothing, Optional isCombiDiscount As Boolean = False) As System.Data.DataRow Implements Plugins.IPluginHost.AddReceiptDatRow
        Return AddRow(articleID, number, description, sellPriceInclVat, purchasePriceExclVat, quantity, discount, groupID, unitIdOrString, refund, salesAccountNumber, sellPriceExclVat, fontSize, fontAlign, fontBold, table, False, False, 0, "")

    End Function

    Public Function CreateBongs(cashID As Long, Optional deviceToken As String = "", Optional category As String = "") As Boolean Implements Plugins.IPluginHost.CreateBongs

    End Function

    ''' <summary>
    ''' Returns whatever text the receipt printer combo box currently shows.
    ''' </summary>
    Public ReadOnly Property ReceiptPrinterName As String Implements Plugins.IPluginHost.ReceiptPrinterName
        Get
            Return ReceiptPrinterComboBox.Text
        End Get
    End Property

    ''' <summary>
    ''' Reads OrgNumber from the first ClientTable row; an empty ClientTable throws.
    ''' </summary>
    Public ReadOnly Property ClientCorporateNumber As String Implements Plugins.IPluginHost.ClientCorporateNumber
        Get
            Return ClientTable.Rows(0)("OrgNumber").ToString()
        End Get
    End Property
#End Region

#End Region

#Region "Sync Sparakvittot"

    ''' <summary>
    ''' Closes the barcode scanner's serial port while the dialog is up, if it was open. The
    ''' dialog's result selects one path: send in a background task, mark the active history row as
    ''' sent, or keep the account number for a later send.
    ''' </summary>
    Private Sub SendReceiptToSparakvittot(number As Long)
        Dim barCodeScannerPortWasOpen As Boolean = myBarCodeScannerSerialPort.IsOpen
        Try
            If barCodeScannerPortWasOpen Then myBarCodeScannerSerialPort.Close()
            Logg("Visar dialog för Sparakvittot", "BelvoDex")
            ' This field is shared with SendSparakvittotThread, and it is given the receipt number
            ' only on the background path.
            mySparakvittotReceiptNumber = 0
            Dim newDialog As New SparakvittotGuideDialog(barCodeScannerPortWasOpen)
            With newDialog
                .ReceiptNumber = number
                .ClientOrgNumber = ClientTable.Rows(0)("OrgNumber")
                .CashierID = GetRegistryValue("CashierID", 1, "Cash", "BelvoDex")
                'If number = 0, det är en bonglapp, och bara en bonglapp. Förutsättningen kan senare ändras till att bonglapp även kopplas till annat. 
                If RowsTable.Rows.Count > 0 Or number = 0 Then .DontSendNow = True
                ' DontSendNow is preset when the receipt still has rows or number is 0, before the
                ' dialog opens.
                .ShowDialog(Me)
                If .SendInBackground Then
                    DebugLogg("Send to Sparakvittot in background")
                    mySparakvittotReceiptNumber = number
                    ' The send runs on a background task, so the form does not wait for it to
                    ' finish before continuing.
                    Threading.Tasks.Task.Run(Sub()
                                                 ' Errors inside the task are reported through
                                                 ' ErrorHandler from the task's thread.
                                                 SendSparakvittotThread()
                                             End Sub)
                ElseIf .Sent Then
                    DebugLogg("Sent to Sparakvittot")
                    ' Only while the History tab is active does the active history row get the
                    ' logo as its Sparakvittot cell background.
                    If Me.FileUltraTabControl.Tabs("History").Active Then
                        Dim historyTabGridRow As UltraGridRow = Me.myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow
                        If Not historyTabGridRow Is Nothing Then ' if Selected row is not nothing, means if a row is selected
                            historyTabGridRow.Cells("Sparakvittot").Appearance.ImageBackground = My.Resources.sparakvittot_logo_32px
                        End If
                    End If
                ElseIf .DontSendNow Then
                    DebugLogg("Send later to Sparakvittot")
                    ' Keeps the typed account number for a later send.
                    mySparakvittotAccountNumber = .AccountTextBox.Text
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "SendReceiptToSparakvittot")
        Finally
            ' Reopened only if it was open before, so the port ends in the state it started in,
            ' even after an error.
            If barCodeScannerPortWasOpen Then myBarCodeScannerSerialPort.Open()
        End Try
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and sends the receipt number stored by SendReceiptToSparakvittot,
    ''' using the global auth GUID and connection string. A False result from Send only skips the
    ''' debug log entry.
    ''' </summary>
    Private Sub SendSparakvittotThread()
        Try
            DebugLogg("Send to Sparakvittot")
            Dim newReceiptObject As New Sparakvittot.Receipt(Globals.WebServiceAuthGuid, Globals.ConnectionString)
            If newReceiptObject.Send(mySparakvittotReceiptNumber) Then
                DebugLogg("Sent to Sparakvittot")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "SendSparakvittotThread")
        End Try
    End Sub

#End Region

#Region "Iphone"
    Private Sub UpdateIphoneBalance()
        Try
            ' Errors from the user control are reported through ErrorHandler rather than thrown to
            ' the caller.
            myIphoneUserControl.UpdateIphoneBalance()
        Catch ex As System.Exception
            ErrorHandler(ex, "MainForm.UpdateIphoneBalance")
        End Try
    End Sub

#End Region

#Region "Table notes"

    ''' <summary>
    ''' Resets the table button control, shows it and brings it to the front. For an open table
    ''' whose CashTable row has a positive TableNumber, it passes that number and a flag. The flag
    ''' is True when the unchanged table has more than one row, or one row with Quantity above 1.
    ''' E.g. two rows with myTableHasChanged False gives True; one row of quantity 1 gives False.
    ''' </summary>
    Private Sub ShowTableButtonUserControl()
        Try
            With TableButtonUserControl
                .Instruction = ""
                .Visible = True
                .ButtonState = TableButtonUserControl2.SelectedButton.None
                .BringToFront()
                If myTableNumber > 0 Then
                    If CashTable.Rows.Count > 0 Then
                        If CashTable.Rows(0)("TableNumber") IsNot DBNull.Value Then
                            If CashTable.Rows(0)("TableNumber") > 0 Then
                                .SetTableNumber(CashTable.Rows(0)("TableNumber"), IIf(((RowsTable.Rows.Count > 1) AndAlso Not (myTableHasChanged)) OrElse ((RowsTable.Rows.Count > 0) AndAlso (RowsTable.Rows(0)("Quantity") > 1) AndAlso Not (myTableHasChanged)), True, False))
                            End If
                        End If
                    End If
                    .Instruction = ""
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "ShowTableButtonUserControl")
        End Try
    End Sub

    ''' <summary>
    ''' Saves any receipt in progress as Normal and starts a new receipt. It then sets the table
    ''' number with state 1, saves that empty receipt as Parked to open the table, and starts
    ''' another new receipt. The table fields are set between the first NewReceipt and the Parked
    ''' save.
    ''' </summary>
    Private Sub TableButtonUserControl_AddTable(tableNumber As Decimal) Handles TableButtonUserControl.AddTable
        Try
            If RowsTable.Rows.Count > 0 Then
                SaveReceipt(ReceiptStatus.Normal)
            End If

            NewReceipt(True)

            myTableNumber = tableNumber
            myTableState = 1
            SaveReceipt(ReceiptStatus.Parked)
            NewReceipt(True)
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.TableButtonUserControl.AddTable")
        End Try
    End Sub

    Private Sub TableButtonUserControl_MoveTable(fromTableNumber As Decimal, toTableNumber As Decimal) Handles TableButtonUserControl.MoveTable, PinchosTableButtonUserControl.MoveTable
        Try
            StatusbarDataPanel(True)
            ' Table numbers can be decimal, so a comma separator from the current culture becomes
            ' a point for SQL; e.g. 12,5 becomes 12.5. Only CashTable rows with State 3 are
            ' matched.
            Dim fromTable As New SqlTable(ConnectionString, "CashTable", True, "*", $"State=3 AND TableNumber={fromTableNumber.ToString.Replace(",", ".")}", "", False)
            Dim toTable As New SqlTable(ConnectionString, "CashTable", True, "*", $"State=3 AND TableNumber={toTableNumber.ToString.Replace(",", ".")}", "", False)
            ' When the target table already has a receipt, the cashier is asked whether to merge.
            ' On Yes, every row of the source receipt is moved to the target receipt's CashID, and
            ' the source receipt is cancelled.
            If toTable.Rows.Count > 0 Then
                'Move to table has rows. Join tables notes.
                Dim moveYesNoCancel As New YesNoCancelDialog
                With moveYesNoCancel
                    .Text = "Bekräfta"
                    .TextLabel.Text = $"{vbNewLine}Bord {Globals.DecimalToIntegerIfNoDecimal(toTableNumber)} innehåller redan varor!{vbNewLine}{vbNewLine}Vill du slå ihop dessa två bord?"
                    .ErrorUltraButton.Visible = False
                    .Height = 220
                    If .ShowDialog(Me) = DialogResult.Yes Then
                        RunSqlQuery($"UPDATE CashRowsTable SET CashID={toTable.Rows(0)("ID")} WHERE CashID={fromTable.Rows(0)("ID")}")
                        CancelReceipt(fromTable.Rows(0)("ID"))
                        NewReceipt(True)
                    End If
                End With
            Else
                'Move to table has no rows.
                If fromTable.Rows.Count > 0 Then
                    ' Otherwise the source receipt's TableNumber is changed and saved,
                    ' myTableNumber follows it, and a bong is printed for the moved table. With no
                    ' source receipt nothing happens.
                    fromTable.Rows(0)("TableNumber") = toTableNumber
                    fromTable.Save(True)
                    myTableNumber = toTableNumber
                    SaveAndPrintBongForTablenoteAndPinchos()
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.TableButtonUserControl.MoveTable")
        Finally
            ' The status panel is hidden even after an error.
            StatusbarDataPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the first CashTable row with this table number and TableState above 0 as the current
    ''' receipt. The header reads Take away when TableState is 2, and the translated Table word
    ''' otherwise. Number, code and state are copied into the form fields. myTableHasChanged is
    ''' cleared last, so ShowTableButtonUserControl sees the table as unchanged.
    ''' </summary>
    Private Sub TableButtonUserControl_OpenTable(tableNumber As Decimal) Handles TableButtonUserControl.OpenTable, PinchosTableButtonUserControl.OpenTable
        Try
            StatusbarDataPanel(True)
            ' CashTable is replaced as the form's current table here, before OpenParkedReceipt
            ' uses its ID.
            CashTable = New SqlTable(ConnectionString, "CashTable", True, "*", $"TableNumber={tableNumber.ToString.Replace(",", ".")} AND TableState>0", "", False)
            If CashTable.Rows.Count > 0 Then
                OpenParkedReceipt(CashTable.Rows(0)("ID"), "")
                ReceiptControl.HeaderLabel.Text = $"{IIf(CashTable.Rows(0)("TableState") = 2, "Take away", Globals.Translate("Table"))} {Globals.DecimalToIntegerIfNoDecimal(CashTable.Rows(0)("TableNumber"))}"
                myTableNumber = CashTable.Rows(0)("TableNumber")
                ' A DBNull TableCode makes CInt throw, and ErrorHandler reports it.
                myTableCode = CInt(CashTable.Rows(0)("TableCode"))
                myTableState = CInt(CashTable.Rows(0)("TableState"))
                SetButtonState()
                myTableHasChanged = False
                ' The table buttons make way for the item buttons.
                TableButtonUserControl.Visible = False
                PinchosTableButtonUserControl.Visible = False
            Else
                MsgBox("Bordsnummret du angav finns inte som ett öppet bord", MsgBoxStyle.Information, "Öppna nota")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.TableButtonUserControl.OpenTable")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Parks the receipt, then prints bongs for CashID. The PINCHOS routine is used if that license
    ''' app is present, otherwise BongsCreate if TABLENOTE is present. With neither, only the
    ''' parking happens. A new receipt starts afterwards.
    ''' </summary>
    Private Sub TableButtonUserControl_PrintBong(tableNumber As Decimal) Handles TableButtonUserControl.PrintBong, PinchosTableButtonUserControl.PrintBong
        Try
            ParkReceipt(False)
            If LicenseInfo.IsAppPresent("PINCHOS") Then
                PinchosCreateBongsFromCashRows(CashID)
            ElseIf LicenseInfo.IsAppPresent("TABLENOTE") Then
                BongsCreate(CashID, "", "")
            End If
            NewReceipt(True)
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.TableButtonUserControl.PrintBong")
        End Try
    End Sub

    ''' <summary>
    ''' Saves as Parked rather than Normal, reloads the data and prints it with the proforma header
    ''' text, then starts a new receipt. It differs from SaveAndPrintReceipt in the parked status,
    ''' the second GetReceiptData argument and the header text.
    ''' </summary>
    Private Sub TableButtonUserControl_Proforma() Handles TableButtonUserControl.Proforma, PinchosTableButtonUserControl.Proforma
        Try
            If SaveReceipt(ReceiptStatus.Parked) Then
                If GetReceiptData(False, True) Then
                    PrintOneReceipt(CashID, True, True, True, True, False, False, False, True, False, "PROFORMA - BETALNING EJ MOTTAGEN", False, Nothing)
                    NewReceipt(True)
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.TableButtonUserControl.Proforma")
        End Try
    End Sub

#End Region


End Class
