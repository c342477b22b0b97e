' Finds SQL Server instances and related details for the local machine; each function stands alone
' and shares no state. Instance names come either from the InstalledInstances registry value in
' both the 64-bit and 32-bit registry views, or from network enumeration through
' SqlDataSourceEnumerator. A test connection checks whether a data source answers, and a registry
' lookup finds the data root. Every function catches its own exceptions and returns an empty list,
' an empty string or False instead of throwing.
Imports Infragistics.Win
Imports Microsoft.Win32
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports BelvoDex.Data

Public Class SqlServers

    ''' <summary>
    ''' Get all SQL-Server instances where SQL Server is installed on the local device.
    ''' </summary>
    ''' <returns>The server names</returns>
    ''' <remarks>I will alwasy return at least a List with no items</remarks>
    Public Shared Function GetSqlServersInRegistry() As List(Of String)
        ' The outer Try turns any unexpected failure into an empty list, so callers always receive
        ' a list.
        Try
            Dim serverList As New List(Of String)
            'Ref: http://blogs.msdn.com/powershell/archive/2007/02/21/how-to-find-installed-instances-of-sql-server-in-the-registry.aspx 
            'Check registry keys for SQL Server instances 
            Dim previousError As String = String.Empty
            Dim instances() As String = Nothing
            ' Each registry view has its own Try, so a failure in one view does not stop the
            ' other. For example, when the SQL Server key is missing, OpenSubKey returns Nothing
            ' and GetValue then throws. The exception text is appended to previousError.
            Try
                'Windows x64 registry 
                Using key As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                    Using instanceKey As RegistryKey = key.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server", False)
                        ' A missing value yields Nothing, which the next check filters out; a
                        ' value that is not a string array makes DirectCast throw, and that is
                        ' caught below.
                        instances = DirectCast(instanceKey.GetValue("InstalledInstances"), String())
                        If instances IsNot Nothing Then
                            serverList.AddRange(instances)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                previousError &= (ex.ToString)
            End Try

            Try
                'Windows 32-bit registry 
                Using key As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                    Using instanceKey As RegistryKey = key.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server", False)
                        instances = DirectCast(instanceKey.GetValue("InstalledInstances"), String())
                        ' On a 32-bit OS both views read the same keys, so this check keeps the
                        ' same names from being added twice.
                        If instances IsNot Nothing AndAlso Environment.Is64BitOperatingSystem Then
                            serverList.AddRange(instances)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                previousError &= (ex.ToString)
            End Try

            'localhost 
            Dim serverReturn As New List(Of String)
            If serverList IsNot Nothing Then
                For Each item As String In serverList
                    ' The default instance is addressed by machine name alone, and named instances
                    ' by machine and instance name. On machine PC1, MSSQLSERVER gives "PC1" and
                    ' SQLEXPRESS gives "PC1\SQLEXPRESS".
                    If item = "MSSQLSERVER" Then
                        serverReturn.Add(Environment.MachineName)
                    Else
                        serverReturn.Add(Environment.MachineName & "\" & item)
                    End If
                Next
            End If
            Return serverReturn

        Catch ex As Exception
            Return New List(Of String)
        End Try
    End Function

    ''' <summary>
    ''' Reads SQLDataRoot from the instance's Setup key and logs the result. A Nothing serverName
    ''' throws on Length, is caught, and gives "".
    ''' </summary>
    Public Shared Function GetSqlDataPath(serverName As String) As String
        Try
            'Reads the Path to the MSSQL Database (SQLDataRoot)
            Dim path As String = ""
            ' An empty serverName maps to MSSQLSERVER. Only the MSSQL10 key prefix is searched,
            ' and the key is opened read-only. Any failure returns "".
            Dim regSQLSettingsKey As RegistryKey = Tools.OpenRegistrySubKey(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Microsoft SQL Server\MSSQL10." & IIf(serverName.Length = 0, "MSSQLSERVER", serverName) & "\Setup", False)
            If Not regSQLSettingsKey Is Nothing Then
                Try
                    ' If SQLDataRoot is absent, GetValue yields Nothing, so the function returns
                    ' Nothing rather than "".
                    path = regSQLSettingsKey.GetValue("SQLDataRoot")
                Finally
                    ' The key is closed in Finally, so it is released even when the read throws.
                    regSQLSettingsKey.Close()
                End Try
            Else
                Return ""
            End If
            Globals.DebugLogg("BelvoDex.Core.Servers.GetSqlDataPath: " & path)
            Return path
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns True only if a Windows-authenticated connection to master opens. Any failure gives
    ''' False, including an unreachable server, a denied login or a malformed dataSource, so False
    ''' does not tell these cases apart.
    ''' </summary>
    Public Shared Function CheckIfSqlServerIsRunning(dataSource As String) As Boolean
        Try
            Dim connection As New SqlClient.SqlConnection

            With connection
                ' The one-second timeout keeps the check quick, but a server that answers slowly
                ' is reported as not running.
                .ConnectionString = "Initial Catalog=master;" _
                 & "Connection Timeout=1;" _
                 & "Data Source=" & dataSource & ";" _
                 & "Integrated Security=SSPI;"
                .Open()
                .Close()
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Get all visible SQL-Server instances motherd by the SqlDataSourceEnumerator.
    ''' </summary>
    ''' <returns>The server names</returns>
    ''' <remarks>I will alwasy return at least a List with no items</remarks>
    Public Shared Function GetSqlServersBySqlDataSourceEnumerator(Optional shouldSortList As Boolean = False) As List(Of String)
        ' Get the table. 
        Try
            Dim serverList As New List(Of String)

            ' Retrieve the enumerator instance and then the data. 
            Dim instance As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
            ' GetDataSources lists only instances that answer the network enumeration, so the
            ' result can differ between calls.
            Dim table As System.Data.DataTable = instance.GetDataSources()
            For Each item As DataRow In table.Rows
                Dim server As String = item("ServerName").ToString
                Dim instanceName As String = item("InstanceName").ToString
                ' An empty InstanceName marks a default instance, which keeps the bare server
                ' name. ServerName "SRV" with InstanceName "SQLEXPRESS" becomes "SRV\SQLEXPRESS".
                If Not instanceName.Equals(String.Empty) Then
                    server &= String.Format("\{0}", instanceName)
                End If
                serverList.Add(server)
            Next
            If shouldSortList Then
                ' Sorting uses the default string comparison of List.Sort; otherwise names stay in
                ' enumeration order.
                serverList.Sort()
            End If
            Return serverList

        Catch ex As Exception
            Return New List(Of String)
        End Try
    End Function


    ''' <summary>
    ''' Flattens the registered provider table row by row into one "ColumnName: value" entry per
    ''' cell. A table of 3 rows and 4 columns gives 12 entries, with each provider's entries kept
    ''' together.
    ''' </summary>
    Public Shared Function GetDataProvidersByDbProviderFactories() As List(Of String)
        Try
            Dim dpList As New List(Of String)
            Dim table As System.Data.DataTable = System.Data.Common.DbProviderFactories.GetFactoryClasses()
            For Each row As DataRow In table.Rows
                For Each column As DataColumn In table.Columns
                    dpList.Add(column.ColumnName & ": " & row(column).ToString())
                Next
            Next
            Return dpList

        Catch ex As Exception
            Return New List(Of String)
        End Try
    End Function
End Class
