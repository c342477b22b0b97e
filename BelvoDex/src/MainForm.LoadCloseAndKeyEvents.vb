Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports EdtFtpNetPro
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core
Imports BelvoDex.Pos
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Visma
Imports BelvoDex.Sync.VismaNET
Imports BelvoDex.CashGuard
Imports BelvoDex.Installed
Imports BelvoDex.NetCash
Imports System.IO
Imports System.IO.Ports
Imports System.ServiceProcess
Imports System.Threading
Imports System.Timers
Imports System.Windows
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.Odbc
Imports BBS.BAXI
Imports BelvoDex.Apps
Imports BelvoDex.Common
Imports BelvoDex.Framework.Bambora
Imports System.Management
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Plugins
Imports System.Web
Imports BelvoDex.Valnonia
Imports Infragistics.Win.UltraWinSchedule
Imports BelvoDex.Framework.Bpti
Imports System.Reflection
Imports BelvoDex.iPhone
Imports Microsoft.Win32
Imports BelvoDex.Integration
Imports BelvoDex.Data
Imports BelvoDex.Design

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, Plugins.IPluginHost

    Private Sub MainForm_Load(sender As Object,
                              e As EventArgs) Handles MyBase.Load

        Tools.WriteConsole("")

        Try

            Globals.DebugLogg("Mainform.Load()")

            Cursor = Cursors.WaitCursor
            Globals.DebugLogg("Checking if software update check Is done for last seven days")

            ' The Token value holds the encrypted time of the last software update check, and Load
            ' refuses to start when that time is more than seven days old.
            If Tools.GetRegistryValue("Token", Nothing, "", "BelvoDex") IsNot Nothing Then
                ' Worked case: a stored time eight days back still has AddDays(7) before Now, so
                ' the message shows and the application exits before Initialize runs, while six
                ' days back passes. A value that does not convert to a date throws and goes to the
                ' outer Catch.
                Dim myLastUpdateChecked As DateTime = CType(Tools.DecryptString128Bit(CStr(Tools.GetRegistryValue("Token", Nothing, "", "BelvoDex")), "camel001"), DateTime)
                If myLastUpdateChecked.AddDays(7) < DateTime.Now Then
                    MsgBox(Globals.Translate("NoSoftwareCheckForAweek"), MsgBoxStyle.Critical, Globals.Translate("SoftwareUpdate"))
                    Application.Exit()
                    Exit Sub
                End If
            Else
                ' With no Token yet, the current time is stored, so the seven days count from this
                ' first start.
                Tools.SetRegistryValue("Token", Tools.EncryptString128Bit(Date.Now.ToString(), "camel001"), "", "BelvoDex")
            End If

            Globals.DebugLogg("Initialize()")
            Initialize()

            Globals.DebugLogg("LoadPlugins()")
            LoadPlugins()

            ' The flag is reset before the external sync program starts, so each time the flag is
            ' set the program is launched once.
            If CBool(Tools.GetRegistryValue("StartupAfterUpgrade", False, "Sync", "BelvoDex")) Then
                Tools.SetRegistryValue("StartupAfterUpgrade", False, "Sync", "BelvoDex")
                Process.Start(IO.Path.Combine(My.Application.Info.DirectoryPath, "BelvoDex Sync Center.exe"))
            End If

            ' Shown reads RecentDatabase again and compares it with myCurrentDatabase to tell a
            ' failed reopen apart from having no recent database.
            myCurrentDatabase = CStr(My.Computer.Registry.GetValue(Globals.RegistryKeyName, "RecentDatabase", ""))

            ' Any non-empty stored path is passed to ChangeClientDatabase, whose Boolean result
            ' tells whether the database could be opened.
            If (myCurrentDatabase.Length > 0) Or (System.IO.File.Exists(myCurrentDatabase)) Then

                Globals.DebugLogg("Open client")
                Globals.SplashDlg.StartUpEventLabel.AddEvent(Globals.Translate("OpensCompany"), 0)
                Application.DoEvents()

                ' On failure the path is cleared and the file tab is selected. Shown then finds an
                ' empty myCurrentDatabase next to a non-empty RecentDatabase and calls
                ' ShowClientDialog(True).
                If Not ChangeClientDatabase(myCurrentDatabase) Then
                    myCurrentDatabase = ""
                    myStartTab = "fileTab"
                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs(myStartTab)
                    SetClientClosed(False)
                End If

            End If

            ' This line is reached only when no step above threw or exited early.
            Globals.IsInitialized = True

            Globals.DebugLogg("Set Window Location")
            ' These lines clamp the current bounds to the primary screen before the saved size and
            ' location below are applied.
            If Left < 0 Then Left = 0
            If Top < 0 Then Top = 0

            If Width > Screen.PrimaryScreen.WorkingArea.Width Then Width = Screen.PrimaryScreen.WorkingArea.Width
            If Height > Screen.PrimaryScreen.WorkingArea.Height Then Height = Screen.PrimaryScreen.WorkingArea.Height

            Try
                ' A first start has no Settings\Mainform key, whose reads give Nothing: the minimum size then.
                Size = New Drawing.Size(CType(If(Tools.GetRegistryValue("Width", MinimumSize.Width, "Settings\Mainform", "BelvoDex"), MinimumSize.Width), Integer), CType(If(Tools.GetRegistryValue("Height", MinimumSize.Height, "Settings\Mainform", "BelvoDex"), MinimumSize.Height), Integer))
                ' A saved Top of 0 or less keeps the default location. FormClosing writes 0 when
                ' the form was maximized, so a maximized close never restores a position.
                If Tools.GetRegistryValue("Top", 0, "Settings\Mainform", "BelvoDex") > 0 Then
                    Location = New Drawing.Point(CType(Tools.GetRegistryValue("Left", 0, "Settings\Mainform", "BelvoDex"), Integer), CType(Tools.GetRegistryValue("Top", 0, "Settings\Mainform", "BelvoDex"), Integer))
                End If
            Catch ex As Exception

            End Try

            Try
                ' A saved state of 1 (Minimized), or any minimized result, becomes Normal, so the
                ' form does not open minimized, while a saved 2 restores Maximized. Errors in
                ' either Try block are ignored and leave the current size and state.
                If Tools.GetRegistryValue("WindowState", 0, "Settings\Mainform", "BelvoDex") = 1 Then
                    WindowState = FormWindowState.Normal
                Else
                    WindowState = CType(Tools.GetRegistryValue("WindowState", 0, "Settings\Mainform", "BelvoDex"), FormWindowState)
                End If
                If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
            Catch ex As Exception

            End Try

            ' A working area exactly 1024 pixels wide always opens maximized, overriding the saved
            ' state.
            If My.Computer.Screen.WorkingArea.Width = 1024 Then
                WindowState = FormWindowState.Maximized
            End If

            ' The splash dialog is closed only on this success path.
            Globals.SplashDlg.Close()
            Globals.SplashDlg = Nothing

        Catch ex As Exception
            ' The error is reported and written to the event log, then rethrown inside an
            ' exception that carries the support phone message and keeps the original as
            ' InnerException.
            Globals.ErrorHandler(ex, "MainForm.Load()")
            Tools.WriteEventLog($"{Globals.Translate("ErrorGeneralMessage")}{vbCrLf}{ex.Message}",
                                EventLogEntryType.Error,
                                0,
                                0,
                                "Kassa")

            Dim myException As Exception = New Exception(String.Format(Globals.Translate("ErrorGeneralMessageSupport"),
                                                        Globals.SupportPhone),
                                              ex)
            Throw myException

        Finally
            ' This runs on every path, including the early exit after the update check message.
            Cursor = Cursors.Default
            StatusbarInternetPanel(False)
        End Try

    End Sub

    Private Sub MainForm_Shown(sender As Object,
                               e As EventArgs) Handles Me.Shown

        Tools.WriteConsole("")

        Try

            Globals.DebugLogg("Mainform.Shown()")

            Cursor = Cursors.WaitCursor

            'Automatisk utloggning
            Dim myIdleShutdownEvent As AutoResetEvent = New AutoResetEvent(False)
            Dim myIdleShutdownCallback As TimerCallback = AddressOf ShutDownMe
            ' The default of 3 hours gives 3 × 3,600,000 = 10,800,000 ms. Above about 596 hours
            ' the product no longer fits an Integer and the conversion throws, so the outer Catch
            ' reports it and the rest of Shown is skipped.
            IdleShutdownMilliseconds = CType(3600000 * Tools.GetRegistryValue("IdleShutdownHours", 3, "Settings", "BelvoDex"), Integer)

            ' ShutDownMe runs on a thread-pool thread, first after IdleShutdownMilliseconds and
            ' then at that same interval. The AutoResetEvent is only the state object handed to
            ' the callback, and keeping the timer in a field stops it from being collected and
            ' going silent.
            ShutDownTimer = New System.Threading.Timer(myIdleShutdownCallback, myIdleShutdownEvent, IdleShutdownMilliseconds, IdleShutdownMilliseconds)

            NotifyIcon1.Visible = False

            If InstalledPrintersCount = 0 Then
                MsgBox(Globals.Translate("NoPrintersInstalled"),
                       MsgBoxStyle.Information,
                       Globals.Translate("Printers"))
            End If
            Dim myShowSumOnDisplayEvent As AutoResetEvent = New AutoResetEvent(False)
            Dim myShowSumOnDisplayCallback As TimerCallback = AddressOf ShowSumOnDisplay

            ' ShowSumOnDisplay runs every 5 seconds on a thread-pool thread, starting 5 seconds
            ' after Shown.
            myShowSumOnDisplayTimer = New System.Threading.Timer(myShowSumOnDisplayCallback, myShowSumOnDisplayEvent, 5000, 5000)

            CheckLicense()

            ' Two cases reach the client dialog: a recent database is recorded but Load could not
            ' open it (True), or no database is recorded at all (False).
            If (My.Computer.Registry.GetValue(Globals.RegistryKeyName, "RecentDatabase", "").Length > 0) And (myCurrentDatabase = "") Then
                ShowClientDialog(True)
            ElseIf myCurrentDatabase = "" Then
                ShowClientDialog(False)
            End If

            If myCurrentDatabase.Length > 0 Then

                UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs(myStartTab)

                'Försök att logga in den föregående användaren
                Try
                    ' The user ID is the one FormClosing saved under Cash\RecentUser, defaulting
                    ' to 1. A user with a password is logged out at once, so the password has to
                    ' be entered again. Errors here are ignored.
                    SetUser(CType(Tools.GetRegistryValue("RecentUser", 1, "Cash", "BelvoDex"), Integer))
                    If myUserPassword.Length > 0 Then
                        UserLogOut(True)
                    End If
                Catch ex As Exception
                End Try
            End If

            Globals.DebugLogg($"Screen.WorkingArea: {My.Computer.Screen.WorkingArea.Width}x{My.Computer.Screen.WorkingArea.Height}")

            ' Below 1000 pixels the dialog is shown and ExitThread ends the message loop, so
            ' start-up stops. Widths of 1000 and up continue, and a width of exactly 1024 was
            ' already maximized in Load.
            If My.Computer.Screen.WorkingArea.Width < 1000 Then
                Dim myInformationDlg As New InformationDialog
                With myInformationDlg
                    .Text = Globals.Translate("LowScreenResolution")
                    .TextLabel.Text = Globals.Translate("LowScreenResolutionDescription")
                    .Height = 240
                    .ShowDialog(Me)
                End With
                Application.ExitThread()
            End If

            Globals.DebugLogg($"TotalPhysicalMemory {My.Computer.Info.TotalPhysicalMemory / 1024 / 1024} Mb")

            ' Bytes divided twice by 1024 give megabytes. For example, 2 GiB is 2048 MB, which is
            ' under 3000, so the warning shows but start-up continues; Fix drops the fraction in
            ' the message.
            If My.Computer.Info.TotalPhysicalMemory / 1024 / 1024 < 3000 Then
                Dim myInformationDlg As New InformationDialog
                With myInformationDlg
                    .Text = Globals.Translate("WorkingMemory")
                    .TextLabel.Text = String.Format(Globals.Translate("LowMemory"), Fix(My.Computer.Info.TotalPhysicalMemory / 1024 / 1024))
                    .Height = 180
                    .ShowDialog(Me)
                End With
            End If

            'Påminnelse om kontrollenhet
            ControlUnit_Remind()


            Dim releaseKey As Long
            ' The installed .NET Framework 4 setup key is opened read-only.
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", False)
                releaseKey = CLng(key.GetValue("Release"))
            End Using
            ' A Release value below 394254 starts the updater from the program folder with the
            ' downloadfw argument, and Shown does not wait for it.
            If releaseKey < 394254 Then
                ' CodeBase is a file URI, so its directory part is turned back into a local path
                ' through Uri.LocalPath before the updater path is built.
                Dim myInstallerPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().CodeBase)
                myInstallerPath = New Uri(myInstallerPath).LocalPath

                Process.Start($"{myInstallerPath}\BelvoDex.Framework.Update.exe", "downloadfw")

            End If

            ' The ShowNews flag only swaps the small and large images of the VersionHistory tool.
            If CBool(Tools.GetRegistryValue("ShowNews", False, "Update", "BelvoDex")) Then
                UltraToolbarsManager1.Tools("VersionHistory").SharedProps.AppearancesSmall.Appearance.Image = My.Resources.newspaper1_16
                UltraToolbarsManager1.Tools("VersionHistory").SharedProps.AppearancesLarge.Appearance.Image = My.Resources.newspaper1_32
            End If

            ' With the CLOCK app, the till whose CashierID matches Integration\Clock\CashierID
            ' runs ClockCloseDay, and every other till runs ClockCloseTerminal. An unset registry
            ' value compares as 0.
            If Globals.LicenseInfo.IsAppPresent("CLOCK") And (CashierIDUltraNumericEditor.Value = Tools.GetRegistryValue("CashierID", 0, "Integration\Clock", "BelvoDex")) Then
                Dim myClockCloseEvent As AutoResetEvent = New AutoResetEvent(False)
                Dim myClockCloseCallback As TimerCallback = AddressOf ClockCloseDay

                ' Each clock timer first fires after 60 seconds and then every 60 seconds, on
                ' thread-pool threads.
                ClockCloseTimer = New System.Threading.Timer(myClockCloseCallback, myClockCloseEvent, 60000, 60000)
            ElseIf Globals.LicenseInfo.IsAppPresent("CLOCK") Then
                Dim myClockCloseEvent As AutoResetEvent = New AutoResetEvent(False)
                Dim myClockCloseCallback As TimerCallback = AddressOf ClockCloseTerminal

                ClockCloseTimer = New System.Threading.Timer(myClockCloseCallback, myClockCloseEvent, 60000, 60000)
            End If

            If Globals.LicenseInfo.IsAppPresent("CLOCK") Then
                Dim myClockOpenEvent As AutoResetEvent = New AutoResetEvent(False)
                Dim myClockOpenCallback As TimerCallback = AddressOf ClockOpenTerminal

                ' Every CLOCK till also runs ClockOpenTerminal, whichever close callback it got
                ' above.
                ClockOpenTimer = New System.Threading.Timer(myClockOpenCallback, myClockOpenEvent, 60000, 60000)
            End If

            ' UpdateCheck runs on the thread pool, so Shown finishes without waiting, and its
            ' errors never reach the Catch below.
            Task.Run(Sub() UpdateCheck(True))

        Catch ex As Exception

            ' Unlike in Load, errors here are reported but not rethrown.
            Globals.ErrorHandler(ex, "MainForm.Shown()")

        Finally

            Cursor = Cursors.Default

        End Try

    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Tools.WriteConsole("")

        Try

            ' The flag is raised before any of the prompts or device releases below.
            Globals.ClosingSoftwareState = True

            Globals.Logg("Avslutar och stänger programmet.", "BelvoDex")
            ' An open receipt is one with no JournalNumber for the current cashier. Setting
            ' e.Cancel does not stop this method: everything below still runs, but the steps
            ' that release devices and the file watcher check the flag.
            Dim myCashTable As SqlTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "ID", $"JournalNumber IS NULL AND CashierID={CashierIDUltraNumericEditor.Value}", "", False)
            ' Answering No keeps the open receipts and lets the close continue. Yes cancels the
            ' close and runs ZPrintDialogs.
            If myCashTable.Rows.Count > 0 Then
                If MsgBox("Du har öppna kvitton. Vill du göra en Z dagrapport och stänga dessa kvitton nu?", vbQuestion + vbYesNo, "Z dagrapport") = MsgBoxResult.Yes Then
                    e.Cancel = True
                    ZPrintDialogs(False)
                End If
            End If

            ' Explorer is started in kiosk mode even when the close has been cancelled.
            If ReceiptControl.KioskMode Then
                Globals.DebugLogg("Kiosk mode present, starting Explorer")
                Globals.StartExplorer()

            End If

            ' Disconnect errors are swallowed, and the field is cleared either way.
            If BamboraTerminal IsNot Nothing And Not e.Cancel Then
                Try
                    BamboraTerminal.Disconnect()
                Catch ex As Exception
                End Try
                BamboraTerminal = Nothing
            End If

            ' The settings below are written on every close, whether or not it was cancelled.
            Tools.SetRegistryValue("Filter", myBongTabUserControl.BongFilterGrid.FilterComboBox.Text, "Bong", "BelvoDex")

            ' Shown reads this ID back through SetUser on the next start.
            Tools.SetRegistryValue("RecentUser", myUserRow("ID"), "Cash", "BelvoDex")
            Tools.SetRegistryValue("WindowState", CInt(WindowState), "Settings\Mainform", "BelvoDex")

            ' A maximized form saves Top 0 and the minimum size. The next Load, which restores the
            ' location only for a Top above 0, therefore opens at the default location and minimum
            ' size and then applies the saved Maximized state.
            If WindowState = FormWindowState.Maximized Then
                Tools.SetRegistryValue("Top", 0, "Settings\Mainform", "BelvoDex")
                Tools.SetRegistryValue("Left", 0, "Settings\Mainform", "BelvoDex")
                Tools.SetRegistryValue("Width", MinimumSize.Width, "Settings\Mainform", "BelvoDex")
                Tools.SetRegistryValue("Height", MinimumSize.Height, "Settings\Mainform", "BelvoDex")
            Else
                Tools.SetRegistryValue("Width", Width, "Settings\Mainform", "BelvoDex")
                Tools.SetRegistryValue("Height", Height, "Settings\Mainform", "BelvoDex")
                Tools.SetRegistryValue("Top", Top, "Settings\Mainform", "BelvoDex")
                Tools.SetRegistryValue("Left", Left, "Settings\Mainform", "BelvoDex")
            End If

            If SqlFileWatcher IsNot Nothing And Not e.Cancel Then
                ' Events are turned off before the reference is dropped.
                SqlFileWatcher.EnableRaisingEvents = False
                SqlFileWatcher = Nothing
            End If

            If myBaxiTerminal IsNot Nothing And Not e.Cancel Then
                myBaxiTerminal.Close()
            End If

            ' On Windows shutdown or a cancelled close the serial ports are left as they are;
            ' every other close closes them.
            If e.CloseReason = CloseReason.WindowsShutDown Or e.Cancel Then
            Else
                If myCustomerDisplaySerialPort.IsOpen Then
                    myCustomerDisplaySerialPort.Close()
                End If
                If myBarCodeScannerSerialPort.IsOpen Then
                    myBarCodeScannerSerialPort.Close()
                End If

            End If

            ' This second prompt needs both the WWATCH2 app and this exact organisation number in
            ' the client box.
            If Globals.LicenseInfo.IsAppPresent("WWATCH2") And (ClientOrgNumberTextBox.Text = "556165-9565") Then

                ' SQL gives AND precedence over OR, so this selects unsynced rows with State 0 or
                ' 6 where all four meeting fields are set.
                myCashTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*", "State=0 AND SyncDateTime IS NULL AND MeetingId IS NOT NULL AND MeetingNumber IS NOT NULL AND MeetingDate IS NOT NULL AND MeetingCoachNumber IS NOT NULL OR State=6 AND SyncDateTime IS NULL AND MeetingId IS NOT NULL AND MeetingNumber IS NOT NULL AND MeetingDate IS NOT NULL AND MeetingCoachNumber IS NOT NULL",
                                            "ID DESC", False)

                If myCashTable.Rows.Count > 0 Then
                    If MsgBox("Alla dina registreringar har inte gått iväg vilket påverkar din ersättning. Vill skicka dina registreringar nu?", vbQuestion + vbYesNo, "Skicka information till Viktklubben") = MsgBoxResult.Yes Then
                        ' Only the steps after this point see a cancel set here.
                        e.Cancel = True
                        ZalneRiaSendReceipts2(False)
                    End If
                End If
            End If

            If myStathmosUserControl.StathmosActivateCheckBox.Checked And Not e.Cancel Then
                StathmosWeighthReader.Close()
            End If

            If Me.CashGuard IsNot Nothing And Not e.Cancel Then
                ' Clearing the connect button's checked state is the only CashGuard step taken in
                ' this method.
                CashGuardConnectStateButton.Checked = False
            End If

            Globals.Logg("Mainform.FormClosing()", "BelvoDex")

        Catch ex As Exception

            ' Errors only break into an attached debugger. Otherwise they are dropped, and the
            ' close goes on unless e.Cancel was already set.
            If Debugger.IsAttached Then
                Debugger.Break()
            End If

        End Try

    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If LoggKeystrokesCheckBox.Checked Then Globals.DebugLogg("KeyDown " & e.KeyValue.ToString)

            ' While the card terminal is in use, no key is handled here, and the plugins get none
            ' either.
            If myUseCardTerminal Then Exit Sub

            Dim myKeyIsValid As Boolean = True

            myShiftIsPressed = True

            ' ModifierKeys must equal Control alone, so Ctrl+Shift+F5 does not open the SQL
            ' dialog.
            If Control.ModifierKeys = Keys.Control Then
                If e.KeyCode = Keys.F5 Then
                    Dim mySqlCommandDlg As SqlCommandDialog = New SqlCommandDialog
                    mySqlCommandDlg.ShowDialog()
                    ' These shortcuts exit before the plugin loop at the end, so plugins never
                    ' receive them.
                    e.Handled = True
                    Exit Sub
                ElseIf e.KeyCode = Keys.F6 Then
                    TranslateFromBing()
                    e.Handled = True
                    Exit Sub
                ElseIf e.KeyCode = Keys.F7 Then
                    TranslateControls()
                    e.Handled = True
                    Exit Sub
                End If
            ElseIf e.KeyCode = Keys.F5 AndAlso UltraToolbarsManager1.Ribbon.SelectedTab.Key = "HomeTab" Then
                ' F5 on the till's tab reads the button layer again, e.g. after "Skapa nya knappar".
                myCashButtonsTable = New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "LayerID=0", "", False)
                ' The panel takes the reloaded table, and SetButtonState refreshes the buttons
                ' before the key is consumed.
                myCashButtonsPanel.ButtonTable = myCashButtonsTable
                SetButtonState()
                e.Handled = True
                Exit Sub
            End If

            If Debugger.IsAttached Then
                Console.WriteLine("KeyDown: " & Chr(e.KeyValue) & " - " & e.KeyValue.ToString)
            End If

            ' Shift is tested before Control, so Ctrl+Shift combinations land here and never reach
            ' the Ctrl+V paste below. Shift keys act only while the History tab is active.
            If e.Shift Then
                If FileUltraTabControl.Tabs("History").Active Then
                    ' KeyValue is the virtual key code: 48 is the 0 key, 46 is Delete and 49 is
                    ' the 1 key.
                    Select Case e.KeyValue
                        Case 48 'Shift + 0
                            If myHistoryTabUserControl.HistoryFilterGrid.Grid.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True Then
                                myHistoryTabUserControl.HistoryFilterGrid.Grid.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.False
                            Else
                                myHistoryTabUserControl.HistoryFilterGrid.Grid.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True
                            End If
                            e.Handled = True
                        Case 46
                            'Markera aktuellt kvitto som avbrutet
                            Dim myRow As UltraGridRow = myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow
                            If myRow IsNot Nothing Then
                                If MsgBox("Vill du markera aktuellt kvitto som avbrutet?", vbYesNo, "Avbrutet kvitto") = MsgBoxResult.Yes Then
                                    Dim mySqlData = New SQLData(Globals.ConnectionString)
                                    ' The receipt is cancelled through CancelReceiptSql with its
                                    ' ID and 1. Its rows then get IncludeInStatitics=0 and a fixed
                                    ' SyncDateTime, and the delete image marks the grid row
                                    ' without reloading the grid.
                                    RunSqlQuery(String.Format(Globals.CancelReceiptSql, myRow.Cells("ID").Value, 1))
                                    RunSqlQuery($"UPDATE CashRowsTable SET IncludeInStatitics=0, SyncDateTime='2011-01-01' WHERE CashID={myRow.Cells("ID").Value}")
                                    myRow.Cells("State").Appearance.ImageBackground = My.Resources.delete2_16x16
                                    e.Handled = True
                                End If
                            End If

                        Case 110, 78

                        Case 115, 83 's

                        Case 49 'Sätta in varor från gammalt kvitto
                            ' Shift+1 does not set e.Handled.
                            MergeOldReceipt()
                        Case 187 'plus
                    End Select
                End If
            ElseIf e.Control Then
                If e.KeyCode = Keys.V Then
                    If UltraToolbarsManager1.Ribbon.SelectedTab.Key = "HomeTab" Then
                        ' Ctrl+V on the till's tab treats the whole clipboard text as one scanned
                        ' barcode. The buffer is then cleared, so later typing starts fresh.
                        myBarCodeBuffer = Clipboard.GetText
                        Globals.DebugLogg("BarCodeBuffer from clipboard: " & myBarCodeBuffer)
                        MainForm_BarCodeScanned(myBarCodeBuffer)
                        myBarCodeBuffer = ""
                        e.Handled = True
                    End If
                End If
            End If

            ' Every key that gets this far, whether handled or not, goes to each active event
            ' plugin as its KeyValue.
            For Each myPlugin In MainPluginManager.EventPluginContainer

                If myPlugin.Active Then
                    myPlugin.Core.KeyDown(e.KeyValue)
                End If
            Next

        Catch ex As Exception
            Globals.ErrorHandler(ex, NameOf(MainForm_KeyDown))
        End Try

    End Sub

    Private Sub MainForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            If LoggKeystrokesCheckBox.Checked Then Globals.DebugLogg("KeyPress " & CStr(e.KeyChar))

            If myUseCardTerminal Then Exit Sub

            ' Characters are routed by the selected ribbon tab, and other tabs ignore them.
            Select Case UltraToolbarsManager1.Ribbon.SelectedTab.Key
                Case "ArticlesTab"
                    Select Case e.KeyChar

                        Case Chr(13)
                            ' Enter in the article grid switches to the till tab and adds the
                            ' active row's article by its ID, but only when that ID is non-empty.
                            If myArticlesUserControl.FilterGrid.ActiveControl Is myArticlesUserControl.FilterGrid.Grid Then
                                If myArticlesUserControl.FilterGrid.Grid.ActiveRow.Cells("ID").Value.ToString.Length > 0 Then
                                    Globals.Logg("Enter på varulista", "BelvoDex")
                                    UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs("homeTab")
                                    GetArticleByID(CInt(myArticlesUserControl.FilterGrid.Grid.ActiveRow.Cells("ID").Value))
                                    e.Handled = True
                                    Exit Select
                                End If
                            End If

                    End Select

                Case "HomeTab"
                    ' The first visible input wins: the pay-amount entry, then the payment, table
                    ' and amount-and-quantity controls, and only then the barcode buffer. While
                    ' the payment or table controls are visible, keys are neither used nor marked
                    ' handled.
                    If myPayAmountUserControl.Visible Then
                        ' Digits go to AddAmount and ',' goes to AddComma, so typing 1, 2, ',' and
                        ' 5 sends 1, 2, a comma and 5. Any other character is swallowed as well,
                        ' because e.Handled is set regardless.
                        If IsNumeric(e.KeyChar.ToString.Trim) Then
                            myPayAmountUserControl.AddAmount(CDec(e.KeyChar.ToString.Trim))
                        ElseIf e.KeyChar.ToString = "," Then
                            myPayAmountUserControl.AddComma()
                        End If
                        e.Handled = True

                    ElseIf myPaywayUserControl.Visible Then

                    ElseIf TableButtonUserControl.Visible Or Me.PinchosTableButtonUserControl.Visible Then

                    ElseIf myAmountAndQuantityUserControl.Visible Then
                        ' The amount-and-quantity entry uses the same digit and comma rules, and
                        ' it also swallows every other character.
                        If IsNumeric(e.KeyChar.ToString.Trim) Then
                            myAmountAndQuantityUserControl.AddAmount(CDec(e.KeyChar.ToString.Trim))
                        ElseIf e.KeyChar.ToString = "," Then
                            myAmountAndQuantityUserControl.AddComma()
                        End If
                        e.Handled = True

                    ElseIf Not myDisableKeyPressEvent Then

                        Select Case e.KeyChar
                            Case Chr(13)
                                ' Enter ends a typed barcode also where the receipt does not hold the focus (there its ProcessCmdKey takes Enter first).
                                e.Handled = myBarCodeBuffer.Length > 0
                                ' This is called for every Enter, even with an empty buffer, but
                                ' only a non-empty buffer marks the key as handled.
                                ReceiptControl_BarCodeEnter()
                            Case Chr(8) 'Backspace
                                ' Backspace trims the buffer, so "7312" becomes "731" and the
                                ' status shows it. A single character empties the buffer and
                                ' clears the status text.
                                If myBarCodeBuffer.Length = 1 Then
                                    myBarCodeBuffer = ""
                                    SetStatusText(Nothing)
                                ElseIf myBarCodeBuffer.Length > 1 Then
                                    myBarCodeBuffer = myBarCodeBuffer.Substring(0, myBarCodeBuffer.Length - 1)
                                    SetStatusText($"Streckkod: {myBarCodeBuffer}  (tryck Enter efter koden)")
                                End If
                                e.Handled = True
                            Case Else

                                ' Trim drops whitespace, so a space adds nothing. Typing 7, 3 and
                                ' 1 builds "731", which the status bar shows until Enter.
                                myBarCodeBuffer += e.KeyChar.ToString.Trim
                                Console.WriteLine("BarCodeBuffer: " & myBarCodeBuffer)
                                Globals.DebugLogg("BarCodeBuffer: " & myBarCodeBuffer)

                                SetStatusText($"Streckkod: {myBarCodeBuffer}  (tryck Enter efter koden)")
                                e.Handled = True
                        End Select
                    End If

            End Select

        Catch ex As Exception
            Globals.ErrorHandler(ex, NameOf(MainForm_KeyPress))
        End Try

    End Sub

End Class
