' Builds a user control for choosing SQL Server connection settings: the server name, Windows or
' SQL authentication, the credentials and a database folder. The constructor fills the server list
' from a registry scan and a detected LocalDB instance. It then restores the user's saved choices,
' and machine-wide registry values can override and lock them. Load finishes setup by making sure
' the folder exists and warning when no server is available. The test button and the
' connection-string builder both read the current control values, and disposal writes the chosen
' server name back so the next construction can reselect it.
Imports BelvoDex.Logic
Imports Microsoft.Win32

Public Class SqlServerUserControl
    ''' <summary>
    ''' Fallback folder for the database path, used when the per-user value is missing and again in
    ''' Load when the text box is still empty.
    ''' </summary>
    Private myDefaultDatabasePath As String = ""
    ''' <summary>
    ''' True until Load completes.
    ''' </summary>
    Private myIsInitializing As Boolean = True
    ''' <summary>
    ''' Holds the LocalDB name only after a registry probe finds version 11.0; while empty, no
    ''' LocalDB entry is added to the list.
    ''' </summary>
    Private myLocalDbSql2012 As String = ""
    ''' <summary>
    ''' Automatic instance name for LocalDB 11.0, used directly as a connection data source.
    ''' </summary>
    Private Const myLocalDbVersion As String = "(localdb)\v11.0"

    Public Sub New(defaultDatabasePath As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent call.

        myDefaultDatabasePath = defaultDatabasePath

        Try
            Dim strLastServer As String = ""

            ' Starts from an empty list so that only scanned servers, any LocalDB entry and any
            ' machine-forced name appear.
            With ServerNameComboBox
                .Items.Clear()
                .SelectedText = ""
                .SelectionLength = 0
                .SelectionStart = 1
            End With

            DebugLogg("SqlServerUserControl.New.GetSqlServersInRegistry")
            Dim serverList As List(Of String) = BelvoDex.Core.SqlServers.GetSqlServersInRegistry()

            For n As Integer = 0 To serverList.Count - 1
                ServerNameComboBox.Items.Add(serverList.Item(n))
            Next

            Try
                ' Probes the 64-bit registry view first. Any failure here, such as an absent key
                ' or a Version value that is not a string, is swallowed and just leaves
                ' myLocalDbSql2012 empty.
                Using hkLocalMachine As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                    Using sKey As RegistryKey = hkLocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\MSSQL11E.LOCALDB\MSSQLServer\CurrentVersion", False)
                        Dim ver As String = DirectCast(sKey.GetValue("Version"), String)
                        If ver IsNot Nothing Then
                            If ver.Contains("11.0") Then
                                myLocalDbSql2012 = myLocalDbVersion
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
            End Try

            ' Falls back to the 32-bit registry view only when the 64-bit probe found nothing.
            If myLocalDbSql2012.Length = 0 Then
                Try
                    Using hkLocalMachine As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                        Using sKey As RegistryKey = hkLocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\MSSQL11E.LOCALDB\MSSQLServer\CurrentVersion", False)
                            Dim ver As String = DirectCast(sKey.GetValue("Version"), String)
                            If ver IsNot Nothing Then
                                If ver.Contains("11.0") Then
                                    myLocalDbSql2012 = myLocalDbVersion
                                End If
                            End If
                        End Using
                    End Using
                Catch ex As Exception
                End Try
            End If

            ' Sök efter LocalDB separat
            Dim myRegKey As RegistryKey = OpenRegistrySubKey(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Microsoft SQL Server\MSSQL11E.LOCALDB\MSSQLServer\CurrentVersion", False)
            If myRegKey IsNot Nothing Then myRegKey.Close()

            ' LocalDB is appended after the scanned servers and becomes the provisional selection.
            If myLocalDbSql2012.Length > 0 Then
                ServerNameComboBox.Items.Add(myLocalDbSql2012)
                strLastServer = myLocalDbSql2012
                ServerNameComboBox.Text = myLocalDbSql2012
            End If


            ' This overwrites the LocalDB name set above. The saved server is only applied if it
            ' matches, ignoring case, a name from the registry scan. If nothing matches, the text
            ' set earlier stays.
            ' Nothing while the Sql key itself is missing (a first start).
            strLastServer = CStr(If(GetRegistryValue("ServerName", "", "Sql", "BelvoDex"), ""))

            ' Example: a saved "myserver\sqlexpress" matches a scanned "MYSERVER\SQLEXPRESS" after
            ' ToLower, so the combo box shows the scanned spelling. A saved LocalDB name never
            ' matches here because LocalDB is not in serverList, but the text set from the LocalDB
            ' probe stays.
            If strLastServer.Length > 0 Then
                For n As Integer = 0 To serverList.Count - 1
                    If serverList.Item(n).ToString.ToLower = strLastServer.ToLower Then
                        ServerNameComboBox.Text = serverList.Item(n)
                        Exit For
                    End If
                Next
            End If

            ' As a last resort, picks the first list item when no text is set yet. An empty list
            ' leaves the text blank, which Load then reports.
            If ServerNameComboBox.Text.Trim.Length = 0 And ServerNameComboBox.Items.Count > 0 Then
                ServerNameComboBox.Text = CStr(ServerNameComboBox.Items(0))
            End If

            UserNameTextBox.Text = CStr(GetRegistryValue("UserName", "", "Sql", "BelvoDex"))
            PasswordTextBox.Text = CStr(GetRegistryValue("Password", "", "Sql", "BelvoDex"))
            ' A missing value defaults to True, so a first start uses Windows authentication.
            IntegratedRadioButton.Checked = CBool(If(GetRegistryValue("IntegratedSecurity", True, "Sql", "BelvoDex"), True))
            AuthenticateSQLRadioButton.Checked = Not IntegratedRadioButton.Checked
            ' If guards against Nothing from the registry helper and falls back to the default
            ' folder.
            DatabasePathTextBox.Text = CStr(If(GetRegistryValue("Path", myDefaultDatabasePath, "Sql", "BelvoDex"), myDefaultDatabasePath))

            ' Machine-wide values under Software\BelvoDex override the per-user choices above.
            ' Each non-empty value also locks its control. A missing value gives Nothing from
            ' CStr, so .Length throws and the catch logs it. An empty value leaves the control
            ' editable.
            myRegKey = OpenRegistrySubKey(RegistryHive.LocalMachine, "Software\BelvoDex", False)
            If myRegKey IsNot Nothing Then
                Dim sqlDataPath As String
                Try
                    sqlDataPath = CStr(myRegKey.GetValue("SqlDataPath"))
                    If sqlDataPath.Length > 0 Then
                        With DatabasePathTextBox
                            .Text = sqlDataPath
                            .SelectionLength = 0
                            .SelectionStart = 0
                            .SelectedText = ""
                            .Enabled = False
                        End With
                    End If
                Catch ex As Exception
                    ' The logged path adds the Wow6432Node segment when Is64() returns True.
                    WriteEventLog($"\HKEY_LOCAL_MACHINE\SOFTWARE\{IIf(Is64(), "Wow6432Node\", "")}BelvoDex - SqlDataPath (String) is nothing", EventLogEntryType.Error, 0, 0, "Kassa")
                End Try
                Dim sqlServerName As String
                Try
                    sqlServerName = CStr(myRegKey.GetValue("SqlServerName"))
                    If sqlServerName.Length > 0 Then
                        With ServerNameComboBox
                            ' The forced server is added to the list so that the locked combo box
                            ' shows a name among its items, even when the scan did not find it.
                            .Items.Add(sqlServerName)
                            .Text = sqlServerName
                            .Enabled = False
                        End With
                    End If
                Catch ex As Exception
                    WriteEventLog($"\HKEY_LOCAL_MACHINE\SOFTWARE\{IIf(Is64(), "Wow6432Node\", "")}BelvoDex - SqlServerName (String) is nothing", EventLogEntryType.Error, 0, 0, "Kassa")
                End Try
                Dim sqlUserName As String
                Try
                    sqlUserName = CStr(myRegKey.GetValue("SqlUserName"))
                    If sqlUserName.Length > 0 Then
                        With UserNameTextBox
                            .Text = sqlUserName
                            .Enabled = False
                        End With
                    End If
                Catch ex As Exception
                    WriteEventLog($"\HKEY_LOCAL_MACHINE\SOFTWARE\{IIf(Is64(), "Wow6432Node\", "")}BelvoDex - SqlUserName (String) is nothing", EventLogEntryType.Error, 0, 0, "Kassa")
                End Try
                Dim sqlPassword As String
                Try
                    sqlPassword = CStr(myRegKey.GetValue("SqlPassword"))
                    If sqlPassword.Length > 0 Then
                        With PasswordTextBox
                            .Text = sqlPassword
                            .Enabled = False
                        End With
                    End If
                Catch ex As Exception
                    WriteEventLog($"\HKEY_LOCAL_MACHINE\SOFTWARE\{IIf(Is64(), "Wow6432Node\", "")}BelvoDex - SqlPassword (String) is nothing", EventLogEntryType.Error, 0, 0, "Kassa")
                End Try

                ' A missing or unconvertible value leaves this False and is logged.
                Dim sqlIntegratedSecurity As Boolean = False
                Try
                    sqlIntegratedSecurity = CBool(myRegKey.GetValue("SqlIntegratedSecurity"))
                Catch ex As Exception
                    WriteEventLog($"\HKEY_LOCAL_MACHINE\SOFTWARE\{IIf(Is64(), "Wow6432Node\", "")}BelvoDex - SqlIntegratedSecurity (32 DWord) is nothing", EventLogEntryType.Error, 0, 0, "Kassa")
                End Try
                ' With neither a user name nor a password, SQL authentication cannot work, so
                ' Windows authentication is forced whatever the machine value says.
                If UserNameTextBox.TextLength = 0 And PasswordTextBox.TextLength = 0 Then
                    sqlIntegratedSecurity = True
                End If
                With IntegratedRadioButton
                    .Checked = sqlIntegratedSecurity
                    ' The authentication choice stays editable only while both the path and the
                    ' server are editable; locking either one disables both radio buttons.
                    .Enabled = DatabasePathTextBox.Enabled And ServerNameComboBox.Enabled
                End With
                With AuthenticateSQLRadioButton
                    .Checked = Not IntegratedRadioButton.Checked
                    .Enabled = DatabasePathTextBox.Enabled And ServerNameComboBox.Enabled
                End With
                myRegKey.Close()
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Saves only the server name, which is the one value the constructor matches against the
    ''' registry scan. Errors are ignored so disposal always completes.
    ''' </summary>
    Private Sub SqlServerUserControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            SetRegistryValue("ServerName", ServerNameComboBox.Text, "Sql", "BelvoDex")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SqlServerUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            DebugLogg($"SQLServers.Count: {ServerNameComboBox.Items.Count}")

            ' Puts the caret at the end of the chosen name with nothing selected.
            With ServerNameComboBox
                .SelectionLength = 0
                .SelectionStart = .Text.Length
                .SelectedValue = Nothing
            End With

            If DatabasePathTextBox.Text.Length = 0 Then
                DatabasePathTextBox.Text = myDefaultDatabasePath
            End If

            ' Creates the chosen folder if it is missing; a failure from CreateDirectory
            ' propagates to the caller of Load.
            If DatabasePathTextBox.Text.Length > 0 Then
                If Not System.IO.Directory.Exists(DatabasePathTextBox.Text) Then
                    System.IO.Directory.CreateDirectory(DatabasePathTextBox.Text)
                End If
            End If

            ' Warns when either the text is blank or the list is empty. A machine-forced server
            ' name counts as an item, so it suppresses the warning.
            If ServerNameComboBox.Text.Length = 0 Or ServerNameComboBox.Items.Count = 0 Then
                MsgBox("Ingen SQL Server kunde hittas av programmet och det går inte att skapa någon databas. Prova att starta om datorn om du nyss installerat BelvoDex." & vbCrLf &
                               vbCrLf &
                               "Fungerar det inte efter omstart av datorn finns det troligen ett rättighetsproblem med din version av Windows. Kontakta då telefonsupporten så hjälper dem dig snabbt och enkelt.",
                               MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SQL Server kunde inte hittas")
            End If

            With UltraGroupBox1
                .Visible = True
                .BringToFront()
            End With

            myIsInitializing = False

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler. It also runs for the Checked assignments made in the
    ''' constructor, so the last such change decides whether the credential boxes end up enabled.
    ''' </summary>
    Private Sub ConnectionAuthenticateRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles AuthenticateSQLRadioButton.CheckedChanged, IntegratedRadioButton.CheckedChanged
        Try
            UserNameTextBox.Enabled = AuthenticateSQLRadioButton.Checked
            PasswordTextBox.Enabled = AuthenticateSQLRadioButton.Checked
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ConnectionTestButton_Click(sender As Object, e As EventArgs) Handles TestConnectionButton.Click
        Try
            ' Only SqlException is shown to the user; other exceptions propagate after Finally
            ' restores the cursor.
            Try
                Cursor = Cursors.WaitCursor

                Dim sqlConnection As New SqlClient.SqlConnection
                With sqlConnection
                    ' Ange anslutningssträngen
                    .ConnectionString = ConnectionGetConnectionString() & "Initial Catalog=master;Connection Timeout=1;"
                    ' Testa anslutningen
                    .Open()
                    .Close()
                End With
                ' Reached only when Open succeeds.
                MsgBox("Anslutning mot servern lyckades!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Databasanslutning")
            Catch ex As SqlClient.SqlException
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Databasanslutning")
            End Try
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub DatabasePathButton_Click(sender As Object, e As EventArgs) Handles DatabasePathButton.Click
        Try
            Dim folderBrowserDialog As New FolderBrowserDialog
            With folderBrowserDialog
                .Description = "Välj mapp som du vill spara databasen i."
                ' Opens the dialog at the current path. The text box changes only on OK, so
                ' cancelling keeps the old value.
                .SelectedPath = DatabasePathTextBox.Text
                .ShowNewFolderButton = True
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    DatabasePathTextBox.Text = .SelectedPath
                End If
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub PasswordCharCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PasswordCharCheckBox.CheckedChanged
        ' When checked, the password shows as plain text; when unchecked, each character is masked
        ' with an asterisk.
        PasswordTextBox.PasswordChar = IIf(PasswordCharCheckBox.Checked, "", "*")
    End Sub

    Private Function ConnectionGetConnectionString() As String
        Dim builder As New SqlClient.SqlConnectionStringBuilder
        builder.DataSource = ServerNameComboBox.Text
        ' Windows authentication ignores the credential boxes. Otherwise the user name and
        ' password go into the string, and PersistSecurityInfo keeps the password readable from
        ' the connection's ConnectionString after it opens.
        If IntegratedRadioButton.Checked Then
            builder.IntegratedSecurity = True
        Else
            builder.PersistSecurityInfo = True
            builder.UserID = UserNameTextBox.Text
            builder.Password = PasswordTextBox.Text
        End If
        ' The trailing semicolon lets callers append further keywords directly, as the connection
        ' test does.
        Return builder.ConnectionString & ";"
    End Function

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click

    End Sub
End Class
