' Builds MainForm's toolbar tools, status bar panels, home-screen button panels, barcode scanner
' port and statistics chart and grid, using form fields that other parts of the form read later.
' InitializeButtons fills the shared myCashButtonsFunctionID collection and stacks several docked
' panels in one client area, leaving only the cash button panel visible. The status bar keeps
' references to its text panels so other code can write to them. InitializeStatistics sizes the
' chart from the grid's top edge, and InitializeStatUltraGrid matches the chart's width to the
' grid, so both depend on the grid already being laid out.
Imports System.IO.Ports
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.UltraChart.Shared.Styles
Imports BelvoDex.Core
Imports BelvoDex.Pos
Imports BelvoDex.Plugins
Imports BBS.BAXI
Imports BelvoDex.CashGuard
Imports BelvoDex.Common
Imports System.Timers
Imports BelvoDex.Sync
Imports Infragistics.Win

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements IPluginHost
#Region " Members "
#Region "Used by plugsin"
    Public Shared myCashButtonsFunctionID As Collection

#End Region


    ''' <summary>
    ''' Checks if a user with given id exists in table tblUsers
    ''' </summary>
    ''' <param name="id">The id to search for</param>
    ''' <returns>Number of rows with this id</returns>
    ''' <remarks></remarks>
    Private Function CheckIfUserExists(ByVal id As Integer)
        Tools.WriteConsole(id.ToString)
        ' Counts matching rows with a DataTable filter expression: for id 7 the filter is "ID=7",
        ' and the result is 0 when no user has that id. The return type is undeclared, so the
        ' count comes back as Object.
        Dim NewRows() As DataRow = CType(myUsersTable, DataTable).Select("ID=" & id.ToString)
        Return NewRows.Length
    End Function

    ''' <summary>
    ''' Builds a button tool, applies its shared properties and registers it with the toolbars
    ''' manager. If anything in the Try throws, such as adding a key the manager already holds, the
    ''' tool already registered under that key is returned as it is, and the new caption, images and
    ''' state are ignored.
    ''' </summary>
    Private Function CreateButtonTool(ByVal key As String, ByVal caption As String, Optional ByVal smallImage As Image = Nothing, Optional ByVal largeImage As Image = Nothing, Optional ByVal enabled As Boolean = True, Optional ByVal shortCut As Shortcut = Shortcut.None, Optional ByVal toolTipText As String = "", Optional ByVal visible As Boolean = True) As Infragistics.Win.UltraWinToolbars.ButtonTool
        Try
            Dim tb_ButtonTool As New Infragistics.Win.UltraWinToolbars.ButtonTool(key)
            With tb_ButtonTool.SharedProps
                .Caption = caption
                .Enabled = enabled
                .Shortcut = shortCut
                ' An empty tooltip leaves the tool's existing tooltip untouched instead of
                ' clearing it.
                If toolTipText.Length > 0 Then .ToolTipText = toolTipText
                If Not smallImage Is Nothing Then .AppearancesSmall.Appearance.Image = smallImage
                If Not largeImage Is Nothing Then .AppearancesLarge.Appearance.Image = largeImage
                .Visible = visible
            End With
            UltraToolbarsManager1.Tools.Add(tb_ButtonTool)
            Return tb_ButtonTool
        Catch ex As Exception
            Return CType(UltraToolbarsManager1.Tools.Item(key), Infragistics.Win.UltraWinToolbars.ButtonTool)
        End Try
    End Function

    ''' <summary>
    ''' Unlike CreateButtonTool there is no Try here, so a duplicate key or other failure in Add
    ''' reaches the caller. Tools given the same OptionSet form one group of state buttons.
    ''' </summary>
    Private Function CreateStateButtonTool(ByVal key As String, ByVal caption As String, ByVal optionSet As Infragistics.Win.UltraWinToolbars.OptionSet, ByVal checked As Boolean, ByVal tag As String, Optional ByVal smallImage As Image = Nothing, Optional ByVal largeImage As Image = Nothing, Optional ByVal toolTipText As String = "", Optional ByVal shortCut As Shortcut = Shortcut.None, Optional ByVal visible As Boolean = True) As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim tb_StateButtonTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool(key)
        With tb_StateButtonTool
            .SharedProps.Caption = caption
            .OptionSet = optionSet
            .Checked = checked
            .SharedProps.Shortcut = shortCut
            .Tag = tag
            If toolTipText.Length > 0 Then .SharedProps.ToolTipText = toolTipText
            ' In menus the checked state appears as a checkmark rather than a pressed button.
            .MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
            If Not smallImage Is Nothing Then .SharedProps.AppearancesSmall.Appearance.Image = smallImage
            If Not largeImage Is Nothing Then .SharedProps.AppearancesLarge.Appearance.Image = largeImage
            .SharedProps.Visible = visible
        End With
        UltraToolbarsManager1.Tools.Add(tb_StateButtonTool)
        Return tb_StateButtonTool
    End Function
    ''' <summary>
    ''' Adds seven panels in a fixed order with indexes 0 to 6. Only the info, data, internet,
    ''' result and user name panels are stored in fields for later updates; the clock and NumLock
    ''' panels are not kept.
    ''' </summary>
    Private Sub InitializeStatusbar()
        Tools.WriteConsole("")
        Try
            With UltraStatusBar1
                ' Set the properties of the status bar.
                .SizeGripVisible = Infragistics.Win.DefaultableBoolean.True
                .ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2007
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
                .Height = 23
                .UseWaitCursor = False
                .Visible = True
                ' Add a default 
                myInfoStatusPanel = .Panels.Add
                With myInfoStatusPanel
                    .Index = 0
                    ' Spring gives this panel whatever width the fixed-width panels leave, so it
                    ' shrinks or grows with the form.
                    .SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
                    .Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.[Default]
                    .Text = ""
                End With
                myStatusBarDataPanel = .Panels.Add
                With myStatusBarDataPanel
                    .Index = 1
                    ' ControlContainer hosts the icon control inside the panel instead of showing
                    ' text.
                    .Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ControlContainer
                    .Width = 100
                    Dim MyStatusBarData As New StatusBarDataIcon
                    .Control = MyStatusBarData
                End With
                myStatusBarInternetPanel = .Panels.Add
                With myStatusBarInternetPanel
                    .Index = 2
                    .Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ControlContainer
                    .Width = 50
                    Dim MyStatusBarInternet As New StatusBarInternetIcon
                    .Control = MyStatusBarInternet
                End With
                ' Add another 
                myResultStatusPanel1 = .Panels.Add
                With myResultStatusPanel1
                    .Index = 3
                    ' The key lets the panel be found by name in the Panels collection as well as
                    ' through the field.
                    .Key = "ResultPanel1"
                    .Width = 250
                    .Text = ""
                End With
                ' Add another 
                myUserNameStatusPanel = .Panels.Add
                With myUserNameStatusPanel
                    .Index = 4
                    .Key = "UserName"
                    .Width = 100
                    .Text = ""
                End With
                ' Add another 
                With .Panels.Add
                    .Index = 5
                    .Width = 75
                    ' The Time and NumLock styles are kept current by the status bar itself, so no
                    ' code here sets their text.
                    .Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Time
                End With
                ' Add another 
                With .Panels.Add
                    .Index = 6
                    .Width = 35
                    .Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.NumLock
                End With
            End With
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Initializes the buttons on the homeusercontrol
    ''' </summary>
    ''' <remarks>Confgures all buttons according to addon product which the user has </remarks>
    Private Sub InitializeButtons()
        Tools.WriteConsole("")
        Try
            ' Rebuilt on every call, so plugins reading the shared collection always see a fresh
            ' copy. Each enum member is stored with its name as the key and its numeric value as
            ' the item, so a member Foo with value 3 is read back as 3 through the key "Foo".
            myCashButtonsFunctionID = New Collection
            Dim myNames As String() = System.Enum.GetNames(GetType(CashButtonPanel.Functions))
            ' Both arrays come back in the same order, so index i pairs each name with its own
            ' value.
            Dim myID As Integer() = System.Enum.GetValues(GetType(CashButtonPanel.Functions))
            For i As Integer = 0 To myNames.Length - 1
                myCashButtonsFunctionID.Add(myID(i), myNames(i))
            Next
            'myNumPadUserControl
            myNumPadUserControl = New NumPadUserControl
            ' Every panel in this method goes into the same client area, docked Fill, so they
            ' overlap and showing one depends on hiding the others.
            homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myNumPadUserControl)
            With myNumPadUserControl
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
                .Visible = False
            End With
            'Table buttons
            Me.PinchosTableButtonUserControl = New PinchosTableButtonUserControl2 With {.Visible = False}
            TableButtonUserControl = New TableButtonUserControl2 With {.Visible = False}
            ' With no license information, no add-on panel is added and no timer is created.
            If Not LicenseInfo Is Nothing Then
                ' ElseIf means that when both add-ons are licensed, only the first one's table
                ' panel is added.
                If LicenseInfo.IsAppPresent("PINCHOS") Then
                    homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(Me.PinchosTableButtonUserControl)
                    With Me.PinchosTableButtonUserControl
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                        .Visible = False
                    End With
                ElseIf LicenseInfo.IsAppPresent("TABLENOTE") Then
                    homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(TableButtonUserControl)
                    With TableButtonUserControl
                        .Dock = DockStyle.Fill
                        .BackColor = Color.Transparent
                        .Visible = False
                    End With
                End If
                ' The Valnonia till's tables (its "Bord" button shows them before the table-note panel).
                If LicenseInfo.IsAppPresent("VALNONIA") Then
                    homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(ValnoniaTableButtonUserControl)
                    ValnoniaTableButtonUserControl.Dock = DockStyle.Fill
                End If
                ' Receipts not yet sent go to Personalkollen once a minute.
                If LicenseInfo.IsAppPresent("PERSONALKOLLEN") Then myPersonalkollenTimer = New Windows.Forms.Timer(components) With {.Interval = 60000, .Enabled = True}
            End If
            'myCashButtonsPanel: the home screen's touch buttons
            myCashButtonsPanel = New CashButtonPanel With {.Dock = DockStyle.Fill, .BackColor = Color.Transparent, .ContextMenuStrip = ButtonContextMenuStrip}
            homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myCashButtonsPanel)
            'myVariantButtonsPanel 
            myVariantButtonsPanel = New CashButtonPanel With {.Visible = False}
            homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myVariantButtonsPanel)
            With myVariantButtonsPanel
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
                .Visible = False
            End With
            'myPaywayUserControl 
            myPaywayUserControl = New PaywayUserControl
            homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myPaywayUserControl)
            With myPaywayUserControl
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
                .Visible = False
            End With
            'myPayAmountUserControl 
            myPayAmountUserControl = New PayAmountUserControl
            homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myPayAmountUserControl)
            With myPayAmountUserControl
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
                .Visible = False
            End With
            'myAmountAndQuantityUserControl 
            myAmountAndQuantityUserControl = New AmountAndQuantityUserControl2
            homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myAmountAndQuantityUserControl)
            With myAmountAndQuantityUserControl
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
                .Visible = False
            End With

        Catch ex As Exception
            ErrorHandler(ex, "InitializeButtons")
        End Try
    End Sub

    ''' <summary>
    ''' Initialies bar code reader
    ''' </summary>
    ''' <param name="DontShowMessages">False for standard bahaviour. Called from button or on startup just to open port without any messages</param>
    ''' <remarks></remarks>
    Private Sub InitializeBarCodeReader(Optional ByVal DontShowMessages As Boolean = False)
        Tools.WriteConsole("")
        Try
            ' The port is closed first so a changed port name can be applied, since a serial
            ' port's name cannot be set while it is open. Unchecking the checkbox and calling this
            ' method therefore switches the scanner off.
            If myBarCodeScannerSerialPort.IsOpen Then myBarCodeScannerSerialPort.Close()
            If Not BarCodeActivateCheckBox.Checked Then
                Exit Sub
            End If
            Dim ComPort As String = Tools.GetRegistryValue("ComPort", "", "BarCodeReader", "BelvoDex")
            ' An empty registry value means no port is configured, and the port stays closed
            ' without any message.
            If ComPort.Length > 0 Then
                With myBarCodeScannerSerialPort
                    .PortName = ComPort
                    Try
                        ' Open errors are caught here so the outer handler never sees them.
                        .Open()
                    Catch ex As Exception
                        ' In silent mode a failed open leaves the checkbox checked but the port
                        ' closed. With messages on, the user is told that the scanner was not
                        ' found on the named port, and the checkbox is cleared.
                        If Not DontShowMessages Then
                            With New InformationDialog
                                .TextLabel.Text = String.Format("Streckkodsläsaren kunde inte hittas{0}på kommunikationsport {1} !{0}{0}Kontrollera att den är ansluten och påslagen.", vbCrLf, ComPort)
                                .Height = 130
                                .ShowDialog(Me)
                            End With
                            BarCodeActivateCheckBox.Checked = False
                        End If
                    End Try
                End With
            End If
        Catch ex As Exception
            ErrorHandler(ex, "InitializeBarCodeReader")
        End Try
    End Sub

#End Region
#Region " Statistics "
    Private Sub InitializeStatistics()
        Tools.WriteConsole("")
        Try
            With UltraChart1
                .ChartType = ChartType.ColumnChart
                .Border.Thickness = 0
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .Axis.Y.Extent = 30
                .Axis.X.Extent = 30
                .Data.ZeroAligned = True
                .Data.SwapRowsAndColumns = True
                ' The chart ends 40 pixels above the grid's top edge, so the grid must already be
                ' positioned when this runs.
                .Height = StatUltraGrid.Top - 40
            End With
            With StatFromDateUltraCalendarCombo
                ' The default range runs from the date GetFirstDateOfMonth returns for the current
                ' moment up to now.
                .Value = GetFirstDateOfMonth(Now)
            End With
            StatToDateUltraCalendarCombo.Value = Now
            CopyChartToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("copy_16px")
        Catch ex As Exception
            ErrorHandler(ex, "InitializeStatistics")
        End Try
    End Sub
    Private Sub InitializeStatUltraGrid()
        Tools.WriteConsole("")
        Try
            With StatUltraGrid
                ' BeginUpdate holds back repainting until EndUpdate, so the layout changes below
                ' are drawn once.
                .BeginUpdate()
                ' Matching the chart's width to the grid keeps the two aligned when stacked.
                UltraChart1.Width = .Width
                .Tag = "ArticlesStat"
                .UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnRowChangeOrLostFocus
                With .DisplayLayout
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    .ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                    .ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                    ' Empty rows fill the grid's space below the data, so a short result does not
                    ' leave a blank area.
                    .EmptyRowSettings.ShowEmptyRows = True
                    With .Override
                        ' The overrides make the grid read-only for browsing: clicks select a
                        ' whole row, headers sort by one column, and rows cannot be added,
                        ' deleted, resized or have their columns moved.
                        .CellClickAction = CellClickAction.RowSelect
                        .HeaderClickAction = HeaderClickAction.SortSingle
                        .SelectTypeRow = SelectType.Single
                        .AllowAddNew = AllowAddNew.No
                        .AllowDelete = DefaultableBoolean.False
                        .AllowRowLayoutCellSizing = RowLayoutSizing.None
                        .AllowColMoving = AllowColMoving.NotAllowed
                        .ActiveRowAppearance = GridActiveRowAppearance
                        .SelectedRowAppearance = GridSelectedRowAppearance
                    End With
                End With
                .EndUpdate()
            End With
        Catch ex As Exception
            ErrorHandler(ex, "InitializeStatUltraGrid")
        End Try
    End Sub
#End Region

#Region "VML"
    ''' <summary>
    ''' This only writes an empty line to the console and sets nothing up.
    ''' </summary>
    Private Sub InitilizeAppStore()
        Tools.WriteConsole("")
    End Sub
#End Region


#Region "Fields"
#End Region

End Class
