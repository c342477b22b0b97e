Imports System.Data.SqlClient
Imports System.IO
Imports BelvoDex.Data
''' <summary>
''' Creates, maintains, backs up, restores and removes SQL Server databases for company data, and
''' names the .belvodex files that point at them. Create and Remove share myDatabaseName, so a name
''' given to either call is reused by later calls on the same instance that pass an empty name,
''' while myDatabaseNameCounter only grows and supplies the "(n)" suffixes for unique names. The
''' backup methods zip a .bak together with a Settings.ini, and RestoreZipFile and
''' RestoreZipFileToLocalDb extract that archive and read the ini back through INIReader.
''' Connection-string parts are picked out with GetDataFromConnectionString throughout, and Create
''' reports its progress through the StatusChanged and Logging events.
''' </summary>
Public Class SqlDatabase
    ''' <summary>
    ''' Set by Create from Settings.Connection and by RestoreZipFileToLocalDb to a file-attached
    ''' connection string.
    ''' </summary>
    Public ConnectionString As String = ""
    ''' <summary>
    ''' Filled by both restore methods from ClientName in the extracted Settings.ini, or "Företag"
    ''' when that key is missing.
    ''' </summary>
    Public ClientName As String = ""
    Public AttachDbFileName As String = ""

    ''' <summary>
    ''' Raised by Create with the final database name after any "(n)" suffix has been chosen.
    ''' </summary>
    Public Event Logging(ByVal text As String)
    ''' <summary>
    ''' During Create this is raised in the order Connecting, CreateDatabase, CreateTables and then
    ''' Disconnecting, with CreateTables left out when CreateDatabase returns False.
    ''' </summary>
    Public Event StatusChanged(ByVal Status As BelvoDex.Core.SqlDatabase.Status)
    Public Enum Status
        Connecting = 0
        CreateDatabase = 1
        CreateTables = 2
        Disconnecting = 3
    End Enum
    ''' <summary>
    ''' Shared by every Create call on this instance and never reset, so a later collision continues
    ''' from the last suffix used. The 1801 retry in Create stops once it reaches 99.
    ''' </summary>
    Private myDatabaseNameCounter As Integer = 0
    ''' <summary>
    ''' Holds the first non-empty name passed to Create or Remove; later calls that pass an empty
    ''' name fall back to it.
    ''' </summary>
    Private myDatabaseName As String = ""
    ''' <summary>
    ''' Returns True when the settings row was read or seeded and the schema upgrade ran; any
    ''' exception along the way yields False instead of propagating.
    ''' </summary>
    Public Function Update(ByVal connectionString As String) As Boolean
        Dim dbVersion As Integer = 1
        Try
            Dim settingsModel As BelvoDex.Data.SettingsTable.Model = BelvoDex.Logic.Settings.GetSettings
            ' An existing settings row is left as it is. Only a missing row takes the seeding
            ' branch below.
            If settingsModel IsNot Nothing Then
                If settingsModel.DatabaseVersion.HasValue Then
                    dbVersion = settingsModel.DatabaseVersion.Value
                End If
            Else
                ' First run, with no settings row: seed version 1, receipt texts and default
                ' account numbers, and insert the row before the upgrade step runs.
                settingsModel = New BelvoDex.Data.SettingsTable.Model
                settingsModel.DatabaseVersion = 1
                settingsModel.CashSalesInclVAT = True
                settingsModel.CashWelcomeMessage = "Välkommen"
                settingsModel.CashReceiptAdvertisingTextOnTop = "Öppettider..."
                settingsModel.CashReceiptAdvertisingTextOnBottom = "Välkommen åter!"
                settingsModel.CustomerOrderOurReference = ""

                settingsModel.CashAccountNumber = 1910
                settingsModel.CardAccountNumber = 1580
                settingsModel.GiftCertificateAccountNumber = 2421
                settingsModel.AbstractionAccountNumber = 1689
                settingsModel.RoundOffAccountNumber = 3740
                ' The three VAT accounts are tagged by rate in their trailing comments; the other
                ' account numbers are stored as given, without further meaning in this code.
                settingsModel.Vat1AccountNumber = 2610 '25%
                settingsModel.Vat2AccountNumber = 2620 '12%
                settingsModel.Vat3AccountNumber = 2630 '6%
                settingsModel.ReceiptLogoFontSize = 25

                BelvoDex.Logic.Settings.Table.Insert(settingsModel)
            End If
            Dim database As New BelvoDex.Data.DB
            ' Runs on both paths, whether the settings row already existed or was just inserted.
            database.UpgradeDatabaseVersion()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works against master with Windows authentication. The Drop_Procedures resource script runs
    ''' first and again last, bracketing the two create scripts and the IndexOptimize call. Each
    ''' command opens and closes the same connection, the Finally block disposes it, and failures
    ''' are rethrown.
    ''' </summary>
    Public Sub SqlMaintenance(ByVal dataSource As String, ByVal databaseName As String)
        Dim conn As New SqlClient.SqlConnection
        Try
            conn.ConnectionString = String.Format("Data Source={0};Initial Catalog=Master;Integrated Security=True;", dataSource)

            Dim SQL As String = My.Resources.Drop_Procedures
            Dim cmd As New SqlClient.SqlCommand(SQL, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            SQL = My.Resources.Create_CommandExecute
            cmd = New SqlClient.SqlCommand(SQL, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            SQL = My.Resources.Create_IndexOptimize
            cmd = New SqlClient.SqlCommand(SQL, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            ' Runs the stored procedure for the given database only, passing 50 as the page-count
            ' level and "all" for statistics updates; its timeout is looked up through the
            ' registry helper.
            cmd = New SqlClient.SqlCommand("IndexOptimize", conn)
            cmd.CommandType = CommandType.StoredProcedure
            With cmd
                .Parameters.AddWithValue("@Databases", databaseName)
                .Parameters.AddWithValue("@pagecountLevel", 50)
                .Parameters.AddWithValue("@UpdateStatistics", "all")
                .CommandTimeout = Tools.GetRegistryValue("Timeout", 21600, "Sql", "BelvoDex") '6 hours timeout
            End With
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            SQL = My.Resources.Drop_Procedures
            cmd = New SqlClient.SqlCommand(SQL, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            Throw ex
        Finally
            conn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the name actually created, which can differ from the one requested through character
    ''' stripping and "(n)" suffixes. The name is checked both against databases already on the
    ''' server and against .mdf files already in path.
    ''' </summary>
    Public Function Create(ByVal dataSource As String, ByVal path As String, ByVal databaseName As String, Optional ByVal userID As String = "", Optional ByVal password As String = "") As String
        Dim DB As New BelvoDex.Data.DB
        ' Clears the shared connection settings, so nothing from an earlier connection (for
        ' example credentials) leaks into this server.
        Settings.Connection.Clear()
        Try
            ' Remembers the first non-empty name. With both the argument and the stored name
            ' empty, the call throws before any connection is made.
            If myDatabaseName.Length = 0 And databaseName.Length > 0 Then myDatabaseName = databaseName
            If databaseName.Length = 0 And myDatabaseName.Length > 0 Then
                databaseName = myDatabaseName
            ElseIf databaseName.Length = 0 Then
                Throw New Exception("Inget databasnamn angivet!")
            End If
            If dataSource.Length = 0 Then Throw New Exception("Inget servernamn angivet!")

            RaiseEvent StatusChanged(Status.Connecting)
            ' Connects to master with a two-second timeout, using Windows authentication when
            ' userID is empty and SQL login credentials otherwise.
            With Settings.Connection
                .InitialCatalog = "master"
                .ConnectTimeout = 2
                .DataSource = dataSource
                If userID.Length = 0 Then
                    .IntegratedSecurity = True
                Else
                    .PersistSecurityInfo = True
                    .UserID = userID
                    .Password = password
                End If
            End With
            DB.TestConnection()
            ' Stripping runs before the uniqueness check. It removes "'" and ".", so the quoted
            ' filter below and the ".mdf" removal further down act only on the extension and the
            ' quoting.
            databaseName = CheckDatabaseNameForIllegalCharacters(databaseName)

            Dim nameTable As New SqlTable(Settings.Connection.ConnectionString, "Names", "SELECT name FROM master.sys.databases", False)

            Dim dbFilename As String = databaseName
            Dim rows() As DataRow
            ' Tries names until one is free both on the server and on disk. Example with the
            ' counter at 0 and the server already holding "Shop" and "Shop(1)": "Shop" matches,
            ' the counter goes to 1; "Shop(1)" matches, the counter goes to 2; "Shop(2)" is free,
            ' so path\Shop(2).mdf is tried next.
            Do
                rows = nameTable.Select(String.Format("name='{0}'", dbFilename))
                If rows.Length = 0 Then
                    dbFilename = path & "\" & dbFilename & ".mdf"
                    ' When the .mdf file already exists, the suffix keeps growing from the base
                    ' name. For example, if path\Shop(2).mdf exists, the next candidate is
                    ' path\Shop(3).mdf.
                    While System.IO.File.Exists(dbFilename)
                        myDatabaseNameCounter += 1
                        dbFilename = path & "\" & databaseName & "(" & myDatabaseNameCounter.ToString & ").mdf"
                    End While
                    ' Turns the chosen file path back into a bare name: "C:\Data\Shop(3).mdf"
                    ' loses ".mdf", then "C:\Data", then the leftover backslash, giving "Shop(3)".
                    databaseName = dbFilename.Replace(".mdf", "").Replace(path, "").Replace("\", "")
                    Exit Do
                Else
                    myDatabaseNameCounter += 1
                    dbFilename = databaseName & "(" & myDatabaseNameCounter.ToString & ")"
                End If
            Loop

            RaiseEvent Logging("New database=" & databaseName)

            RaiseEvent StatusChanged(Status.CreateDatabase)

            ' Tables are created only when the database call reports success. Either way the
            ' method still reaches Disconnecting and returns the name.
            If DB.CreateDatabase(databaseName, path) Then
                RaiseEvent StatusChanged(Status.CreateTables)
                DB.CreateTables()
            End If

            RaiseEvent StatusChanged(Status.Disconnecting)
            ' Copies whatever the shared connection settings hold after the database and table
            ' creation steps.
            Me.ConnectionString = Settings.Connection.ConnectionString
            Return databaseName
        Catch ex As Net.WebException
            Throw New Exception("Ingen åtkomst till servern eller nätverket!")
        Catch ex As SqlClient.SqlException
            ' Server-not-found (-1) and login-failed (18456) are turned into user-facing messages.
            ' 4060 and any other number are rethrown unchanged.
            Select Case ex.Number
                Case -1 'Server 
                    Throw New Exception("Nätverksnamnet kunde inte hittas!")
                Case 1801 'Databasnamnet redan finns på SERVER
                    ' Error 1801 (the comment says the name already exists) retries recursively
                    ' with a suffix on the current name. "Shop(2)" with the counter at 2 becomes
                    ' "Shop(2)(3)". Each retry bumps the shared counter, which bounds the
                    ' recursion at 99.
                    If myDatabaseNameCounter < 99 Then
                        myDatabaseNameCounter += 1
                        Return Me.Create(dataSource, path, databaseName & "(" & myDatabaseNameCounter.ToString & ")", userID, password)
                    Else
                        Throw ex
                    End If
                Case 4060 'Cannot open database...
                    Throw ex
                Case 18456 'Login failed
                    Throw New Exception("Felaktigt användarnamn eller lösenord!")
                Case Else
                    Throw ex
            End Select
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Opens a connection to master on the given server with a one-second timeout, using Windows
    ''' authentication when userID is empty, and closes it in Finally. A failure to open is
    ''' rethrown.
    ''' </summary>
    Private Function ResetTransportLayer(ByVal dataSource As String, Optional ByVal userID As String = "", Optional ByVal password As String = "") As Boolean
        Dim conn As New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = Nothing
        Try
            With conn
                .ConnectionString = "Initial Catalog=master;Connection Timeout=1;Data Source=" & dataSource & ";"
                If userID.Length = 0 Then
                    .ConnectionString &= "Integrated Security=True;"
                Else
                    .ConnectionString &= "Persist Security Info=True;User ID=" & userID & ";Password=" & password & ";"
                End If
                .Open()
            End With

        Catch ex As Exception
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Connects to the database itself with Windows (SSPI) authentication. The three steps that
    ''' follow each sit in their own Try with errors ignored, so an existing login does not stop the
    ''' user and owner steps. The result is False only when the connection itself cannot be opened.
    ''' </summary>
    Public Function SetUserToDatabase(ByVal dataSource As String, ByVal databaseName As String, ByVal userID As String, ByVal password As String) As Boolean
        Try
            Dim conn As New SqlClient.SqlConnection
            Dim cmd As SqlClient.SqlCommand = Nothing

            With conn
                .ConnectionString = "Initial Catalog=" & databaseName & ";Connection Timeout=1;Data Source=" & dataSource & ";Integrated Security=SSPI;"
                .Open()
            End With

            Dim SQL As String = ""
            Try
                ' Creates a SQL Server login with the given password and this database as its
                ' default; the values are passed as parameters.
                SQL = "USE master  " & vbCrLf &
                      "EXEC sp_addlogin @loginame, @passwd, @defdb "
                cmd = New SqlClient.SqlCommand(SQL, conn)
                cmd.Parameters.AddWithValue("@loginame", userID)
                cmd.Parameters.AddWithValue("@passwd", password)
                cmd.Parameters.AddWithValue("@defdb", databaseName)
                cmd.CommandTimeout = Tools.GetRegistryValue("TimeOut", 2160, "Sql", "BelvoDex")
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            Try
                ' USE cannot take a parameter, so the name is bracket-quoted with "]" doubled. For
                ' example, "A]B" becomes [A]]B].
                SQL = "USE [" & databaseName.Replace("]", "]]") & "] " & vbCrLf &
                      "EXEC sp_adduser @loginame"
                cmd = New SqlClient.SqlCommand(SQL, conn)
                cmd.Parameters.AddWithValue("@loginame", userID)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            Try
                ' Hands the object named after the database over to the new user through the
                ' system procedure.
                SQL = "USE [" & databaseName.Replace("]", "]]") & "] " & vbCrLf &
                      "EXEC sp_changeobjectowner @objname, @newowner "
                cmd = New SqlClient.SqlCommand(SQL, conn)
                cmd.Parameters.AddWithValue("@objname", databaseName)
                cmd.Parameters.AddWithValue("@newowner", userID)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            conn.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes each listed punctuation character, then collapses double spaces in one pass: "Kaffe
    ''' &amp; Co." becomes "Kaffe  Co" and then "Kaffe Co". Four spaces in a row become two, not
    ''' one. The Swedish letters å, ä and ö are then mapped to a and o, keeping their case.
    ''' </summary>
    Private Function CheckDatabaseNameForIllegalCharacters(ByVal databaseName As String) As String
        Dim newDbName As String = databaseName
        newDbName = Replace(newDbName, "½", "")
        newDbName = Replace(newDbName, "§", "")
        newDbName = Replace(newDbName, "@", "")
        newDbName = Replace(newDbName, "£", "")
        newDbName = Replace(newDbName, "$", "")
        newDbName = Replace(newDbName, """", "")
        newDbName = Replace(newDbName, "#", "")
        newDbName = Replace(newDbName, "¤", "")
        newDbName = Replace(newDbName, "%", "")
        newDbName = Replace(newDbName, "&", "")
        newDbName = Replace(newDbName, "/", "")
        newDbName = Replace(newDbName, "=", "")
        newDbName = Replace(newDbName, "?", "")
        newDbName = Replace(newDbName, "+", "")
        newDbName = Replace(newDbName, "\", "")
        newDbName = Replace(newDbName, "´", "")
        newDbName = Replace(newDbName, "`", "")
        newDbName = Replace(newDbName, "¨", "")
        newDbName = Replace(newDbName, "~", "")
        newDbName = Replace(newDbName, "^", "")
        newDbName = Replace(newDbName, "*", "")
        newDbName = Replace(newDbName, "'", "")
        newDbName = Replace(newDbName, ";", "")
        newDbName = Replace(newDbName, ",", "")
        newDbName = Replace(newDbName, ":", "")
        newDbName = Replace(newDbName, ".", "")
        newDbName = Replace(newDbName, "<", "")
        newDbName = Replace(newDbName, ">", "")
        newDbName = Replace(newDbName, "|", "")
        newDbName = Replace(newDbName, "  ", " ")

        newDbName = Replace(newDbName, "å", "a")
        newDbName = Replace(newDbName, "ä", "a")
        newDbName = Replace(newDbName, "ö", "o")
        newDbName = Replace(newDbName, "Å", "A")
        newDbName = Replace(newDbName, "Ä", "A")
        newDbName = Replace(newDbName, "Ö", "O")
        Return newDbName
    End Function
    ''' <summary>
    ''' Asks the server to list the files inside the backup. Restore uses column 0 of row 0 as the
    ''' data file's logical name and of row 1 as the log file's. The connection uses Windows
    ''' authentication with a one-second timeout.
    ''' </summary>
    Private Function GetLogicalNameTable(ByVal dataSource As String, ByVal fileName As String, ByVal dbName As String) As DataTable
        Dim conn As New SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter = Nothing
        Dim restoreTable As New DataTable
        Try
            Dim SQL As String = ""

            With conn
                .ConnectionString = "Initial Catalog=master;Connection Timeout=1;Integrated Security=True;Data Source=" & dataSource & ";"
                Globals.DebugLogg("BelvoDex.Core.Database.GetLogicalNameTable ConnectionString: " & .ConnectionString)
                da = New SqlClient.SqlDataAdapter("Use Master" & vbCrLf &
                                                  "RESTORE FILELISTONLY" & vbCrLf &
                                                  "FROM DISK ='" & fileName.Replace("'", "''") & "'", .ConnectionString)
                da.Fill(restoreTable)
                Return restoreTable
            End With

        Catch ex As Exception
            ' If the listing fails, the method falls back to a one-column table holding dbName and
            ' dbName_log, so Restore still finds two rows to read.
            restoreTable.Columns.Add("DataName", GetType(String))
            restoreTable.Rows.Add(dbName)
            restoreTable.Rows.Add(dbName & "_log")
            Return restoreTable
        End Try
    End Function
    ''' <summary>
    ''' The server writes a backup to a random file beside the zip, which is copied to the zip's
    ''' name with a .bak extension. That .bak is zipped with a Settings.ini describing it, and the
    ''' loose files are deleted. Returns True, or logs and rethrows any failure.
    ''' </summary>
    Public Function BackupToZipFile(ByVal connectionString As String, ByVal clientName As String, ByVal zipFile As String, ByVal licenseKey As String, ByVal email As String, ByVal serverName As String, Optional ByVal copyToLocalFileName As String = "") As Boolean
        Try
            ' BACKUP writes to this path as seen by the SQL Server machine, and the copy below
            ' reads it as seen by this process.
            Dim temp As String = String.Format("{0}\{1}", Path.GetDirectoryName(zipFile), Path.GetRandomFileName())
            If File.Exists(temp) Then File.Delete(temp)

            ' Masks credentials before logging: "Server=X;Password=abc;" is logged as
            ' "Server=X;Password=*****;".
            Globals.DebugLogg(System.Text.RegularExpressions.Regex.Replace(connectionString, "(?i)(Password|Pwd)\s*=[^;]*", "$1=*****"))
            Dim data As New SQLData(connectionString)
            Dim initialCatalog As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            Globals.DebugLogg(initialCatalog)

            Globals.DebugLogg(String.Format("BACKUP DATABASE [{0}] TO DISK='{1}' WITH FORMAT", initialCatalog, temp))
            ' For bracket quoting, double quotes are removed from the name and "]" is doubled;
            ' apostrophes in the path are doubled for the string literal. WITH FORMAT makes the
            ' temp file hold this backup only.
            data.RunQuery(String.Format("BACKUP DATABASE [{0}] TO DISK='{1}' WITH FORMAT", initialCatalog.Replace("""", "").Replace("]", "]]"), temp.Replace("'", "''")), False, False, Tools.GetRegistryValue("Timeout", 2160, "Sql", "BelvoDex"))

            ' "C:\B\Shop.zip" gives "C:\B\Shop.bak". Any existing file of that name is deleted
            ' first, because File.Copy does not overwrite.
            Dim fileInZipFile As String = zipFile.Replace(".zip", ".bak")
            Globals.DebugLogg(String.Format("bak={0}", fileInZipFile))
            If File.Exists(fileInZipFile) Then
                File.Delete(fileInZipFile)
                Globals.DebugLogg("delete old bak file")
            End If
            Dim deleteTemp As Boolean = False
            Try
                Globals.DebugLogg(String.Format("copy {0} to {1}", temp, fileInZipFile))
                File.Copy(temp, fileInZipFile)
                Globals.DebugLogg(String.Format("copy done from {0} to {1}", temp, fileInZipFile))
            Catch ex As Exception
                deleteTemp = True
                Globals.DebugLogg(String.Format("temp={0}", temp))
                ' If the local copy fails, the temp file, zip and .bak are all moved under the
                ' server's BelvoDex.Data share, keeping their file names. The .bak is then copied
                ' from that share, and Settings.ini and the zip also end up in that share folder.
                temp = String.Format("\\{0}\BelvoDex.Data\{1}", serverName, Path.GetFileName(temp))
                Globals.DebugLogg(String.Format("temp={0}", temp))
                Globals.DebugLogg(String.Format("zip={0}", zipFile))
                zipFile = String.Format("\\{0}\BelvoDex.Data\{1}", serverName, Path.GetFileName(zipFile))
                Globals.DebugLogg(String.Format("zip={0}", zipFile))
                Globals.DebugLogg(String.Format("bak={0}", fileInZipFile))
                fileInZipFile = zipFile.Replace(".zip", ".bak")

                Globals.DebugLogg(String.Format("bak={0}", fileInZipFile))
                Globals.DebugLogg(String.Format("copy from unc {0} to {1}", temp, fileInZipFile))
                File.Copy(temp, fileInZipFile)
            End Try
            ' A failed delete of the temp file is ignored; the backup still counts as done.
            Try
                File.Delete(temp)
            Catch ex As Exception

            End Try
            Dim settingsFileName As String = Path.GetDirectoryName(zipFile) & "\Settings.ini"
            If File.Exists(settingsFileName) Then File.Delete(settingsFileName)

            ' The "\n" markers are turned into CRLF after formatting. FileName holds the zip's
            ' base name with .bak, matching the name the backup file has inside the archive.
            Dim text As String = String.Format("[Database]\nInitial Catalog={0}\nClientName={1}\nFileName={2}\nLicensekey={3}\nEmail={4}\n",
                                               GetDataFromConnectionString(connectionString, "Initial Catalog"),
                                               clientName,
                                               Path.GetFileName(zipFile).Replace(".zip", ".bak"),
                                               licenseKey,
                                               email
                                               ).Replace("\n", vbCrLf)

            ' Writes with Encoding.Default, the same encoding INIReader uses to read the file
            ' back.
            My.Computer.FileSystem.WriteAllText(settingsFileName, text, False, System.Text.Encoding.Default)

            If File.Exists(zipFile) Then
                File.Delete(zipFile)
            End If
            ' Both files are added with their full paths. The restore methods extract with folder
            ' flattening, so only the file names matter there.
            Using zip As New Ionic.Zip.ZipFile()
                zip.AddFile(fileInZipFile)
                zip.AddFile(settingsFileName)
                zip.Save(zipFile)
            End Using
            File.Delete(fileInZipFile)
            File.Delete(settingsFileName)
            ' When a local target is given, the zip is copied there and the working copy is
            ' deleted. File.Copy fails if the target already exists.
            If copyToLocalFileName.Length > 0 Then
                File.Copy(zipFile, copyToLocalFileName)
                File.Delete(zipFile)
            End If
            Return True
        Catch ex As Exception
            Globals.DebugLogg(ex.Message & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Unlike BackupToZipFile, the database file path comes from AttachDbFileName. The backup is
    ''' written straight to a .bak beside that .mdf, with no temp file or share fallback.
    ''' </summary>
    Public Function BackupLocalDbToZipFile(ByVal connectionString As String, ByVal clientName As String, ByVal zipFile As String, ByVal licenseKey As String, ByVal email As String, ByVal serverName As String, Optional ByVal copyToLocalFileName As String = "") As Boolean
        Try
            Globals.DebugLogg(System.Text.RegularExpressions.Regex.Replace(connectionString, "(?i)(Password|Pwd)\s*=[^;]*", "$1=*****"))
            Dim data As New SQLData(connectionString)
            Dim dbFileName As String = GetDataFromConnectionString(connectionString, "AttachDbFileName")
            Globals.DebugLogg(dbFileName)
            Dim initialCatalog As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            Globals.DebugLogg(initialCatalog)


            ' "C:\Data\Shop.mdf" gives "C:\Data\Shop.bak". In the archive the .bak carries the
            ' .mdf's base name, while FileName in Settings.ini carries the zip's base name.
            Dim fileInZipFile As String = dbFileName.Replace(".mdf", ".bak")
            Globals.DebugLogg(String.Format("bak={0}", fileInZipFile))
            If File.Exists(fileInZipFile) Then
                File.Delete(fileInZipFile)
                Globals.DebugLogg("delete old bak file")
            End If

            Globals.DebugLogg(String.Format("BACKUP DATABASE ""{0}"" TO DISK='{1}' WITH FORMAT", initialCatalog, fileInZipFile))
            ' Here the catalog name is double-quoted, so embedded double quotes are doubled rather
            ' than removed.
            data.RunQuery(String.Format("BACKUP DATABASE ""{0}"" TO DISK='{1}' WITH FORMAT", initialCatalog.Replace("""", """"""), fileInZipFile.Replace("'", "''")), False, False, Tools.GetRegistryValue("Timeout", 2160, "Sql", "BelvoDex"))

            Dim settingsFileName As String = Path.GetDirectoryName(zipFile) & "\Settings.ini"
            If File.Exists(settingsFileName) Then File.Delete(settingsFileName)

            Dim text As String = String.Format("[Database]\nInitial Catalog={0}\nClientName={1}\nFileName={2}\nLicensekey={3}\nEmail={4}\n",
                                               GetDataFromConnectionString(connectionString, "Initial Catalog"),
                                               clientName,
                                               Path.GetFileName(zipFile).Replace(".zip", ".bak"),
                                               licenseKey,
                                               email
                                               ).Replace("\n", vbCrLf)

            My.Computer.FileSystem.WriteAllText(settingsFileName, text, False, System.Text.Encoding.Default)

            If File.Exists(zipFile) Then
                File.Delete(zipFile)
            End If
            Using zip As New Ionic.Zip.ZipFile()
                zip.AddFile(fileInZipFile)
                zip.AddFile(settingsFileName)
                zip.Save(zipFile)
            End Using
            File.Delete(fileInZipFile)
            File.Delete(settingsFileName)
            If copyToLocalFileName.Length > 0 Then
                File.Copy(zipFile, copyToLocalFileName)
                File.Delete(zipFile)
            End If
            Return True
        Catch ex As Exception
            Globals.DebugLogg(ex.Message & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Extracts the archive beside the zip and expects the .bak to share the zip's base name. The
    ''' .bak is copied as path\&lt;catalog&gt;.mdf and ConnectionString is pointed at that file. The
    ''' return value stays an empty string; the new connection string is available through
    ''' ConnectionString.
    ''' </summary>
    Public Function RestoreZipFileToLocalDb(ByVal dataSource As String, ByVal path As String, ByVal zipFile As String) As String
        Try
            ' Trims one trailing backslash so "C:\Data\" and "C:\Data" both give
            ' "C:\Data\Shop.mdf".
            If path.EndsWith("\") Then path = path.Substring(0, path.Length - 1)
            Dim newConnectionString As String = ""
            Dim bakFile As String = zipFile.Replace(".zip", ".bak")
            Dim iniFile As String = String.Format("{0}\Settings.ini", IO.Path.GetDirectoryName(zipFile))
            Globals.DebugLogg("RestoreZipFile.Exctract")
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(zipFile)
                zip.FlattenFoldersOnExtract = True
                zip.ExtractAll(IO.Path.GetDirectoryName(zipFile), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            End Using

            Dim reader As New INIReader(iniFile)
            ' Falls back to "Master" when the ini has no Initial Catalog.
            Dim database As String = reader.ReadString("Database", "Initial Catalog", "Master")
            Me.ClientName = reader.ReadString("Database", "ClientName", "Företag")
            ' FileNamePart drops any directory in the catalog value, so "Shop" and "X\Shop" both
            ' give path\Shop.mdf.
            Dim newDbFileName As String = String.Format("{0}\{1}.mdf", path, FileNamePart(database))
            If File.Exists(newDbFileName) Then File.Delete(newDbFileName)

            File.Copy(bakFile, newDbFileName)
            Me.ConnectionString = String.Format("Data Source={0};Integrated Security=True;Initial Catalog={1};AttachDbFileName={2};", dataSource, database, newDbFileName)

            Globals.DebugLogg("RestoreZipFile.DeleteTempFiles")
            File.Delete(bakFile)
            File.Delete(iniFile)

            ' This is the same path as bakFile, already deleted above; File.Delete does nothing
            ' for a missing file.
            File.Delete(zipFile.Replace(".zip", ".bak"))
            Return newConnectionString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Extracts the archive and builds a connection string, using SQL login credentials when
    ''' userName is given. The backup file is made visible to the server and restored through
    ''' Restore, and the temporary files are deleted. Returns the new connection string.
    ''' </summary>
    Public Function RestoreZipFile(ByVal dataSource As String, ByVal path As String, ByVal zipFile As String, ByVal userName As String, ByVal password As String) As String
        Try
            If path.EndsWith("\") Then path = path.Substring(0, path.Length - 1)
            Dim newConnectionString As String = ""
            Dim bakFile As String = zipFile.Replace(".zip", ".bak")
            Dim iniFile As String = String.Format("{0}\Settings.ini", IO.Path.GetDirectoryName(zipFile))
            Globals.DebugLogg("RestoreZipFile.Exctract")
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(zipFile)
                zip.FlattenFoldersOnExtract = True
                zip.ExtractAll(IO.Path.GetDirectoryName(zipFile), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            End Using

            Dim reader As New INIReader(iniFile)
            Dim database As String = reader.ReadString("Database", "Initial Catalog", "Master")
            If userName.Length > 0 Then
                newConnectionString = String.Format("Data Source={0};Initial Catalog={1};User ID={2};Password={3};", dataSource, database, userName, password)
            Else
                newConnectionString = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True;", dataSource, database)
            End If

            ' Takes the .bak name from the ini's FileName value. INIReader matches keys without
            ' regard to case, so "Filename" finds the key the backup methods wrote.
            bakFile = String.Format("{0}\{1}", IO.Path.GetDirectoryName(zipFile), FileNamePart(reader.ReadString("Database", "Filename", "")))
            Me.ClientName = reader.ReadString("Database", "ClientName", "Företag")

            Dim _serverName As String = dataSource
            ' Keeps only the machine part of a named instance: "SRV01\SQLEXPRESS" gives "SRV01".
            If _serverName.Contains("\") Then _serverName = _serverName.Substring(0, _serverName.IndexOf("\"))

            ' For a server other than this machine or "(local)", the extracted .bak is copied into
            ' the server's BelvoDex.Data share, and that share path is what RESTORE reads.
            If _serverName <> My.Computer.Name And _
                     _serverName.ToLower <> "(local)" Then
                'Copy .bak file to server backup folder
                bakFile = String.Format("\\{0}\BelvoDex.Data\{1}", _serverName, IO.Path.GetFileName(zipFile)).Replace(".zip", ".bak")
                If File.Exists(bakFile) Then File.Delete(bakFile)
                File.Copy(zipFile.Replace(".zip", ".bak"), bakFile)
                Globals.DebugLogg(String.Format("RestoreZipFile.UNC {0}", zipFile))
            End If
            ' Masks the password by replacing the exact "Password=<value>;" text before logging.
            Globals.DebugLogg(String.Format("RestoreZipFile.Restore - ConnectionString: {0} Bakfile: {1} Path: {2}", newConnectionString.Replace("Password=" & password & ";", "Password=*****;"), bakFile, path))
            Restore(newConnectionString, bakFile, path)
            Globals.DebugLogg("RestoreZipFile.DeleteTempFiles")
            File.Delete(bakFile)
            File.Delete(iniFile)

            File.Delete(zipFile.Replace(".zip", ".bak"))
            Return newConnectionString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The probe decides the script. If the target database opens and ClientTable can be queried,
    ''' the database is switched to single-user and then restored with REPLACE. If the open or query
    ''' fails, the script is a plain restore. Either script runs on a fresh connection to Master,
    ''' and multi-user access is restored afterwards when needed.
    ''' </summary>
    Private Function Restore(ByVal connectionString As String, ByVal fileName As String, ByVal dataPath As String)
        Dim conn As New SqlClient.SqlConnection
        Try
            Dim dbName As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            Dim dataSource As String = GetDataFromConnectionString(connectionString, "Data Source")
            ' Fetched before any connection is made, so the logical names are ready for both
            ' script variants.
            Dim restoreTable As DataTable = GetLogicalNameTable(dataSource, fileName, dbName)
            Dim SQL As String = ""
            Dim cmd As SqlClient.SqlCommand = Nothing
            If Not connectionString.EndsWith(";") Then connectionString &= ";"
            With conn
                .ConnectionString = String.Format("{0}Connection Timeout=1;", connectionString)
                Try
                    .Open()
                    Globals.DebugLogg("Restore.Open")
                    ' Used only as an existence probe: any failure here, including a missing
                    ' database or table, selects the plain-restore script in the Catch.
                    SQL = "SELECT * FROM ClientTable;"
                    cmd = New SqlClient.SqlCommand(SQL, conn)
                    cmd.CommandTimeout = Tools.GetRegistryValue("TimeOut", 2160, "Sql", "BelvoDex")
                    cmd.ExecuteNonQuery()


                    ' Single-user with immediate rollback drops other sessions, since RESTORE with
                    ' REPLACE cannot run while the database is in use. MOVE places the data and
                    ' log files at dataPath\<name>.mdf and .ldf.
                    SQL = "Use Master" & vbCrLf &
                    "ALTER DATABASE """ & dbName.Replace("""", """""") & """" & vbCrLf &
                    "SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf &
                    "RESTORE DATABASE """ & dbName.Replace("""", """""") & """ FROM DISK = '" & fileName.Replace("'", "''") & "' WITH MOVE '" & restoreTable.Rows(0)(0).ToString.Replace("'", "''") _
                    & "' TO '" & dataPath.Replace("'", "''") & "\" & FileNamePart(dbName).Replace("'", "''") & ".mdf', MOVE '" & restoreTable.Rows(1)(0).ToString.Replace("'", "''") _
                    & "' TO '" & dataPath.Replace("'", "''") & "\" & FileNamePart(dbName).Replace("'", "''") & ".ldf', NOUNLOAD, REPLACE"
                    .Close()
                    Globals.DebugLogg("Restore.Close")
                Catch ex As Exception
                    SQL = "Use Master;" & vbCrLf &
                    "RESTORE DATABASE """ & dbName.Replace("""", """""") & """ FROM DISK = '" & fileName.Replace("'", "''") & "' WITH MOVE '" & restoreTable.Rows(0)(0).ToString.Replace("'", "''") _
                    & "' TO '" & dataPath.Replace("'", "''") & "\" & FileNamePart(dbName).Replace("'", "''") & ".mdf', MOVE '" & restoreTable.Rows(1)(0).ToString.Replace("'", "''") _
                    & "' TO '" & dataPath.Replace("'", "''") & "\" & FileNamePart(dbName).Replace("'", "''") & ".ldf', NOUNLOAD, REPLACE"
                    Globals.DebugLogg("Restore.NoPreviousDatabase")
                End Try
                If .State = ConnectionState.Open Then .Close()
                ' The builder keeps the caller's server and credentials and switches only the
                ' catalog to Master, because the target database cannot be in use by this
                ' connection while it is restored.
                Dim masterBuilder As New SqlClient.SqlConnectionStringBuilder(connectionString)
                masterBuilder.InitialCatalog = "Master"
                masterBuilder.ConnectTimeout = 1
                .ConnectionString = masterBuilder.ConnectionString
                .Open()
                Globals.DebugLogg(String.Format("Restore.Open - ConnectionString: {0}", .ConnectionString))
            End With


            cmd = New SqlClient.SqlCommand(SQL, conn)
            cmd.CommandTimeout = Tools.GetRegistryValue("TimeOut", 2160, "Sql", "BelvoDex")
            Globals.DebugLogg(String.Format("Restore.ExcecuteNonQuery: {0}", SQL))
            cmd.ExecuteNonQuery()

            ' The script starts with "Use Master", so "SINGLE_USER" can never sit at index 0; a
            ' positive index means the existing-database script ran.
            If SQL.IndexOf("SINGLE_USER") > 0 Then
                SQL = "ALTER DATABASE """ & dbName.Replace("""", """""") & """" & vbCrLf &
                "SET MULTI_USER"
                cmd = New SqlClient.SqlCommand(SQL, conn)
                cmd.CommandTimeout = Tools.GetRegistryValue("TimeOut", 2160, "Sql", "BelvoDex")
                Globals.DebugLogg(String.Format("Restore.ExcecuteNonQuery: {0}", SQL))
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads the latest backup_finish_date recorded in msdb for the connection's catalog, with
    ''' apostrophes in the name doubled, and converts it with CDate. Errors are rethrown.
    ''' </summary>
    Public Function GetLastBackupDate(ByVal connectionString As String) As DateTime
        Try
            Dim dbName As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            Dim SQL As String = String.Format("select max(backup_finish_date) as last_backup_date{0}from msdb..backupset{0}where database_name='{1}'", vbCrLf, dbName.Replace("'", "''"))
            Dim data As New SQLData(connectionString)
            Dim lastBackup As Object = data.RunQuery(SQL, True, False, 0)
            Return CDate(lastBackup)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first ";"-separated item that starts with find, with "find=" removed. For
    ''' example, "Data Source=SRV;Initial Catalog=Shop" with "Initial Catalog" gives "Shop".
    ''' Matching is case-sensitive and expects no spaces around "=", and when no item matches the
    ''' function ends without a Return, so it yields Nothing.
    ''' </summary>
    Public Function GetDataFromConnectionString(ByVal connectionString As String, ByVal find As String) As String
        Try
            Dim items() As String = connectionString.Split(";"c)
            For i As Integer = 0 To items.Length - 1
                If items(i).StartsWith(find) Then
                    Return items(i).Replace(find & "=", "")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Resolves the name the same way as Create, then connects to master. Switching to single-user
    ''' with immediate rollback ends other sessions so that DROP DATABASE can proceed. Any failure
    ''' returns False, and the connection is closed in Finally.
    ''' </summary>
    Public Function Remove(ByVal dataSource As String, Optional ByVal databaseNameToRemove As String = "", Optional ByVal userID As String = "", Optional ByVal password As String = "") As Boolean
        Dim conn As New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = Nothing
        Try
            If myDatabaseName.Length = 0 And databaseNameToRemove.Length > 0 Then myDatabaseName = databaseNameToRemove
            If databaseNameToRemove.Length = 0 And myDatabaseName.Length > 0 Then
                databaseNameToRemove = myDatabaseName
            ElseIf databaseNameToRemove.Length = 0 Then
                Throw New Exception("Inget databasnamn angivet!")
            End If
            If dataSource.Length = 0 Then Throw New Exception("Inget servernamn angivet!")
            With conn
                .ConnectionString = "Initial Catalog=master;Connection Timeout=1;Data Source=" & dataSource & ";"
                If userID.Length = 0 Then
                    .ConnectionString &= "Integrated Security=True;"
                Else
                    .ConnectionString &= "Persist Security Info=True;User ID=" & userID & ";Password=" & password & ";"
                End If
                .Open()
            End With

            Dim SQL As String = "ALTER DATABASE [" & databaseNameToRemove.Replace("]", "]]") & "] SET Single_USER WITH ROLLBACK IMMEDIATE; "
            cmd = New SqlClient.SqlCommand(SQL, conn)
            cmd.ExecuteNonQuery()

            SQL = "DROP DATABASE [" & databaseNameToRemove.Replace("]", "]]") & "]"
            cmd = New SqlClient.SqlCommand(SQL, conn)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns only the file name, such as "Shop.belvodex" or "Shop(1).belvodex". An existing file
    ''' is reused when its Data Source or its Initial Catalog matches conString. Only when both
    ''' differ does the search recurse to the next number: if "Shop.belvodex" points to another
    ''' server and catalog, "Shop(1).belvodex" is tried.
    ''' </summary>
    Public Function GetCompanyFilename(ByVal path As String, ByVal name As String, ByVal conString As String, Optional ByVal copyNumber As Integer = 0) As String
        Try
            Dim companyFile As String = path & "\" & SafeFileName(name) & IIf(copyNumber > 0, "(" & copyNumber.ToString & ")", "") & ".belvodex"
            If IO.File.Exists(companyFile) Then
                Dim conString2 As String = GetConnectionStringFromClientFile(companyFile)
                If GetDataFromConnectionString(conString2, "Data Source") <> GetDataFromConnectionString(conString, "Data Source") And _
                    GetDataFromConnectionString(conString2, "Initial Catalog") <> GetDataFromConnectionString(conString, "Initial Catalog") Then
                    Return IO.Path.GetFileName(GetCompanyFilename(path, name, conString, copyNumber + 1))
                Else
                    Return IO.Path.GetFileName(companyFile)
                End If
            Else
                Return IO.Path.GetFileName(companyFile)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs the same search as GetCompanyFilename, but in a fixed shared folder instead of a given
    ''' path.
    ''' </summary>
    Public Function GetCompanyFilenameForBRAVOBEX(ByVal name As String, ByVal conString As String, Optional ByVal copyNumber As Integer = 0) As String
        Try
            Dim folder As String = "\\fileserver.example\BelvoDex.Foretag"
            Dim companyFile As String = folder & "\" & SafeFileName(name) & IIf(copyNumber > 0, "(" & copyNumber.ToString & ")", "") & ".belvodex"
            If IO.File.Exists(companyFile) Then
                Dim conString2 As String = GetConnectionStringFromClientFile(companyFile)
                If GetDataFromConnectionString(conString2, "Data Source") <> GetDataFromConnectionString(conString, "Data Source") And _
                    GetDataFromConnectionString(conString2, "Initial Catalog") <> GetDataFromConnectionString(conString, "Initial Catalog") Then
                    Return IO.Path.GetFileName(GetCompanyFilenameForBRAVOBEX(name, conString, copyNumber + 1))
                Else
                    Return IO.Path.GetFileName(companyFile)
                End If
            Else
                Return IO.Path.GetFileName(companyFile)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' "C:\Data\Shop" gives "Shop". With no separator, LastIndexOfAny returns -1, so the whole
    ''' string is kept.
    ''' </summary>
    Private Function FileNamePart(ByVal name As String) As String
        Return name.Substring(name.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function
    ''' <summary>
    ''' Removes "%" and every character the platform reports as invalid in file names, so "A/B:C%"
    ''' gives "ABC".
    ''' </summary>
    Private Function SafeFileName(ByVal fileName As String) As String
        Try
            Dim c() As Char = System.IO.Path.GetInvalidFileNameChars
            fileName = fileName.Replace("%", "")

            For Each ch As Char In c
                fileName = fileName.Replace(ch.ToString, "")
            Next ' ch

            Return fileName
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads ConnectionString from the [Database] section of a .belvodex file. A missing file or
    ''' key gives an empty string through INIReader's default, and an exception also gives an empty
    ''' string.
    ''' </summary>
    Public Function GetConnectionStringFromClientFile(ByVal clientFile) As String
        Try
            Dim reader As New INIReader(clientFile)
            Return reader.ReadString("Database", "ConnectionString")
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
End Class
