' Prepares the application's per-user registry settings. It fills in defaults where values are
' absent, moves values from older names and subkeys to their current ones, and removes retired
' values. It then makes sure the shared application-data folder exists and holds a demo archive.
' All of this lives in CheckRegistry as a run of independent blocks, each guarded by a check of
' whether a value is already present, so calling it again leaves settled values untouched. A few
' blocks depend on order, because a moving block writes values that a later default block would
' otherwise supply. It shares RegistryKeyName, MyDocumentsLoggPath and MyDocumentsBackupPath with
' the rest of the partial class, and hands any exception to ErrorHandler, which ends the run at
' that point.
Option Explicit On

Imports System.ServiceProcess
Imports System.IO
Imports System.Net.Mail
Imports System.Threading
Imports System.Security.Permissions
Imports BBS.BAXI
Imports BelvoDex.Core
Imports BelvoDex.Db
Imports BelvoDex.Model
Imports BelvoDex.Valnonia
Imports BelvoDex.Communication
Imports BelvoDex.Sync.Dynamics.NAV
Imports edtFTPnet
Imports Infragistics.Win

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	Implements Plugins.IPluginHost
	Implements IBaxiEvents

    Private Property Navision As Object

    ''' <summary>
    ''' Runs top to bottom with no early return. Most blocks call the Tools helpers with a value
    ''' name, a default, a subkey (empty for the root) and "BelvoDex", and treat a Nothing result as
    ''' not present. Writing Nothing to a name is how this method retires an old value after copying
    ''' it elsewhere. Because each block rechecks before writing, a run that stopped at an exception
    ''' can finish the remaining blocks on a later call.
    ''' </summary>
    Private Sub CheckRegistry()
        Try
            ' Registry.GetValue returns Nothing only when the key itself does not exist. If the
            ' key exists but RecentDatabase is missing, it returns the "" default instead, so this
            ' block runs only when RegistryKeyName is absent altogether.
            If My.Computer.Registry.GetValue(RegistryKeyName, "RecentDatabase", "") Is Nothing Then
                Logg("Sätter standardvärden i Windows Registry", "BelvoDex")
                My.Computer.Registry.SetValue(RegistryKeyName, "RecentDatabase", "")
                My.Computer.Registry.SetValue(RegistryKeyName, "Logg", 0)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "UserID", 1)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "LogoutAfterSeconds", 120)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Common", "ImportNotShowStartPage", False)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayActivate", False)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayComPort", "")
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ReceiptPrinterActivate", False)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ReceiptPrinterName", "")
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ReceiptPrinterCheckStatus", False)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ReceiptPrinterHasDrawerConnected", False)
                ' KeyWedge is not written here, so the scanner block further down still runs on
                ' the same pass and rewrites Activate and ComPort from the Cash scanner values.
                Tools.SetRegistryValue("Activate", False, "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("ComPort", "", "BarCodeReader", "BelvoDex")
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "LaserPrinterActivate", False)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "LaserPrinterName", "")
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ShowToolbarToolTip", True)
            End If
            ' The Log defaults are keyed on Type alone: if Type exists, Destination and Path are
            ' not filled in even when they are missing.
            If Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Type", 0, "Log", "BelvoDex")
                Tools.SetRegistryValue("Destination", 1, "Log", "BelvoDex")
                Tools.SetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex")
            End If
            ' Presence of LogfilePrefix alone decides whether the whole Baxi group is written; an
            ' install that has LogfilePrefix but lacks any other value in the group does not get
            ' it here.
            If Tools.GetRegistryValue("LogfilePrefix", 0, "Baxi", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("LogfilePrefix", "Baxilog", "Baxi", "BelvoDex")
                Tools.SetRegistryValue("LogfilePath", MyDocumentsBackupPath, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("LogTraceLevel", 4, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("ComPort", 1, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("BaudRate", 9600, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("PowerCycleCheck", 0, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("TidSuperVision", 0, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("HostPort", 9670, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("HostIpAddress", "91.102.24.111", "Baxi", "BelvoDex")
                Tools.SetRegistryValue("VendorInfoExtended", "BBS;Retail;02.13.01;57807343803;", "Baxi", "BelvoDex")
                Tools.SetRegistryValue("CutterSupport", 0, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("PrinterWidth", 24, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("DisplayWidth", 20, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("IndicateEotTransaction", 1, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("AutoGetCustomerInfo", 0, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("TerminalReady", 0, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("UseDisplayTextID", 0, "Baxi", "BelvoDex")
                Tools.SetRegistryValue("UseExtendedLocalMode", 0, "Baxi", "BelvoDex")
            End If
            ' And, not AndAlso, so both sides are evaluated. The stored host address is replaced
            ' only when it still equals the value written above and no debugger is attached, so
            ' debug sessions keep the first address. Once switched, the comparison never matches
            ' again.
            If (Tools.GetRegistryValue("HostIpAddress", "91.102.24.111", "Baxi", "BelvoDex") = "91.102.24.111" And Not Debugger.IsAttached) Then
                Tools.SetRegistryValue("HostIpAddress", "91.102.24.142", "Baxi", "BelvoDex")
            End If
            ' Moves scanner settings from the older BarCodeScanner names under Cash to the
            ' BarCodeReader subkey. KeyWedge is written inside the block, so its presence marks
            ' the move as done.
            If Tools.GetRegistryValue("KeyWedge", True, "BarCodeReader", "BelvoDex") Is Nothing Then
                ' KeyWedge becomes the inverse of the old activation flag: a scanner that was set
                ' active gets KeyWedge False, and an inactive one gets KeyWedge True.
                Dim active As Boolean = Tools.GetRegistryValue("BarCodeScannerActivate", False, "Cash", "BelvoDex")
                Tools.SetRegistryValue("KeyWedge", Not active, "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("Activate", active, "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("ComPort", Tools.GetRegistryValue("BarCodeScannerComPort", "", "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("BaudRate", Tools.GetRegistryValue("BarCodeScannerBaudRate", 9600, "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("DataBits", Tools.GetRegistryValue("BarCodeScannerDataBits", 8, "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                ' The old handshake value is read under the name BarCodeScannerHandskake, and both
                ' that name and BarCodeScannerHandshake are cleared below, so either one left
                ' under Cash is removed.
                Tools.SetRegistryValue("Handshake", Tools.GetRegistryValue("BarCodeScannerHandskake", "None", "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("Parity", Tools.GetRegistryValue("BarCodeScannerParity", "None", "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("StopBits", Tools.GetRegistryValue("BarCodeScannerStopBits", "one", "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("SuffixCrLf", Tools.GetRegistryValue("BarCodeScannerSuffixCrLf", True, "Cash", "BelvoDex"), "BarCodeReader", "BelvoDex")
                Tools.SetRegistryValue("WaitInMilliseconds", 0, "BarCodeReader", "BelvoDex")

                ' The old names are cleared only after every value above has been copied into
                ' BarCodeReader.
                Tools.SetRegistryValue("BarCodeScannerActivate", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerBaudRate", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerComPort", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerDataBits", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerHandskake", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerHandshake", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerParity", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerStopBits", Nothing, "Cash", "BelvoDex")
                Tools.SetRegistryValue("BarCodeScannerSuffixCrLf", Nothing, "Cash", "BelvoDex")
            End If

            ' Moves ControlBox values and older Cash values into ControlUnit, keyed on ControlUnit
            ' having no ComPort. ComPort is written here only when an old port value exists, so
            ' without one this block is entered again on later calls.
            If Tools.GetRegistryValue("ComPort", "", "ControlUnit", "BelvoDex") Is Nothing Then

                ' Has its own empty catch, so a failure copying HasReported or LastRemind does not
                ' stop the key deletion and value moves that follow.
                Try
                    Dim hasReported As Integer = 0
                    ' hasReported starts at 0 and is overwritten only when the ControlBox value is
                    ' present, so a missing value carries over as 0.
                    Dim lastRemind As String = Tools.GetRegistryValue("LastRemind", "", "ControlBox", "BelvoDex")
                    If Tools.GetRegistryValue("HasReported", 0, "ControlBox", "BelvoDex") IsNot Nothing Then
                        hasReported = Tools.GetRegistryValue("HasReported", 0, "ControlBox", "BelvoDex")
                    End If
                    ' Both values are written to ControlUnit before ControlBox is deleted below,
                    ' which is what preserves them; swapping the two steps would lose them.
                    Tools.SetRegistryValue("HasReported", hasReported, "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("LastRemind", lastRemind, "ControlUnit", "BelvoDex")
                Catch ex As Exception
                End Try

                Try
                    ' Opened writable under Software\BelvoDex in the current user hive.
                    ' DeleteSubKey throws when ControlBox is missing or still has subkeys, and the
                    ' empty catch absorbs that, so repeat runs do not stop the method.
                    Using regKey As Microsoft.Win32.RegistryKey = Tools.OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, "Software\BelvoDex", True)
                        regKey.DeleteSubKey("ControlBox")
                    End Using
                Catch ex As Exception
                End Try

                ' Only a non-empty old port is moved, and Type is set to 2 only together with it;
                ' the value is read for the copy before its old name is cleared.
                If Tools.GetRegistryValue("CleanCashComPort", "", "Cash", "BelvoDex").ToString.Length > 0 Then
                    Tools.SetRegistryValue("ComPort", Tools.GetRegistryValue("CleanCashComPort", "", "Cash", "BelvoDex"), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashComPort", Nothing, "Cash", "BelvoDex")
                    Tools.SetRegistryValue("Type", 2, "ControlUnit", "BelvoDex")
                End If
                ' The server username gates the whole group: if it is empty, the password, URL,
                ' port, SSL flag and address stay under Cash. Each value is copied before its old
                ' name is cleared, with the given fallback used where an old value is missing.
                If Tools.GetRegistryValue("CleanCashServerUsername", "", "Cash", "BelvoDex").ToString.Length > 0 Then
                    Tools.SetRegistryValue("CleanCashServerUsername", Tools.GetRegistryValue("CleanCashServerUsername", "", "Cash", "BelvoDex"), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerUsername", Nothing, "Cash", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerPassword", Tools.GetRegistryValue("CleanCashServerPassword", "", "Cash", "BelvoDex"), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerPassword", Nothing, "Cash", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerUrl", Tools.GetRegistryValue("CleanCashServerUrl", "127.0.0.1", "Cash", "BelvoDex"), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerUrl", Nothing, "Cash", "BelvoDex")
                    ' CInt stores the port as an integer whatever form the old value had; an old
                    ' value that cannot convert throws here and ends the method through the outer
                    ' handler.
                    Tools.SetRegistryValue("CleanCashServerPort", CInt(Tools.GetRegistryValue("CleanCashServerPort", 8081, "Cash", "BelvoDex")), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerPort", Nothing, "Cash", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerUseSSL", Tools.GetRegistryValue("CleanCashServerUseSSL", False, "Cash", "BelvoDex"), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerUseSSL", Nothing, "Cash", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerAddress", Tools.GetRegistryValue("CleanCashServerAddress", "", "Cash", "BelvoDex"), "ControlUnit", "BelvoDex")
                    Tools.SetRegistryValue("CleanCashServerAddress", Nothing, "Cash", "BelvoDex")
                End If

            End If

            ' Removes the root-level Logg value whenever it is present, so on every run it ends up
            ' absent.
            If Tools.GetRegistryValue("Logg", 0, "", "BelvoDex") IsNot Nothing Then
                Tools.SetRegistryValue("Logg", Nothing, "", "BelvoDex")
            End If
            If Tools.GetRegistryValue("Filter", "", "Bong", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Filter", "Alla öppna bongar", "Bong", "BelvoDex")
            End If
            If Tools.GetRegistryValue("ClientName", "", "Sync", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("ClientName", "", "Sync", "BelvoDex")
            End If

            ' Moves the root-level SQL settings into the Sql subkey, keyed on SqlServername. The
            ' Path written here has no trailing backslash, unlike the default written further
            ' down.
            If Tools.GetRegistryValue("SqlServername", Nothing, "", "BelvoDex") IsNot Nothing Then
                Tools.SetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BelvoDex", "Sql", "BelvoDex")
                ' Registry value names are case-insensitive, so SqlServerName reads the same value
                ' that SqlServername tested above.
                Tools.SetRegistryValue("ServerName", Tools.GetRegistryValue("SqlServerName", "", "", "BelvoDex"), "Sql", "BelvoDex")
                Tools.SetRegistryValue("Username", Tools.GetRegistryValue("SqlUsername", "", "", "BelvoDex"), "Sql", "BelvoDex")
                Tools.SetRegistryValue("Password", Tools.GetRegistryValue("SqlPassword", "", "", "BelvoDex"), "Sql", "BelvoDex")
                Tools.SetRegistryValue("IntegratedSecurity", Tools.GetRegistryValue("SqlIntegratedSecurity", True, "", "BelvoDex"), "Sql", "BelvoDex")
                Tools.SetRegistryValue("TimeOut", 30, "Sql", "BelvoDex")
                ' The root values are cleared only after their copies exist; DatabasePath is
                ' cleared without being copied anywhere.
                Tools.SetRegistryValue("SqlServername", Nothing, "", "BelvoDex")
                Tools.SetRegistryValue("SqlPassword", Nothing, "", "BelvoDex")
                Tools.SetRegistryValue("SqlUsername", Nothing, "", "BelvoDex")
                Tools.SetRegistryValue("DatabasePath", Nothing, "", "BelvoDex")
                Tools.SetRegistryValue("SqlIntegratedSecurity", Nothing, "", "BelvoDex")
            End If
            ' Path is already set when the block above ran, so this default applies only where
            ' there were neither old nor new SQL settings. Both paths set TimeOut to 30.
            If Tools.GetRegistryValue("Path", "", "Sql", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BelvoDex\", "Sql", "BelvoDex")
                Tools.SetRegistryValue("TimeOut", 30, "Sql", "BelvoDex")
            End If
            ' Covers installs whose Sql Path exists but TimeOut does not. For example, an install
            ' that went through either block above already has 30 and keeps it, while one that had
            ' only Path gets 300.
            If Tools.GetRegistryValue("TimeOut", Nothing, "Sql", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("TimeOut", 300, "Sql", "BelvoDex")
            End If
            If Tools.GetRegistryValue("AutogiroCaption", Nothing, "Settings", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("AutogiroCaption", "Valfritt betalsätt", "Settings", "BelvoDex")
            End If
            If Tools.GetRegistryValue("RefreshArticlesInterval", 5, "Settings", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("RefreshArticlesInterval", 5, "Settings", "BelvoDex")
            End If
            If Tools.GetRegistryValue("LastUtcTimeForArticles", "2013-05-20", "WeightWatchers", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("LastUtcTimeForArticles", "2013-05-20", "WeightWatchers", "BelvoDex")
            End If
            If Tools.GetRegistryValue("FreeProc", Nothing, "Sql", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("FreeProc", False, "Sql", "BelvoDex")
            End If
            If Tools.GetRegistryValue("RefreshTimer", Nothing, "Bong", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("RefreshTimer", True, "Bong", "BelvoDex")
            End If
            If Tools.GetRegistryValue("Culture", Nothing, "Settings", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Culture", "sv-SE", "Settings", "BelvoDex")
            End If
            If Tools.GetRegistryValue("Currency", Nothing, "Settings", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Currency", "SEK", "Settings", "BelvoDex")
            End If
            If Tools.GetRegistryValue("StarMode", Nothing, "CustomerDisplay", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("StarMode", True, "CustomerDisplay", "BelvoDex")
                Tools.SetRegistryValue("Swedish", True, "CustomerDisplay", "BelvoDex")
            End If
            If Tools.GetRegistryValue("Maintenance", Nothing, "Sql", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Maintenance", True, "Sql", "BelvoDex")
            End If
            If Tools.GetRegistryValue("Activate", Nothing, "Stathmos", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Activate", False, "Stathmos", "BelvoDex")
            End If
            If Tools.GetRegistryValue("ComPort", Nothing, "CashDrawer", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("ComPort", "", "CashDrawer", "BelvoDex")
            End If
            If Tools.GetRegistryValue("Infotext", Nothing, "Kiosk", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Infotext", "Välj den den vara eller varor du vill handla och tryck på betala när du är klar.", "Kiosk", "BelvoDex")
            End If
            ' Like the Logg, CloseHour and Token blocks, this removes a retired value instead of
            ' adding a default.
            If Tools.GetRegistryValue("Pinchos.UseTwoBars", Nothing, "Bong", "BelvoDex") IsNot Nothing Then
                Tools.SetRegistryValue("Pinchos.UseTwoBars", Nothing, "Bong", "BelvoDex")
            End If

            'Flyttar till databas/Synknings-tabellen
            If Tools.GetRegistryValue("CloseHour", Nothing, "Kiosk", "BelvoDex") IsNot Nothing Then
                Tools.SetRegistryValue("CloseHour", Nothing, "Kiosk", "BelvoDex")
            End If

            ' The Kiosk defaults are checked one value at a time, so any single missing value is
            ' filled without touching the others.
            If Tools.GetRegistryValue("IdleSeconds", Nothing, "Kiosk", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("IdleSeconds", 60, "Kiosk", "BelvoDex")
            End If

            If Tools.GetRegistryValue("CloseAutomatic", Nothing, "Kiosk", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("CloseAutomatic", False, "Kiosk", "BelvoDex")
            End If

            If Tools.GetRegistryValue("CloseTime", Nothing, "Kiosk", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("CloseTime", "2017-04-23 21:00", "Kiosk", "BelvoDex")
            End If

            If Tools.GetRegistryValue("UseGiftcard", Nothing, "Kiosk", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("UseGiftcard", False, "Kiosk", "BelvoDex")
            End If

            ' Directory.CreateDirectory also creates missing parent folders. The folder must exist
            ' before the demo archive is copied into it below.
            If Not Directory.Exists(String.Format("{0}\BelvoDex", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))) Then
                Directory.CreateDirectory(String.Format("{0}\BelvoDex", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)))
            End If

            Dim startupPath As String = Application.StartupPath
            Dim src As String = String.Format("{0}\Data\Demo\Demobutiken.zip", startupPath)
            Dim dst As String = String.Format("{0}\BelvoDex\Demobutiken.zip", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
            ' The archive is copied only when no copy exists at the destination, so an existing
            ' copy is left alone despite the overwrite flag. If the source under the startup
            ' folder is missing, nothing happens.
            If Not File.Exists(dst) Then
                If File.Exists(src) Then
                    File.Copy(src, dst, True)
                End If
            End If

            If Tools.GetRegistryValue("WaitMillisecondsBeforeWeight", Nothing, "Stathmos", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("WaitMillisecondsBeforeWeight", 200, "Stathmos", "BelvoDex")
            End If
            If Tools.GetRegistryValue("CheckForErrorCode", Nothing, "Stathmos", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("CheckForErrorCode", True, "Stathmos", "BelvoDex")
            End If

            ' Both dimension codes are written as empty strings, keyed on the first code alone.
            If Tools.GetRegistryValue("ShortcutDimension1Code", Nothing, "Integration\Dynamics NAV", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("ShortcutDimension1Code", "", "Integration\Dynamics NAV", "BelvoDex")
                Tools.SetRegistryValue("ShortcutDimension2Code", "", "Integration\Dynamics NAV", "BelvoDex")
            End If

            If Tools.GetRegistryValue("PathToSaveXmlFiles", Nothing, "Integration\Rezeet", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("PathToSaveXmlFiles", "", "Integration\Rezeet", "BelvoDex")
                Tools.SetRegistryValue("SequenceNumber", 0, "Integration\Rezeet", "BelvoDex")
            End If

            If Tools.GetRegistryValue("Production", Nothing, "Integration\SveaEkonomi", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("Production", True, "Integration\SveaEkonomi", "BelvoDex")
            End If

            ' Removes a retired Settings value whenever it is present.
            If Tools.GetRegistryValue("OnlyGetFirstLayerAtStartup", Nothing, "Settings", "BelvoDex") IsNot Nothing Then
                Tools.SetRegistryValue("OnlyGetFirstLayerAtStartup", Nothing, "Settings", "BelvoDex")
            End If

            If Tools.GetRegistryValue("IP", Nothing, "Bambora", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("IP", "0.0.0.0", "Bambora", "BelvoDex")
            End If

            If Tools.GetRegistryValue("OpenBrowser", Nothing, "Integration\Clock", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("OpenBrowser", True, "Integration\Clock", "BelvoDex")
            End If
            If Tools.GetRegistryValue("KioskMode", Nothing, "Integration\Clock", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("KioskMode", True, "Integration\Clock", "BelvoDex")
            End If
            ' CloseTime gates four values, so an install that already has CloseTime but lacks
            ' CloseAutomatic, CashierID or OpenTime does not get them here.
            If Tools.GetRegistryValue("CloseTime", Nothing, "Integration\Clock", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("CloseTime", "2019-08-16 23:05", "Integration\Clock", "BelvoDex")
                Tools.SetRegistryValue("CloseAutomatic", False, "Integration\Clock", "BelvoDex")
                Tools.SetRegistryValue("CashierID", 0, "Integration\Clock", "BelvoDex")
                Tools.SetRegistryValue("OpenTime", "2017-04-23 08:59", "Integration\Clock", "BelvoDex")
            End If

            ' UserID is checked separately from the CloseTime group, so it is filled even where
            ' that group is already present.
            If Tools.GetRegistryValue("UserID", Nothing, "Integration\Clock", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("UserID", 1, "Integration\Clock", "BelvoDex")
            End If

            ' Clears any stored token on each run where one is found, so a value written under
            ' that name does not survive the next call.
            If Tools.GetRegistryValue("Token", Nothing, "Integration\Personalkollen", "BelvoDex") IsNot Nothing Then
                Tools.SetRegistryValue("Token", Nothing, "Integration\Personalkollen", "BelvoDex")
            End If

        Catch ex As Exception
            ' Any exception from a block above lands here, and the remaining blocks are skipped
            ' for this call. The two inner try blocks in the ControlUnit section are the only
            ' places where a failure is absorbed and the run continues.
            ErrorHandler(ex, "")
        End Try
    End Sub
End Class
