' Stands for Microsoft SQL Server, which does not run on these machines: a small server on
' 127.0.0.1:1433 that speaks TDS 7.4 to SqlClient and hands each statement to MariaDB
' (Debian's mariadb-server) through MySqlConnector, rewriting the T-SQL forms that BelvoDex sends.
' One MariaDB database stands for each SQL Server database; master and msdb are MariaDB databases
' too, and mssql_meta keeps what MariaDB has no place for (T-SQL procedures, database names).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MySqlConnector

Module Program

    ''' <summary>How the stand-in reaches MariaDB; SQLSERVER_MARIADB overrides server and account.</summary>
    Public MariaDbConnectionString As String

    Sub Main(args As String())
        Dim port As Integer = 1433
        If args.Length > 0 Then port = CInt(args(0))
        Dim target = Environment.GetEnvironmentVariable("SQLSERVER_MARIADB")
        If String.IsNullOrEmpty(target) Then target = "Server=127.0.0.1;Port=3306;User ID=sqlstandin;Password=sqlstandin"
        MariaDbConnectionString = target & ";AllowUserVariables=True;CharacterSet=utf8mb4;IgnoreCommandTransaction=True;" &
            "ConvertZeroDateTime=True;DefaultCommandTimeout=0;Pooling=False;TreatTinyAsBoolean=True"
        Catalog.Prepare()
        ' Only loopback is bound, whereas SQL Server by default listens on every address of the
        ' machine.
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Dim browserThread As New Thread(Sub() Browser(port))
        browserThread.IsBackground = True
        browserThread.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New TdsSession(client)
            Dim worker As New Thread(AddressOf session.Run)
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    ''' <summary>
    ''' The SQL Server Browser on UDP 1434: a named instance (HOST\NAME) answers with this server's port.
    ''' </summary>
    Private Sub Browser(port As Integer)
        Try
            Using udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
                Do
                    Dim from As New IPEndPoint(IPAddress.Any, 0)
                    Dim request = udp.Receive(from)
                    If request.Length = 0 OrElse request(0) < 2 OrElse request(0) > 4 Then Continue Do
                    ' Any instance name asked for is answered with this one port, whereas the real
                    ' SQL Server Browser stays silent for an instance it does not have.
                    Dim instance = If(request(0) = 4, Encoding.ASCII.GetString(request, 1, request.Length - 1).TrimEnd(ChrW(0)), "MSSQLSERVER")
                    Dim answer = String.Format("ServerName;{0};InstanceName;{1};IsClustered;No;Version;11.0.2100.60;tcp;{2};;", Environment.MachineName, instance, port)
                    Dim body = Encoding.ASCII.GetBytes(answer)
                    Dim reply = New Byte() {5, CByte(body.Length And &HFF), CByte(body.Length >> 8)}.Concat(body).ToArray()
                    udp.Send(reply, reply.Length, from)
                Loop
            End Using
        Catch ex As SocketException
            Console.WriteLine("SQL Server Browser (UDP 1434) not started: " & ex.Message)
        End Try
    End Sub

End Module

''' <summary>The system databases and the stand-in's own bookkeeping in MariaDB.</summary>
Module Catalog

    Public ReadOnly HiddenSchemas As String() = {"mysql", "information_schema", "performance_schema", "sys", "mssql_meta"}

    Public Function Open(database As String) As MySqlConnection
        Dim conn As New MySqlConnection(MariaDbConnectionString & If(String.IsNullOrEmpty(database), "", ";Database=" & database))
        conn.Open()
        Return conn
    End Function

    Public Sub Exec(conn As MySqlConnection, sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Prepare()
        Dim tries = 0
        Do
            Try
                Using conn = Open(Nothing)
                    Exec(conn, "CREATE DATABASE IF NOT EXISTS master CHARACTER SET utf8mb4")
                    Exec(conn, "CREATE DATABASE IF NOT EXISTS msdb CHARACTER SET utf8mb4")
                    Exec(conn, "CREATE DATABASE IF NOT EXISTS mssql_meta CHARACTER SET utf8mb4")
                    Exec(conn, "CREATE TABLE IF NOT EXISTS msdb.backupset (backup_set_id INT AUTO_INCREMENT PRIMARY KEY, database_name VARCHAR(128), " &
                               "backup_start_date DATETIME(3), backup_finish_date DATETIME(3), type CHAR(1), physical_device_name VARCHAR(1000))")
                    Exec(conn, "CREATE TABLE IF NOT EXISTS mssql_meta.procs (db VARCHAR(128), name VARCHAR(128), kind CHAR(2), definition LONGTEXT, PRIMARY KEY (db, name))")
                    Exec(conn, "CREATE TABLE IF NOT EXISTS mssql_meta.dbnames (name VARCHAR(128) PRIMARY KEY, display VARCHAR(128))")
                End Using
                Return
            Catch ex As MySqlException When tries < 30
                tries += 1
                Console.WriteLine("Waiting for MariaDB: " & ex.Message)
                Thread.Sleep(1000)
            End Try
        Loop
    End Sub

    Public Function DatabaseExists(conn As MySqlConnection, name As String) As Boolean
        Using cmd As New MySqlCommand("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = @n", conn)
            cmd.Parameters.AddWithValue("@n", name)
            Return CInt(cmd.ExecuteScalar()) > 0 AndAlso Not HiddenSchemas.Contains(name.ToLowerInvariant())
        End Using
    End Function

    Public Sub RememberName(conn As MySqlConnection, name As String)
        Using cmd As New MySqlCommand("REPLACE INTO mssql_meta.dbnames (name, display) VALUES (LOWER(@n), @n)", conn)
            cmd.Parameters.AddWithValue("@n", name)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub ForgetDatabase(conn As MySqlConnection, name As String)
        Using cmd As New MySqlCommand("DELETE FROM mssql_meta.dbnames WHERE name = LOWER(@n); DELETE FROM mssql_meta.procs WHERE db = LOWER(@n)", conn)
            cmd.Parameters.AddWithValue("@n", name)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
