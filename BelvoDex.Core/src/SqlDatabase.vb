' Creates, upgrades, maintains, backs up, restores and removes SQL Server and LocalDB databases
' through ADO.NET connections and .sql script files kept under the application folder. Creation
' runs Data\CreateDB.sql (server variant only) and each script in Data\Tables, then applies the
' numbered folders under Data\Updates in ascending order. Update applies the same folders to an
' existing database and records each finished folder number in SettingsTable.DatabaseVersion.
' Backups have SQL Server write a .bak, which is zipped with a Settings.ini naming the database,
' and the restore methods unpack that zip and read the ini back. Create, CreateLocalDb and Remove
' share the remembered database name across calls on one instance, and Create, CreateLocalDb and
' RestoreZipFileToLocalDb leave their result in the public ConnectionString field.
Imports System.IO

''' <summary>
''' Each method that talks to the server builds its own SqlConnection; the only state kept between
''' calls is the fields below.
''' </summary>
Public Class SqlDatabase
    ''' <summary>
    ''' Set by Create, CreateLocalDb and RestoreZipFileToLocalDb to the connection string of the
    ''' database they produced, so callers read it after those calls return.
    ''' </summary>
    Public ConnectionString As String = ""

    ''' <summary>
    ''' Suffix counter for name collisions, used by Create and CreateLocalDb. It is never reset, so
    ''' it keeps growing across calls on the same instance, and the recursive retries on error 1801
    ''' stop once it reaches 99.
    ''' </summary>
    Private myDatabaseNameCounter As Integer = 0

    ''' <summary>
    ''' Holds the first non-empty database name passed to Create, CreateLocalDb or Remove; later
    ''' calls that pass an empty name fall back to it.
    ''' </summary>
    Private myDatabaseName As String = ""
    ''' <summary>
    ''' Filled by both restore methods from the ClientName entry of the extracted Settings.ini.
    ''' </summary>
    Public ClientName As String = ""
    ''' <summary>
    ''' Full .mdf path chosen by CreateLocalDb; the same path is embedded in the ConnectionString
    ''' that method builds.
    ''' </summary>
    Public AttachDbFileName As String = ""

    ''' <summary>
    ''' Steps reported through StatusChanged by Create and CreateLocalDb in the order Connecting,
    ''' CreateDatabase, CreateTables, Disconnecting; an exception ends the sequence early, so
    ''' Disconnecting is only raised on success.
    ''' </summary>
    Enum Status
        Connecting
        CreateDatabase
        CreateTables
        Disconnecting
    End Enum

    ''' <summary>
    ''' Raised synchronously on the calling thread, so handlers run between the steps of Create and
    ''' CreateLocalDb.
    ''' </summary>
    Event StatusChanged(ByVal Status As Status)

    ''' <summary>
    ''' Brings an existing database up to the highest numbered folder under Data\Updates: it reads
    ''' SettingsTable, seeds the row when the table is empty, runs the folders above the stored
    ''' version one by one, saving the version after each, then runs an optional one-shot cleanup
    ''' script. Returns False when a folder fails or an exception escapes, otherwise True.
    ''' </summary>
    Public Function Update(ByVal connectionString As String) As Boolean
        Try

            ' Version 1 is assumed when the settings row holds NULL in DatabaseVersion, and it is
            ' also what a freshly seeded row records.
            Dim dbVersion As Integer = 1
            Dim resTable As SqlTable = Nothing
            Dim oRow As DataRow

            ' Both branches issue the same query; if the one in the Catch throws too, the outer
            ' handler makes Update return False.
            Try
                'Check if 'DatabaseVersion' exist in SettingsTable
                resTable = New SqlTable(connectionString, "SettingsTable", "SELECT * FROM SettingsTable", False)
            Catch ex As Exception
                'SettingsTable do not exist or 'DatabaseVersion' do not exist
                resTable = New SqlTable(connectionString, "SettingsTable", "SELECT * FROM SettingsTable", False)
            End Try

            ' Only row 0 of SettingsTable is read and written; the table is treated as a single
            ' settings row.
            If resTable.Rows.Count > 0 Then
                If Not resTable.Rows(0).Item("DatabaseVersion") Is DBNull.Value Then
                    dbVersion = resTable.Rows(0).Item("DatabaseVersion")
                End If
            Else
                'Tom Setup-rad
                oRow = resTable.NewRow
                ' Seeding version 1 means every update folder from 2 upward runs further down for
                ' a new database.
                oRow("DatabaseVersion") = 1
                oRow("CashSalesInclVAT") = True
                oRow("CashWelcomeMessage") = "Välkommen"
                oRow("CashReceiptAdvertisingTextOnTop") = "Öppettider..."
                oRow("CashReceiptAdvertisingTextOnBottom") = "Välkommen åter!"
                oRow("CustomerOrderOurReference") = ""

                'Setupvärden för kassaförsäljning
                oRow("CashAccountNumber") = 1910
                oRow("CardAccountNumber") = 1580
                oRow("GiftCertificateAccountNumber") = 2421
                oRow("AbstractionAccountNumber") = 1689
                oRow("RoundOffAccountNumber") = 3740
                oRow("Vat1AccountNumber") = 2610
                oRow("Vat2AccountNumber") = 2620
                oRow("Vat3AccountNumber") = 2630
                oRow("ReceiptLogoFontSize") = 25

                ' The row is added and saved at once, so the seeded settings exist before any
                ' update script runs.
                resTable.Rows.Add(oRow)

                resTable.Save(False)

            End If


            Dim highestfolder As Integer
            ' GetHighestFolderID returns -1 when the folder is missing or has no numeric
            ' subfolder, which the check below treats as nothing to do.
            highestfolder = GetHighestFolderID(My.Application.Info.DirectoryPath & "\Data\Updates")

            Dim CheckVersion As Boolean = True
            ' Updates run only when the stored version differs from the highest folder and that
            ' folder is at least 2. Example: stored 3, highest 5, folders 4 and 5 run. Stored 7,
            ' highest 5: the loop from 8 to 5 runs zero times and CheckVersion stays True.
            If Not (dbVersion = highestfolder) And (highestfolder >= 2) Then
                'make updates
                For VersionToUpdate As Integer = dbVersion + 1 To highestfolder
                    ' UpdateScriptFiles runs every file in the folder even after one fails; a
                    ' failing folder sets CheckVersion False and exits before its number is saved,
                    ' so the next Update retries from that folder.
                    CheckVersion = UpdateScriptFiles(connectionString, VersionToUpdate)
                    If CheckVersion Then
                        ' After folder 64's scripts succeed, each unit's Description text is
                        ' copied into ArticlesTable.UnitCode for the articles pointing at that
                        ' unit's ID, and only then is ArticleUnitID cleared on every article.
                        ' Clearing first would lose the ID-to-text mapping.
                        If VersionToUpdate = 64 Then
                            '---- Migration av ArticleUnitID till Text ----
                            Dim SQL As New SQLData(connectionString)

                            Dim UnitTable As SqlTable = New SqlTable(connectionString, "ArticleUnitsTable", True, "*", "", "", False)

                            For Each Row As DataRow In UnitTable.Rows
                                ' Single quotes in Description are doubled for the SQL literal;
                                ' the ID is inserted as its plain text form.
                                SQL.RunQuery(String.Format("UPDATE ArticlesTable SET UnitCode='{0}' WHERE ArticleUnitID={1}", Row("Description").ToString.Replace("'", "''"), Row("ID")), False, True, 0)
                            Next

                            SQL.RunQuery("UPDATE ArticlesTable SET ArticleUnitID=null ", False, True, 0)


                        End If

                        ' The version is saved after each folder, so an interruption leaves
                        ' DatabaseVersion at the last fully applied folder.
                        resTable.Rows(0).Item("DatabaseVersion") = VersionToUpdate
                        resTable.Save(False)

                        ' HidePassword masks the password before the connection string reaches the
                        ' event log.
                        WriteEventLog(String.Format("Uppdaterat databas {0} till version {1}", HidePassword(connectionString), VersionToUpdate), EventLogEntryType.Information, 0, 0, "Kassa")
                    Else
                        Exit For
                    End If
                Next
            End If

            ' Optional cleanup script named after the database's Initial Catalog, e.g. Shop.sql in
            ' the application folder. It is deleted only when ExecuteNonQueryByFileInfo reports
            ' success, so a failing script runs again on the next Update. Only IOException is
            ' caught here; other exceptions reach the outer handler and Update returns False.
            Try
                Dim sqlCleanupFile As String = My.Application.Info.DirectoryPath & "\" & GetDataFromConnectionString(connectionString, "Initial Catalog") & ".sql"
                If IO.File.Exists(sqlCleanupFile) Then
                    Dim oFile As New IO.FileInfo(sqlCleanupFile)
                    If ExecuteNonQueryByFileInfo(connectionString, oFile) Then
                        oFile = Nothing
                        IO.File.Delete(sqlCleanupFile)
                    End If
                End If
            Catch ex As IO.IOException
                ' Breaks only under a debugger; otherwise the IO error is ignored and CheckVersion
                ' is still returned.
                If Debugger.IsAttached Then Debugger.Break()
            End Try

            ' Reflects the update folders only; the cleanup script's outcome does not change it.
            Return CheckVersion

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole script file into one string and passes it to ExecuteNonQuery, logging the
    ''' script text to DebugLogg and the console only on success. The reader is closed in Finally on
    ''' every path, which lets Update delete the cleanup file right after.
    ''' </summary>
    Public Function ExecuteNonQueryByFileInfo(ByVal connectionString As String, ByVal sqlScriptFile As IO.FileInfo) As Boolean
        Dim textFileReader As IO.StreamReader = Nothing

        Try
            textFileReader = sqlScriptFile.OpenText
            Dim sqlString As String = textFileReader.ReadToEnd
            ' When ExecuteNonQuery returns False, execution reaches the end of the function
            ' without a Return, which yields the Boolean default False.
            If ExecuteNonQuery(connectionString, sqlString) Then
                DebugLogg(String.Format("ExcuteNonQuery: {0}", sqlString))
                Console.WriteLine(String.Format("ExcuteNonQuery: {0}", sqlString))
                Return True
            End If

        Catch ex As Exception
            Return False
        Finally
            If textFileReader IsNot Nothing Then textFileReader.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs a whole script as one SqlCommand on a fresh connection and returns True on success or
    ''' on one of the SQL errors listed below. The connection string is logged with its password
    ''' masked.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal connectionString As String, ByVal sqlScript As String) As Boolean
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As SqlClient.SqlCommand = Nothing
        Dim sql As String = ""

        Try
            DebugLogg(String.Format("Connection {0}", HidePassword(connectionString)))
            With sqlConn
                .ConnectionString = connectionString
                .Open()
            End With

            ' Example: with Initial Catalog=Shop, "CREATE TABLE {CompanyName}.dbo.X" becomes
            ' "CREATE TABLE Shop.dbo.X", and each upper-case GO becomes a space and two line
            ' breaks, so the file is sent as one batch. The replacement is case-sensitive; a
            ' lower-case go is left as it is.
            sql = sqlScript.Replace("{CompanyName}", GetDataFromConnectionString(connectionString, "Initial Catalog")).Replace("GO", " " & vbNewLine & vbNewLine)
            sqlComm = New SqlClient.SqlCommand(sql, sqlConn)
            sqlComm.CommandTimeout = GetRegistryValue("TimeOut", 60, "Sql", "BelvoDex")

            sqlComm.ExecuteNonQuery()
            Return True

        Catch ex As SqlClient.SqlException
            ' Errors meaning an object already exists or is already gone (seven numbers in all)
            ' return True, so re-running an update script whose changes are partly present does
            ' not stop the upgrade; any other SQL error is logged with its number and returns
            ' False.
            Select Case ex.Number
                Case 207
                    DebugLogg(String.Format("RunQuery {1}{0}{1}Invalid column name", sql, vbNewLine))
                    Return True

                Case 1913
                    DebugLogg(String.Format("RunQuery {1}{0}{1}Index already exists", sql, vbNewLine))
                    Return True

                Case 2714
                    DebugLogg(String.Format("RunQuery {1}{0}{1}Table already exists", sql, vbNewLine))
                    Return True

                Case 2705
                    DebugLogg(String.Format("RunQuery {1}{0}{1}Column already exists", sql, vbNewLine))
                    Return True

                Case 2627
                    DebugLogg(String.Format("RunQuery {1}{0}{1}Duplicate index", sql, vbNewLine))
                    Return True

                Case 3701
                    DebugLogg(String.Format("RunQuery {1}{0}{1}Table not exists", sql, vbNewLine))
                    Return True

                Case 4924
                    DebugLogg(String.Format("RunQuery {1}{0}{1}DROP COLUMN that not exists", sql, vbNewLine))
                    Return True
                Case Else
                    DebugLogg(String.Format("RunQuery {1}{0}{1}SqlException {2} {3}", sql, vbNewLine, ex.Number, ex.Message))
                    DebugLogg(ex.Message)
                    Return False
            End Select

        Catch ex As Exception
            ' Non-SQL failures, such as a Nothing script, return False without logging.
            Return False
        Finally
            ' Close runs on every path, including the Returns inside the Catch blocks.
            sqlConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs every .sql file in Data\Updates\&lt;version&gt; through ExecuteNonQueryByFileInfo and
    ''' keeps going after a failing file, reporting False if any failed. A missing folder makes
    ''' GetFiles throw, which also gives False.
    ''' </summary>
    Private Function UpdateScriptFiles(ByVal connectionString As String, ByVal version As Integer) As Boolean
        Try
            Dim oFiles As String() = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Data\Updates\" & version.ToString, "*.sql")
            Dim ExecCheck As Boolean = True
            For Each sqlFile As String In oFiles
                If Not ExecuteNonQueryByFileInfo(connectionString, New IO.FileInfo(sqlFile)) Then
                    ExecCheck = False
                End If
            Next
            Return ExecCheck

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the largest numeric subfolder name, e.g. subfolders 2, 10, 7 and "old" give 10
    ''' because IsNumeric skips "old". A name that IsNumeric accepts but Convert.ToInt16 cannot
    ''' parse throws, and the exception reaches the caller.
    ''' </summary>
    Public Function GetHighestFolderID(ByVal folder As String) As Integer
        Try
            If System.IO.Directory.Exists(folder) Then
                Dim di As New IO.DirectoryInfo(folder)
                Dim HighestFolderNumber As Integer = -1

                For Each d In di.GetDirectories
                    If IsNumeric(d.Name) Then
                        If Convert.ToInt16(d.Name) > HighestFolderNumber Then
                            HighestFolderNumber = Convert.ToInt16(d.Name)
                        End If
                    End If
                Next
                Return HighestFolderNumber
            Else
                Return -1
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Appends a timestamped entry with milliseconds to Logg.log in the application folder; write
    ''' errors are swallowed.
    ''' </summary>
    Private Sub Logg(ByVal message As String)
        Try
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\Logg.log", Now & " " & Now.Millisecond & vbTab & message & vbNewLine & vbNewLine, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Installs maintenance procedures in master from embedded resources, runs IndexOptimize for
    ''' one database, then drops the procedures again. The first drop clears anything left by an
    ''' earlier run. If IndexOptimize throws, the final drop is skipped and the procedures stay in
    ''' master until the next call. The connection is opened and closed around each step and
    ''' disposed in Finally; errors propagate.
    ''' </summary>
    Public Sub SqlMaintenance(ByVal dataSource As String, ByVal databaseName As String)

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As SqlClient.SqlCommand = Nothing

        Try
            ' Always Windows authentication against master; this method has no user/password path.
            sqlConn.ConnectionString = String.Format("Data Source={0};Initial Catalog=Master;Integrated Security=True;", dataSource)
            Dim sqlstr As String = My.Resources.Drop_Procedures

            sqlComm = New SqlClient.SqlCommand(sqlstr, sqlConn)
            sqlConn.Open()
            sqlComm.ExecuteNonQuery()
            sqlConn.Close()

            sqlstr = My.Resources.Create_CommandExecute
            sqlComm = New SqlClient.SqlCommand(sqlstr, sqlConn)
            sqlConn.Open()
            sqlComm.ExecuteNonQuery()
            sqlConn.Close()

            sqlstr = My.Resources.Create_IndexOptimize
            sqlComm = New SqlClient.SqlCommand(sqlstr, sqlConn)
            sqlConn.Open()
            sqlComm.ExecuteNonQuery()
            sqlConn.Close()

            sqlComm = New SqlClient.SqlCommand("IndexOptimize", sqlConn)
            sqlComm.CommandType = CommandType.StoredProcedure
            With sqlComm
                .Parameters.AddWithValue("@Databases", databaseName)
                ' Parameters are passed by name; 6 * 60 * 60 = 21600 seconds, six hours, is the
                ' value passed with the Timeout registry lookup.
                .Parameters.AddWithValue("@pagecountLevel", 50)
                .Parameters.AddWithValue("@UpdateStatistics", "all")
                .CommandTimeout = GetRegistryValue("Timeout", 6 * 60 * 60, "Sql", "BelvoDex")
            End With
            sqlConn.Open()
            sqlComm.ExecuteNonQuery()
            sqlConn.Close()

            sqlstr = My.Resources.Drop_Procedures
            sqlComm = New SqlClient.SqlCommand(sqlstr, sqlConn)
            sqlConn.Open()
            sqlComm.ExecuteNonQuery()
            sqlConn.Close()

        Catch ex As Exception
            Throw ex

        Finally
            sqlConn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Creates a database on a server: cleans the name, picks a free .mdf name, runs CreateDB.sql
    ''' and every table script on a master connection, builds ConnectionString for the new database,
    ''' applies update folders, and returns the final database name. Error 1801 is retried
    ''' recursively with a suffix.
    ''' </summary>
    Public Function Create(ByVal dataSource As String, ByVal path As String, _
                           ByVal databaseName As String, Optional ByVal userID As String = "", _
                           Optional ByVal password As String = "") As String

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As SqlClient.SqlCommand = Nothing

        Try

            'Use current database name or NewDatabase name if exist
            If myDatabaseName.Length = 0 And databaseName.Length > 0 Then myDatabaseName = databaseName

            'Use NewDatabase name if current name is empty
            If databaseName.Length = 0 And myDatabaseName.Length > 0 Then
                ' An empty argument reuses the name remembered by an earlier call; with neither,
                ' the method throws before touching the server.
                databaseName = myDatabaseName
            ElseIf databaseName.Length = 0 Then
                Throw New Exception("Inget databasnamn angivet!")
            End If

            If dataSource.Length = 0 Then
                Throw New Exception("Inget servernamn angivet!")
            End If

            'Remove some character from databasename
            databaseName = CheckDatabaseNameForIllegalCharacters(databaseName)

            ' When the .mdf file already exists, a counter suffix is added until a free file name
            ' is found. For example, with Acme.mdf and Acme(1).mdf present, the counter reaches 2
            ' and the database is named "Acme(2)". The suffix is added to the cleaned name.
            Dim checkName As String = path & "\" & databaseName & ".mdf"

            While IO.File.Exists(checkName)
                myDatabaseNameCounter += 1
                checkName = path & "\" & databaseName & "(" & myDatabaseNameCounter.ToString & ").mdf"
            End While
            ' The database name is recovered from the chosen file path by stripping the ".mdf"
            ' extension, the folder path and the backslashes.
            databaseName = checkName.Replace(".mdf", "").Replace(path, "").Replace("\", "")

            RaiseEvent StatusChanged(Status.Connecting)

            ' Connection Timeout=1 makes an unreachable server fail within about a second instead
            ' of the default wait.
            With sqlConn
                'Open sqlconnection to MASTER-DB
                .ConnectionString = "Initial Catalog=master;Connection Timeout=1;Data Source=" & dataSource & ";"

                ' An empty userID selects Windows authentication; otherwise the SQL login and
                ' password are appended to the connection string.
                If userID.Length = 0 Then
                    .ConnectionString &= "Integrated Security=True;"
                Else
                    .ConnectionString &= "Persist Security Info=True;User ID=" & userID & ";Password=" & password & ";"
                End If
                .Open()
            End With

            RaiseEvent StatusChanged(Status.CreateDatabase)

            ' In CreateDB.sql, {CompanyName} becomes the final database name and {SQLDataPath} the
            ' target folder with a trailing backslash; each GO becomes a space, so the file runs
            ' as a single batch on the master connection.
            Dim oFile As New IO.FileInfo(My.Application.Info.DirectoryPath & "\Data\CreateDB.sql")
            Dim sqlPath As String = path
            Dim sqlString As String
            sqlString = IO.File.ReadAllText(oFile.FullName)
            sqlString = sqlString.Replace("{CompanyName}", databaseName)
            sqlString = sqlString.Replace("{SQLDataPath}", sqlPath & "\")
            sqlString = sqlString.Replace("GO", " ")

            sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
            sqlComm.ExecuteNonQuery()

            'Add tables
            RaiseEvent StatusChanged(Status.CreateTables)

            'Get all tablescripts
            Dim oFiles As String() = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Data\Tables", "*.sql")
            ' The connection opened on master is reused for each table script; {CompanyName} is
            ' replaced by the final database name before each run.
            For Each sqlFile As String In oFiles

                oFile = New IO.FileInfo(sqlFile)
                sqlString = IO.File.ReadAllText(oFile.FullName)
                sqlString = sqlString.Replace("{CompanyName}", databaseName)
                sqlString = sqlString.Replace("GO", " ")

                sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
                sqlComm.ExecuteNonQuery()

            Next

            ' The new connection string reuses the same credentials as the master connection but
            ' targets the created database by name.
            ConnectionString = "Data Source=" & dataSource & ";Initial Catalog=" & databaseName & ";"
            If userID.Length = 0 Then
                ConnectionString &= "Integrated Security=True;"
            Else
                ConnectionString &= "Persist Security Info=True;User ID=" & userID & ";Password=" & password & ";"
            End If

            Dim sqlTable As SqlTable = New SqlTable(ConnectionString, "SettingsTable", "SELECT * FROM SettingsTable", False)
            ' With an empty SettingsTable this step is skipped; Update is the method that seeds
            ' the settings row.
            If sqlTable.Rows.Count > 0 Then
                Dim highestFolder As Integer
                highestFolder = GetHighestFolderID(My.Application.Info.DirectoryPath & "\Data\Updates")
                ' Like Update, this loop stops at the first failed folder. The failed version is
                ' not saved, so a later Update tries that folder again. The loop variable is
                ' Object, so the bounds and the call are late-bound.
                For i As Object = sqlTable.Rows(0).Item("DatabaseVersion") + 1 To highestFolder
                    If UpdateScriptFiles(ConnectionString, i) Then
                        ' A fresh SqlTable is loaded before each save, so the row written reflects
                        ' the state after the folder's scripts ran.
                        sqlTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
                        sqlTable.Rows(0).Item("DatabaseVersion") = i
                        sqlTable.Save(False)
                    Else
                        Exit For
                    End If
                Next
            End If

            RaiseEvent StatusChanged(Status.Disconnecting)

            ' The returned name can differ from the argument because of character cleanup and
            ' counter suffixes; callers should use it together with ConnectionString.
            Return databaseName
        Catch ex As Net.WebException 'no Access!
            Throw New Exception("Ingen åtkomst till servern eller nätverket!")
        Catch ex As SqlClient.SqlException
            Select Case ex.Number
                ' Network, login and access failures are turned into short user-facing messages;
                ' other SQL errors are rethrown unchanged.
                Case -1 'network name cannot be found
                    Throw New Exception("Nätverksnamnet kunde inte hittas!")
                ' Error 1801 means the database already exists. The retry appends the counter in
                ' parentheses to the cleaned name, e.g. Acme becomes Acme(1); the parentheses
                ' survive the character cleanup in the recursive call. At 99 the original
                ' exception is rethrown.
                Case 1801
                    'Allready exist
                    If myDatabaseNameCounter < 99 Then
                        myDatabaseNameCounter += 1
                        Return Create(dataSource, path, databaseName & "(" & myDatabaseNameCounter.ToString & ")", userID, password)
                    Else
                        Throw ex
                    End If
                Case 4060 'cannot open db
                    Throw ex
                Case 18456 '18456 login failed
                    Throw New Exception("Felaktigt användarnamn eller lösenord!")
                Case Else
                    Throw ex
            End Select
        Catch ex As Exception
            Throw ex
        Finally
            ' The recursive retry runs inside the Catch, so this call's connection is closed only
            ' after the nested call returns.
            sqlConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same flow as Create, but for LocalDB: it connects to the LocalDB instance in the connection
    ''' string below with Windows authentication, whatever dataSource, userID and password are, and
    ''' creates the database with an explicit .mdf file. dataSource is only checked for emptiness
    ''' and written into ConnectionString.
    ''' </summary>
    Public Function CreateLocalDb(ByVal dataSource As String, ByVal path As String, _
                          ByVal databaseName As String, Optional ByVal userID As String = "", _
                          Optional ByVal password As String = "") As String

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As SqlClient.SqlCommand = Nothing

        Try

            'Use current database name or NewDatabase name if exist
            If myDatabaseName.Length = 0 And databaseName.Length > 0 Then myDatabaseName = databaseName

            'Use NewDatabase name if current name is empty
            If databaseName.Length = 0 And myDatabaseName.Length > 0 Then
                databaseName = myDatabaseName
            ElseIf databaseName.Length = 0 Then
                Throw New Exception("Inget databasnamn angivet!")
            End If

            If dataSource.Length = 0 Then
                Throw New Exception("Inget servernamn angivet!")
            End If

            'Remove some character from databasename
            databaseName = CheckDatabaseNameForIllegalCharacters(databaseName)

            ' Unlike Create, the counter suffix goes into the file name only: if Acme.mdf exists
            ' the file becomes Acme(1).mdf while the database keeps the name Acme.
            AttachDbFileName = path & "\" & databaseName & ".mdf"

            While IO.File.Exists(AttachDbFileName)
                myDatabaseNameCounter += 1
                AttachDbFileName = path & "\" & databaseName & "(" & myDatabaseNameCounter.ToString & ").mdf"
            End While


            RaiseEvent StatusChanged(Status.Connecting)

            With sqlConn
                .ConnectionString = "Data Source=(localdb)\v11.0;Integrated Security=true;"
                .Open()
            End With

            Dim oFile As IO.FileInfo = Nothing
            Dim sqlString As String = ""

            RaiseEvent StatusChanged(Status.CreateDatabase)

            ' Logical file name equals the database name. The name is inserted without brackets;
            ' the cleanup above has already removed spaces, quotes, semicolons and dots from it.
            sqlString = String.Format("CREATE DATABASE {0} on (name='{0}', filename='{1}')", databaseName, AttachDbFileName)
            sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
            sqlComm.ExecuteNonQuery()

            'Add tables
            RaiseEvent StatusChanged(Status.CreateTables)

            'Get all tablescripts
            Dim oFiles As String() = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Data\Tables", "*.sql")
            For Each sqlFile As String In oFiles

                oFile = New IO.FileInfo(sqlFile)
                sqlString = IO.File.ReadAllText(oFile.FullName)
                sqlString = sqlString.Replace("{CompanyName}", databaseName)
                ' Here each GO becomes a space plus a carriage return instead of a single space.
                sqlString = sqlString.Replace("GO", " " & vbCr)

                sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
                sqlComm.ExecuteNonQuery()

            Next

            ' Attaches the chosen .mdf by path, with Windows authentication and the caller's
            ' dataSource.
            ConnectionString = String.Format("Data Source={0};Integrated Security=True;Initial Catalog={2};AttachDbFileName={1};", dataSource, AttachDbFileName, databaseName)


            Dim sqlTable As SqlTable = New SqlTable(ConnectionString, "SettingsTable", "SELECT * FROM SettingsTable", False)
            If sqlTable.Rows.Count > 0 Then
                Dim highestFolder As Integer
                highestFolder = GetHighestFolderID(My.Application.Info.DirectoryPath & "\Data\Updates")
                ' Same update loop as in Create: a failed folder is not saved, so a later Update
                ' retries it.
                For i As Object = sqlTable.Rows(0).Item("DatabaseVersion") + 1 To highestFolder
                    If UpdateScriptFiles(ConnectionString, i) Then
                        sqlTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
                        sqlTable.Rows(0).Item("DatabaseVersion") = i
                        sqlTable.Save(False)
                    Else
                        Exit For
                    End If
                Next
            End If

            RaiseEvent StatusChanged(Status.Disconnecting)

            Return databaseName
        Catch ex As Net.WebException 'no Access!
            Throw New Exception("Ingen åtkomst till servern eller nätverket!")
        Catch ex As SqlClient.SqlException
            Select Case ex.Number
                Case -1 'network name cannot be found
                    Throw New Exception("Nätverksnamnet kunde inte hittas!")
                ' On 1801 the retry appends "_" and the counter, e.g. Acme becomes Acme_1, and
                ' passes empty credentials; at 99 the exception is rethrown.
                Case 1801
                    'Allready exist
                    If myDatabaseNameCounter < 99 Then
                        myDatabaseNameCounter += 1
                        Return CreateLocalDb(dataSource, path, String.Format("{0}_{1}", databaseName, myDatabaseNameCounter), "", "")
                    Else
                        Throw ex
                    End If
                Case 4060 'cannot open db
                    Throw ex
                Case 18456 '18456 login failed
                    Throw New Exception("Felaktigt användarnamn eller lösenord!")
                Case Else
                    Throw ex
            End Select
        Catch ex As Exception
            Throw ex
        Finally
            sqlConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Opens a master connection with the given credentials and closes it again; connection errors
    ''' are rethrown. There is no Return, so a successful call yields the Boolean default False.
    ''' </summary>
    Private Function ResetTransportLayer(ByVal dataSource As String, _
                      Optional ByVal userID As String = "", _
                      Optional ByVal password As String = "") As Boolean


        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As SqlClient.SqlCommand = Nothing

        Try
            With sqlConn
                'Open sqlconnection to MASTER-DB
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
            sqlConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Connects to the database with Windows authentication, then creates a login, adds it as a
    ''' database user and changes object ownership, each in its own Try whose errors are ignored, so
    ''' an existing login does not stop the later steps. Returns False only when the opening
    ''' connection or code outside those inner blocks throws.
    ''' </summary>
    Public Function SetUserToDatabase(ByVal dataSource As String, ByVal databaseName As String, ByVal userID As String, ByVal password As String) As Boolean
        Try

            Dim sqlConn As New SqlClient.SqlConnection
            Dim sqlComm As SqlClient.SqlCommand = Nothing


            With sqlConn
                .ConnectionString = "Initial Catalog=" & databaseName & ";Connection Timeout=1;Data Source=" & dataSource & ";Integrated Security=SSPI;"
                .Open()
            End With

            Dim sqlString As String = ""

            Try
                ' USE master comes first so sp_addlogin runs in master; its third argument sets
                ' the login's default database.
                sqlString = "USE master  " & vbNewLine & _
                                "EXEC sp_addlogin @userID, @password, @databaseName "

                sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
                sqlComm.Parameters.AddWithValue("@userID", userID)
                sqlComm.Parameters.AddWithValue("@password", password)
                sqlComm.Parameters.AddWithValue("@databaseName", databaseName)
                ' 36 * 60 = 2160 seconds, 36 minutes, is the value passed with the TimeOut
                ' registry lookup.
                sqlComm.CommandTimeout = GetRegistryValue("TimeOut", 36 * 60, "Sql", "BelvoDex")
                sqlComm.ExecuteNonQuery()

            Catch ex As Exception
            End Try

            Try
                ' The database name is bracket-quoted with each ] doubled, e.g. a]b becomes
                ' [a]]b]; the user ID goes as a parameter.
                sqlString = "USE [" & Replace(databaseName, "]", "]]") & "] " & vbNewLine & _
                                "EXEC sp_adduser @userID"

                sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
                sqlComm.Parameters.AddWithValue("@userID", userID)
                sqlComm.ExecuteNonQuery()

            Catch ex As Exception
            End Try

            Try

                ' The object name given to sp_changeobjectowner is the database name itself.
                sqlString = "USE [" & Replace(databaseName, "]", "]]") & "] " & vbNewLine & _
                                "EXEC sp_changeobjectowner @databaseName, @userID "

                sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
                sqlComm.Parameters.AddWithValue("@databaseName", databaseName)
                sqlComm.Parameters.AddWithValue("@userID", userID)
                sqlComm.ExecuteNonQuery()

            Catch ex As Exception
            End Try


            sqlConn.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes punctuation and symbols, maps å/ä/ö and their capitals to a/o, then drops every
    ''' space. Example: "Åkes Bil &amp; Co." loses "&amp;" and ".", "Å" becomes "A", and spaces go,
    ''' giving "AkesBilCo". Digits, hyphens, underscores and parentheses are kept.
    ''' </summary>
    Private Function CheckDatabaseNameForIllegalCharacters(ByVal databaseName As String) As String
        Dim res As String = databaseName

        res = Replace(res, "½", "")
        res = Replace(res, "§", "")
        res = Replace(res, "@", "")
        res = Replace(res, "£", "")
        res = Replace(res, "$", "")
        res = Replace(res, """", "")
        res = Replace(res, "#", "")
        res = Replace(res, "¤", "")
        res = Replace(res, "%", "")
        res = Replace(res, "&", "")
        res = Replace(res, "/", "")
        res = Replace(res, "=", "")
        res = Replace(res, "?", "")
        res = Replace(res, "+", "")
        res = Replace(res, "\", "")
        res = Replace(res, "´", "")
        res = Replace(res, "`", "")
        res = Replace(res, "¨", "")
        res = Replace(res, "~", "")
        res = Replace(res, "^", "")
        res = Replace(res, "*", "")
        res = Replace(res, "'", "")
        res = Replace(res, ";", "")
        res = Replace(res, ",", "")
        res = Replace(res, ":", "")
        res = Replace(res, ".", "")
        res = Replace(res, "<", "")
        res = Replace(res, ">", "")
        res = Replace(res, "|", "")
        res = Replace(res, "  ", " ")
        res = Replace(res, "å", "a")
        res = Replace(res, "ä", "a")
        res = Replace(res, "ö", "o")
        res = Replace(res, "Å", "A")
        res = Replace(res, "Ä", "A")
        res = Replace(res, "Ö", "O")
        res = Replace(res, " ", "")

        Return res
    End Function

    ''' <summary>
    ''' Asks the server for the logical file names inside a .bak with RESTORE FILELISTONLY; Restore
    ''' uses column 0 of rows 0 and 1 as the data and log names. On any failure it returns a
    ''' one-column table holding dbName and dbName_log instead.
    ''' </summary>
    Private Function GetLogicalNameTable(ByVal dataSource As String, ByVal fileName As String, ByVal dbName As String) As DataTable
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlData As SqlClient.SqlDataAdapter = Nothing
        Dim infoTable As New DataTable

        Try

            Dim sqlString As String = ""

            With sqlConn
                'Open sqlconnection to MASTER-DB
                .ConnectionString = "Initial Catalog=master;Connection Timeout=1;Integrated Security=True;Data Source=" & dataSource & ";"

                DebugLogg("BelvoDex.Core.Database.GetLogicalNameTable ConnectionString: " & .ConnectionString)
                ' The path's single quotes are doubled. The adapter opens and closes its own
                ' connection from the string, so sqlConn itself is never opened here.
                sqlData = New SqlClient.SqlDataAdapter("Use Master" & vbCrLf & "RESTORE FILELISTONLY" & vbCrLf & "FROM DISK ='" & Replace(fileName, "'", "''") & "'", .ConnectionString)

                sqlData.Fill(infoTable)

                Return infoTable
            End With

        Catch ex As Exception
            infoTable.Columns.Add("DataName", GetType(String))
            infoTable.Rows.Add(dbName)
            infoTable.Rows.Add(dbName & "_log")

            Return infoTable

        End Try


    End Function

    ''' <summary>
    ''' Has SQL Server back up the catalog in the connection string to a temporary file, copies it
    ''' next to the zip as .bak, writes Settings.ini, zips both, deletes the intermediates and can
    ''' move the zip elsewhere. Every exception is logged with its inner exception and rethrown.
    ''' </summary>
    Public Function BackupToZipFile(ByVal connectionString As String, ByVal clientName As String, ByVal zipFile As String, ByVal licenseKey As String, ByVal email As String, ByVal serverName As String, Optional ByVal copyToLocalFileName As String = "") As Boolean
        Try
            ' A random file name is used; the file is placed in the zip's folder.
            ' BACKUP writes there as the SQL Server service, so that path has to be reachable from
            ' the server.
            Dim temp As String = String.Format("{0}\{1}", Path.GetDirectoryName(zipFile), Path.GetRandomFileName())
            ' Any file already at the random name is removed so BACKUP writes a fresh file.
            If System.IO.File.Exists(temp) Then System.IO.File.Delete(temp)

            'Backup
            DebugLogg(HidePassword(connectionString))
            Dim SQL As SQLData = New SQLData(connectionString)
            Dim dbname As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            DebugLogg(dbname)
            DebugLogg(String.Format("BACKUP DATABASE ""{0}"" TO DISK='{1}' WITH FORMAT", dbname, temp))
            ' The database name is double-quoted with embedded quotes doubled and the path
            ' single-quoted; WITH FORMAT overwrites any backup sets already in the file. 36 * 60
            ' seconds is passed with the timeout lookup.
            SQL.RunQuery(String.Format("BACKUP DATABASE ""{0}"" TO DISK='{1}' WITH FORMAT", Replace(dbname, """", """"""), Replace(temp, "'", "''")), False, False, GetRegistryValue("Timeout", 36 * 60, "Sql", "BelvoDex"))

            'Move file to zipFile
            Dim bakFile As String = zipFile.Replace(".zip", ".bak")
            ' The .bak path is the zip path with ".zip" replaced, e.g. D:\Backup\Shop.zip gives
            ' D:\Backup\Shop.bak; an old one is deleted because File.Copy below does not
            ' overwrite.
            DebugLogg(String.Format("bak={0}", bakFile))
            If System.IO.File.Exists(bakFile) Then
                System.IO.File.Delete(bakFile)
                DebugLogg("delete old bak file")
            End If

            Dim copiedFromShare As Boolean = False
            Try
                DebugLogg(String.Format("copy {0} to {1}", temp, bakFile))
                System.IO.File.Copy(temp, bakFile)
                DebugLogg(String.Format("copy done from {0} to {1}", temp, bakFile))
            Catch ex As Exception
                ' When the client cannot read the server-written backup, both the temporary file
                ' and the zip are redirected to the \\server\BelvoDex.Data share. After this
                ' point zipFile and the Settings.ini location refer to that share.
                copiedFromShare = True
                DebugLogg(String.Format("temp={0}", temp))
                temp = String.Format("\\{0}\BelvoDex.Data\{1}", serverName, Path.GetFileName(temp))
                DebugLogg(String.Format("temp={0}", temp))
                DebugLogg(String.Format("zip={0}", zipFile))
                zipFile = String.Format("\\{0}\BelvoDex.Data\{1}", serverName, Path.GetFileName(zipFile))
                DebugLogg(String.Format("zip={0}", zipFile))
                DebugLogg(String.Format("bak={0}", bakFile))
                bakFile = zipFile.Replace(".zip", ".bak")
                DebugLogg(String.Format("bak={0}", bakFile))
                DebugLogg(String.Format("copy from unc {0} to {1}", temp, bakFile))
                System.IO.File.Copy(temp, bakFile)
            End Try

            ' Removing the temporary file is best effort; a failure is ignored.
            Try
                System.IO.File.Delete(temp)
            Catch ex As Exception
            End Try

            'write ini
            Dim settingsfile As String = Path.GetDirectoryName(zipFile) & "\Settings.ini"
            If IO.File.Exists(settingsfile) Then System.IO.File.Delete(settingsfile)
            ' Lines are joined with a literal "\n" and then swapped for vbNewLine. FileName is the
            ' zip's own name with .bak, e.g. Shop.zip gives FileName=Shop.bak; RestoreZipFile
            ' reads Initial Catalog, ClientName and FileName back. The file is written in the
            ' system's default ANSI encoding.
            Dim settingsfilecontent As String = String.Format("[Database]\nInitial Catalog={0}\nClientName={1}\nFileName={2}\nLicensekey={3}\nEmail={4}\n", _
                                                        GetDataFromConnectionString(connectionString, "Initial Catalog"), clientName, System.IO.Path.GetFileName(zipFile).Replace(".zip", ".bak"), licenseKey, email).Replace("\n", vbNewLine)
            My.Computer.FileSystem.WriteAllText(settingsfile, settingsfilecontent, False, System.Text.Encoding.Default)

            If System.IO.File.Exists(zipFile) Then System.IO.File.Delete(zipFile)

            ' The restore methods extract with FlattenFoldersOnExtract, so any folder path stored
            ' for these two entries is dropped and both files land beside the zip.
            Using zip = New Ionic.Zip.ZipFile()
                zip.AddFile(bakFile)
                zip.AddFile(settingsfile)
                zip.Save(zipFile)
            End Using

            System.IO.File.Delete(bakFile)
            System.IO.File.Delete(settingsfile)

            ' File.Copy does not overwrite, so an existing target throws before the zip is deleted
            ' and the zip stays in place.
            If copyToLocalFileName.Length > 0 Then
                System.IO.File.Copy(zipFile, copyToLocalFileName)
                System.IO.File.Delete(zipFile)
            End If

            Return True

        Catch ex As Exception
            DebugLogg(ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' LocalDB variant: the .bak is written beside the attached .mdf and zipped directly, without
    ''' the temporary file or share redirection. The same Settings.ini layout is written.
    ''' </summary>
    Public Function BackupLocalDbToZipFile(ByVal connectionString As String, ByVal clientName As String, ByVal zipFile As String, ByVal licenseKey As String, ByVal email As String, ByVal serverName As String, Optional ByVal copyToLocalFileName As String = "") As Boolean
        Try

            'Backup

            DebugLogg(HidePassword(connectionString))
            Dim SQL As SQLData = New SQLData(connectionString)
            Dim attachdbfilename As String = GetDataFromConnectionString(connectionString, "AttachDbFileName")

            DebugLogg(attachdbfilename)
            Dim dbname As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            DebugLogg(dbname)

            ' Example: C:\Db\Acme.mdf gives C:\Db\Acme.bak; an existing one is deleted first.
            Dim bak As String = attachdbfilename.Replace(".mdf", ".bak")
            DebugLogg(String.Format("bak={0}", bak))
            If System.IO.File.Exists(bak) Then
                System.IO.File.Delete(bak)
                DebugLogg("delete old bak file")
            End If


            DebugLogg(String.Format("BACKUP DATABASE ""{0}"" TO DISK='{1}' WITH FORMAT", dbname, bak))
            SQL.RunQuery(String.Format("BACKUP DATABASE ""{0}"" TO DISK='{1}' WITH FORMAT", Replace(dbname, """", """"""), Replace(bak, "'", "''")), False, False, GetRegistryValue("Timeout", 36 * 60, "Sql", "BelvoDex"))

            'write ini
            Dim settingsfile As String = Path.GetDirectoryName(zipFile) & "\Settings.ini"
            If IO.File.Exists(settingsfile) Then System.IO.File.Delete(settingsfile)
            Dim settingsfilecontent As String = String.Format("[Database]\nInitial Catalog={0}\nClientName={1}\nFileName={2}\nLicensekey={3}\nEmail={4}\n", _
                                                        GetDataFromConnectionString(connectionString, "Initial Catalog"), clientName, System.IO.Path.GetFileName(zipFile).Replace(".zip", ".bak"), licenseKey, email).Replace("\n", vbNewLine)
            My.Computer.FileSystem.WriteAllText(settingsfile, settingsfilecontent, False, System.Text.Encoding.Default)

            If System.IO.File.Exists(zipFile) Then System.IO.File.Delete(zipFile)

            Using zip = New Ionic.Zip.ZipFile()
                zip.AddFile(bak)
                zip.AddFile(settingsfile)
                zip.Save(zipFile)
            End Using


            System.IO.File.Delete(bak)
            System.IO.File.Delete(settingsfile)

            If copyToLocalFileName.Length > 0 Then
                System.IO.File.Copy(zipFile, copyToLocalFileName)
                System.IO.File.Delete(zipFile)
            End If

            Return True

        Catch ex As Exception
            DebugLogg(ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Extracts the zip, reads the database name from Settings.ini, copies the extracted .bak to
    ''' &lt;path&gt;\&lt;dbName&gt;.mdf and sets ConnectionString to attach that file. No RESTORE
    ''' statement runs. Returns an empty string on success; errors are rethrown.
    ''' </summary>
    Public Function RestoreZipFileToLocalDb(ByVal dataSource As String, ByVal path As String, ByVal zipFile As String) As String

        Try

            ' The trailing backslash is trimmed so "C:\Data\" and "C:\Data" build the same file
            ' paths.
            If path.EndsWith("\") Then path = path.Substring(0, path.Length - 1)

            Dim res As String = ""
            ' The extracted backup is expected beside the zip under the zip's name, e.g.
            ' D:\In\Shop.zip gives D:\In\Shop.bak.
            Dim tempbakfile As String = zipFile.Replace(".zip", ".bak")
            Dim tempsettingsfile As String = String.Format("{0}\Settings.ini", System.IO.Path.GetDirectoryName(zipFile))

            'Extract
            DebugLogg("RestoreZipFile.Exctract")

            Using zip = Ionic.Zip.ZipFile.Read(zipFile)
                zip.FlattenFoldersOnExtract = True
                ' OverwriteSilently replaces any Settings.ini or .bak already in that folder.
                zip.ExtractAll(System.IO.Path.GetDirectoryName(zipFile), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            End Using

            Dim ini As INIReader = New INIReader(tempsettingsfile)
            ' The name defaults to Master when missing. IsPlainFileName rejects names with invalid
            ' file-name characters and "." or ".." before the name is used in a file path.
            Dim dbName As String = ini.ReadString("Database", "Initial Catalog", "Master")
            If Not IsPlainFileName(dbName) Then Throw New Exception("Ogiltigt databasnamn i säkerhetskopian!")
            Me.ClientName = ini.ReadString("Database", "ClientName", "Företag")

            Dim attachdbfile As String = String.Format("{0}\{1}.mdf", path, dbName)
            If IO.File.Exists(attachdbfile) Then
                System.IO.File.Delete(attachdbfile)
            End If

            System.IO.File.Copy(tempbakfile, attachdbfile)

            ConnectionString = String.Format("Data Source={0};Integrated Security=True;Initial Catalog={1};AttachDbFileName={2};", dataSource, dbName, attachdbfile)

            'DeleteTempFiles
            DebugLogg("RestoreZipFile.DeleteTempFiles")
            ' tempbakfile equals zipFile with .bak here, so the third Delete targets a file
            ' already removed; File.Delete does not throw for a missing file.
            System.IO.File.Delete(tempbakfile)
            System.IO.File.Delete(tempsettingsfile)
            System.IO.File.Delete(zipFile.Replace(".zip", ".bak"))

            Return res

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Extracts the zip, builds a connection string for the named database (SQL login when userName
    ''' is given, Windows authentication otherwise), locates the .bak, copies it to the server's
    ''' share when the server is remote, runs Restore, deletes temporary files and returns that
    ''' connection string.
    ''' </summary>
    Public Function RestoreZipFile(ByVal dataSource As String, ByVal path As String, ByVal zipFile As String, ByVal userName As String, ByVal password As String) As String

        Try

            If path.EndsWith("\") Then path = path.Substring(0, path.Length - 1)

            Dim res As String = ""
            Dim tempbakfile As String = zipFile.Replace(".zip", ".bak")
            Dim tempsettingsfile As String = String.Format("{0}\Settings.ini", System.IO.Path.GetDirectoryName(zipFile))

            'Extract
            DebugLogg("RestoreZipFile.Exctract")
            Using zip = Ionic.Zip.ZipFile.Read(zipFile)
                zip.FlattenFoldersOnExtract = True
                zip.ExtractAll(System.IO.Path.GetDirectoryName(zipFile), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            End Using

            Dim ini As INIReader = New INIReader(tempsettingsfile)
            Dim dbName As String = ini.ReadString("Database", "Initial Catalog", "Master")
            If Not IsPlainFileName(dbName) Then Throw New Exception("Ogiltigt databasnamn i säkerhetskopian!")

            If userName.Length > 0 Then
                res = String.Format("Data Source={0};Initial Catalog={1};User ID={2};Password={3};", dataSource, dbName, userName, password)
            Else
                res = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True;", dataSource, dbName)
            End If


            ' GetFileName strips any folder from the ini's Filename value, so the .bak is always
            ' looked up in the zip's folder.
            tempbakfile = String.Format("{0}\{1}", System.IO.Path.GetDirectoryName(zipFile), System.IO.Path.GetFileName(ini.ReadString("Database", "Filename", "")))
            Me.ClientName = ini.ReadString("Database", "ClientName", "Företag")

            Dim serverName As String = dataSource
            ' The instance part is removed, e.g. SRV01\SQLEXPRESS gives SRV01.
            If serverName.Contains("\") Then serverName = serverName.Substring(0, serverName.IndexOf("\"))
            ' Any server other than this machine's name or "(local)" counts as remote, including
            ' "." and "localhost". The .bak is then copied to that server's BelvoDex.Data share
            ' so the service can read it.
            If serverName <> My.Computer.Name And serverName.ToLower <> "(local)" Then
                tempbakfile = String.Format("\\{0}\BelvoDex.Data\{1}", serverName, System.IO.Path.GetFileName(zipFile)).Replace(".zip", ".bak")
                If System.IO.File.Exists(tempbakfile) Then System.IO.File.Delete(tempbakfile)
                ' The copy's source is the .bak named after the zip, not the Filename from the
                ' ini.
                System.IO.File.Copy(zipFile.Replace(".zip", ".bak"), tempbakfile)
                DebugLogg(String.Format("RestoreZipFile.UNC {0}", zipFile))
            End If

            DebugLogg(String.Format("RestoreZipFile.Restore - ConnectionString: {0} Bakfile: {1} Path: {2}", HidePassword(res), tempbakfile, path))
            Restore(res, tempbakfile, path)


            'DeleteTempFiles
            DebugLogg("RestoreZipFile.DeleteTempFiles")
            ' On the remote path this deletes the share copy; locally it deletes the extracted
            ' .bak.
            System.IO.File.Delete(tempbakfile)
            System.IO.File.Delete(tempsettingsfile)
            System.IO.File.Delete(zipFile.Replace(".zip", ".bak"))

            Return res

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Builds RESTORE DATABASE ... WITH MOVE, NOUNLOAD, REPLACE, sending data and log files to
    ''' dataPath\dbName.mdf and .ldf. If the target database opens and ClientTable can be queried,
    ''' the batch first forces SINGLE_USER WITH ROLLBACK IMMEDIATE and MULTI_USER is set again
    ''' afterwards; otherwise a plain restore runs. The function returns nothing on success.
    ''' </summary>
    Private Function Restore(ByVal connectionString As String, ByVal fileName As String, ByVal dataPath As String)
        Dim sqlConn As New SqlClient.SqlConnection

        Try

            Dim dbName As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            Dim dataSource As String = GetDataFromConnectionString(connectionString, "Data Source")
            Dim logicalNameTable As DataTable = GetLogicalNameTable(dataSource, fileName, dbName)
            Dim sqlstring As String = ""
            Dim sqlComm As SqlClient.SqlCommand = Nothing

            If Not connectionString.EndsWith(";") Then connectionString &= ";"


            With sqlConn
                .ConnectionString = String.Format("{0}Connection Timeout=1;", connectionString)
                Try
                    .Open()
                    DebugLogg("Restore.Open")
                    ' The SELECT only checks that the database and ClientTable exist; its rows are
                    ' discarded.
                    sqlstring = "SELECT * FROM ClientTable;"

                    sqlComm = New SqlClient.SqlCommand(sqlstring, sqlConn)
                    sqlComm.CommandTimeout = GetRegistryValue("TimeOut", 36 * 60, "Sql", "BelvoDex")
                    sqlComm.ExecuteNonQuery()

                    ' Example: dataPath C:\Data and dbName Shop move the files to C:\Data\Shop.mdf
                    ' and C:\Data\Shop.ldf; logical names come from GetLogicalNameTable.
                    sqlstring = "Use Master" & vbCrLf & _
                               "ALTER DATABASE """ & Replace(dbName, """", """""") & """" & vbCrLf & _
                                           "SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & _
                               "RESTORE DATABASE """ & Replace(dbName, """", """""") & """ FROM DISK = '" & _
                               Replace(fileName, "'", "''") & "' WITH MOVE '" & Replace(logicalNameTable.Rows(0).Item(0).ToString, "'", "''") & "' TO '" & Replace(dataPath, "'", "''") & _
                               "\" & Replace(dbName, "'", "''") & ".mdf', MOVE '" & Replace(logicalNameTable.Rows(1).Item(0).ToString, "'", "''") & "' TO '" & _
                               Replace(dataPath, "'", "''") & "\" & Replace(dbName, "'", "''") & ".ldf', NOUNLOAD, REPLACE"

                    .Close()
                    DebugLogg("Restore.Close")
                Catch ex As Exception
                    'kan inte radera databaskopplingarna
                    sqlstring = "Use Master;" & vbCrLf & _
                              "RESTORE DATABASE """ & Replace(dbName, """", """""") & """ FROM DISK = '" & _
                               Replace(fileName, "'", "''") & "' WITH MOVE '" & Replace(logicalNameTable.Rows(0).Item(0).ToString, "'", "''") & "' TO '" & Replace(dataPath, "'", "''") & _
                               "\" & Replace(dbName, "'", "''") & ".mdf', MOVE '" & Replace(logicalNameTable.Rows(1).Item(0).ToString, "'", "''") & "' TO '" & _
                               Replace(dataPath, "'", "''") & "\" & Replace(dbName, "'", "''") & ".ldf', NOUNLOAD, REPLACE"
                    ' Also reached when the database exists but cannot be opened with these
                    ' credentials or lacks ClientTable; then the restore runs without
                    ' disconnecting other sessions.
                    DebugLogg("Restore.NoPreviousDatabase")
                End Try

                ' The catch path can leave the connection open when only the query failed, so it
                ' is closed before switching to master.
                If .State = ConnectionState.Open Then .Close()

                ' The restore must run from master, not from the database being replaced. Only
                ' the Initial Catalog of the connection string is set to Master.
                Dim masterBuilder As New SqlClient.SqlConnectionStringBuilder(connectionString)
                masterBuilder.InitialCatalog = "Master"
                masterBuilder.ConnectTimeout = 1
                .ConnectionString = masterBuilder.ConnectionString
                .Open()
                DebugLogg(String.Format("Restore.Open - ConnectionString: {0}", .ConnectionString))
            End With

            sqlComm = New SqlClient.SqlCommand(sqlstring, sqlConn)
            sqlComm.CommandTimeout = GetRegistryValue("TimeOut", 36 * 60, "Sql", "BelvoDex")
            DebugLogg(String.Format("Restore.ExcecuteNonQuery: {0}", sqlstring))
            sqlComm.ExecuteNonQuery()

            ' The batch starts with "Use Master", so SINGLE_USER can never sit at position 0 and a
            ' positive index means the single-user path ran. MULTI_USER is set on the same master
            ' connection.
            If sqlstring.IndexOf("SINGLE_USER") > 0 Then
                sqlstring = "ALTER DATABASE """ & Replace(dbName, """", """""") & """" & vbCrLf & _
                                    "SET MULTI_USER"
                sqlComm = New SqlClient.SqlCommand(sqlstring, sqlConn)
                sqlComm.CommandTimeout = GetRegistryValue("TimeOut", 36 * 60, "Sql", "BelvoDex")
                DebugLogg(String.Format("Restore.ExcecuteNonQuery: {0}", sqlstring))
                sqlComm.ExecuteNonQuery()

            End If

        Catch ex As Exception
            Throw ex

        Finally

            If sqlConn.State = ConnectionState.Open Then sqlConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns the latest backup_finish_date recorded in msdb's backupset for the catalog in the
    ''' connection string; the catalog name is quoted with single quotes doubled, and errors are
    ''' rethrown.
    ''' </summary>
    Public Function GetLastBackupDate(ByVal connectionString As String) As DateTime
        Try
            Dim dbname As String = GetDataFromConnectionString(connectionString, "Initial Catalog")
            Dim sqlString As String = String.Format("select max(backup_finish_date) as last_backup_date{0}from msdb..backupset{0}where database_name='{1}'", vbNewLine, Replace(dbname, "'", "''"))
            Dim SQL As SQLData = New SQLData(connectionString)
            Return CDate(SQL.RunQuery(sqlString, True, False, 0))

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Splits on ";" and returns the text after "find=" from the first part that starts with find,
    ''' or Nothing when none does. Example: "Data Source=SRV;Initial Catalog=Shop;" with "Initial
    ''' Catalog" gives "Shop". Matching is case-sensitive and expects no spaces around "=".
    ''' </summary>
    Public Function GetDataFromConnectionString(ByVal connectionString As String, ByVal find As String) As String
        Dim res As String = Nothing

        Try
            Dim arr As String() = connectionString.Split(";"c)

            For i As Integer = 0 To arr.Length - 1
                If arr(i).StartsWith(find) Then
                    res = arr(i).Replace(find & "=", "")
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw ex

        End Try


        Return res
    End Function

    ''' <summary>
    ''' Connects to master, forces the database into single-user mode with rollback, then drops it;
    ''' the name is bracket-quoted with ] doubled. A missing name is taken from the remembered name.
    ''' Any failure, including the name checks, returns False.
    ''' </summary>
    Public Function Remove(ByVal dataSource As String, _
                           Optional ByVal databaseNameToRemove As String = "", _
                           Optional ByVal userID As String = "", _
                           Optional ByVal password As String = "") As Boolean

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As SqlClient.SqlCommand = Nothing

        Try
            'Use current database name or NewDatabase name if exist
            If myDatabaseName.Length = 0 And databaseNameToRemove.Length > 0 Then myDatabaseName = databaseNameToRemove

            'Use NewDatabase name if current name is empty
            If databaseNameToRemove.Length = 0 And myDatabaseName.Length > 0 Then
                databaseNameToRemove = myDatabaseName
            ElseIf databaseNameToRemove.Length = 0 Then
                Throw New Exception("Inget databasnamn angivet!")
            End If

            If dataSource.Length = 0 Then
                Throw New Exception("Inget servernamn angivet!")
            End If

            Dim sqlString As String

            With sqlConn
                'Open sqlconnection to MASTER-DB
                .ConnectionString = "Initial Catalog=master;Connection Timeout=1;Data Source=" & dataSource & ";"

                If userID.Length = 0 Then
                    .ConnectionString &= "Integrated Security=True;"
                Else
                    .ConnectionString &= "Persist Security Info=True;User ID=" & userID & ";Password=" & password & ";"
                End If

                .Open()
            End With

            ' Other sessions are rolled back first because DROP DATABASE fails while the database
            ' is in use.
            sqlString = "ALTER DATABASE [" & databaseNameToRemove.Replace("]", "]]") & "] SET Single_USER WITH ROLLBACK IMMEDIATE; "

            sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
            sqlComm.ExecuteNonQuery()

            sqlString = "DROP DATABASE [" & databaseNameToRemove.Replace("]", "]]") & "]"
            sqlComm = New SqlClient.SqlCommand(sqlString, sqlConn)
            sqlComm.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Return False
        Finally
            sqlConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Tries name.belvodex, then name(1).belvodex, and so on. It stops at the first free name or
    ''' at a file whose Data Source and Initial Catalog match conString. Only the file name is
    ''' returned, not the folder.
    ''' </summary>
    Public Function GetCompanyFilename(ByVal path As String, ByVal name As String, ByVal conString As String, Optional ByVal copyNumber As Integer = 0) As String
        Try
            ' copyNumber 0 gives no suffix, 2 gives "name(2).belvodex"; IIf evaluates both
            ' branches, which is harmless here.
            Dim clientFile As String = path & "\" & SafeFileName(name) & IIf(copyNumber > 0, "(" & copyNumber.ToString & ")", "") & ".belvodex"

            'Check if file exist
            If IO.File.Exists(clientFile) Then 'True filename exist
                'Check if File is allocated to given connectionstring
                Dim filenameConString As String = GetConnectionStringFromClientFile(clientFile)
                ' Data Source and Initial Catalog are compared as plain strings, so two spellings
                ' of the same server count as different files.
                If GetDataFromConnectionString(filenameConString, "Data Source") = GetDataFromConnectionString(conString, "Data Source") And
                 GetDataFromConnectionString(filenameConString, "Initial Catalog") = GetDataFromConnectionString(conString, "Initial Catalog") Then
                    'File is already allocated
                    Return IO.Path.GetFileName(clientFile)
                Else
                    'File is not allocated on the given storeno 
                    Return IO.Path.GetFileName(GetCompanyFilename(path, name, conString, copyNumber + 1))
                End If
            Else
                'Filename is free - use this filename
                Return IO.Path.GetFileName(clientFile)
            End If

        Catch ex As Exception
            'Rethrow exception to user
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same search as GetCompanyFilename, but always in a fixed network folder set inside the
    ''' method; only the file name is returned.
    ''' </summary>
    Public Function GetCompanyFilenameForBRAVOBEX(ByVal name As String, ByVal conString As String, Optional ByVal copyNumber As Integer = 0) As String
        Try
            Dim path As String = "\\fileserver.example\BelvoDex.Foretag"
            Dim clientFile As String = path & "\" & SafeFileName(name) & IIf(copyNumber > 0, "(" & copyNumber.ToString & ")", "") & ".belvodex"

            'Check if file exist
            If IO.File.Exists(clientFile) Then 'True filename exist
                'Check if File is allocated to given connectionstring
                Dim filenameConString As String = GetConnectionStringFromClientFile(clientFile)
                If GetDataFromConnectionString(filenameConString, "Data Source") = GetDataFromConnectionString(conString, "Data Source") And
                 GetDataFromConnectionString(filenameConString, "Initial Catalog") = GetDataFromConnectionString(conString, "Initial Catalog") Then
                    'File is already allocated
                    Return IO.Path.GetFileName(clientFile)
                Else
                    'File is not allocated on the given storeno 
                    Return IO.Path.GetFileName(GetCompanyFilenameForBRAVOBEX(name, conString, copyNumber + 1))
                End If
            Else
                'Filename is free - use this filename
                Return IO.Path.GetFileName(clientFile)
            End If

        Catch ex As Exception
            'Rethrow exception to user
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Removes "%" and then every character in GetInvalidFileNameChars, e.g. "A/B:C%" gives "ABC".
    ''' </summary>
    Private Function SafeFileName(ByVal fileName As String) As String
        Try
            Dim illegalCharacters As Char() = System.IO.Path.GetInvalidFileNameChars()
            'Remove %
            fileName = fileName.Replace("%", "")

            For Each c As Char In illegalCharacters
                fileName = fileName.Replace(c.ToString, "")
            Next

            Return fileName

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads ConnectionString from the [Database] section of a .belvodex file. Any read error
    ''' gives an empty string.
    ''' </summary>
    Public Function GetConnectionStringFromClientFile(ByVal clientFile As Object) As String
        Try
            ' The argument is typed Object and converted with CStr before the ini is read.
            Dim ini As INIReader = New INIReader(CStr(clientFile))
            Return ini.ReadString("Database", "ConnectionString")

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    ''' <summary>
    ''' Example: "Shop" passes, "..\x" fails because "\" is an invalid file-name character; an empty
    ''' string passes and Nothing fails.
    ''' </summary>
    Private Function IsPlainFileName(ByVal name As String) As Boolean
        If name Is Nothing Then Return False
        Return name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) < 0 AndAlso name <> "." AndAlso name <> ".."
    End Function

    Private Function HidePassword(ByVal connectionString As String) As String
        If connectionString Is Nothing Then Return Nothing
        ' Example: "User ID=sa;Password=abc;" becomes "User ID=sa;Password=***;"; matching ignores
        ' case and also covers "Pwd=".
        Return Text.RegularExpressions.Regex.Replace(connectionString, "(Password|Pwd)=[^;]*", "$1=***", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
End Class
