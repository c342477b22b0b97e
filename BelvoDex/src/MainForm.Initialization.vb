' Builds the main window at startup. The single Initialize routine creates the page controls and
' docks them into their tabs and panels, sets up the ribbon and theme, and replaces toolkit UI
' strings with translated ones. It then restores hardware and preference settings from the
' registry. The steps run in a fixed order: the theme appearance is created before the controls
' and applied after them, and the barcode port object is passed to the article control before that
' port's settings are loaded. Most settings areas sit in their own Try, which reports through
' ErrorHandler with a section tag and lets the remaining sections run.
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Functions"

    ''' <summary>
    ''' Steps outside the inner Try blocks are caught only by the outer handler. A failure there
    ''' skips everything after it, including setting Globals.IsInitialized, and is reported as
    ''' MainForm.Initialize.
    ''' </summary>
    Private Sub Initialize()
        BelvoDex.Core.Tools.WriteConsole("")
        Try
            DebugLogg("Initilize.PrepDict")
            PrepareDictionaries()

            Logg("Hämtar inställningar för programlayout", "BelvoDex")
            Dim LicenseString() As Byte = License.GetLicenseByteInRegistry()
            ' LicenseInfo is built only when both the licence bytes and the registry key exist.
            ' Otherwise it keeps its current value, which the log-destination rule further down
            ' checks for Nothing.
            If LicenseString IsNot Nothing And License.GetLicenseKeyInRegistry IsNot Nothing Then LicenseInfo = New License.LicenseInfo(LicenseString)

            'Layout
            Theeme2011 = True
            ' The appearance is only created at this point. ApplyAppearance2011 runs later, after
            ' every main control has been created and docked, so those controls receive it too.
            If Theeme2011 Then
                CreateAppearance2011()
            End If

            Me.Text = GetApplicationName()

            'DisableKeyPressEvent
            Me.myDisableKeyPressEvent = CBool(Tools.GetRegistryValue("DisableKeyPressEvent", False, "Settings", "BelvoDex"))

            'Skapar formaret för kvittosökingen
            Me.mySearchReceiptDialog = New SearchReceiptDialog

            'File Form
            Me.InfoUserControl = New FileInfoPageUserControl
            With Me.FileUltraTabControl
                .Style = CType(8, UltraTabControlStyle)
                With Me.FileUltraTabPageControl.Controls
                    .Add(Me.InfoUserControl)
                    Me.InfoUserControl.Dock = DockStyle.Fill
                End With
            End With
            Me.myControlUnitUserControl = New ControlUnitUserControl
            With Me.InfoUserControl
                .ControlUnitPanel.Controls.Add(Me.myControlUnitUserControl)
                Me.myControlUnitUserControl.Dock = DockStyle.Fill
            End With

            'Startar layouten
            With Me.UltraToolbarsManager1
                ' The Finally makes sure the toolbar manager leaves update mode even if building
                ' the ribbon or selecting fileTab throws. The exception then still reaches the
                ' outer handler.
                .BeginUpdate()
                Try
                    Me.InitializeRibbon()
                    DebugLogg("Initilize.SelectedTab=fileTab")
                    .Ribbon.SelectedTab = Me.UltraToolbarsManager1.Ribbon.Tabs("fileTab")
                Finally
                    .EndUpdate()
                End Try
            End With
            DebugLogg("Initilize.ReceiptControl.New")
            ' The receipt control is created before the home control because it is placed inside
            ' the home control's receipt panel just below.
            Me.ReceiptControl = New ReceiptUserControl1

            With Me.ReceiptControl
                .Dock = DockStyle.Fill
                ' Collapsing Panel2 leaves only the first panel of the receipt split visible at
                ' startup.
                .ReceiptSplitContainer.Panel2Collapsed = True
                .HorizontalScroll.Visible = False
            End With

            'Home
            Me.homeUserControl = New HomeUserControl

            ' The home control fills Panel2 of the top split container and hosts the receipt
            ' control in its own receipt panel.
            Me.SplitContainerMainInfoTop.Panel2.Controls.Add(Me.homeUserControl)
            Me.homeUserControl.HomeReceiptUltraPanel.ClientArea.Controls.Add(Me.ReceiptControl)
            Me.homeUserControl.Dock = DockStyle.Fill

            ' If no width is stored, it falls back to 377 (also while the key itself is missing, which gives Nothing).
            Me.ReceiptUserControlWidthUltraNumericEditor.Value = If(Tools.GetRegistryValue("ReceiptUserControl.Width", 377, "Settings\Mainform", "BelvoDex"), 377)

            ' A missing value falls back to an empty string, and the Length check then skips the
            ' background entirely. A stored path whose file no longer exists is also skipped
            ' silently.
            Dim BackgroundUrl As String = If(Tools.GetRegistryValue("BackgroundImage", "", "Settings\Mainform", "BelvoDex"), "")
            If BackgroundUrl.Length > 0 Then
                If IO.File.Exists(BackgroundUrl) Then
                    ' Image.FromFile holds the image file open for as long as the image is in use.
                    Me.homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackground = Image.FromFile(BackgroundUrl)
                    Me.homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackgroundStyle = CType(2, ImageBackgroundStyle)
                End If
            End If
            ' Brings the home control to the top of the z-order among the controls in Panel2.
            Me.homeUserControl.BringToFront()

            'Bong
            Me.myBongTabUserControl = New BongTabUserControl
            With Me.UltraTabPageControl8.Controls
                .Add(Me.myBongTabUserControl)
                Me.myBongTabUserControl.Dock = DockStyle.Fill
            End With

            'Valnonia Bong
            Me.myValnoniaBongTabUserControl = New ValnoniaBongTabUserControl2
            With Me.UltraTabPageControl23.Controls
                .Add(Me.myValnoniaBongTabUserControl)
                Me.myValnoniaBongTabUserControl.Dock = DockStyle.Fill
            End With

            'Hisory
            Me.myHistoryTabUserControl = New HistoryReciptUserControl
            With Me.UltraTabPageControl14.Controls
                .Add(Me.myHistoryTabUserControl)
                Me.myHistoryTabUserControl.Dock = DockStyle.Fill
            End With

            ''Customers
            DebugLogg("Initilize.CustomersControl.New")
            Me.myCustomersUserControl = New CustomersUserControl()
            With Me.UltraTabPageControl13.Controls
                .Add(Me.myCustomersUserControl)
                Me.myCustomersUserControl.Dock = DockStyle.Fill
            End With

            ' These Initialize* helpers run after the page controls exist and before the article
            ' control is created.
            SetClientClosed(False)
            Me.InitializeStatusbar()
            Me.InitializeButtons()
            Me.InitializeStatistics()
            Me.InitializeStatUltraGrid()
            Me.InitilizeAppStore()

            'Artiklar
            Me.myArticlesUserControl = New BelvoDex.ArticleUserControl(Me.myBarCodeScannerSerialPort)
            With Me.myArticlesUserControl
                .Parent = Me.FileUltraTabControl.Tabs("Articles").TabPage
                .Dock = DockStyle.Fill
            End With

            ' The article tab is looked up by its key "Articles". A missing key ends up in the
            ' outer handler.
            Me.FileUltraTabControl.Tabs("Articles").TabPage.Refresh()

            ' Applies the appearance created at the start, now that all main controls exist.
            If Theeme2011 Then
                ApplyAppearance2011()
            End If

            Me.Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Display, .DisplayMessage = ""})

            ' Replaces the toolbar library's built-in ribbon and quick-access captions with
            ' translated strings. Each resource key is also used as the lookup key for Translate.
            With Infragistics.Win.UltraWinToolbars.Resources.Customizer
                .SetCustomizedString("QuickAccessToolbarAboveRibbon", Translate("QuickAccessToolbarAboveRibbon"))
                .SetCustomizedString("QuickAccessToolbarAboveRibbonCustomize", Translate("QuickAccessToolbarAboveRibbonCustomize"))
                .SetCustomizedString("QuickAccessToolbarBelowRibbon", Translate("QuickAccessToolbarBelowRibbon"))
                .SetCustomizedString("QuickAccessToolbarBelowRibbonCustomize", Translate("QuickAccessToolbarBelowRibbonCustomize"))
                .SetCustomizedString("MinimizeRibbon", Translate("MinimizeRibbon"))
            End With

            With Infragistics.Win.UltraWinGrid.Resources.Customizer
                .SetCustomizedString("Outlook_GroupByMode_Description_BeyondNextMonth", Translate("Outlook_GroupByMode_Description_BeyondNextMonth"))
                ' This entry is a .NET format pattern rather than text, so it is not translated.
                ' "dddd" gives the full weekday name in the current culture.
                .SetCustomizedString("Outlook_GroupByMode_Description_DayOfWeekFormatString", "{0:dddd}")
                .SetCustomizedString("Outlook_GroupByMode_Description_EarlierThisMonth", Translate("Outlook_GroupByMode_Description_EarlierThisMonth"))
                .SetCustomizedString("Outlook_GroupByMode_Description_LastMonth", Translate("Outlook_GroupByMode_Description_LastMonth"))
                .SetCustomizedString("Outlook_GroupByMode_Description_LastWeek", Translate("Outlook_GroupByMode_Description_LastWeek"))
                .SetCustomizedString("Outlook_GroupByMode_Description_LaterThisMonth", Translate("Outlook_GroupByMode_Description_LaterThisMonth"))
                .SetCustomizedString("Outlook_GroupByMode_Description_NextMonth", Translate("Outlook_GroupByMode_Description_NextMonth"))
                .SetCustomizedString("Outlook_GroupByMode_Description_NextWeek", Translate("Outlook_GroupByMode_Description_NextWeek"))
                .SetCustomizedString("Outlook_GroupByMode_Description_None", Translate("Outlook_GroupByMode_Description_None"))
                .SetCustomizedString("Outlook_GroupByMode_Description_Older", Translate("Outlook_GroupByMode_Description_Older"))
                .SetCustomizedString("Outlook_GroupByMode_Description_ThreeWeeksAgo", Translate("Outlook_GroupByMode_Description_ThreeWeeksAgo"))
                .SetCustomizedString("Outlook_GroupByMode_Description_ThreeWeeksAway", Translate("Outlook_GroupByMode_Description_ThreeWeeksAway"))
                .SetCustomizedString("Outlook_GroupByMode_Description_Today", Translate("Outlook_GroupByMode_Description_Today"))
                .SetCustomizedString("Outlook_GroupByMode_Description_TwoWeeksAgo", Translate("Outlook_GroupByMode_Description_TwoWeeksAgo"))
                .SetCustomizedString("Outlook_GroupByMode_Description_TwoWeeksAway", Translate("Outlook_GroupByMode_Description_TwoWeeksAway"))
                .SetCustomizedString("Outlook_GroupByMode_Description_Yesterday", Translate("Outlook_GroupByMode_Description_Yesterday"))
            End With

            'Start Inställningar
            'Kundskärmen
            Try
                ' Failures while listing ports or counting printers are ignored. The port combos
                ' then stay empty, and the selection logic below finds nothing to select.
                Try
                    Me.DisplayComPortComboBox.Items.Clear()
                    Me.BarCodeReaderCOMPortComboBox.Items.Clear()
                    ' One call fills both the customer display combo and the barcode reader combo
                    ' with the available ports.
                    Me.GetComPorts(Me.DisplayComPortComboBox, Me.BarCodeReaderCOMPortComboBox, Nothing)
                Catch ex As Exception
                End Try
                Try
                    Me.InstalledPrintersCount = PrinterSettings.InstalledPrinters.Count
                    DebugLogg(String.Format("Installed Printer Count: {0}", Me.InstalledPrintersCount))
                Catch ex As Exception
                End Try

                With Me.DisplayComPortComboBox
                    .Enabled = True
                    ' Selects the first item, in list order, whose text contains the stored port
                    ' name. An empty stored name skips the search.
                    Dim DisplayComPortName As String = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayComPort", "")
                    If DisplayComPortName.Length > 0 Then
                        For i As Integer = 0 To .Items.Count - 1
                            If .Items.Item(i).ToString.Contains(DisplayComPortName) Then
                                .SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End If
                    ' With no match, the first listed port is selected, so any available port
                    ' becomes the default.
                    If .Items.Count > 0 And .SelectedIndex = -1 Then
                        .SelectedIndex = 0
                    End If
                End With
                ' The display port is configured only when a port is shown in the combo. Otherwise
                ' the activation checkbox below is never read and keeps its designer value.
                If Me.DisplayComPortComboBox.Text.Length > 0 Then
                    With Me.myCustomerDisplaySerialPort
                        .PortName = GetComPortName(Me.DisplayComPortComboBox.Text)
                        DebugLogg("DiplayPortName: " & .PortName.ToString)
                        ' Each value falls back to the given default when it is missing from the
                        ' registry. A stored value that CInt or CBool cannot convert throws, which
                        ' jumps to Initialize.Display and skips the remaining port settings and
                        ' the activation checkbox.
                        .BaudRate = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayBaudRate", 19200))
                        DebugLogg("DisplayBaudRate: " & .BaudRate.ToString)
                        .DataBits = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayDataBits", 8))
                        DebugLogg("DisplayDataBits: " & .DataBits.ToString)
                        .DiscardNull = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayDiscardNull", False))
                        DebugLogg("DisplayDiscardNull: " & .DiscardNull.ToString)
                        .DtrEnable = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayDtrEnable", True))
                        DebugLogg("DisplayDtrEnable: " & .DtrEnable.ToString)
                        Dim DisplayHandskake As String = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayHandskake", "None").ToString
                        DebugLogg("DisplayHandskake: " & DisplayHandskake)
                        ' A stored string matching none of the cases leaves the handshake
                        ' unchanged. The parity and stop-bit selections below follow the same
                        ' rule.
                        Select Case DisplayHandskake
                            Case "None"
                                .Handshake = IO.Ports.Handshake.None
                            Case "XOnXOff"
                                .Handshake = IO.Ports.Handshake.XOnXOff
                            Case "RequestToSend"
                                .Handshake = IO.Ports.Handshake.RequestToSend
                            Case "RequestToSendXOnXOff"
                                .Handshake = IO.Ports.Handshake.RequestToSendXOnXOff
                        End Select

                        Dim DisplayParity As String = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayParity", "None").ToString
                        DebugLogg("DisplayParity: " & DisplayParity)
                        Select Case DisplayParity
                            Case "None"
                                .Parity = IO.Ports.Parity.None
                            Case "Even"
                                .Parity = IO.Ports.Parity.Even
                            Case "Mark"
                                .Parity = IO.Ports.Parity.Mark
                            Case "Odd"
                                .Parity = IO.Ports.Parity.Odd
                            Case "Space"
                                .Parity = IO.Ports.Parity.Space
                        End Select
                        .ParityReplace = CByte(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayParityReplace", 63))
                        DebugLogg("DisplayParityReplace: " & .ParityReplace.ToString)
                        .ReadBufferSize = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayReadBufferSize", 4096))
                        DebugLogg("DisplayReadBufferSize: " & .ReadBufferSize.ToString)
                        .ReadTimeout = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayReadTimeout", 1000))
                        DebugLogg("DisplayReadTimeout: " & .ReadTimeout.ToString)
                        .ReceivedBytesThreshold = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayReceivedBytesThreshold", 1))
                        DebugLogg("DisplayReceivedBytesThreshold: " & .ReceivedBytesThreshold.ToString)
                        .RtsEnable = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayRtsEnable", True))
                        DebugLogg("DisplayRtsEnabled: " & .RtsEnable.ToString)
                        ' This inner Try keeps a failure while reading or assigning the stop bits
                        ' local. The previous stop-bit value stays, and the write buffer, timeouts
                        ' and display options are still applied.
                        Try
                            Dim DisplayStopBits As String = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayStopBits", "None").ToString
                            DebugLogg("DisplayStopBits: " & DisplayStopBits)
                            Select Case DisplayStopBits
                                Case "None"
                                    .StopBits = IO.Ports.StopBits.None
                                Case "One"
                                    .StopBits = IO.Ports.StopBits.One
                                Case "OnePointFive"
                                    .StopBits = IO.Ports.StopBits.OnePointFive
                                Case "Two"
                                    .StopBits = IO.Ports.StopBits.Two
                            End Select
                        Catch ex As Exception
                        End Try
                        .WriteBufferSize = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayWriteBufferSize", 2048))
                        DebugLogg("DisplayWriteBufferSize: " & .WriteBufferSize.ToString)
                        .WriteTimeout = CInt(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayWriteTimeout", -1))
                        DebugLogg("DisplayWriteTimeout: " & .WriteTimeout.ToString)
                        ' These two options are read through Tools.GetRegistryValue under the
                        ' CustomerDisplay section rather than from the Cash key used above.
                        .StarMode = CBool(Tools.GetRegistryValue("StarMode", True, "CustomerDisplay", "BelvoDex"))
                        .Swedish = CBool(Tools.GetRegistryValue("Swedish", True, "CustomerDisplay", "BelvoDex"))
                    End With
                    ' The display is marked active only after every port setting has been applied.
                    Me.DisplayCheckBox.Checked = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "DisplayActivate", False))
                    DebugLogg("DisplayActivate: " & Me.DisplayCheckBox.Checked.ToString)
                End If
            Catch ex As Exception
                ErrorHandler(ex, "Initialize.Display")
            End Try
            'Kassaskrivare
            Try
                Me.ReceiptPrinterCheckBox.Checked = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "ReceiptPrinterActivate", False))
                DebugLogg("ReceiptPrinterActivate: " & Me.ReceiptPrinterCheckBox.Checked.ToString)
                ' The printer combo is enabled only while the receipt printer checkbox is ticked.
                Me.ReceiptPrinterComboBox.Enabled = Me.ReceiptPrinterCheckBox.Checked
                ' Calls the drop-down handler directly, outside a real drop-down event, passing
                ' Nothing for both sender and arguments.
                Me.ReceiptPrinterComboBox_DropDown(Nothing, Nothing)
                Me.ReceiptPrinterCheckBeforePrintCheckBox.Checked = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "ReceiptPrinterCheckStatus", False))
                Me.ReceiptPrinterCashBoxIsConnectedCheckBox.Checked = CBool(Tools.GetRegistryValue("ReceiptPrinterHasDrawerConnected", False, "Cash", "BelvoDex"))
            Catch ex As Exception
                ErrorHandler(ex, "Initialize.ReceiptPrinter")
            End Try
            'Skrivare
            Try
                Me.PrinterCheckBox.Checked = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "LaserPrinterActivate", False))
                DebugLogg("LaserPrinterActivate: " & Me.PrinterCheckBox.Checked.ToString)
                Me.PrintersComboBox.Enabled = Me.PrinterCheckBox.Checked
                ' Like the receipt printer, the laser printer combo is filled by calling its
                ' drop-down handler with Nothing arguments.
                Me.PrintersComboBox_DropDown(Nothing, Nothing)
            Catch ex As Exception
                ErrorHandler(ex, "Initialize.LaserPrinter")
            End Try

            'Streckkodsläsaren
            Try
                With Me.BarCodeReaderCOMPortComboBox
                    .Enabled = True
                    ' The fallback is "COM1", so the search runs unless an empty name was stored.
                    ' As with the display, the first item containing the name wins, and the first
                    ' port is used when nothing matches.
                    Dim BarCodeScannerComPortName As String = Tools.GetRegistryValue("ComPort", "COM1", "BarCodeReader", "BelvoDex")
                    If BarCodeScannerComPortName.Length > 0 Then
                        For i As Integer = 0 To .Items.Count - 1
                            If .Items.Item(i).ToString.Contains(BarCodeScannerComPortName) Then
                                .SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End If
                    If .Items.Count > 0 And .SelectedIndex = -1 Then
                        .SelectedIndex = 0
                    End If
                End With

                ' Applies the selected port to the scanner port object that the article control
                ' already holds. This happens before the activation flag is loaded.
                InitilizeBarCodeSerialPort(Me.myBarCodeScannerSerialPort, Me.BarCodeReaderCOMPortComboBox.Text)
                Me.BarCodeActivateCheckBox.Checked = CBool(Tools.GetRegistryValue("Activate", False, "BarCodeReader", "BelvoDex"))
            Catch ex As System.Exception
                ErrorHandler(ex, "Initialize.BarCodeReader")
            End Try
            'Övrigt
            Try
                Me.LogoutCheckBox.Checked = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "Logout", False))
                ' The stored value is in seconds. With the default of 120, the timer interval
                ' becomes 120 * 1000 = 120000 ms.
                Me.LogoutAfterSecondsUltraNumericEditor.Value = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "LogoutAfterSeconds", 120)
                With Me.myLogoutTimer
                    .Interval = Me.LogoutAfterSecondsUltraNumericEditor.Value * 1000
                    ' The logout timer is only configured here and left disabled.
                    .Enabled = False
                End With
                With Me.CashierIDUltraNumericEditor
                    .Value = Tools.GetRegistryValue("CashierID", 1, "Cash", "BelvoDex")
                    ' When CashierIDLocked is true, the cashier ID loaded just above cannot be
                    ' edited.
                    .ReadOnly = CBool(Tools.GetRegistryValue("CashierIDLocked", False, "Cash", "BelvoDex"))
                End With
                Me.IncreaseQuantityCheckBox.Checked = CBool(My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "IncreaseQuantity", True))

            Catch ex As Exception
                ErrorHandler(ex, "Initialize.Other")
            End Try
            'Logg
            Try
                ' Defaults are type 0 and destination 1. The licence rule below may overwrite the
                ' destination, both in the combo and in the registry.
                Me.LoggWhatUltraComboEditor.SelectedIndex = Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")
                Me.LoggToUltraComboEditor.SelectedIndex = Tools.GetRegistryValue("Destination", 1, "Log", "BelvoDex")
                ' Log destination rule: a licence with the VALNONIA app forces destination 0 and
                ' saves it. Any other licence turns a saved 0 into 1, and no licence always saves
                ' 1.
                If LicenseInfo IsNot Nothing Then
                    If LicenseInfo.IsAppPresent("VALNONIA") Then
                        Tools.SetRegistryValue("Destination", 0, "Log", "BelvoDex")
                        Me.LoggToUltraComboEditor.SelectedIndex = 0
                    Else
                        If Me.LoggToUltraComboEditor.SelectedIndex = 0 Then
                            Tools.SetRegistryValue("Destination", 1, "Log", "BelvoDex")
                            Me.LoggToUltraComboEditor.SelectedIndex = 1
                        End If
                    End If
                Else

                    Tools.SetRegistryValue("Destination", 1, "Log", "BelvoDex")
                    Me.LoggToUltraComboEditor.SelectedIndex = 1
                End If
                ' The log file path falls back to MyDocumentsLoggPath when none is stored.
                Me.LoggTextFilenameLabel.Text = Tools.GetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex")
                ' Destination 0 hides the file name label and the file buttons. Any other index
                ' shows them, so after the rule above they are hidden only when the licence
                ' contains that app.
                Me.LoggTextFilenameLabel.Visible = Not (Me.LoggToUltraComboEditor.SelectedIndex = 0)
                Me.LoggTextFileUltraButton.Visible = Not (Me.LoggToUltraComboEditor.SelectedIndex = 0)
                Me.OpenLogFilePathUltraButton.Visible = Not (Me.LoggToUltraComboEditor.SelectedIndex = 0)
                Me.LoggKeystrokesCheckBox.Checked = CBool(Tools.GetRegistryValue("KeyStrokes", False, "Log", "BelvoDex"))
                'Images
                Me.ButtonChangePopUpToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("monitor_brush_16px")
                Me.ButtonMacroToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("code_16px")
                Me.ButtonCopyToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("copy_16px")
                Me.ButtonCutToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("cut_16px")
                Me.ButtonPasteToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("paste_16px")
                Me.ButtonRemovePopUpToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("garbage_16px")

                Me.UserAddToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("user_add_16px")
                Me.UserRemoveToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("garbage_16px")
                ' The user properties item has its image cleared instead of being given one.
                Me.UserPropertiesToolStripMenuItem.Image = Nothing

            Catch ex As Exception
                ErrorHandler(ex, "Initialize.Images")
            End Try
            ' Any exception from here to the end of the block skips the remaining settings tabs
            ' and is reported as Initialize.ToolStrip.
            Try

                Me.RemoveAccountToolStripMenuItem.Image = Framework.UI.Images.Image.GetImageByName("garbage_16px")

                Me.myIphoneUserControl = New iPhoneUserControl
                With Me.myIphoneUserControl
                    .Dock = DockStyle.Fill
                End With
                ' The tabs set up in this block, up to the one added at runtime, already exist
                ' under fixed keys. Each new control is placed into its tab's page by key, and
                ' several tabs are given new captions.
                With Me.SettingsUltraTabControl.Tabs("iphone").TabPage.Controls
                    .Add(Me.myIphoneUserControl)
                End With


                Me.mySveaEkonomiUserControl = New SveaEkonomiUserControl
                With Me.mySveaEkonomiUserControl
                    .Dock = DockStyle.Fill
                End With
                With Me.SettingsUltraTabControl.Tabs("seqr").TabPage.Controls
                    .Add(Me.mySveaEkonomiUserControl)
                End With
                ' The tab keeps its key "seqr" but is shown under a different caption.
                Me.SettingsUltraTabControl.Tabs("seqr").Text = "Svea Ekonomi"

                Me.myAllakvittonUserControl = New AllakvittonUserControl
                With Me.SettingsUltraTabControl.Tabs("allakvitton").TabPage.Controls
                    .Add(Me.myAllakvittonUserControl)
                End With

                Me.myMagneticCardUserControl = New MagneticCardUserControl2
                With Me.SettingsUltraTabControl.Tabs("MagneticCard").TabPage.Controls
                    .Add(Me.myMagneticCardUserControl)
                End With
                With Me.SettingsUltraTabControl.Tabs("MagneticCard")
                    .Text = "Presentkort"
                End With

                Me.myMagneticCardUserControl.Dock = DockStyle.Fill
                ' Creates an empty card table with three columns: card data as text, amount as
                ' Decimal and a Debit flag.
                MagneticCardTable = New DataTable("MagneticCards")
                With MagneticCardTable
                    .Columns.Add("CardData", GetType(String))
                    .Columns.Add("Amount", GetType(Decimal))
                    .Columns.Add("Debit", GetType(Boolean))
                End With


                'Samport
                Me.mySettingsSamportUserControl = New SamportSettingsUserControl
                With Me.mySettingsSamportUserControl
                    .Dock = DockStyle.Fill
                End With
                With Me.SettingsUltraTabControl.Tabs("SAMPORT").TabPage.Controls
                    .Add(Me.mySettingsSamportUserControl)
                End With
                With Me.SettingsUltraTabControl.Tabs("SAMPORT")
                    .Text = "Bambora kortterminal"
                End With

                'Klarna
                Me.myKlarnaSettingsUserControl = New KlarnaSettingsUserControl()

                With Me.myKlarnaSettingsUserControl
                    .Dock = DockStyle.Fill
                End With
                With Me.SettingsUltraTabControl.Tabs("KLARNA").TabPage.Controls
                    .Add(Me.myKlarnaSettingsUserControl)
                End With
                With Me.SettingsUltraTabControl.Tabs("KLARNA")
                    .Text = "Klarna"
                End With

                'Swish
                Me.mySwishSettingsUserControl = New SwishSettingsUserControl
                With Me.mySwishSettingsUserControl
                    .Dock = DockStyle.Fill
                End With

                With Me.SettingsUltraTabControl.Tabs("SWISH").TabPage.Controls
                    .Add(Me.mySwishSettingsUserControl)
                End With
                With Me.SettingsUltraTabControl.Tabs("SWISH")
                    .Text = "Swish"
                End With
                'personalkollen
                Me.myPersonalkollenSettingsUserControl = New PersonalkollenSettingsUserControl()
                With Me.myPersonalkollenSettingsUserControl
                    .Dock = DockStyle.Fill
                End With

                ' Unlike the tabs above, this tab is created here at runtime under the key
                ' PERSONALKOLLEN. It is then looked up again by that key to add the control and
                ' set its caption.
                With Me.SettingsUltraTabControl.Tabs.Add("PERSONALKOLLEN")

                    With Me.SettingsUltraTabControl.Tabs("PERSONALKOLLEN").TabPage.Controls
                        .Add(Me.myPersonalkollenSettingsUserControl)
                    End With

                    Me.SettingsUltraTabControl.Tabs("PERSONALKOLLEN").Text = "Personalkollen"

                End With

                'Stathmos
                Me.myStathmosUserControl = New StathmosUserControl()
                With Me.myStathmosUserControl
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With

                ' This tab is added with both a key and a caption. The caption is assigned again
                ' below.
                With Me.SettingsUltraTabControl.Tabs.Add("STATHMOS", "Stathmos våg")

                    With Me.SettingsUltraTabControl.Tabs("STATHMOS").TabPage.Controls
                        .Add(Me.myStathmosUserControl)
                    End With

                    Me.SettingsUltraTabControl.Tabs("STATHMOS").Text = "Stathmos våg"
                    With Me.myStathmosUserControl
                        Try
                            .StathmosComPortComboBox.Items.Clear()
                            ' Fills only the scale's port combo. A failure to list ports is
                            ' ignored and leaves the combo empty.
                            Me.GetComPorts(.StathmosComPortComboBox, Nothing, Nothing)
                        Catch ex As Exception
                        End Try
                        With .StathmosComPortComboBox
                            ' Reads the scale's port name from the Stathmos section. The default
                            ' is empty, which skips the search, so the first listed port is
                            ' selected when one exists.
                            Dim DisplayComPortName As String = Tools.GetRegistryValue("PortName", "", "Stathmos", "BelvoDex")
                            If DisplayComPortName.Length > 0 Then
                                For i As Integer = 0 To .Items.Count - 1
                                    If .Items.Item(i).ToString.Contains(DisplayComPortName) Then
                                        .SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                            If .Items.Count > 0 And .SelectedIndex = -1 Then
                                .SelectedIndex = 0
                            End If
                        End With
                        .StathmosActivateCheckBox.Checked = CBool(Tools.GetRegistryValue("Activate", False, "Stathmos", "BelvoDex"))
                    End With

                End With


            Catch ex As Exception
                ErrorHandler(ex, "Initialize.ToolStrip")
            End Try

            ' These two ribbon tabs are hidden after all the page controls behind them have been
            ' built.
            Me.UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = False
            Me.UltraToolbarsManager1.Ribbon.Tabs("BongTab").Visible = False

            ' The stored value is compared as an Object. Only a stored false unchecks the
            ' show-pane button, and the default True leaves it as it is.
            Dim ShowBongPaneState As Object = Tools.GetRegistryValue("ShowPane", True, "Bong", "BelvoDex")
            If ShowBongPaneState = False Then
                Me.myValnoniaShowBongStateButtonTool.Checked = False
            End If

            Me.BackgroundStripMenuItem.Visible = False

            DebugLogg("Initilize.Done")
            ' The flag is set only when every step before it has run without reaching the outer
            ' handler.
            Globals.IsInitialized = True
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.Initialize")

        End Try


    End Sub

#End Region

End Class
