Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.IO.Compression
Imports System.Drawing
Imports System.Reflection
Imports System.Management
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports Ionic.Zip
''' <summary>
''' Shared helpers for the rest of the program: registry settings under the current user's software
''' root, an XML exception log with machine and process details, ZIP and GZip compression, symmetric
''' string encryption, and hardware or OS lookups through WMI.
''' </summary>
Public Class Tools
    ''' <summary>
    ''' Holds one process snapshot for the report built by GetProcessInfo. CompareTo negates the
    ''' memory comparison, so ArrayList.Sort orders entries from largest to smallest memory use.
    ''' </summary>
    Public Class RunningProcess : Implements IComparable
        Public Property Memory() As Integer
        Public Property Name() As String
        Public Property StartDate() As String
        Public Property Threads() As Integer

        Sub New(usedMemory As Integer, name As String, startDate As String, threads As Integer)
            Me.Memory = usedMemory
            Me.Name = name
            Me.StartDate = startDate
            Me.Threads = threads
        End Sub

        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' The cast assumes every compared object is a RunningProcess. Any other type throws
            ' InvalidCastException.
            Return -Memory.CompareTo(DirectCast(obj, RunningProcess).Memory)
        End Function
    End Class

    ''' <summary>
    ''' A Visual Basic structure must declare at least one instance field. The unused Boolean meets
    ''' that rule, so the shared GetImage can live here.
    ''' </summary>
    Public Structure Resources
        Private myDummy As Boolean

        Public Shared Function GetImage(Assembly As Assembly, key As String)
            Try
                ' Embedded resource names are the assembly name, a dot, then key. For example,
                ' assembly "App" with key "Images.logo.png" gives "App.Images.logo.png". A missing
                ' resource yields no stream, the Bitmap constructor fails, and the failure is
                ' rethrown wrapped in ToolException.
                Return New Bitmap(Assembly.GetManifestResourceStream($"{Assembly.GetName().Name}.{key}"))
            Catch ex As Exception
                Throw New ToolException("An error occured while getting resource!", ex)
            End Try
        End Function
    End Structure

    ''' <summary>
    ''' Used by CompressString and DeCompressString, so both sides must share the same encoding for
    ''' text to round-trip.
    ''' </summary>
    Public Shared Encoding As Encoding = System.Text.Encoding.UTF8
    ''' <summary>
    ''' Starts as the time this class was first initialised. GetProcessInfo lowers it to the
    ''' earliest plausible process start time, so it only approximates system boot after that call.
    ''' </summary>
    Public Shared BootTime As Date = Now

    ''' <summary>
    ''' Wraps failures from these helpers. Callers pass Nothing as the inner exception when the
    ''' error was detected by a check rather than caught.
    ''' </summary>
    Public Class ToolException : Inherits Exception
        Sub New(message As String, InnerException As Exception)
            MyBase.New(message, InnerException)
        End Sub
    End Class


    ''' <summary>
    ''' Ensures the folder exists and that the well-known NetworkService SID has full control over
    ''' it. It returns False instead of throwing when anything fails, for example on missing rights
    ''' to change the ACL.
    ''' </summary>
    Public Shared Function SetNetworkServicePermissionsOnFolder(folderPath As String) As Boolean
        Try
            If Not Directory.Exists(folderPath) Then
                Directory.CreateDirectory(folderPath)
            End If

            Dim dInfo As New DirectoryInfo(folderPath)
            ' https://support.microsoft.com/en-us/kb/243330
            Dim sid As New SecurityIdentifier("S-1-5-20") ' NT AUTHORITY\NetworkService
            Dim directorySecurity As DirectorySecurity = dInfo.GetAccessControl()

            Dim hasFullControl = False
            ' Both explicit and inherited rules are read, so an inherited full-control grant from
            ' a parent folder also counts. No new rule is added in that case.
            For Each fsAccessRule As FileSystemAccessRule In directorySecurity.GetAccessRules(True, True,
                             GetType(SecurityIdentifier)).OfType(Of FileSystemAccessRule)()
                If fsAccessRule.IdentityReference.Equals(sid) Then
                    ' what permissions did we find?
                    If fsAccessRule.FileSystemRights = FileSystemRights.FullControl Then
                        hasFullControl = True
                        Exit For
                    End If
                End If
            Next

            If Not hasFullControl Then
                ' The rule is inherited by subfolders and files so that content created later gets
                ' the same access. SetAccessControl must follow, because AddAccessRule only
                ' changes the in-memory security object.
                directorySecurity.AddAccessRule(New FileSystemAccessRule(sid,
                              FileSystemRights.FullControl,
                              InheritanceFlags.ContainerInherit Or
                              InheritanceFlags.ObjectInherit,
                              PropagationFlags.None,
                              AccessControlType.Allow))
                dInfo.SetAccessControl(directorySecurity)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function Is64() As Boolean
        Try
            ' IntPtr is 8 bytes in a 64-bit process and 4 in a 32-bit one. For example, 8 × 8 = 64
            ' gives True.
            Dim PointerSize = Marshal.SizeOf(GetType(IntPtr)) * 8
            Return PointerSize = 64
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Picks the registry view that matches the process bitness and opens the subkey for writing by
    ''' default. The base key is disposed on return, while the returned subkey stays open and must
    ''' be closed by the caller. A missing subkey gives Nothing.
    ''' </summary>
    Public Shared Function OpenRegistrySubKey(ByVal registryHive As RegistryHive, ByVal subKeyName As String, Optional ByVal writeable As Boolean = True) As RegistryKey
        Try
            Using BaseKey As RegistryKey = RegistryKey.OpenBaseKey(registryHive, CInt(IIf(Is64(), RegistryView.Registry64, RegistryView.Registry32)))
                Return BaseKey.OpenSubKey(subKeyName, writeable)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes, or deletes, a value under HKCU\Software\softwareRoot[\subKeyName], creating the key
    ''' path if it is missing. Passing Nothing as valueName with a subKeyName deletes that whole
    ''' subkey. Passing Nothing as objectValue deletes the value. The result is False on any
    ''' failure.
    ''' </summary>
    Public Shared Function SetRegistryValue(ByVal valueName As String, ByVal objectValue As Object, Optional ByVal subKeyName As String = "", Optional ByVal softwareRoot As String = "BelvoDex") As Boolean
        Dim Key As RegistryKey = Nothing
        Try
            Key = OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, $"Software\{softwareRoot}" & IIf(subKeyName.Length > 0, "\" & subKeyName, ""), True)
            If Key Is Nothing Then
                Key = OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, "Software", True)
                ' CreateSubKey builds every missing level of the path at once. The key is then
                ' reopened with write access, because the handle CreateSubKey returns is closed
                ' straight away.
                Key.CreateSubKey(softwareRoot & IIf(subKeyName.Length > 0, "\" & subKeyName, ""), Microsoft.Win32.RegistryKeyPermissionCheck.Default).Close()
                Key.Close()
                Key = OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, $"Software\{softwareRoot}" & IIf(subKeyName.Length > 0, "\" & subKeyName, ""), True)
            End If
            If valueName Is Nothing And subKeyName.Length > 0 Then
                If Key IsNot Nothing Then Key.Close()
                ' A subkey can't be deleted through its own handle, so the parent key under
                ' Software is opened first. DeleteSubKey fails if the subkey has children of its
                ' own; the catch then turns that into False.
                Key = OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, $"Software\{softwareRoot}", True)
                If Not Key Is Nothing Then
                    Key.DeleteSubKey(subKeyName)
                End If
            Else
                If objectValue Is Nothing Then
                    Key.DeleteValue(valueName)
                ElseIf TypeOf objectValue Is String Then
                    Key.SetValue(valueName, objectValue, Microsoft.Win32.RegistryValueKind.String)
                ElseIf TypeOf objectValue Is Long AndAlso Not FitsDWord(objectValue) Then
                    Key.SetValue(valueName, objectValue, RegistryValueKind.QWord)
                ElseIf (TypeOf objectValue Is Double Or TypeOf objectValue Is Decimal) AndAlso Not FitsDWord(objectValue) Then
                    Key.SetValue(valueName, objectValue.ToString, Microsoft.Win32.RegistryValueKind.String)
                ElseIf TypeOf objectValue Is Double Or TypeOf objectValue Is Short Or TypeOf objectValue Is Integer Or TypeOf objectValue Is Long Or TypeOf objectValue Is Boolean Or TypeOf objectValue Is Decimal Then
                    Key.SetValue(valueName, objectValue, RegistryValueKind.DWord)
                Else
                    Key.SetValue(valueName, objectValue, Microsoft.Win32.RegistryValueKind.Binary)
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Key IsNot Nothing Then Key.Close()
        End Try
    End Function

    Private Shared Function FitsDWord(value As Object) As Boolean
        Dim d As Double = Convert.ToDouble(value)
        Return d = Math.Truncate(d) AndAlso d >= Integer.MinValue AndAlso d <= Integer.MaxValue
    End Function

    ''' <summary>
    ''' Returns defaultValue only when the key exists but the value is missing. If the key itself is
    ''' missing, Key is Nothing, GetValue throws, and the result is Nothing rather than
    ''' defaultValue.
    ''' </summary>
    Public Shared Function GetRegistryValue(ByVal valueName As String, Optional ByVal defaultValue As Object = Nothing, Optional ByVal subKeyName As String = "", Optional ByVal softwareRoot As String = "BelvoDex") As Object
        Dim Key As RegistryKey = Nothing
        Try
            Key = OpenRegistrySubKey(Microsoft.Win32.RegistryHive.CurrentUser, $"Software\{softwareRoot}" & IIf(subKeyName.Length > 0, "\" & subKeyName, ""), True)
            Dim currentValue As Object = Key.GetValue(valueName)
            If currentValue Is Nothing Then
                Return defaultValue
            Else
                Return currentValue
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            If Key IsNot Nothing Then Key.Close()
        End Try
    End Function

    ''' <summary>
    ''' Prints the call chain of the caller in three indented lines, outermost first, followed by
    ''' the message. It prints nothing unless a debugger is attached.
    ''' </summary>
    Public Shared Sub WriteConsole(Optional message As String = "")
        Try
            If Not Debugger.IsAttached Then Return
            ' Skipping two frames drops WriteConsole and its direct caller. Frame 1 is then the
            ' outermost method shown and frame 0 the next one in. StackTrace(1) then supplies the
            ' direct caller as the innermost line.
            Dim st As New StackTrace(2)
            Dim methodName As String = st.GetFrame(1).GetMethod.Name.ToString() & vbNewLine & vbTab & st.GetFrame(0).GetMethod.Name.ToString()
            st = New StackTrace(1)
            methodName &= vbNewLine & vbTab & vbTab & st.GetFrame(0).GetMethod.Name.ToString()
            Console.WriteLine(methodName & " " & message)
        Catch ex As Exception
            Console.WriteLine("==== Error in WriteConsole ====" & vbNewLine & ex.ToString)
        End Try
    End Sub

    Public Shared Sub WriteEventLog(ByVal message As String, Optional ByVal entryType As EventLogEntryType = EventLogEntryType.Information, Optional ByVal eventID As Integer = 0, Optional ByVal category As Short = 0, Optional ByVal applicationName As String = "Kassa")
        Try
            ' The event source is a fixed prefix plus applicationName. Every failure is swallowed,
            ' for example when the source can't be created without administrative rights, so
            ' logging never disturbs the caller.
            EventLog.WriteEntry("BelvoDex " & applicationName, message, entryType, eventID, category)
        Catch ex As Security.SecurityException
        Catch ex As Exception
        End Try
    End Sub

    Public Shared ReadOnly Property LogFileName()
        Get
            ' ErrorHandler builds this same path itself rather than reading this property, so both
            ' must be changed together.
            Return Environment.CurrentDirectory & "\BelvoDex.Exceptions.xml"
        End Get
    End Property

    ''' <summary>
    ''' Appends one row describing ex, the machine and the running processes to the XML log in the
    ''' current directory, and returns that row. If building the row fails, the exception message
    ''' goes to the event log instead and Nothing is returned.
    ''' </summary>
    Public Shared Function ErrorHandler(ByVal ex As Exception, ByVal softwareVersion As String, Optional ByVal Message As String = Nothing, Optional ByVal licenseKey As String = "", Optional ByVal licenseEmail As String = "", Optional ByVal unhandled As Boolean = False, Optional ByVal extraMessage As String = "") As DataRow
        Try
            Dim dt As DataTable = Tools.GetErrorLogTable
            Dim fileName As String = Environment.CurrentDirectory & "\BelvoDex.Exceptions.xml"
            If licenseKey.Length = 0 Then
                ' When no license key is passed in, both license fields are read from the current
                ' user's registry. Missing values fall back to an empty string.
                licenseEmail = GetRegistryValue("LicenseKey", "", "License", "BelvoDex")
                licenseKey = GetRegistryValue("LicenseKey", "", "", "BelvoDex")
            End If
            If File.Exists(fileName) Then
                dt.ReadXml(fileName)
            End If
            ' The file is trimmed by discarding every old row once more than five exist. With six
            ' stored rows, the table is cleared and holds only the new row, so the file never
            ' holds more than six entries.
            If dt.Rows.Count > 5 Then
                dt.Rows.Clear()
            End If
            Dim Info As New Devices.Computer
            ' This call must come before BootTime is stored below, because GetProcessInfo is what
            ' lowers BootTime towards the real boot time.
            Dim ProcessInfo As String = GetProcessInfo()
            Dim dr As DataRow = dt.NewRow
            dr.Item("Created") = Date.Now
            dr.Item("Version") = softwareVersion
            dr.Item("ComputerName") = System.Environment.MachineName.ToString
            dr.Item("OSFullName") = Info.Info.OSFullName
            dr.Item("OSArchitecture") = GetOSInfo("OSArchitecture")
            ' Bytes are converted to megabytes with thousands grouping. For example, 8589934592
            ' bytes becomes 8192, shown as "8,192 Mb" with the current culture's separator.
            dr.Item("TotalPhysicalMemory") = String.Format("{0:0,0}", Info.Info.TotalPhysicalMemory / 1024 / 1024) & " Mb"
            dr.Item("AvailablePhysicalMemory") = String.Format("{0:0,0}", Info.Info.AvailablePhysicalMemory / 1024 / 1024) & " Mb"
            dr.Item("BootTime") = BootTime
            dr.Item("LicenseKey") = licenseKey
            dr.Item("Email") = licenseEmail
            dr.Item("Unhandled") = unhandled
            ' The type name is the text of ToString up to the first colon, for example
            ' "System.InvalidOperationException". If ToString has no colon, Substring gets -1 and
            ' throws, and the event-log fallback is used.
            dr.Item("ExceptionType") = ex.ToString.Substring(0, ex.ToString.IndexOf(":"))
            ' Text after the first "[" is moved to Message2 with every "]" removed. For example,
            ' "Failed [code 5]" gives Message "Failed " plus the extra Message, and Message2 "code
            ' 5".
            If ex.Message.IndexOf("[") = -1 Then
                dr.Item("Message") = ex.Message & vbNewLine & Message
                dr.Item("Message2") = ""
            Else
                dr.Item("Message") = ex.Message.Substring(0, ex.Message.IndexOf("[")) & vbNewLine & Message
                dr.Item("Message2") = ex.Message.Substring(ex.Message.IndexOf("[") + 1).Replace("]", "")
            End If
            dr.Item("Source") = ex.Source
            dr.Item("StackTrace") = ex.StackTrace
            If Not ex.InnerException Is Nothing Then
                ' The inner exception is split the same way as the outer one. InnerExceptionType
                ' is left unset when there is no inner exception.
                dr.Item("InnerExceptionType") = ex.InnerException.ToString.Substring(0, ex.InnerException.ToString.IndexOf(":"))
                If ex.InnerException.Message.IndexOf("[") = -1 Then
                    dr.Item("InnerMessage") = ex.InnerException.Message
                    dr.Item("InnerMessage2") = ""
                Else
                    dr.Item("InnerMessage") = ex.InnerException.Message.Substring(0, ex.InnerException.Message.IndexOf("["))
                    dr.Item("InnerMessage2") = ex.InnerException.Message.Substring(ex.InnerException.Message.IndexOf("[") + 1).Replace("]", "")
                End If
                dr.Item("InnerSource") = ex.InnerException.Source
                dr.Item("InnerStackTrace") = ex.InnerException.StackTrace
            Else
                dr.Item("InnerMessage") = ""
                dr.Item("InnerMessage2") = ""
                dr.Item("InnerSource") = ""
                dr.Item("InnerStackTrace") = ""
            End If
            Dim methodStack As String = ""
            Try
                ' The same frame walk as in WriteConsole, joined with semicolons. Failures here
                ' are ignored so that a short stack can't stop the row from being saved.
                Dim st As New StackTrace(2)
                methodStack = st.GetFrame(1).GetMethod.Name.ToString() & ";" & st.GetFrame(0).GetMethod.Name.ToString()
                st = New StackTrace(1)
                methodStack &= ";" & st.GetFrame(0).GetMethod.Name.ToString()
            Catch ex2 As Exception
            End Try
            Dim stackTrace As String = vbNewLine & vbNewLine & "Stacktrace: " & methodStack & vbNewLine & vbNewLine
            dr.Item("ProcessInfo") = stackTrace & ProcessInfo & " " & extraMessage
            dt.Rows.Add(dr)
            dt.WriteXml(fileName)
            Return dr

        Catch ex2 As Exception
            WriteEventLog(ex.Message, EventLogEntryType.Error, 0, 0)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Defines the log schema. Column names must match those written by ErrorHandler, and ReadXml
    ''' fills only these columns from an existing file.
    ''' </summary>
    Public Shared Function GetErrorLogTable() As DataTable
        Dim result As New DataTable("LogTable")
        result.Columns.Add(New DataColumn("Created", GetType(DateTime)))
        result.Columns.Add(New DataColumn("Version", GetType(String)))
        result.Columns.Add(New DataColumn("ComputerName", GetType(String)))
        result.Columns.Add(New DataColumn("OSFullName", GetType(String)))
        result.Columns.Add(New DataColumn("OSArchitecture", GetType(String)))
        result.Columns.Add(New DataColumn("TotalPhysicalMemory", GetType(String)))
        result.Columns.Add(New DataColumn("AvailablePhysicalMemory", GetType(String)))
        result.Columns.Add(New DataColumn("BootTime", GetType(DateTime)))
        result.Columns.Add(New DataColumn("LicenseKey", GetType(String)))
        result.Columns.Add(New DataColumn("Email", GetType(String)))
        result.Columns.Add(New DataColumn("ExceptionType", GetType(String)))
        result.Columns.Add(New DataColumn("Unhandled", GetType(Boolean)))
        result.Columns.Add(New DataColumn("Message", GetType(String)))
        result.Columns.Add(New DataColumn("Message2", GetType(String)))
        result.Columns.Add(New DataColumn("Source", GetType(String)))
        result.Columns.Add(New DataColumn("StackTrace", GetType(String)))
        result.Columns.Add(New DataColumn("InnerExceptionType", GetType(String)))
        result.Columns.Add(New DataColumn("InnerMessage", GetType(String)))
        result.Columns.Add(New DataColumn("InnerMessage2", GetType(String)))
        result.Columns.Add(New DataColumn("InnerSource", GetType(String)))
        result.Columns.Add(New DataColumn("InnerStackTrace", GetType(String)))
        result.Columns.Add(New DataColumn("ProcessInfo", GetType(String)))
        Return result
    End Function


    ''' <summary>
    ''' Without propertyName, this returns every Win32_OperatingSystem property as "Name: value"
    ''' lines, appended after the initial "32-bit" text. Properties with a null value are skipped by
    ''' the inner catch. With propertyName, it returns that property's value, "32-bit" if the
    ''' property isn't found, or an empty string on any WMI error.
    ''' </summary>
    Public Shared Function GetOSInfo(Optional ByVal propertyName As String = "") As String
        Dim myManagementClass As ManagementClass = Nothing
        Dim ident As String = "32-bit"
        Try
            myManagementClass = New ManagementClass("Win32_OperatingSystem")
            For Each myManagementObject As ManagementObject In myManagementClass.GetInstances()
                For Each myPropertyData As PropertyData In myManagementObject.Properties
                    If propertyName.Length = 0 Then
                        Try
                            ident += myPropertyData.Name.ToString & ": " & myPropertyData.Value.ToString & vbNewLine
                        Catch ex As Exception
                        End Try
                    Else
                        If myPropertyData.Name = propertyName Then
                            ident = myPropertyData.Value.ToString
                            ' Exit For leaves only the property loop, so a later instance could
                            ' still overwrite the value found.
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ident = String.Empty
        Finally
            If myManagementClass IsNot Nothing Then myManagementClass.Dispose()
        End Try
        Return ident
    End Function

    ''' <summary>
    ''' Lists every process, largest memory first, one line each, and pushes BootTime back to the
    ''' earliest start time seen. Any overall failure returns an empty string.
    ''' </summary>
    Public Shared Function GetProcessInfo() As String
        Try
            Dim arr As New ArrayList
            Dim processes() As Process = Process.GetProcesses(".")
            ' An empty pattern matches every name, so no process is filtered out.
            Dim r As New Regex("", RegexOptions.IgnoreCase)
            For Each CurrentProcess As Process In processes
                If r.IsMatch(CurrentProcess.ProcessName) Then
                    Try
                        ' Reading StartTime or Threads can fail, for example when access is denied
                        ' or the process has exited. Such processes, and any whose working set
                        ' can't be stored in the Integer field, are skipped by the catch.
                        Dim process As New Tools.RunningProcess(CurrentProcess.WorkingSet64, CurrentProcess.ProcessName, CurrentProcess.StartTime.ToString, CurrentProcess.Threads.Count)
                        arr.Add(process)
                        ' Start times before a fixed cutoff date are ignored, so a bogus early
                        ' timestamp can't become BootTime.
                        If CurrentProcess.StartTime < BootTime And CurrentProcess.StartTime > CDate("2010-01-01") Then BootTime = CurrentProcess.StartTime
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' Sorting relies on RunningProcess.CompareTo, which gives descending memory order.
            arr.Sort()
            Dim processInfo As String = ""
            For Each info As Tools.RunningProcess In arr
                processInfo &= String.Format("{0:0,0} kB {1} {2} ({3}) {4}", info.Memory, info.Name, info.StartDate, info.Threads, vbNewLine)
            Next

            Return vbNewLine & processInfo
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Sub RestartApplication()
        ' Shell starts a new copy of the calling assembly's file but does not end the current
        ' process.
        Shell(Reflection.Assembly.GetCallingAssembly.Location)
    End Sub

    Public Function CheckForPrevInstance() As Boolean
        Dim cp As Process = Process.GetCurrentProcess
        Dim pp() As Process = Process.GetProcessesByName(cp.ProcessName)
        If (pp.Length > 1) Then
        End If
    End Function

    ''' <summary>
    ''' Zips a single file or a whole directory into destinationFileName, replacing any existing
    ''' archive. A missing source raises ToolException with no inner exception, and archive errors
    ''' are wrapped in one.
    ''' </summary>
    Public Shared Sub CompressFile(source As String, destinationFileName As String)
        If File.Exists(source) Or Directory.Exists(source) Then
            Try
                If File.Exists(destinationFileName) Then File.Delete(destinationFileName)
                Using zip As New ZipFile
                    If Directory.Exists(source) Then
                        zip.AddDirectory(source)
                    Else
                        zip.AddFile(source)
                    End If
                    zip.Save(destinationFileName)
                End Using
            Catch ex As Exception
                Throw New ToolException("An error occured while Compressing a file", ex)
            End Try
        Else
            Throw New ToolException($"Tried to compress ""{source}"" but the file/path does not exist", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Extracts every entry of an existing ZIP into a destination folder that must already exist.
    ''' Missing input or a missing folder raises ToolException.
    ''' </summary>
    Public Shared Sub DeCompressFile(sourceFileName As String, destinationPath As String)
        If File.Exists(sourceFileName) Then
            If Directory.Exists(destinationPath) Then
                Dim ZippedFile As ZipEntry
                Try
                    Using ZippedFile_pkg As ZipFile = ZipFile.Read(sourceFileName)
                        ' Folder paths inside the archive are dropped. Entries with the same file
                        ' name in different folders are therefore extracted to one path, and the
                        ' last one overwrites the others silently.
                        ZippedFile_pkg.FlattenFoldersOnExtract = True
                        For Each ZippedFile In ZippedFile_pkg
                            ZippedFile.Extract(destinationPath, ExtractExistingFileAction.OverwriteSilently)
                        Next
                    End Using
                Catch ex As Exception
                    Throw New ToolException("An error occured while DeCompressing a ZIP-file", ex)
                End Try
            Else
                Throw New ToolException($"Tried to DeCompress ""{sourceFileName}"" to ""{destinationPath}"" but the destination path does not exist", Nothing)
            End If
        Else
            Throw New ToolException($"Tried to DeCompress ""{sourceFileName}"" but the file does not exist", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns the GZip form of the text's bytes, in the shared Encoding, as Base64. Empty input
    ''' gives an empty string, and so does any failure.
    ''' </summary>
    Public Shared Function CompressString(ByVal [string] As String) As String
        If [string].Length = 0 Then Return String.Empty
        Try
            Dim inputBytes() As Byte = Encoding.GetBytes([string])
            Dim nonGZipStream As IO.MemoryStream = New IO.MemoryStream
            Dim gZipStream As GZipStream = New GZipStream(nonGZipStream, CompressionMode.Compress)
            gZipStream.Write(inputBytes, 0, inputBytes.Length)
            ' The GZip stream must be closed before ToArray so that the final compressed block and
            ' the GZip trailer reach the memory stream.
            gZipStream.Close()
            Dim outputBytes() As Byte = nonGZipStream.ToArray()
            nonGZipStream.Close()
            gZipStream.Dispose()
            nonGZipStream.Dispose()
            Return Convert.ToBase64String(outputBytes)
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Reverses CompressString. Invalid Base64, corrupt data, or any other failure returns an empty
    ''' string.
    ''' </summary>
    Public Shared Function DeCompressString(ByVal [string] As String) As String
        If [string].Length = 0 Then Return String.Empty
        Try
            Dim inputBytes() As Byte = Convert.FromBase64String([string])
            Dim nonGZipStream As IO.MemoryStream = New IO.MemoryStream(inputBytes)
            Dim gZipStream As GZipStream = New GZipStream(nonGZipStream, CompressionMode.Decompress)
            Dim messageLengthBytes(3) As Byte
            ' Under the GZip standard, the last four bytes hold the uncompressed length modulo
            ' 2^32, little-endian. For example, a compressed "hello" ends with 05 00 00 00, so a
            ' 5-byte buffer is allocated.
            nonGZipStream.Position = nonGZipStream.Length - 4
            nonGZipStream.Read(messageLengthBytes, 0, 4)
            Dim messageLength As Integer = BitConverter.ToInt32(messageLengthBytes, 0)
            ' The position must go back to the start so that the decompressor reads the GZip
            ' header.
            nonGZipStream.Position = 0
            Dim outputBytes(messageLength - 1) As Byte
            Dim totalRead As Integer = 0
            Dim bytesRead As Integer
            Do
                ' A single Read may return fewer bytes than asked for. The loop keeps reading
                ' until the buffer is full or the stream ends.
                bytesRead = gZipStream.Read(outputBytes, totalRead, messageLength - totalRead)
                totalRead += bytesRead
            Loop While bytesRead > 0 AndAlso totalRead < messageLength
            gZipStream.Dispose()
            nonGZipStream.Dispose()
            Return Encoding.GetString(outputBytes)
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Encrypts a string using a 128-Bit encryption key. 
    ''' </summary>
    ''' <param name="string"></param>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks>Seperate InputValue from Encrypyt/Decrypt</remarks>
    Public Shared Function EncryptString128Bit(ByVal [string] As String, key As String) As String
        ' Both this method and DecryptString128Bit use the same fixed IV, so their values must
        ' stay identical for decryption to work.
        Dim IV() As Byte = {&H79, &HF1, &HA, &H1, &H84, &H4A, &HB, &H27, &HFF, &H5B, &H2D, &H4E, &HE, &HD3, &H16, &H3E}
        Dim inputByteArray() As Byte
        Dim MemStream As MemoryStream = New MemoryStream
        Dim TrippleDES As RijndaelManaged = New RijndaelManaged
        Dim keyString As Integer
        Dim keyMissing As Integer
        Dim cryptoStream As CryptoStream
        Dim byteKey() As Byte
        Dim byteInput() As Byte
        Dim result As String
        ' Null characters are removed because DecryptString128Bit strips them from its output.
        ' Plaintext containing them could not round-trip anyway.
        [string] = Tools.StripNullCharacters([string]) 'Remove null chars
        inputByteArray = System.Text.Encoding.UTF8.GetBytes([string].ToCharArray())
        keyString = Len(key)
        ' The key is cut or padded with "X" to exactly 32 characters. For example, "secret" (6
        ' characters) gets 26 X's appended. With ASCII keys this gives 32 bytes; a key whose UTF-8
        ' bytes form another length makes CreateEncryptor throw, and the result is Nothing.
        If keyString >= 32 Then
            key = Left(key, 32)
        Else
            keyString = Len(key)
            keyMissing = 32 - keyString
            key = key & StrDup(keyMissing, "X")
        End If
        byteKey = System.Text.Encoding.UTF8.GetBytes(key.ToCharArray())
        Try
            cryptoStream = New CryptoStream(MemStream, TrippleDES.CreateEncryptor(byteKey, IV), CryptoStreamMode.Write)
            cryptoStream.Write(inputByteArray, 0, inputByteArray.Length)
            ' FlushFinalBlock writes the last padded block. Without it, ToArray would miss the end
            ' of the ciphertext.
            cryptoStream.FlushFinalBlock()
            byteInput = MemStream.ToArray()
            MemStream.Close()
            cryptoStream.Close()
            result = Convert.ToBase64String(byteInput)
        Catch
            result = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Decrypts a string using a 128-Bit encryption key. 
    ''' </summary>
    ''' <param name="string">String to decrypt.</param>
    ''' <param name="key">Key, padded or cut to 32 characters.</param>
    ''' <returns></returns>
    ''' <remarks>Seperate InputValue from Encrypyt/Decrypt</remarks>
    Public Shared Function DecryptString128Bit(ByVal [string] As String, ByVal key As String) As String
        Dim IV() As Byte = {&H79, &HF1, &HA, &H1, &H84, &H4A, &HB, &H27, &HFF, &H5B, &H2D, &H4E, &HE, &HD3, &H16, &H3E}
        Dim inputByteArray() As Byte
        Dim TrippleDES As RijndaelManaged = New RijndaelManaged
        Dim cryptoStream As CryptoStream
        Dim byteKey() As Byte
        Dim result As String = String.Empty
        Dim keyString As Integer
        Dim keyMissing As Integer

        ' This conversion sits outside the Try, so input that isn't valid Base64 throws to the
        ' caller instead of returning Nothing.
        inputByteArray = Convert.FromBase64String([string])

        keyString = Len(key)
        If keyString >= 32 Then
            key = Left(key, 32)
        Else
            keyString = Len(key)
            keyMissing = 32 - keyString
            key = key & StrDup(keyMissing, "X")
        End If

        byteKey = System.Text.Encoding.UTF8.GetBytes(key.ToCharArray())

        ' In Visual Basic the bound is the upper index, so the buffer is one byte longer than the
        ' ciphertext. Decrypted data is never longer than the ciphertext, and the unused zero
        ' bytes decode to null characters that are stripped afterwards.
        Dim byteIn(inputByteArray.Length) As Byte
        Dim ms As MemoryStream = New MemoryStream(inputByteArray)
        Try
            ' A wrong key or a changed ciphertext usually fails the padding check while reading,
            ' and the result is then Nothing.
            cryptoStream = New CryptoStream(ms, TrippleDES.CreateDecryptor(byteKey, IV), CryptoStreamMode.Read)
            cryptoStream.Read(byteIn, 0, byteIn.Length)
            ms.Close()
            cryptoStream.Close()
            result = StripNullCharacters(System.Text.Encoding.UTF8.GetString(byteIn))
        Catch ex As Exception
            result = Nothing
        End Try
        Return result
    End Function

    Private Shared Function StripNullCharacters(ByVal StringWithNulls As String) As String
        'Replace any nulls with nothing
        Return StringWithNulls.Replace(ControlChars.NullChar, "")
    End Function

    ''' <summary>
    ''' Returns the MAC address of an IP-enabled adapter from WMI. When PreviousAddress is given,
    ''' the scan continues so that an adapter with that same address is preferred. Otherwise, the
    ''' first IP-enabled adapter found is kept. The result is an empty string if no adapter
    ''' qualifies.
    ''' </summary>
    Public Shared Function GetMacAddress(Optional ByVal PreviousAddress As String = "") As String
        Try
            Dim MacAdress As String = ""

            ' use wmi to get access to Win32_NetworkAdapterConfiguration (winmgmt service)
            Dim objWMI As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objWMI.GetInstances
            Dim objMO As ManagementObject
            For Each objMO In objMOC
                ' A match on the previous address replaces any fallback already taken from an
                ' earlier IP-enabled adapter.
                If PreviousAddress.Length > 0 And objMO("MacAddress") = PreviousAddress Then 'First try same mac address
                    MacAdress = objMO("MacAddress").ToString
                    Exit For
                End If
                If objMO("IPEnabled") = True And MacAdress.Length = 0 Then
                    MacAdress &= objMO("MacAddress").ToString
                    If PreviousAddress.Length = 0 Then Exit For
                End If
            Next
            objMOC.Dispose()
            objWMI.Dispose()

            Return MacAdress
        Catch myException As Exception
            Throw New ToolException("An error occured while trying to get mac-address!", myException)
        End Try
    End Function

    ''' <summary>
    ''' Zips only the files directly inside folderToZip; subfolders are left out. Any existing
    ''' archive is replaced, and the result is False on any failure.
    ''' </summary>
    Public Shared Function ZipFolder(zipFile As String, folderToZip As String) As Boolean
        Try
            If File.Exists(zipFile) Then File.Delete(zipFile)
            Dim Dir As New DirectoryInfo(folderToZip)
            Dim Fil() As FileInfo = Dir.GetFiles()
            Using Zip As New ZipFile()
                For Each Fi As FileInfo In Fil
                    Zip.AddFile(Fi.FullName)
                Next
                Zip.Save(zipFile)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
