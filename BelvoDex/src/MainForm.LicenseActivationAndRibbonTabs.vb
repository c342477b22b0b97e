' Builds the window title from the licensed integrations and the loaded client, runs the licence
' activation and renewal dialogs, and drives the ribbon: which tabs and tools may open, which
' FileUltraTabControl page follows a ribbon tab, and which keyboard shortcuts are live. The
' before-selection handlers veto tab and tool changes while the card terminal is in use, when
' UserHasAccess refuses, or when an expired PINCHOS licence blocks a tab. The after-selection
' handler then switches the page, loads data and sets shortcuts. The logout timer is stopped on
' every tab change that reaches it and is re-armed only in its Case Else branch. Both licence
' dialogs end by calling GetLicense and then CheckLicense.
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core
Imports BelvoDex.Plugins
Imports BBS.BAXI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements IPluginHost

#Region " Membervariables "

#End Region

    ''' <summary>
    ''' When several integrations are licensed, the last matching check wins, so VISMAADMIN outranks
    ''' all the others. A null licence, a null ClientTable or any error gives the plain "BelvoDex
    ''' Kassa" title.
    ''' </summary>
    Private Function GetMyTitle() As String
        Try
            ' The default " - " is kept when none of the integration keys below is licensed, so
            ' the title then reads application name, dash, client name and org number.
            Dim sproduct As String = " - "
            If LicenseInfo Is Nothing Then GetMyTitle = "BelvoDex Kassa" : Exit Function
            If LicenseInfo.IsAppPresent("FORTNOX") Then sproduct = " med integration till Fortnox - "
            If LicenseInfo.IsAppPresent("FORTNOXLIGHT") Then sproduct = " med integration till Fortnox Byrå - "
            If LicenseInfo.IsAppPresent("VBS") Then sproduct = " med integration till Visma Business - "
            If LicenseInfo.IsAppPresent("NAV2015") Then sproduct = " med integration till Microsoft Dynamics NAV - "
            If LicenseInfo.IsAppPresent("EEKONOMI") Then sproduct = " med integration till Visma eEkonomi - "
            If LicenseInfo.IsAppPresent("VISMANET") Then sproduct = " med integration till Visma.net Financials - "
            If LicenseInfo.IsAppPresent("VISMAADMIN") Then sproduct = " med integration till Visma Administration  - "
            ' And, not AndAlso, is used, so all three conditions are evaluated. When they all
            ' hold, the title names the meeting number instead of the client and the integration
            ' text built above is ignored.
            If LicenseInfo.IsAppPresent("WWATCH2") And ClientOrgNumberTextBox.Text = "556165-9565" And wwMeetingID > 0 Then
                Return String.Format("{0} Möte: {1} ", GetApplicationName, wwMeetingNumber)
            Else
                ' Example: with sproduct " - ", Name "Shop" and OrgNumber "Demobolaget", the
                ' format gives the application name, " - ", "Shop" and an empty fourth part. A
                ' ClientTable with no rows fails on Rows(0) and ends in the catch below.
                If ClientTable IsNot Nothing Then GetMyTitle = String.Format("{0} {1} {2} {3}", GetApplicationName, sproduct, ClientTable.Rows(0).Item("Name"), IIf(ClientTable.Rows(0).Item("OrgNumber") = "Demobolaget", "", ClientTable.Rows(0).Item("OrgNumber"))) Else GetMyTitle = "BelvoDex Kassa"
            End If
        Catch ex As Exception
            ErrorHandler(ex, "GetMyTitle")
            GetMyTitle = "BelvoDex Kassa"
        End Try
    End Function

    ''' <summary>
    ''' Offers licence renewal only when the invoice web service reports no overdue invoice for this
    ''' licence key. A failing service call goes to ErrorHandler and no dialog is shown.
    ''' </summary>
    Private Sub ShowLicensePaymentDialog()
        Try
            Dim InvoiceWS As New wsInvoice.Invoice
            'Kolla om licensen har forfallna invoices
            Dim result As Boolean = InvoiceWS.CheckIfCustomerHasOverduedInvoices("F111C79E-FEB1-473D-AF68-028E28149405", LicenseInfo.LicenseKey)

            ' An overdue invoice stops the flow here with an information box, so the renewal
            ' dialog is never opened for that licence.
            If result = True Then
                MsgBox("Den här licensen har en förfallen faktura och en ny abonnemangsfaktura kan inte tas ut förrän den är betald.", vbInformation, "Förfallen faktura")
                Exit Sub
            End If

            Logg("Visar dialog för förlängning av licens", "BelvoDex")
            Dim LicensePaymentGuideDialog As New LicensePaymentGuideDialog4
            ' Only an OK result reloads and rechecks the licence. Cancelling leaves the current
            ' licence state untouched.
            If LicensePaymentGuideDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                GetLicense()
                CheckLicense()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ShowLicensePaymentDialog")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the activation guide and decides whether the program may keep running. After OK, a
    ''' valid licence continues, or opens the client dialog first when no connection string exists.
    ''' An invalid licence exits when LicenseValid is False. A cancelled guide exits only when no
    ''' licence was ever loaded.
    ''' </summary>
    Private Sub LicenseActivate()
        Try
            Logg("Visar dialog för aktivering", "BelvoDex")
            Dim ActivationGuideDialog As New BelvoDex.ActivationGuideDialog
            With ActivationGuideDialog
                If ActivationGuideDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    GetLicense()
                    If CheckLicense() Then
                        'Visa klientfönstret om klienten inte finns
                        If ConnectionString.Length = 0 Then
                            ShowClientDialog(False)
                        End If
                    Else    'Avsluta programet om inte licensen är valid
                        If LicenseValid = False Then
                            Application.Exit()
                        End If
                    End If
                Else
                    ' Cancelling while a licence is already loaded keeps the program open. Only a
                    ' missing licence ends it.
                    If LicenseInfo Is Nothing Then
                        Application.Exit()
                    End If
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "LicenseActivate")
        End Try
    End Sub

    ''' <summary>
    ''' Reacts after a ribbon tab has been selected. It resets shared state, re-enables only that
    ''' tab's shortcuts, shows the matching FileUltraTabControl page and loads its data.
    ''' </summary>
    Private Sub UltraToolbarsManager1_AfterRibbonTabSelected(sender As Object, e As Infragistics.Win.UltraWinToolbars.RibbonTabEventArgs) Handles UltraToolbarsManager1.AfterRibbonTabSelected
        Core.Tools.WriteConsole("")
        Try
            ' The timer is stopped on every tab change and is re-enabled only in the Case Else
            ' branch. The editor value is in seconds, so 300 gives an interval of 300000 ms.
            With myLogoutTimer
                .Enabled = False
                .Interval = LogoutAfterSecondsUltraNumericEditor.Value * 1000
            End With

            If myDesignStateButtonTool.Checked Then myDesignStateButtonTool.Checked = False

            ' A null tab leaves the timer disabled and skips every step below.
            If e.Tab Is Nothing Then Exit Sub
            If myResultStatusPanel1 IsNot Nothing Then myResultStatusPanel1.Text = ""
            SetStatusText(Nothing)

            ' All tab shortcuts are cleared first and then set again only for the active tab.
            ' Articles and customers can then share Ctrl+N, Ctrl+S, Ctrl+Z and F5 without
            ' clashing, and F5 on the till's tab reaches MainForm_KeyDown.
            UltraToolbarsManager1.Tools("tabArticle.New").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("tabArticle.Undo").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("tabArticle.Refresh").SharedProps.Shortcut = Shortcut.None

            UltraToolbarsManager1.Tools("tabCustomers.New").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("tabCustomers.Save").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("tabCustomers.Undo").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("tabCustomers.Refresh").SharedProps.Shortcut = Shortcut.None

            UltraToolbarsManager1.Tools("tabHistory.Refresh").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("Bong.Refresh").SharedProps.Shortcut = Shortcut.None
            UltraToolbarsManager1.Tools("Valnonia.Refresh").SharedProps.Shortcut = Shortcut.None

            DebugLogg("Entering Ribbon Tab " & e.Tab.Key)

            ' Leaving the File tab clears the settings toggle, so a later visit to the File tab
            ' opens the File page rather than Settings.
            If e.Tab.Key <> "FileTab" Then mySettingsStateButtonTool.Checked = False
            Select Case e.Tab.Key
                Case "FileTab"
                    If myFlashFileTabInRedTimer IsNot Nothing Then StopFlashFileTabInRed()
                    ' With the settings toggle still checked, the Settings page opens. If its
                    ' magnetic card sub tab is already selected, that data is fetched again,
                    ' because ActiveTabChanging does not fire when that tab is not changing.
                    If mySettingsStateButtonTool.Checked Then
                        With FileUltraTabControl.Tabs("Settings")
                            .Active = True
                            .Selected = True
                        End With
                        If SettingsUltraTabControl.SelectedTab.Key = "MagneticCard" Then
                            myMagneticCardUserControl.GetData()
                        End If
                    Else
                        With FileUltraTabControl.Tabs("File")
                            .Active = True
                            .Selected = True
                        End With
                    End If
                Case "HistoryTab"
                    'Set history tab
                    With FileUltraTabControl.Tabs("History")
                        .Active = True
                        .Selected = True
                    End With

                    UltraToolbarsManager1.Tools("tabHistory.Refresh").SharedProps.Shortcut = Shortcut.F5

                    ' When the customer control is showing history, the grid is left alone.
                    If Not CustomerUserControlShowsHistory Then
                        If HistoryTodayStateButtonTool.Checked Or HistoryTodayAllStateButtonTool.Checked Then
                            'Check id in the first row, it the receipt isn't in the currently in the grid
                            Dim dt As DataTable
                            ' Reads only the newest CashTable ID, so the check costs one row
                            ' instead of a full grid reload.
                            dt = New BelvoDex.Core.SqlTable(ConnectionString, "CashTable", "SELECT TOP 1 ID FROM CashTable ORDER BY ID DESC", False)
                            If dt.Rows.Count > 0 Then
                                Dim reloadhistorygrid As Boolean = True

                                Dim activeRow As Infragistics.Win.UltraWinGrid.UltraGridRow = myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow
                                If activeRow IsNot Nothing Then
                                    Try
                                        ' The Object comparison is late bound. If it throws, for
                                        ' example on a missing ID cell, the catch leaves
                                        ' reloadhistorygrid True and the grid is reloaded.
                                        If dt.Rows(0).Item(0) = activeRow.Cells("ID").Value Then
                                            reloadhistorygrid = False
                                        End If
                                    Catch ex As Exception
                                        Debug.Print(ex.Message)
                                    End Try
                                End If

                                If reloadhistorygrid Then
                                    HistoryGridRefreshGrid()
                                End If
                            End If
                        End If
                    End If

                Case "ArticlesTab"
                    With FileUltraTabControl.Tabs("Articles")
                        .Active = True
                        .Selected = True
                    End With

                    UltraToolbarsManager1.Tools("tabArticle.New").SharedProps.Shortcut = Shortcut.CtrlN
                    UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps.Shortcut = Shortcut.CtrlS
                    UltraToolbarsManager1.Tools("tabArticle.Undo").SharedProps.Shortcut = Shortcut.CtrlZ
                    UltraToolbarsManager1.Tools("tabArticle.Refresh").SharedProps.Shortcut = Shortcut.F5
                    ' The grid is loaded only when it is empty and the New tool is visible. A
                    ' filled grid keeps its rows and filter between visits.
                    If myArticlesUserControl.FilterGrid.RowCount = 0 And UltraToolbarsManager1.Tools("tabArticle.New").SharedProps.Visible Then
                        myArticlesUserControl.RefreshGrid()
                    End If

                    If LicenseInfo.IsAppPresent("NAV2015") Then
                        ' The stock label shows the NAV location code read from the registry, or
                        ' plain text when the value is empty.
                        Dim myLocationCode As String = Core.Tools.GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex")
                        myArticlesUserControl.StockLabel.Text = IIf(myLocationCode.Length > 0, String.Format("Antal i lager {0}:", myLocationCode), "Antal i lager:")
                    End If

                    myArticlesUserControl.WeightArticleUltraCheckEditor.Visible = (LicenseInfo.IsAppPresent("STATHMOS"))

                    myArticlesUserControl.UltraTabControl1.Tabs("LunchBong").Visible = LicenseInfo.IsAppPresent("LUNCHBONG")

                    ' Selecting the whole filter text before focusing lets the next keystroke
                    ' replace the old filter instead of appending to it.
                    If myArticlesUserControl.FilterGrid.FilterTextBox.TextLength > 0 Then
                        myArticlesUserControl.FilterGrid.FilterTextBox.SelectionStart = 0
                        myArticlesUserControl.FilterGrid.FilterTextBox.SelectionLength = myArticlesUserControl.FilterGrid.FilterTextBox.TextLength
                        myArticlesUserControl.FilterGrid.FilterTextBox.Focus()
                    End If

                Case "StatTab"
                    With FileUltraTabControl.Tabs("Stat")
                        .Active = True
                        .Selected = True
                    End With
                    ' The chart and grid hidden in BeforeRibbonTabSelected are left to
                    ' GetStatistics.
                    GetStatistics()
                Case "BongTab"
                    With FileUltraTabControl.Tabs("Bongs")
                        .Active = True
                        .Selected = True
                    End With
                    UltraToolbarsManager1.Tools("Bong.Refresh").SharedProps.Shortcut = Shortcut.F5
                    With myBongTabUserControl
                        ' Filters are added before RefreshGrid(0), so the reload runs with the
                        ' filters in place.
                        .AddFilters()
                        .RefreshGrid(0)
                    End With
                Case "PinchosRibbonTab"
                    With FileUltraTabControl.Tabs("Pinchos")
                        .Active = True
                        .Selected = True
                    End With
                Case "CustomersTab"
                    With FileUltraTabControl.Tabs("Customers")
                        .Active = True
                        .Selected = True
                    End With

                    UltraToolbarsManager1.Tools("tabCustomers.New").SharedProps.Shortcut = Shortcut.CtrlN
                    UltraToolbarsManager1.Tools("tabCustomers.Save").SharedProps.Shortcut = Shortcut.CtrlS
                    UltraToolbarsManager1.Tools("tabCustomers.Undo").SharedProps.Shortcut = Shortcut.CtrlZ
                    UltraToolbarsManager1.Tools("tabCustomers.Refresh").SharedProps.Shortcut = Shortcut.F5

                    ' The customer control always opens on its first sub tab, whatever was
                    ' selected on the last visit.
                    myCustomersUserControl.UltraTabControl1.Tabs(0).Selected = True

                    ' ReloadGrid runs first when there is no table, so the row count below has a
                    ' table to read. An empty table then triggers RefreshGrid.
                    If myCustomersUserControl.FilterGrid.Table Is Nothing Then
                        myCustomersUserControl.ReloadGrid()
                    End If

                    If myCustomersUserControl.FilterGrid.Table.Rows.Count = 0 Then
                        myCustomersUserControl.RefreshGrid()
                    End If

                    If LicenseInfo.IsAppPresent("NAV2015") Then
                        myCustomersUserControl.FilterGrid.FilterTextBox.Focus()
                    End If
                ' The Help tab switches no page and leaves the logout timer stopped.
                Case "HelpTab"
                ' Every other key, HomeTab included, lands on the Sale page. Only here is the
                ' logout timer re-armed, and only when LogoutCheckBox is checked.
                Case Else
                    If e.Tab.Key = "ValnoniaRibbonTab" Then UltraToolbarsManager1.Tools("Valnonia.Refresh").SharedProps.Shortcut = Shortcut.F5
                    'Reset Logout timer
                    myLogoutTimer.Enabled = LogoutCheckBox.Checked
                    With FileUltraTabControl.Tabs("Sale")
                        .Active = True
                        .Selected = True
                    End With
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "UltraToolbarsManager1_AfterRibbonTabSelected")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a ribbon tab changes and cancels the change in three cases: while the card
    ''' terminal is in use, when an expired PINCHOS licence blocks the tab, or when UserHasAccess
    ''' refuses the tab's access key.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeRibbonTabSelected(sender As Object, e As Infragistics.Win.UltraWinToolbars.BeforeRibbonTabSelectedEventArgs) Handles UltraToolbarsManager1.BeforeRibbonTabSelected
        Core.Tools.WriteConsole("")
        Try
            ' Any tab change is refused while a card payment is running, and the checks below are
            ' skipped.
            If myUseCardTerminal Then
                e.Cancel = True
                Exit Sub
            End If
            If e.Tab Is Nothing Then Exit Sub
            Try
                ' Errors here, such as LicenseInfo being Nothing, are swallowed, so the access
                ' checks below still run.
                If LicenseInfo.IsAppPresent("PINCHOS") And LicenseInfo.EndDate < Now.Date Then
                    Select Case e.Tab.Key
                        Case "HomeTab" : e.Cancel = True
                        Case "ArticlesTab" : e.Cancel = True
                        Case "PinchosRibbonTab" : e.Cancel = True
                    End Select
                End If
            Catch ex2 As Exception

            End Try

            Select Case e.Tab.Key
                Case "FileTab"
                    If Not UserHasAccess("showFileTab", True) Then e.Cancel = True
                Case "ArticlesTab"
                    If Not UserHasAccess("showArticlesTab", True) Then e.Cancel = True
                Case "HistoryTab"
                    If Not UserHasAccess("showHistoryTab", True) Then e.Cancel = True
                    ' The history mode flag is cleared even when access is denied and the change
                    ' is cancelled.
                    myIsInHistoryMode = False
                Case "StatTab"
                    If Not UserHasAccess("showStatTab", True) Then e.Cancel = True
                    ' The chart and grid are hidden even when the change is cancelled.
                    UltraChart1.Visible = False
                    StatUltraGrid.Visible = False
                Case "CustomersTab"
                    If Not UserHasAccess("showCustomersTab", True) Then e.Cancel = True
                Case "BongTab"
                    If Not UserHasAccess("showBongTab", True) Then e.Cancel = True
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "UltraToolbarsManager1_BeforeRibbonTabSelected")
        End Try
    End Sub

    Private Sub SettingsUltraTabControl_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles SettingsUltraTabControl.ActiveTabChanged
        Try
            'Annars blir namnet i listboxen "försvagat"
            e.Tab.TabPage.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fetches magnetic card data as that settings tab becomes active. The File tab path in
    ''' AfterRibbonTabSelected covers the case where the tab is already active.
    ''' </summary>
    Private Sub SettingsUltraTabControl_ActiveTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs) Handles SettingsUltraTabControl.ActiveTabChanging
        Try
            Select Case e.Tab.Key
                Case "MagneticCard"
                    myMagneticCardUserControl.GetData()
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' While the card terminal is in use, every toolbar tool is refused except those whose key
    ''' contains "Xenta". The match is case sensitive, and any error here is swallowed.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolActivate(sender As Object, e As CancelableToolEventArgs) Handles UltraToolbarsManager1.BeforeToolActivate
        Try
            'Don´t cancel any buttons belongs to automatic Xenta terminal cards
            If e.Tool.Key.Contains("Xenta") Then Exit Sub

            If myUseCardTerminal Then e.Cancel = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Trims the ribbon's built-in context menu and replaces it with the form's own menus for the
    ''' Euro tool, the screen tool and the per-user tools, each shown at the mouse position.
    ''' </summary>
    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(sender As Object, e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        Core.Tools.WriteConsole("")
        Try
            ' These three built-in items are hidden for every tool, including tools that get no
            ' custom menu.
            e.ShowMinimizeRibbonMenuItem = False
            e.ShowQuickAccessToolbarPositionMenuItem = False
            e.ShowQuickAccessToolbarAddRemoveMenuItem = False

            If e.Tool IsNot Nothing AndAlso e.Tool.Key IsNot Nothing Then
                If e.Tool.Key = "tabHome.Euro" Then
                    Dim u As Infragistics.Win.UIElement = Nothing
                    u = e.Tool.UIElement
                    ' The menu appears only when the tool has a UI element on screen.
                    If u IsNot Nothing Then
                        EuroContextMenuStrip.Show(New Point(Control.MousePosition.X, Control.MousePosition.Y))
                    End If
                ElseIf e.Tool.Key = "tabFile.Screen" Then
                    Dim u As Infragistics.Win.UIElement = Nothing
                    u = e.Tool.UIElement
                    If u IsNot Nothing Then
                        ExternalScreenSettingsToolStripMenuItem.Enabled = False
                        ' Maximize is enabled only while the screen toggle is checked, and the
                        ' settings item is always disabled from this menu.
                        ExternalScreenMaximizeToolStripMenuItem.Enabled = myScreenStateButtonTool.Checked
                        ExternalScreenContextMenuStrip.Show(New Point(Control.MousePosition.X, Control.MousePosition.Y))
                    End If
                ElseIf e.Tool.Key.Length > 12 Then
                    If e.Tool.Key.Substring(0, 12) = "mnuUser.User" Then
                        myClickedUserID = e.Tool.Key.Replace("mnuUser.User", "")
                        Dim u As Infragistics.Win.UIElement = Nothing
                        u = e.Tool.UIElement
                        If u IsNot Nothing Then
                            UsersContextMenuStrip.Show(New Point(Control.MousePosition.X, Control.MousePosition.Y))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "UltraToolbarsManager1_BeforeToolbarListDropdown")
        End Try
    End Sub

    Private Sub UltraToolbarsManager1_PropertyChanged(sender As Object, e As Infragistics.Win.PropertyChangedEventArgs) Handles UltraToolbarsManager1.PropertyChanged
        Try

        Catch ex As Exception

        End Try
    End Sub

End Class
