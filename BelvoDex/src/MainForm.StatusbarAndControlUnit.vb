' Reports state in the status bar, enables or disables ribbon tools and the receipt control, shows
' a few dialogs, and finds out which control unit is configured. ControlUnitGetInfo reads the unit
' type and port from the registry, probes the matching serial device, USB device or web service,
' and fills myControlUnitUserControl. A failed probe goes through ControlUnit_SetError, which
' turns the info header red and starts the timer that flashes the file tab until
' StopFlashFileTabInRed disposes it. ControlUnit_Remind reads the labels that ControlUnitGetInfo
' filled in, so it only gives useful results after that probe has run.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports System.Runtime.InteropServices
Imports BelvoDex.Core.FrameWork.UI

Imports System.Threading
Imports BelvoDex.Pos
Imports BelvoDex.Plugins

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements IPluginHost

#Region "Moduleinformation"
#End Region

#Region "Form UI"

    ''' <summary>
    ''' With the default argument every listed tool, each user's menu tool and the receipt control
    ''' are disabled; passing True enables them. User tool keys are "mnuUser.User" plus the row ID,
    ''' so a row with ID 7 needs a tool keyed "mnuUser.User7". A row with no matching tool makes the
    ''' lookup throw, and the handler then skips the remaining tools and the ReceiptControl line.
    ''' </summary>
    Private Sub SetDesignMode(Optional ByVal enabled As Boolean = False)
        Try
            With UltraToolbarsManager1

                .Tools("tabHome.Euro").SharedProps.Enabled = enabled
                .Tools("tabHome.XentaMenu").SharedProps.Enabled = enabled
                .Tools("tabHome.Logout").SharedProps.Enabled = enabled
                .Tools("tabHome.UserMenu").SharedProps.Enabled = enabled

                For Each row As DataRow In Me.myUsersTable.Rows
                    .Tools("mnuUser.User" & row("ID").ToString).SharedProps.Enabled = enabled
                Next

                .Tools("XentaContainerTool").SharedProps.Enabled = enabled
                .Tools("tabHome.PriceQuestion").SharedProps.Enabled = enabled

            End With
            ReceiptControl.Enabled = enabled
        Catch ex As Exception
            ErrorHandler(ex, "SetDesignMode")
        End Try
    End Sub
    Private Sub SetWorkLineLabel(ByVal quantity As Decimal, ByVal description As String, ByVal price As Decimal, Optional ByVal unit As String = "")
        Core.Tools.WriteConsole("")
        Try
            If quantity = 0 Then quantity = Nothing
            If unit.Length = 0 Then unit = ""

            ' An empty CashTable returns here, so DisplayCurrentGridRow is only called when there
            ' is at least one row to show.
            If CashTable.Rows.Count = 0 Then Exit Sub
            DisplayCurrentGridRow()

        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Returns before touching myInfoStatusPanel while the status bar has no panels. This makes
    ''' calls made before the panels are built do nothing.
    ''' </summary>
    Private Sub SetStatusText(Optional ByVal text As Object = Nothing)

        Try
            If UltraStatusBar1.Panels.Count = 0 Then Exit Sub
            ' Nothing is shown as an empty string. Any other object goes through CStr, and a value
            ' CStr cannot convert throws into the handler below.
            myInfoStatusPanel.Text = CStr(IIf(text IsNot Nothing, text, "")) 'Visar data
            ' DoEvents repaints the panel before a long-running caller continues on the UI thread.
            ' It also processes other queued messages, so event handlers can run in the middle of
            ' the caller.
            Application.DoEvents()
        Catch ex As Exception
            ErrorHandler(ex, "SetStatusText")
        End Try
    End Sub
    ''' <summary>
    ''' The default argument hides the panel. A panel that has not been created yet makes the call a
    ''' no-op.
    ''' </summary>
    Public Sub StatusbarDataPanel(Optional ByVal Visible As Boolean = False)
        Core.Tools.WriteConsole("")
        Try
            If myStatusBarDataPanel Is Nothing Then Exit Sub
            myStatusBarDataPanel.Visible = Visible
            Application.DoEvents()

        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' ControlUnitGetInfo shows this panel during the server lookup, and its Finally block hides it
    ''' again on every path.
    ''' </summary>
    Public Sub StatusbarInternetPanel(Optional ByVal Visible As Boolean = False)
        Try
            If myStatusBarInternetPanel Is Nothing Then Exit Sub
            myStatusBarInternetPanel.Visible = Visible
            Application.DoEvents()
        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally

        End Try
    End Sub


#End Region

#Region "Menu och Toolbar - Metoder"
    ''' <summary>
    ''' In kiosk mode the application keeps running. Otherwise the inactivity message is logged to
    ''' the event log before exiting. Any exception is swallowed, so a failed shutdown is silent.
    ''' </summary>
    Private Sub ShutDownMe()
        Try
            If ReceiptControl.KioskMode Then Exit Sub
            Core.Tools.WriteEventLog("Programmet stängs ner på grund av inaktivitet.", EventLogEntryType.Information, 0, 0, "Kassa")
            Application.Exit()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub EuroSettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EuroSettingsToolStripMenuItem.Click
        Try
            Dim dialog As New EuroSettingsDialog
            dialog.ShowDialog(Me)
            ' CurrencyTable is cleared whatever the dialog result, so no currency data read before
            ' the dialog is kept.
            CurrencyTable = Nothing

        Catch ex As Exception
            ErrorHandler(ex, "EuroSettingsToolStripMenuItem.Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the text in a modal information dialog owned by this form. The call blocks until the
    ''' user closes it.
    ''' </summary>
    Private Sub MessageDialog(ByVal text As String)
        Core.Tools.WriteConsole("")
        Try
            Dim myDialog As New InformationDialog
            With myDialog
                .TextLabel.Text = text
                .ShowDialog(Me)
            End With
        Catch ex As Exception
            ErrorHandler(ex, "MessageDialog")
        End Try
    End Sub

#End Region

#Region "ControlUnit"
    ''' <summary>
    ''' Resets the header to its gray caption and clears the unit ID, then reads Type (default 0)
    ''' and ComPort (default "") and probes according to the type. The outer Try/Finally hides the
    ''' internet panel on every path, including exceptions caught by the inner handler.
    ''' </summary>
    Private Sub ControlUnitGetInfo()
        Core.Tools.WriteConsole("")
        Try
            Try
                With InfoUserControl
                    With .CCHeaderUltraLabel
                        .Text = "Kontrollenhet för Svenska Skatteverket"
                        .Appearance = FileInfoPageUserControl.CaptionGrayAppearance
                    End With
                End With

                myControlUnitUserControl.ControlUnitIDLinkLabel.Text = ""

                ' A missing Type value gives 0, the manual case, which only shows "(okänd)".
                ' ControlUnit_Remind treats that text as "no unit".
                myControlUnitType = Core.Tools.GetRegistryValue("Type", 0, "ControlUnit", "BelvoDex")
                myControlUnitPort = Core.Tools.GetRegistryValue("ComPort", "", "ControlUnit", "BelvoDex")

                myControlUnitUserControl.LinkLabel1.Visible = True

                Select Case myControlUnitType
                    Case 0 'Ingen enhet vald (Manuell)
                        With myControlUnitUserControl
                            .InfoLabel1.Text = "(okänd)"
                            .PictureBox1.Image = My.Resources.posplus_128px
                            .ControlUnitIDLinkLabel.Text = ""
                        End With

                    Case 1 'PosPlus på comport
                        With myControlUnitUserControl
                            .InfoLabel1.Text = "PosPlus version ?"
                            .PictureBox1.Image = My.Resources.posplus_128px

                            ' Any previous unit is closed and released before a new one is opened
                            ' on the current port. Without this, a re-probe after the guide dialog
                            ' could leave the old serial port open.
                            If Globals.PosPlusUnit IsNot Nothing Then
                                If Globals.PosPlusUnit.IsOpen Then Globals.PosPlusUnit.CloseSerialport()
                                Globals.PosPlusUnit = Nothing
                            End If

                            Globals.PosPlusUnit = New PosPlus(myControlUnitPort)
                            ' GetVersion reports whether the unit answered. Only then are ID,
                            ' version and port copied into ControlUnit; otherwise the header is
                            ' switched to the error state with no extra text.
                            If Globals.PosPlusUnit.GetVersion Then
                                ControlUnit.ID = Globals.PosPlusUnit.ID
                                ControlUnit.Ver = Globals.PosPlusUnit.Version
                                ControlUnit.Port = myControlUnitPort

                                .InfoLabel1.Text = String.Format("PosPlus version {0}", ControlUnit.Ver)
                                .ControlUnitIDLinkLabel.Text = ControlUnit.ID
                            Else
                                ControlUnit_SetError("")
                            End If
                        End With


                    ' The label is first filled from fixed text, and the back-office lookup below
                    ' overwrites the ID and info label when it returns a unit. PosPlusServerID is
                    ' assigned again at the end of the lookup, so it holds the returned number
                    ' whenever one came back.
                    Case 5 'PosPlus server
                        With myControlUnitUserControl
                            StatusbarInternetPanel(True)
                            .PictureBox1.Image = My.Resources.posplus_128px
                            .InfoLabel1.Text = "Serverbaserad kontrollenhet"
                            .ControlUnitIDLinkLabel.Text = "PPLUS000000009435"
                            .LinkLabel1.Visible = False
                            PosPlusServerID = .ControlUnitIDLinkLabel.Text
                        End With

                        'hämta int på backofice
                        If BackOfficeWebService Is Nothing Then
                            ' The web service is created only once and reused. Timeout is in
                            ' milliseconds, so 10000 allows 10 seconds per call.
                            BackOfficeWebService = New wsBackOffice.Service2011
                            BackOfficeWebService.Timeout = 10000
                        End If


                        With myControlUnitUserControl
                            StatusbarInternetPanel(True)
                            .PictureBox1.Image = My.Resources.posplus_128px
                            Dim myControlUnit As wsBackOffice.PosPlus_ControlUnit = Nothing

                            Try
                                ' The lookup is keyed by WebServiceAuthGuid and the organisation
                                ' number typed into ClientOrgNumberTextBox.
                                myControlUnit = BackOfficeWebService.PosPlusGetControlUnit(WebServiceAuthGuid, ClientOrgNumberTextBox.Text)

                                If myControlUnit IsNot Nothing Then
                                    .ControlUnitIDLinkLabel.Text = myControlUnit.No
                                    .InfoLabel1.Text = myControlUnit.Version & vbCrLf & myControlUnit.Address
                                End If

                            Catch ex As Net.WebException
                                ErrorHandler(ex, "ControlUnitGetInfo.PosPlusGetVersion")

                            Catch ex As Exception
                                ErrorHandler(ex, "ControlUnitGetInfo.PosPlusGetVersion")
                            End Try

                            .LinkLabel1.Visible = False
                            PosPlusServerID = .ControlUnitIDLinkLabel.Text
                        End With

                    Case 2 'CleanCash Usb
                        With myControlUnitUserControl
                            .InfoLabel1.Text = "CleanCash Typ? version ?"
                            .PictureBox1.Image = My.Resources.CleanCash_64x64
                        End With

                        ' The USB case passes the ComPort registry value as the port name. A False
                        ' result means no connection, an unrecognised unit type or an exception,
                        ' and each of these switches the header to the error state.
                        If Not ControlUnit_CleanCash_GetInfo(myControlUnitPort) Then
                            DebugLogg(String.Format("ControlUnitGetInfo=False Type:{0} Port:{1}", myControlUnitType, myControlUnitPort))
                            ControlUnit_SetError("")
                        Else
                            DebugLogg(String.Format("ControlUnitGetInfo=True Type:{0} Port:{1}", myControlUnitType, myControlUnitPort))
                        End If

                    Case 3 'Steward Systems Npair 1000

                    Case 4 'CleanCash server
                        With myControlUnitUserControl
                            .InfoLabel1.Text = "CleanCash Typ? version ?"
                            .PictureBox1.Image = My.Resources.CleanCash_64x64
                        End With

                        ' The server case replaces the port with the CleanCashServerAddress value.
                        ' An address containing "http" makes ControlUnit_CleanCash_GetInfo add
                        ' "Server " to the label.
                        myControlUnitPort = Core.Tools.GetRegistryValue("CleanCashServerAddress", "", "ControlUnit", "BelvoDex")

                        If Not ControlUnit_CleanCash_GetInfo(myControlUnitPort) Then
                            DebugLogg(String.Format("ControlUnitGetInfo=False Type:{0} Port:{1}", myControlUnitType, myControlUnitPort))
                            ControlUnit_SetError("")
                        Else
                            DebugLogg(String.Format("ControlUnitGetInfo=True Type:{0} Port:{1}", myControlUnitType, myControlUnitPort))
                        End If
                End Select

            Catch ex As Exception
                ErrorHandler(ex, "ControlUnitGetInfo")
            End Try

        Finally
            StatusbarInternetPanel(False)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with the "changeControlUnit" right reach the guide. A confirmed guide triggers a
    ''' new probe and resets the reporting state.
    ''' </summary>
    Private Sub myControlUnitUserControl_Connect_ControlUnit() Handles myControlUnitUserControl.Connect_ControlUnit
        Core.Tools.WriteConsole("")
        Try
            If Not UserHasAccess("changeControlUnit", True) Then Exit Sub

            Dim dialog As New ControlUnitGuideDialog
            Dim result As DialogResult = dialog.ShowDialog(Me)
            If result = DialogResult.OK Then
                ControlUnitGetInfo()
                Core.Tools.SetRegistryValue("HasReported", 0, "ControlUnit", "BelvoDex")
                ' Writing a date two days before today makes LastRemind earlier than today.
                ' Together with HasReported = 0, this makes ControlUnit_Remind show the reminder
                ' on its next call.
                Core.Tools.SetRegistryValue("LastRemind", String.Format("{0:yyyy-MM-dd}", Date.Now.AddDays(-2)), "ControlUnit", "BelvoDex")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "myControlUnitUserControl.Connect_ControlUnit")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the registration reminder at most once per day until HasReported is 1. It stays silent
    ''' when no unit ID is shown, when the unit is unknown ("okänd"), or in demo mode without an
    ''' attached debugger.
    ''' </summary>
    Private Sub ControlUnit_Remind()
        Try

            If Core.Tools.GetRegistryValue("HasReported", 0, "ControlUnit", "BelvoDex") = 1 Then Exit Sub
            If myControlUnitUserControl.ControlUnitIDLinkLabel.Text.Length = 0 Then Exit Sub
            If myControlUnitUserControl.InfoLabel1.Text.ToLower.Contains("okänd") Then Exit Sub
            If Globals.IsDemo And Not Debugger.IsAttached Then Exit Sub

            Dim ShowReminder As Boolean = True
            Dim LastReminderText As String = Core.Tools.GetRegistryValue("LastRemind", "", "ControlUnit", "BelvoDex")

            If LastReminderText.Length > 0 Then
                Try
                    ' The stored yyyy-MM-dd text is converted to a Date and compared with today's
                    ' date string, which means midnight today. A value of today or later
                    ' suppresses the reminder. If the conversion throws, the empty Catch leaves
                    ' ShowReminder at its initial True, so the reminder is shown.
                    Dim lastReminder As Date = LastReminderText
                    If lastReminder < String.Format("{0:yyyy-MM-dd}", Date.Now) Then
                        ShowReminder = True
                    Else
                        ShowReminder = False
                    End If
                Catch
                End Try
            Else
                ShowReminder = True
            End If

            If ShowReminder Then
                Dim dialog As New RemindControlBoxRegistration
                dialog.ShowDialog(Me)
            End If

        Catch ex As Exception
            ErrorHandler(ex, "RemindCleanCash")
        End Try
    End Sub

    ''' <summary>
    ''' A timer is created only when none exists, so repeated errors do not stack several flashing
    ''' timers.
    ''' </summary>
    Private Sub StartFlashFileTabInRed()
        Try
            If myFlashFileTabInRedTimer Is Nothing Then
                Dim AutoEvent As New AutoResetEvent(False)
                Dim statusCheck As New TimerCallback(AddressOf FlashFileTabInRed)
                ' The first tick comes after 500 ms and then every 500 ms. The callback runs on a
                ' thread-pool thread and moves itself to the UI thread.
                myFlashFileTabInRedTimer = New Threading.Timer(statusCheck, AutoEvent, 500, 500)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "StartFlashFileTabInRed")
        End Try
    End Sub
    ''' <summary>
    ''' Clearing the field lets ticks that are already queued exit early, and lets
    ''' StartFlashFileTabInRed create a new timer later. The file tab gets its normal appearance
    ''' back, and the settings button is unchecked.
    ''' </summary>
    Private Sub StopFlashFileTabInRed()
        Try
            myFlashFileTabInRedTimer.Dispose()
            myFlashFileTabInRedTimer = Nothing
            UltraToolbarsManager1.Ribbon.Tabs("fileTab").Settings.TabItemAppearance = Globals.RibbonTabSettingsTabItemAppearance

            If mySettingsStateButtonTool.Checked Then mySettingsStateButtonTool.Checked = False

        Catch ex As Exception
            ErrorHandler(ex, "StopFlashFileTabInRed")
        End Try
    End Sub
    ''' <summary>
    ''' Timer ticks arrive on a thread-pool thread and are posted to the UI thread with BeginInvoke.
    ''' A tick is dropped when no window handle exists, for example before the form is shown or
    ''' after it has closed.
    ''' </summary>
    Private Sub FlashFileTabInRed()
        Try
            If InvokeRequired OrElse Not IsHandleCreated Then
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf FlashFileTabInRed))
                Return
            End If
            ' A tick queued before the timer was stopped does nothing.
            If myFlashFileTabInRedTimer Is Nothing Then Exit Sub

            ' Each tick swaps a red back colour for the normal appearance and any other colour for
            ' the red one. With 500 ms ticks, the tab completes one red-then-normal cycle per
            ' second.
            If UltraToolbarsManager1.Ribbon.Tabs("fileTab").Settings.TabItemAppearance.BackColor = Color.Red Then
                UltraToolbarsManager1.Ribbon.Tabs("fileTab").Settings.TabItemAppearance = Globals.RibbonTabSettingsTabItemAppearance
            Else
                UltraToolbarsManager1.Ribbon.Tabs("fileTab").Settings.TabItemAppearance = Globals.RibbonTabSettingsTabItemRedAreaAppearance
            End If

            Application.DoEvents()
        Catch ex As Exception
            ErrorHandler(ex, "FlashFileTabInRed")
        End Try
    End Sub

    ''' <summary>
    ''' The message depends on the Type registry value. Type 5 asks for a restart with working
    ''' internet, and every other type uses myControlUnit_StandardMessage. errorText is prefixed
    ''' with a space, so the default empty text gives a caption that starts with a space. The header
    ''' turns red and the file tab starts flashing.
    ''' </summary>
    Private Sub ControlUnit_SetError(Optional ByVal errorText As String = "")
        Try
            myControlUnitType = 0
            With InfoUserControl
                With .CCHeaderUltraLabel
                    myControlUnitType = Core.Tools.GetRegistryValue("Type", 0, "ControlUnit", "BelvoDex")
                    If myControlUnitType = 5 Then
                        .Text = String.Format("{0} {1}", errorText, "Starta om programvaran med ett fungerande Internet.")
                    Else
                        .Text = String.Format("{0} {1}", errorText, myControlUnit_StandardMessage)
                    End If

                    .Appearance = FileInfoPageUserControl.CaptionRedAppearance
                End With
            End With
            StartFlashFileTabInRed()
        Catch ex As Exception
            ErrorHandler(ex, "SetCleanCashError")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when RegisterPos succeeds and the unit type is recognised. It also returns True
    ''' when RegisterPos fails, because that error is already written into the header with flashing
    ''' started, and the caller's ControlUnit_SetError would overwrite it. It returns False when the
    ''' connection cannot be opened, the type is unrecognised, or an exception occurs, since the
    ''' function then ends without a Return and yields the Boolean default.
    ''' </summary>
    Private Function ControlUnit_CleanCash_GetInfo(ByVal portName As String) As Boolean
        Dim cu As BelvoDex.Pos.CleanCash = Nothing
        Try
            ' Cleared first, so only a probe that reports UNIT_TYPE_C1_F leaves the flag set.
            myCleanCashIsC1F = False

            '#######################################################################################################
            'CleanCash kommunikationstest
            '#######################################################################################################
            DebugLogg("CleanCash.OpenConnection at Port: " & portName)
            cu = New BelvoDex.Pos.CleanCash(portName, 9600)
            Dim openConnection As CleanCash.CommunicationResult = cu.OpenConnection

            If openConnection = CleanCash.CommunicationResult.OK Then 'Ansluta till kommunikationsporten
                DebugLogg("CleanCash.OpenConnection.Sucess")

                DebugLogg("CleanCash.RegisterPos")
                ' The cashier ID is taken from CashierIDUltraNumericEditor.Value converted to a
                ' string.
                Dim registerPosReceiptResult As CleanCash.CommunicationResult = cu.RegisterPos("1234567897", CashierIDUltraNumericEditor.Value.ToString) 'Registerera POS
                If registerPosReceiptResult = CleanCash.CommunicationResult.OK Then
                    DebugLogg("CleanCash.RegisterPos.Success")
                    myControlUnitUserControl.PictureBox1.Image = My.Resources.CleanCash_64x64

                    Try
                        ' Matched by the unit type's name. For example, UNIT_TYPE_A on an address
                        ' containing "http" gives "CleanCash Server TypA för 1 kassa".
                        Select Case cu.UnitType.ToString
                            Case "UNIT_TYPE_A"
                                myControlUnitUserControl.InfoLabel1.Text = String.Format("CleanCash {0}TypA för 1 kassa", IIf(portName.Contains("http"), "Server ", ""))
                                myControlUnitUserControl.ControlUnitIDLinkLabel.Text = cu.UnitID.ToString

                            Case "UNIT_TYPE_C1"
                                myControlUnitUserControl.InfoLabel1.Text = String.Format("CleanCash {0}C1 för 1 kassa", IIf(portName.Contains("http"), "Server ", ""))
                                myControlUnitUserControl.ControlUnitIDLinkLabel.Text = cu.UnitID.ToString

                            Case "UNIT_TYPE_MU"
                                myControlUnitUserControl.InfoLabel1.Text = String.Format("CleanCash {0}C för flera kassor och företag", IIf(portName.Contains("http"), "Server ", ""))
                                myControlUnitUserControl.ControlUnitIDLinkLabel.Text = cu.UnitID.ToString

                            Case "UNIT_TYPE_C1_F"
                                myControlUnitUserControl.InfoLabel1.Text = String.Format("CleanCash {0}CF för 1 kassa och 150 orgnr", IIf(portName.Contains("http"), "Server ", ""))
                                myControlUnitUserControl.ControlUnitIDLinkLabel.Text = cu.UnitID.ToString
                                myCleanCashIsC1F = True

                            ' An unknown type clears the ID label and closes the connection before
                            ' returning False.
                            Case Else
                                myControlUnitUserControl.InfoLabel1.Text = "CleanCash Typ ? version ?"
                                myControlUnitUserControl.ControlUnitIDLinkLabel.Text = ""
                                cu.CloseConnection()
                                DebugLogg("CleanCash.CloseConnection")
                                Return False
                        End Select


                    Catch ex As Exception
                        DebugLogg("CleanCash.UnitType.Error: " & vbCrLf & vbCrLf & ex.Message)
                    End Try

                    cu.CloseConnection()
                    DebugLogg("CleanCash.CloseConnection")

                    Return True

                Else
                    ' The returned CommunicationResult is written into the header as its enum
                    ' name.
                    InfoUserControl.CCHeaderUltraLabel.Text = String.Format("Kontrollenheten returnerar: {0}", registerPosReceiptResult)
                    StartFlashFileTabInRed()
                    cu.CloseConnection()
                    DebugLogg("CleanCash.CloseConnection")
                    Return True
                End If

            Else
                DebugLogg("CleanCash.OpenConnection.Error Port:" & portName)
                Return False
            End If
            '#######################################################################################################

        Catch ex As Exception
            ' On any exception the connection is closed on a best-effort basis and any error from
            ' closing is ignored. The function then returns False.
            DebugLogg("CleanCash.Error " & ex.ToString)
            If cu IsNot Nothing Then
                Try
                    cu.CloseConnection()
                    DebugLogg("CleanCash.CloseConnection")
                Catch
                End Try
            End If
        End Try
    End Function

#End Region

End Class
