' Holds shared program state and helpers: lookup tables loaded lazily from the database through
' ConnectionString and then cached, resource translation, and logging to daily files in a folder
' named in the registry. Logg, DebugLogg and JsonLogg each write their own daily file and call
' LogHeader first when that day's file does not exist yet. DebugLogg and JsonLogg write nothing
' while the registry log Type is 0. ErrorHandler sends exceptions both to the shared error
' reporter and to Logg, and EmailSyncError mails the day's main log at most once every three
' hours. MainModule.Main checks how old the companion executable is, allows only one instance per
' session, and then runs the hidden main form.
Imports System.Environment
Imports System.IO
Imports System.IO.File
Imports System.Threading

Public Class Globals
    ''' <summary>
    ''' Passed as the first argument to the email gateway's Send in EmailSyncError.
    ''' </summary>
    Public Const wsAuth As String = "WS_AUTH_KEY_PLACEHOLDER"
    Public Shared LicenseInfo As Core.License.LicenseInfo = Nothing
    Public Shared IsLicensed As Boolean = False
    ''' <summary>
    ''' Builds the version from the assembly version with "20" in front of Major, so Major 21, Minor
    ''' 4, Revision 7 gives "2021.4.7"; the Build part is skipped.
    ''' </summary>
    Public Shared Version As String = "20" + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + "." + My.Application.Info.Version.Revision.ToString
    ''' <summary>
    ''' Loaded on first use by GetVatRow or VatProcentDict and then reused, so later changes to the
    ''' table in the database are not seen while this reference is set.
    ''' </summary>
    Public Shared VatTable As Core.SqlTable = Nothing
    Public Shared ArticleGroupsTable As Core.SqlTable = Nothing
    Public Shared UnitTable As Core.SqlTable = Nothing
    ''' <summary>
    ''' Cache filled by VatProcentDict that maps each AddProcent value to its row ID; it stays
    ''' Nothing until the first call.
    ''' </summary>
    Public Shared VatProcentDictionary As Dictionary(Of Decimal, Integer) = Nothing
    Public Shared ConnectionString As String = ""
    ''' <summary>
    ''' Read by Translate; while it is Nothing, every lookup falls through to the Swedish resource
    ''' set.
    ''' </summary>
    Public Shared myRM As System.Resources.ResourceManager = Nothing
    ''' <summary>
    ''' When set, LogHeader copies client details from its first row into each new log file.
    ''' </summary>
    Public Shared ClientTable As Core.SqlTable = Nothing
    Public Shared Integration As New Integration.System
    Public Shared EconomicAppToken As String = "ECONOMIC_APP_TOKEN_PLACEHOLDER"
    Public Shared BelvoDexExeVersion As String = ""
    Public Const OfficeApplicationName As String = "BelvoDex"

    ' Log an error

    Public Shared Sub ErrorHandler(ByVal ex As Exception, Optional ByVal Message As String = Nothing)
        ' Everything is inside a Try whose Catch only breaks into the debugger, so a failure while
        ' handling an error never reaches the caller.
        Try
            Dim LicenseKey As String = ""
            Dim Email As String = ""

            ' Without a license, the report goes out with an empty key and email.
            If Not LicenseInfo Is Nothing Then
                LicenseKey = LicenseInfo.LicenseKey
                Email = LicenseInfo.Email.ToString
            End If

            ' With a debugger attached, execution stops here and the remote report below is
            ' skipped, but the local Logg line is still written.
            If Debugger.IsAttached Then
                Debugger.Break()
            End If

            If Not Debugger.IsAttached Then
                ' Log
                Core.Tools.ErrorHandler(ex, Version, Message, LicenseKey, Email, False, "")
            End If

            ' Logg adds the "FEL: - " prefix because the type is Error.
            Logg(ex.Message, EventLogEntryType.Error)

            ' Pumps pending window messages so the UI can repaint after an error raised on the UI
            ' thread.
            Application.DoEvents()
        Catch exx As Exception
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try
    End Sub

    Public Shared Function GetPathWithOutBackSlash(ByVal path As String) As String
        ' Removes only one trailing backslash: "C:\Logs\" becomes "C:\Logs", and "C:\Logs\\"
        ' becomes "C:\Logs\".
        Return If(path.EndsWith("\"), path.Substring(0, path.Length - 1), path)
    End Function

    Public Shared Function GetVatRow(procent As Decimal) As DataRow
        Try
            If VatTable Is Nothing Then
                VatTable = New Core.SqlTable(ConnectionString, "VatTable", True, "*", "", "", False)
            End If

            ' DataTable.Select expects a dot as the decimal separator, so under a comma culture
            ' 25,50 becomes "AddProcent=25.50".
            Dim rows As DataRow() = VatTable.Select("AddProcent=" + procent.ToString.Replace(",", "."))
            If rows.Length > 0 Then
                Return rows(0)
            Else
                ' When no row matches the percentage, the first VAT row is used instead; an empty
                ' table throws here, and the error is logged with no row returned.
                Return VatTable.Rows(0)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetVatRow")
        End Try
    End Function

    Public Shared Function VatProcentDict() As Dictionary(Of Decimal, Integer)
        Try
            ' The dictionary is built only once; later calls return it without reading VatTable
            ' again.
            If VatProcentDictionary Is Nothing Then
                VatProcentDictionary = New Dictionary(Of Decimal, Integer)

                If VatTable Is Nothing Then
                    VatTable = New Core.SqlTable(ConnectionString, "VatTable", True, "*", "", "", False)
                End If
                Dim VatRow As DataRow
                For Each VatRow In VatTable.Rows
                    ' A duplicate AddProcent value makes Add throw, which ends up in the Catch and
                    ' is logged.
                    VatProcentDictionary.Add(CDec(VatRow("AddProcent")), CInt(VatRow("ID")))
                Next
            End If
            Return VatProcentDictionary
        Catch ex As Exception
            ErrorHandler(ex, "VatProcentDict")
        End Try
    End Function

    Public Shared Function GetArticleGroupRow(groupID As Integer, number As String) As DataRow
        Try
            ' Unlike the VAT and unit tables, this table is read from the database again on every
            ' call.
            ArticleGroupsTable = New Core.SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "", False)
            Dim select_ As String = String.Format("ID={0}", groupID)
            ' A non-empty number takes the place of the ID filter, so groupID is ignored whenever
            ' a number is given.
            If number.Length > 0 Then
                ' Single quotes are doubled for the Select literal: number A'1 gives
                ' Number='A''1'.
                select_ = String.Format("Number='{0}'", number.Replace("'", "''"))
            End If
            Dim rows As DataRow() = ArticleGroupsTable.Select(select_)
            If rows.Length > 0 Then
                Return rows(0)
            Else
                ' Falls back to the first group row when nothing matches.
                Return ArticleGroupsTable.Rows(0)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetArticleGroupRow")
        End Try
    End Function

    Public Shared Function GetUnitDescription(unitID As Integer) As String
        Try
            If UnitTable Is Nothing Then
                UnitTable = New Core.SqlTable(ConnectionString, "ArticleUnitsTable", True, "*", "", "", False)
            End If
            Dim rows As DataRow() = UnitTable.Select("ID=" + unitID.ToString)
            If rows.Length > 0 Then
                Return rows(0)("Description")
            End If
            ' An unknown unit ID gives an empty string, not an error.
            Return ""
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetUnitDescription")
        End Try
    End Function

    Public Shared Sub Logg(message As String, Optional EventEntryType As EventLogEntryType = EventLogEntryType.Information)
        ' Written to the console before the Try, so the console still gets the message when the
        ' file write fails.
        Core.Tools.WriteConsole(message)
        Try
            If EventEntryType = EventLogEntryType.Error Then
                message = "FEL: - " + message
            End If
            ' Find log folder
            Dim path As String = Core.Tools.GetRegistryValue("Path", Environment.GetFolderPath(SpecialFolder.Personal) + "\BelvoDex\Loggfiler", "Log", "BelvoDex")

            If Not Directory.Exists(path) Then
                Directory.CreateDirectory(path)
            End If

            ' One file per day, named "BelvoDex Sync Center yyyy-MM-dd.log". The header is written
            ' only when the day's file is new.
            Dim file = path + String.Format("\BelvoDex Sync Center {0:yyyy-MM-dd}.log", Now)

            If Not Exists(file) Then
                LogHeader(file)
            End If

            ' Each line is "HH:mm:ss", a tab, the message and a newline, for example
            ' "14:05:09<TAB>FEL: - Timeout".
            My.Computer.FileSystem.WriteAllText(file, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, message), True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes the block at the top of a new log file: client details from the first ClientTable row
    ''' if one is loaded, then user, machine and OS, then the state of the licensed integration, and
    ''' a blank line at the end.
    ''' </summary>
    Private Shared Sub LogHeader(logFile As String)
        Try
            If Not ClientTable Is Nothing Then
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, ClientTable.Rows(0)("Name")), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, ClientTable.Rows(0)("PostalAddress1")), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3} {4}{0}", vbNewLine, DateTime.Now, vbTab, ClientTable.Rows(0)("PostalZipCode"), ClientTable.Rows(0)("PostalZipCode")), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, ClientTable.Rows(0)("OrgNumber")), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, ClientTable.Rows(0)("Phone")), True)
            End If

            My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, Environment.UserName), True)
            My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, Environment.MachineName), True)
            My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, Environment.OSVersion), True)

            ' Only one branch can run: the second app is checked only when the first is not
            ' licensed.
            If LicenseInfo.IsAppPresent("FORTNOX") Then
                ' Tokens are never written out; the line shows "***" when a value is present and
                ' nothing when it is empty.
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, "Fortnox.AccessToken: " + If(String.IsNullOrEmpty(Fortnox.AccessToken), "", "***")), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, "Fortnox.AuthorizationCode: " + If(String.IsNullOrEmpty(Fortnox.AuthorizationCode), "", "***")), True)
            ElseIf LicenseInfo.IsAppPresent("EEKONOMI") Then
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, "eEkonomi.AccessToken: " + If(String.IsNullOrEmpty(Visma_eAccounting.AccessToken), "", "***")), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, "eEkonomi.RefreshToken: " + If(String.IsNullOrEmpty(Visma_eAccounting.RefreshToken), "", "***")), True)
                ' Expires and CustomerNumber are written as they are, without masking.
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, "eEkonomi.Expires: " + Visma_eAccounting.Expires), True)
                My.Computer.FileSystem.WriteAllText(logFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, "eEkonomi.CustomerNumber: " + Visma_eAccounting.CustomerNumber), True)
            End If

            My.Computer.FileSystem.WriteAllText(logFile, String.Format("{0}", vbNewLine), True)
        Catch
        End Try
    End Sub

    Public Shared Sub DebugLogg(message As String, Optional EventEntryType As EventLogEntryType = EventLogEntryType.Information)
        Try
            ' A "Type" of 0, which is also the default when the value is missing, turns debug
            ' logging off.
            Dim value = Core.Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")
            If value = 0 Then
                Return
            End If

            ' Find log folder
            Dim path As String = Core.Tools.GetRegistryValue("Path", Environment.GetFolderPath(SpecialFolder.Personal) + "\BelvoDex\Loggfiler", "Log", "BelvoDex")

            If Not Directory.Exists(path) Then
                Directory.CreateDirectory(path)
            End If

            ' Uses a separate daily file, so debug lines do not mix with the main log that
            ' EmailSyncError sends.
            Dim file = path + String.Format("\BelvoDex Sync Center Debug {0:yyyy-MM-dd}.log", Now)

            If Not Exists(file) Then
                LogHeader(file)
            End If

            ' Write a blank line without any date and tab
            If message.Length = 0 Then
                My.Computer.FileSystem.WriteAllText(file, vbNewLine, True)
            Else
                My.Computer.FileSystem.WriteAllText(file, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, message), True)
            End If
        Catch
        End Try
    End Sub

    Public Shared Sub JsonLogg(json As String, [function] As String)
        Try
            ' Uses the same registry switch as DebugLogg.
            Dim value = Core.Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")
            If value = 0 Then
                Return
            End If

            Dim work As String = json
            ' Only a rough layout aid: a line break goes after each "{" and before each "}" and
            ' "]", so {"a":[1]} becomes "{", then "a":[1, then "]", then "}" on separate lines;
            ' braces inside string values are split too.
            work = work.Replace("{", "{" + vbNewLine)
            work = work.Replace("}", vbNewLine + "}")
            work = work.Replace("]", vbNewLine + "]")

            ' Find log folder
            Dim path As String = Core.Tools.GetRegistryValue("Path", Environment.GetFolderPath(SpecialFolder.Personal) + "\BelvoDex\Loggfiler", "Log", "BelvoDex")

            If Not Directory.Exists(path) Then
                Directory.CreateDirectory(path)
            End If

            Dim file = path + String.Format("\BelvoDex Sync Center Json {0:yyyy-MM-dd}.log", Now)

            If Not Exists(file) Then
                LogHeader(file)
            End If

            ' Each entry starts with three blank lines, then the time, a tab and the function name
            ' on one line, with the reformatted JSON below.
            My.Computer.FileSystem.WriteAllText(file, String.Format("{0}{0}{0}{1:HH:mm:ss}{2}{4}{0}{3}{0}", vbNewLine, DateTime.Now, vbTab, work, [function]), True)
        Catch
        End Try
    End Sub

    Public Shared Function Translate(key As String) As String
        Try
            ' A missing key or a Nothing myRM makes this line throw, since GetString then yields
            ' Nothing or the call fails, and control goes to the fallback.
            Return myRM.GetString(key).Replace("\n", vbNewLine)
        Catch ex As Exception
            Try
                ' Attempt to load Swedish resource manager
                Dim swRM As New System.Resources.ResourceManager("BelvoDex.Labels_sv-SE", System.Reflection.Assembly.GetExecutingAssembly)
                Return swRM.GetString(key).Replace("\n", vbNewLine)
            Catch
                ' When both lookups fail, the key itself is returned so the UI still shows
                ' something.
                Return key
            End Try
        End Try
    End Function

    Public Shared Sub EmailSyncError(ByVal systemName As String, Optional subject As String = "", Optional body As String = "")
        Try
            ' Email in case of Synchronization Error
            Dim LogRecipient As String = Core.Tools.GetRegistryValue("Email", "", "Log", "BelvoDex")

            ' With no recipient set in the registry, nothing is sent and no sent time is stored.
            If LogRecipient.Trim.Length = 0 Then
                Return
            End If

            Dim lastSent As Date = Date.MinValue

            ' Check that the logfile is not sent already (within 3 hours) that is to avoid sending error log twice to us.
            Try
                ' The default is one day ago, so the first send is never blocked; a value that
                ' cannot be parsed as a date lands in the inner Catch and sending goes on.
                lastSent = Core.Tools.GetRegistryValue("LogfileSent", DateTime.Now.AddDays(-1).ToString, "Integration", "BelvoDex")
                ' Sent at 10:00 and checked at 12:30: 09:30 is before 10:00, so the method
                ' returns; checked at 13:30, 10:30 is after 10:00, so the log is sent again.
                If DateTime.Now.AddHours(-3) < lastSent Then
                    ' Do not send more logfile, already sent recently
                    Return
                End If
            Catch exq As Exception
                ' Registry key not present
            End Try

            Dim folder As String

            ' Get log folder
            folder = Core.Tools.GetRegistryValue("Path", Environment.GetFolderPath(SpecialFolder.Personal) + "\BelvoDex\Loggfiler", "Log", "BelvoDex")

            Dim logfile As String

            If Directory.Exists(folder) Then
                ' Only today's main log is attached; the Debug and Json files are never sent.
                logfile = String.Format("{0}\BelvoDex Sync Center {1:yyyy-MM-dd}.log", folder, Now)
                If Exists(logfile) Then
                    ' Send logfile
                    Dim gateway As New wsEmailGateway.EmailGateway
                    ' When no subject is passed, a Swedish default that names the failing system
                    ' is used.
                    Dim result As Boolean = gateway.Send(wsAuth, LogRecipient, IIf(subject.Length > 0, subject, "Fel vid synkronisering mot " + systemName), _
                                                                "Bifogat finner du loggfilen för BelvoDex Sync Center." + vbNewLine + _
                                                                "Längst ner i loggfilen hittar du det senaste felet. ", _
                                                                File.ReadAllBytes(logfile), _
                                                                Path.GetFileName(logfile))
                End If
            End If

            ' Register sent time
            Core.Tools.SetRegistryValue("LogfileSent", DateTime.Now.ToString, "Integration", "BelvoDex")

            ' By this point the sent time has been stored even if the folder or file was missing,
            ' so the three-hour window starts again either way.
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "SyncCenter.Globals.EmailError")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the "ConnectionString" key from the "Database" section of the given INI file; any
    ''' failure gives an empty string.
    ''' </summary>
    Public Shared Function GetConnectionStringFromCompanyFile(File As String) As String
        Try
            ' Provide a custom path to a file which will be used instead of the default
            Dim ini As New Core.INIReader(File)
            ' Read the connectionstring needed to connect to BelvoDex
            Return ini.ReadString("Database", "ConnectionString")
        Catch
            Return ""
        End Try
    End Function
End Class

' Class for reading logfiles for viewer
Public Class LogFileList
    Public Property Time As String = ""
    Public Property Message As String = ""
End Class

Module MainModule
    ''' <summary>
    ''' The same ID names the system mutex and is passed to SingleInstance.Claim, so both checks
    ''' refer to one application identity.
    ''' </summary>
    Private Const APP_ID = "9A4E12AA-7529-4BB4-9893-2F2C94BE76D4"
    ''' <summary>
    ''' Kept in a module field so the mutex stays referenced for as long as the process runs.
    ''' </summary>
    Private _appMutex As Mutex

    Private Declare Function SetForegroundWindow Lib "User32" (hwnd As IntPtr) As Boolean

    ' For flashing a minimized application to get attention
    Private Declare Function FlashWindowEx Lib "User32" (ByRef FWInfo As FLASHWINFO) As Integer

    ''' <summary>
    ''' Fields follow the order of the Win32 FLASHWINFO structure, because FlashWindowEx reads it by
    ''' position.
    ''' </summary>
    Private Structure FLASHWINFO
        Dim cbSize As Integer
        Dim hwnd As IntPtr
        Dim dwFlags As Integer
        Dim uCount As Integer
        Dim dwTimeout As Integer
    End Structure

    ''' <summary>
    ''' Combined, these make both the caption and the taskbar button flash.
    ''' </summary>
    Private Const FLASHW_CAPTION = 1
    Private Const FLASHW_TRAY = 2

    Private Declare Function GetWindowLong32 Lib "User32" Alias "GetWindowLongW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr
    Private Declare Function GetWindowLong64 Lib "User32" Alias "GetWindowLongPtrW" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr

    Private Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr
        ' On 64-bit processes user32 exports GetWindowLongPtrW, and on 32-bit ones GetWindowLongW
        ' is used, so the entry point is chosen by pointer size.
        If IntPtr.Size = 8 Then
            Return GetWindowLong64(hWnd, nIndex)
        Else
            Return GetWindowLong32(hWnd, nIndex)
        End If
    End Function

    ''' <summary>
    ''' Style bit for a minimized window, tested against the style read with GWL_STYLE.
    ''' </summary>
    Private Const WS_MINIMIZE As UInt32 = 536870912
    Private Const SW_RESTORE = 9
    Private Const GWL_STYLE = (-16)

    Private Declare Function ShowWindow Lib "User32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    <STAThread()>
    Public Sub Main()
        ' CodeBase is a file URI, so it is converted to a local path before its directory is taken.
        Dim path As String = (New Uri(System.Reflection.Assembly.GetExecutingAssembly().CodeBase)).LocalPath
        path = System.IO.Path.GetDirectoryName(path)

        ' Written only when debug logging is on in the registry.
        Globals.DebugLogg("Path: " + String.Format("{0}\BelvoDex Kassa.exe", path), EventLogEntryType.Information)

        Dim kxFile As New IO.FileInfo(String.Format("{0}\BelvoDex Kassa.exe", path))
        Dim created As DateTime
        Try
            ' A missing "BelvoDex Kassa.exe" reports a fixed early default time. It therefore
            ' counts as outdated too.
            created = kxFile.LastWriteTime
            Globals.DebugLogg("BelvoDex Kassa.exe date: " + created, EventLogEntryType.Information)
            ' A companion executable last written more than four months ago brings up the update
            ' prompt, and the program then ends whichever button is pressed.
            If created < DateTime.Now.AddMonths(-4) Then
                If MsgBox("Den här programvaran är föråldrad och måste uppdateras till en senare version!" + vbNewLine + vbNewLine + _
                          "Vill du hämta uppdateringen nu? Du behöver starta uppdateringen manuellt när filen är hämtad i din webbläsare.", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BelvoDex Kassa är föråldrad") = MsgBoxResult.Yes Then
                    Process.Start("https://secure.belvodex.example/download/belvodex2011.msi")
                End If
                End
            End If

        Catch ex As Exception

        End Try

        ' WaitOne(0) does not block; it fails at once when another process holds the mutex.
        _appMutex = New Mutex(False, (MainModule.APP_ID))
        ' OrElse means SingleInstance.Claim runs only after the mutex was acquired, and either
        ' check failing counts as another instance running.
        If (Not _appMutex.WaitOne(0, False)) OrElse Not SingleInstance.Claim(MainModule.APP_ID) Then
            Dim _currentProcess = Process.GetCurrentProcess()
            ' Looks for another process with the same name in the same login session, so instances
            ' in other user sessions are left alone.
            Dim _runningProcess As Process = (From _process As Process In Process.GetProcessesByName((_currentProcess.ProcessName)) Where ((_process.Id <> _currentProcess.Id) And (_process.SessionId = _currentProcess.SessionId)) Select _process).FirstOrDefault
            If (_runningProcess IsNot Nothing) Then
                ' If the other process was minimized
                Dim mainWindowHandle As IntPtr = _runningProcess.MainWindowHandle
                ' A process without a main window has a zero handle and is skipped.
                If mainWindowHandle <> IntPtr.Zero Then
                    ' Restore and show window
                    If (GetWindowLong(mainWindowHandle, GWL_STYLE).ToInt32() And WS_MINIMIZE) = WS_MINIMIZE Then
                        ' Restored first because, as noted below, bringing a minimized window to
                        ' the front does not show it.
                        ShowWindow(mainWindowHandle, SW_RESTORE)
                    End If
                    ' SetForegroundWindow does not show window if minimized
                    SetForegroundWindow(mainWindowHandle)

                    ' Try to flash the window to get attention
                    Dim WInfo As New FLASHWINFO
                    WInfo.hwnd = mainWindowHandle
                    ' dwFlags starts at 0, so this sets exactly the caption and tray flags.
                    WInfo.dwFlags = WInfo.dwFlags Or FLASHW_CAPTION Or FLASHW_TRAY
                    ' Flashes five times, at 500 ms per flash.
                    WInfo.uCount = 5
                    WInfo.dwTimeout = 500
                    ' cbSize must hold the marshalled size of the structure for FlashWindowEx to
                    ' accept it.
                    WInfo.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(WInfo)
                    FlashWindowEx(WInfo)
                End If
            End If
        Else
            ' Must run before any window is created so the visual styles apply.
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            ' Start program
            Try
                ' Errors from this initialization are ignored so the hidden form still starts.
                VismaLoader.Initialize()
            Catch
            End Try
            ' The hidden form owns the message loop, and the process ends when it closes.
            Application.Run(New HiddenForm)
        End If
    End Sub
End Module
