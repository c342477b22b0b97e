' Reads Visma Administration folders and BelvoDex sync settings from the registry, and decides
' whether the current company is set up for syncing. Both checks compare the Initial Catalog in
' the stored sync connection string with the one in Globals.ConnectionString. They then require
' both a company folder and the common-files folder to exist on disk. IsPresentForThisCompany uses
' VismaCompanyPath as the company folder, while CompanyHasConnection uses CompanyPath2016.
Imports Microsoft.Win32
Imports BelvoDex.Core

Public Class SettingMissingException
    Inherits Exception

    Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class VismaTools

    Public Shared Function IsPresentForThisCompany() As Boolean
        Try
            If System.Diagnostics.Debugger.IsAttached Then Console.WriteLine("IsPresentForThisCompany")
            Dim registryConnection = CStr(BelvoDex.Core.Tools.GetRegistryValue("ConnectionString", "", "Sync", "BelvoDex"))
            If registryConnection Is Nothing Then
                Return False
            Else
                ' Compares database names only, so differing servers with the same catalog still
                ' pass.
                If GetDataFromConnectionString(registryConnection, "Initial Catalog=") <> GetDataFromConnectionString(Globals.ConnectionString, "Initial Catalog=") Then Return False
            End If
            ' And evaluates both sides, so Directory.Exists also runs for an empty path, where it
            ' returns False rather than throwing.
            If CompanyPath.Length > 0 And IO.Directory.Exists(CompanyPath) Then
                If CommonPath.Length > 0 And IO.Directory.Exists(CommonPath) Then Return True
                Return False
            End If
            Return False
        Catch ex As Exception
            ErrorHandler(ex, "VismaIsAvailible")
            Return False
        End Try
    End Function

    Public Shared ReadOnly Property CommonPath() As String
        Get
            Dim Value As String = Nothing
            ' On a 64-bit system, Is64 selects the 32-bit App Paths entry under Wow6432Node.
            ' GetValue returns the given default folder only when the key exists but the value
            ' does not. It returns Nothing when the key is missing, and that becomes an empty
            ' string here.
            Value = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\" & IIf(BelvoDex.Core.Tools.Is64, "Wow6432Node\", "") & "Microsoft\Windows\CurrentVersion\App Paths\SpcsAdm.exe", "CommonFiles", "C:\ProgramData\SPCS\SPCS Administration\Gemensamma filer\"))
            If Value Is Nothing Then Return "" Else Return Value
        End Get
    End Property

    Public Shared ReadOnly Property AdmIni() As String
        Get
            Dim Value As String = Nothing
            Value = CType(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\" & IIf(BelvoDex.Core.Tools.Is64, "Wow6432Node\", "") & "Microsoft\Windows\CurrentVersion\App Paths\SpcsAdm.exe", "AdmIni", "C:\ProgramData\SPCS\SPCS Administration\"), String)
            If Value Is Nothing Then Return "" Else Return Value
        End Get
    End Property

    Public Shared ReadOnly Property CompanyPath() As String
        Get
            Dim Value As String
            Value = CStr(Tools.GetRegistryValue("VismaCompanyPath", "C:\", "Sync", "BelvoDex"))
            If Value Is Nothing Then Return "" Else Return Value
        End Get
    End Property

    Public Shared ReadOnly Property CompanyRootPath() As String
        Get
            Dim Value As String
            ' Falls back in order: the stored path if it exists on disk, then the Företag sibling
            ' of CommonPath, then C:\. For example, a CommonPath ending in \SPCS
            ' Administration\Gemensamma filer\ becomes \SPCS Administration\Företag\. That
            ' replacement needs the trailing backslash to match.
            Value = CStr(Tools.GetRegistryValue("CompanyRootPath", "C:\ProgramData\SPCS\SPCS Administration\Företag\", "Integration\Visma Administration\Connection", "BelvoDex"))
            If Value Is Nothing Then
                Dim test = CommonPath.Replace("\Gemensamma filer\", "\Företag\")
                If IO.Directory.Exists(test) Then
                    Return test
                Else
                    Return "C:\"
                End If
            Else
                If IO.Directory.Exists(Value) Then
                    Return Value
                Else
                    Dim test = CommonPath.Replace("\Gemensamma filer\", "\Företag\")
                    If IO.Directory.Exists(test) Then
                        Return test
                    Else
                        Return "C:\"
                    End If
                End If
            End If
        End Get
    End Property

    Public Shared Property CompanyPath2016() As String
        Get
            ' Writes an empty value when CompanyPath is absent, so the read below finds a stored
            ' value instead of relying on its FTG1 default.
            If Tools.GetRegistryValue("CompanyPath", Nothing, "Integration\Visma Administration\Connection", "BelvoDex") Is Nothing Then
                Tools.SetRegistryValue("CompanyPath", "", "Integration\Visma Administration\Connection", "BelvoDex")
            End If
            Return CType(Tools.GetRegistryValue("CompanyPath", "C:\ProgramData\SPCS\SPCS Administration\Företag\FTG1", "Integration\Visma Administration\Connection", "BelvoDex"), String)
        End Get
        Set(value As String)
            Tools.SetRegistryValue("CompanyPath", value, "Integration\Visma Administration\Connection", "BelvoDex")
        End Set
    End Property

    Public Shared Function CompanyHasConnection() As Boolean

        Try
            Dim registryConnection = CStr(Tools.GetRegistryValue("ConnectionString", "", "Sync", "BelvoDex"))
            ' Unlike IsPresentForThisCompany, an empty stored string also means no connection, and
            ' OrElse stops before it is parsed.
            If registryConnection Is Nothing OrElse registryConnection.Length = 0 OrElse GetDataFromConnectionString(registryConnection, "Initial Catalog=") <> GetDataFromConnectionString(Globals.ConnectionString, "Initial Catalog=") Then
                Return False
            End If

            If CompanyPath2016.Length > 0 And IO.Directory.Exists(CompanyPath2016) Then
                If CommonPath.Length > 0 And IO.Directory.Exists(CommonPath) Then Return True

                Return False
            End If

            Return False
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits on semicolons and takes the first part that starts with find. The match is
    ''' case-sensitive and spaces are not trimmed. It then strips find, with = appended if find
    ''' lacks it. Example: "Server=x;Initial Catalog=Db" with "Initial Catalog=" returns "Db". With
    ''' no match, Nothing is returned.
    ''' </summary>
    Public Shared Function GetDataFromConnectionString(connectionString As String, find As String) As String
        Dim Value As String
        Dim Data() As String = connectionString.Split(";"c)
        For Index As Integer = 0 To Data.Length - 1
            If Data(Index).StartsWith(find) Then
                Value = Data(Index).Replace(If(find.EndsWith("="), find, find & "="), "")
                Exit For
            End If
        Next
        Return Value
    End Function
End Class
