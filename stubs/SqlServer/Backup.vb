' Stands for SQL Server's BACKUP DATABASE and RESTORE DATABASE / RESTORE FILELISTONLY with disk
' files: the backup file holds the MariaDB database's tables, rows, views and T-SQL procedures,
' and msdb.backupset records each backup as SQL Server does.
Imports MySqlConnector

Partial Public Class TdsSession

    Private Const BackupMagic As String = "SQL Server stand-in backup 1"

    ''' <summary>The file named by DISK = '...', as a path on this machine.</summary>
    Private Function DiskFile(s As List(Of Token)) As String
        Dim k = s.FindIndex(Function(t) t.Up = "DISK")
        If k < 0 OrElse k + 2 >= s.Count Then Throw New SqlError(3206, "No entry in sysdevices for backup device. Only DISK devices are handled by the SQL Server stand-in.")
        Dim v = s(k + 2)
        Dim path = If(v.Kind = TK.Str, v.Text, Convert.ToString(Evaluate(New List(Of Token) From {v})))
        Return path.Replace("\"c, "/"c)
    End Function

    Private Sub BackupDatabase(s As List(Of Token))
        Dim name = s(2).Text
        Dim file = DiskFile(s)
        If Not Catalog.DatabaseExists(Db, name) Then Throw New SqlError(911, String.Format("Database '{0}' does not exist. Make sure that the name is entered correctly.", name))
        Dim started = Date.Now
        Dim statements As New List(Of String)
        Dim objects As New List(Of String())
        Using conn = Catalog.Open(name)
            Catalog.Exec(conn, "SET SESSION sql_mode = 'NO_BACKSLASH_ESCAPES', SESSION time_zone = @@global.time_zone")
            Dim tables As New List(Of String), views As New List(Of String)
            Using cmd As New MySqlCommand("SELECT TABLE_NAME, TABLE_TYPE FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() ORDER BY TABLE_NAME", conn)
                Using rdr = cmd.ExecuteReader()
                    While rdr.Read()
                        If rdr.GetString(1) = "VIEW" Then views.Add(rdr.GetString(0)) Else tables.Add(rdr.GetString(0))
                    End While
                End Using
            End Using
            For Each t In tables
                Using cmd As New MySqlCommand("SHOW CREATE TABLE " & QuoteName(t), conn)
                    Using rdr = cmd.ExecuteReader()
                        rdr.Read()
                        statements.Add(rdr.GetString(1))
                    End Using
                End Using
                Using cmd As New MySqlCommand("SELECT * FROM " & QuoteName(t), conn)
                    Using rdr = cmd.ExecuteReader()
                        Dim rows As New List(Of String)
                        While rdr.Read()
                            Dim vals(rdr.FieldCount - 1) As String
                            For c = 0 To rdr.FieldCount - 1
                                vals(c) = SqlLiteral(ReadValue(rdr, c))
                            Next
                            rows.Add("(" & String.Join(",", vals) & ")")
                            If rows.Count = 200 Then statements.Add("INSERT INTO " & QuoteName(t) & " VALUES " & String.Join(",", rows)) : rows.Clear()
                        End While
                        If rows.Count > 0 Then statements.Add("INSERT INTO " & QuoteName(t) & " VALUES " & String.Join(",", rows))
                    End Using
                End Using
            Next
            For Each v In views
                Using cmd As New MySqlCommand("SHOW CREATE VIEW " & QuoteName(v), conn)
                    Using rdr = cmd.ExecuteReader()
                        rdr.Read()
                        statements.Add(rdr.GetString(1))
                    End Using
                End Using
            Next
            Using cmd As New MySqlCommand("SELECT name, kind, definition FROM mssql_meta.procs WHERE db = LOWER(DATABASE())", conn)
                Using rdr = cmd.ExecuteReader()
                    While rdr.Read()
                        objects.Add({rdr.GetString(0), rdr.GetString(1), rdr.GetString(2)})
                    End While
                End Using
            End Using
        End Using
        Try
            ' File.Create always overwrites the device file, so it holds one backup set. SQL
            ' Server's default NOINIT appends a new backup set to the existing media instead.
            Using w As New BinaryWriter(IO.File.Create(file), Encoding.UTF8)
                w.Write(BackupMagic)
                w.Write(name)
                w.Write(statements.Count)
                For Each st In statements : w.Write(st) : Next
                w.Write(objects.Count)
                For Each o In objects : w.Write(o(0)) : w.Write(o(1)) : w.Write(o(2)) : Next
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Throw New SqlError(3201, String.Format("Cannot open backup device '{0}'. Operating system error 3({1}).", file, ex.Message))
        End Try
        Using cmd As New MySqlCommand("INSERT INTO msdb.backupset (database_name, backup_start_date, backup_finish_date, type, physical_device_name) VALUES (@n, @s, @f, 'D', @p)", Db)
            cmd.Parameters.AddWithValue("@n", name)
            cmd.Parameters.AddWithValue("@s", started)
            cmd.Parameters.AddWithValue("@f", Date.Now)
            cmd.Parameters.AddWithValue("@p", file)
            cmd.ExecuteNonQuery()
        End Using
        ' SQL Server's message 3014 reports the pages processed and the elapsed time. This stub
        ' reports the number of stored statements instead.
        WriteError(3014, 0, String.Format("BACKUP DATABASE successfully processed {0} statements.", statements.Count), True)
    End Sub

    Private Class BackupContent
        Public Name As String
        Public Statements As New List(Of String)
        Public Objects As New List(Of String())
    End Class

    Private Function ReadBackup(file As String) As BackupContent
        If Not IO.File.Exists(file) Then Throw New SqlError(3201, String.Format("Cannot open backup device '{0}'. Operating system error 2(The system cannot find the file specified.).", file))
        Try
            Using r As New BinaryReader(IO.File.OpenRead(file), Encoding.UTF8)
                If r.ReadString() <> BackupMagic Then Throw New InvalidDataException()
                Dim b As New BackupContent With {.Name = r.ReadString()}
                Dim n = r.ReadInt32()
                For k = 1 To n : b.Statements.Add(r.ReadString()) : Next
                n = r.ReadInt32()
                For k = 1 To n : b.Objects.Add({r.ReadString(), r.ReadString(), r.ReadString()}) : Next
                Return b
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidDataException OrElse TypeOf ex Is ArgumentException
            Throw New SqlError(3241, String.Format("The media family on device '{0}' is incorrectly formed. SQL Server cannot process this media family.", file))
        End Try
    End Function

    Private Sub RestoreStatement(s As List(Of Token))
        Dim what = UpAt(s, 1)
        Dim file = DiskFile(s)
        Dim b = ReadBackup(file)
        Select Case what
            Case "FILELISTONLY", "HEADERONLY"
                Dim cols As New List(Of TdsColumn)
                ' Only these columns plus Size are returned, and all but Size are strings. SQL
                ' Server's RESTORE FILELISTONLY and HEADERONLY return many more columns, several
                ' of them numeric.
                Dim names = If(what = "FILELISTONLY", {"LogicalName", "PhysicalName", "Type", "FileGroupName"}, {"DatabaseName", "BackupName", "BackupType", "Position"})
                For Each n In names
                    cols.Add(New TdsColumn With {.Name = n, .ClrType = GetType(String), .Size = 260})
                Next
                cols.Add(New TdsColumn With {.Name = "Size", .ClrType = GetType(Long)})
                WriteColumns(cols)
                Dim length = New IO.FileInfo(file).Length
                If what = "FILELISTONLY" Then
                    WriteRow(cols, {b.Name, b.Name & ".mdf", "D", "PRIMARY", CObj(length)})
                    WriteRow(cols, {b.Name & "_log", b.Name & "_log.ldf", "L", DBNull.Value, CObj(0L)})
                Else
                    WriteRow(cols, {b.Name, b.Name, "1", "1", CObj(length)})
                End If
                WriteDone(DoneToken, If(NoCount, 1, &H11), &HC1, If(what = "FILELISTONLY", 2, 1))
            Case "DATABASE"
                Dim name = s(2).Text
                ' An existing database is dropped without any check, and WITH options such as
                ' REPLACE or MOVE are never read. SQL Server can refuse to overwrite an existing
                ' database unless WITH REPLACE is given.
                If Catalog.DatabaseExists(Db, name) Then Catalog.Exec(Db, "DROP DATABASE " & QuoteName(name))
                Catalog.Exec(Db, "CREATE DATABASE " & QuoteName(name) & " CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci")
                Catalog.RememberName(Db, name)
                Using conn = Catalog.Open(name)
                    Catalog.Exec(conn, "SET SESSION sql_mode = 'NO_BACKSLASH_ESCAPES', SESSION time_zone = @@global.time_zone, SESSION foreign_key_checks = 0")
                    For Each st In b.Statements
                        Catalog.Exec(conn, st)
                    Next
                    Using cmd As New MySqlCommand("DELETE FROM mssql_meta.procs WHERE db = LOWER(DATABASE())", conn)
                        cmd.ExecuteNonQuery()
                    End Using
                    For Each o In b.Objects
                        Using cmd As New MySqlCommand("INSERT INTO mssql_meta.procs (db, name, kind, definition) VALUES (LOWER(DATABASE()), @n, @k, @d)", conn)
                            cmd.Parameters.AddWithValue("@n", o(0))
                            cmd.Parameters.AddWithValue("@k", o(1))
                            cmd.Parameters.AddWithValue("@d", o(2))
                            cmd.ExecuteNonQuery()
                        End Using
                        If o(1) = "FN" Then CreateMariaFunction(TSql.Lex(o(2)), o(0), conn)
                    Next
                End Using
                WriteError(3014, 0, String.Format("RESTORE DATABASE successfully processed {0} statements.", b.Statements.Count), True)
            Case Else
                Throw New SqlError(3013, "RESTORE " & what & " is not handled by the SQL Server stand-in.")
        End Select
    End Sub

End Class
