' Stands for SQL Server's statement execution: runs each T-SQL statement of a batch or procedure
' on MariaDB and returns result sets, row counts and SQL Server's errors to the client.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports MySqlConnector

Partial Public Class TdsSession

    Public Db As MySqlConnection
    Public CurrentDatabase As String = "master"
    Private Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private NoCount, FmtOnly, BrowseMode As Boolean
    Private CurrentProcedure As String = ""
    Private LastIdentity As Object = DBNull.Value
    Private LastRowCount As Long
    Private InProc As Integer
    Private TryDepth As Integer
    Private HadError As Boolean
    Private ReturnValue As Integer
    Private LastErrorMessage As String = ""
    Private LastErrorNumber As Integer
    Private LastSql As String = ""

    Private Class SqlError
        Inherits Exception
        Public Number As Integer
        Public Severity As Byte
        Public Sub New(number As Integer, message As String, Optional severity As Byte = 16)
            MyBase.New(message)
            Me.Number = number
            Me.Severity = severity
        End Sub
    End Class

    Private Enum Flow
        Normal
        [Return]
        Break
        [Continue]
    End Enum

    Private ReadOnly Property DoneToken As Byte
        Get
            Return If(InProc > 0, CByte(&HFF), CByte(&HFD))
        End Get
    End Property

    Public Shared Function QuoteName(name As String) As String
        Return TSql.Quote(name)
    End Function

    ' ---- entry points ----

    Private Sub Batch(sql As String)
        HadError = False
        LastSql = ""
        RunText(sql)
        WriteDone(&HFD, If(HadError, 2, 0), 0, 0)
    End Sub

    Private Sub RunText(sql As String)
        Dim nodes As List(Of SqlNode)
        Try
            nodes = TSql.Parse(sql)
        Catch ex As Exception
            ReportError(New SqlError(102, "Incorrect syntax: " & ex.Message))
            Return
        End Try
        For Each n In nodes
            If Run(n) <> Flow.Normal Then Exit For
        Next
    End Sub

    Private Sub CallProcedure(procName As String, params As List(Of KeyValuePair(Of String, Object)), outputs As List(Of String))
        HadError = False
        ReturnValue = 0
        Dim name = NormalName(procName)
        Dim keepSet = KeepSetOptions()
        InProc += 1
        Try
            Select Case name
                Case "sp_executesql"
                    Dim keep = Vars
                    Vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    ' Only the arguments after the first two become variables. The parameter
                    ' definition string in params(1) is not read, so values keep the types they
                    ' arrived with, while SQL Server converts each value to its declared type.
                    For k = 2 To params.Count - 1
                        Vars(params(k).Key) = params(k).Value
                        Dim tv = TryCast(params(k).Value, TableValue)
                        If tv IsNot Nothing Then MaterializeTable(params(k).Key, tv, tv.TypeName)
                    Next
                    Try
                        RunText(If(params.Count > 0, Convert.ToString(params(0).Value), ""))
                    Finally
                        Vars = keep
                    End Try
                Case Else
                    CallNamed(name, params)
            End Select
        Catch ex As SqlError
            ReportError(ex)
        Catch ex As MySqlException
            ReportError(MapError(ex))
        Finally
            InProc -= 1
            keepSet()
        End Try
        WriteReturnStatus(ReturnValue)
        WriteDone(&HFE, If(HadError, 2, 0), 0, 0)
    End Sub

    Private Function NormalName(name As String) As String
        Dim parts = TSql.Lex(name).Where(Function(t) t.IsName).Select(Function(t) t.Text).ToList()
        Return If(parts.Count = 0, name, parts.Last()).ToLowerInvariant()
    End Function

    ''' <summary>System procedures the code calls, or a T-SQL procedure kept in mssql_meta.procs.</summary>
    Private Sub CallNamed(name As String, params As List(Of KeyValuePair(Of String, Object)))
        Select Case name
            ' These system procedures return at once and change nothing. In SQL Server they create
            ' or drop logins and users, change configuration or update statistics.
            Case "sp_addlogin", "sp_adduser", "sp_changeobjectowner", "sp_addrolemember", "sp_droplogin", "sp_dropuser", "sp_grantdbaccess",
                 "sp_updatestats", "sp_reset_connection", "sp_defaultdb", "sp_configure"
                Return
            Case "sp_rename"
                Dim oldName = Convert.ToString(params(0).Value), newName = Convert.ToString(params(1).Value)
                ' Any kind other than COLUMN, INDEX included, is handled as a table rename, and a
                ' dbo part is dropped from the old name. SQL Server renames an index or other
                ' object according to the kind given.
                Dim kind = If(params.Count > 2, Convert.ToString(params(2).Value).ToUpperInvariant(), "")
                Dim parts = TSql.Lex(oldName).Where(Function(t) t.IsName).Select(Function(t) t.Text).Where(Function(x) Not x.Equals("dbo", StringComparison.OrdinalIgnoreCase)).ToList()
                If kind = "COLUMN" AndAlso parts.Count >= 2 Then
                    Execute("ALTER TABLE " & QuoteName(parts(parts.Count - 2)) & " RENAME COLUMN " & QuoteName(parts.Last()) & " TO " & QuoteName(newName), False)
                Else
                    Execute("RENAME TABLE " & QuoteName(parts.Last()) & " TO " & QuoteName(newName), False)
                End If
                Return
        End Select
        Dim definition As String = Nothing
        Using cmd As New MySqlCommand("SELECT definition FROM mssql_meta.procs WHERE db = LOWER(DATABASE()) AND name = @n AND kind = 'P'", Db)
            cmd.Parameters.AddWithValue("@n", name)
            definition = TryCast(cmd.ExecuteScalar(), String)
        End Using
        If definition Is Nothing Then Throw New SqlError(2812, String.Format("Could not find stored procedure '{0}'.", name))
        ' CREATE PROCEDURE name [(] @p type [= default] [OUTPUT], ... [)] [WITH ...] AS body
        Dim toks = TSql.Lex(definition)
        Dim i = 2
        While i < toks.Count AndAlso (toks(i).IsName AndAlso toks(i).Up <> "AS" OrElse toks(i).IsOp(".")) AndAlso Not toks(i).Text.StartsWith("@") : i += 1 : End While
        Dim asAt = i, d = 0
        While asAt < toks.Count
            If toks(asAt).IsOp("(") Then d += 1
            If toks(asAt).IsOp(")") Then d -= 1
            If d = 0 AndAlso toks(asAt).Up = "AS" Then Exit While
            asAt += 1
        End While
        Dim declared = TSql.SplitTop(toks, i, asAt - 1)
        Dim scope As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim position = 0
        For Each p In declared
            Dim ps = p.ToList()
            If ps.Count > 0 AndAlso ps(0).IsOp("(") Then ps.RemoveAt(0)
            If ps.Count > 0 AndAlso ps(ps.Count - 1).IsOp(")") AndAlso ps.Where(Function(t) t.IsOp("(")).Count() < ps.Where(Function(t) t.IsOp(")")).Count() Then ps.RemoveAt(ps.Count - 1)
            If ps.Count = 0 OrElse Not ps(0).Text.StartsWith("@") Then Continue For
            Dim pname = ps(0).Text
            Dim value As Object = DBNull.Value
            Dim eq = ps.FindIndex(Function(t) t.IsOp("="))
            If eq > 0 Then value = Evaluate(ps.Skip(eq + 1).Where(Function(t) t.Up <> "OUTPUT" AndAlso t.Up <> "OUT" AndAlso t.Up <> "READONLY").ToList())
            Dim given = params.FindIndex(Function(kv) String.Equals(kv.Key, pname, StringComparison.OrdinalIgnoreCase))
            If given < 0 AndAlso position < params.Count AndAlso params(position).Key = "" Then given = position
            If given >= 0 Then value = params(given).Value
            If TypeOf value Is TableValue Then MaterializeTable(pname, DirectCast(value, TableValue), TSql.Render(ps.Skip(1).Where(Function(t) t.Up <> "READONLY" AndAlso t.Up <> "AS").ToList()))
            scope(pname) = value
            position += 1
        Next
        Dim bodyNodes = TSql.Parse(TSql.Slice(toks, asAt + 1))
        Dim keep = Vars, keepProc = CurrentProcedure
        Vars = scope
        CurrentProcedure = name
        Try
            For Each n In bodyNodes
                If Run(n) <> Flow.Normal Then Exit For
            Next
        Finally
            Vars = keep
            CurrentProcedure = keepProc
        End Try
    End Sub

    ' ---- control flow ----

    Private Function Run(n As SqlNode) As Flow
        If n Is Nothing Then Return Flow.Normal
        Select Case n.Kind
            Case "BLOCK"
                For Each c In n.Children
                    Dim f = Run(c)
                    If f <> Flow.Normal Then Return f
                Next
                Return Flow.Normal
            Case "IF"
                Dim ok As Boolean
                If Not Guarded(Sub() ok = Condition(n.Cond)) Then Return Flow.Normal
                Return If(ok, Run(n.ThenNode), Run(n.ElseNode))
            Case "WHILE"
                Do
                    Dim ok As Boolean
                    If Not Guarded(Sub() ok = Condition(n.Cond)) OrElse Not ok Then Return Flow.Normal
                    Dim f = Run(n.ThenNode)
                    If f = Flow.Break Then Return Flow.Normal
                    If f = Flow.Return Then Return f
                Loop
            Case "TRY"
                TryDepth += 1
                Try
                    Return Run(n.ThenNode)
                Catch ex As SqlError
                    TryDepth -= 1
                    LastErrorMessage = ex.Message : LastErrorNumber = ex.Number
                    Dim f = Run(n.ElseNode)
                    TryDepth += 1
                    Return f
                Finally
                    TryDepth -= 1
                End Try
            Case "PROC"
                Guarded(Sub() DefineProcedure(n.Tokens))
                Return Flow.Normal
            Case Else
                Dim result = Flow.Normal
                Guarded(Sub() result = Statement(n.Tokens))
                Return result
        End Select
    End Function

    ''' <summary>Runs a step; an error goes to the client (or to the enclosing TRY) and the batch goes on.</summary>
    Private Function Guarded(work As Action) As Boolean
        Try
            work()
            Return True
        Catch ex As MySqlException
            Dim e = MapError(ex)
            If TryDepth > 0 Then Throw e
            ReportError(e)
        Catch ex As SqlError
            If TryDepth > 0 Then Throw
            ReportError(ex)
        End Try
        Return False
    End Function

    Private Sub ReportError(e As SqlError)
        Console.WriteLine("[" & CurrentDatabase & "] error " & e.Number & ": " & e.Message & If(LastSql <> "", " -- in: " & LastSql, ""))
        If e.Severity <= 10 Then
            WriteError(e.Number, e.Severity, e.Message, True)
            Return
        End If
        HadError = True
        WriteError(e.Number, e.Severity, e.Message)
        WriteDone(DoneToken, 3, 0, 0)
    End Sub

    ' ---- statements ----

    Private Function Statement(s As List(Of Token)) As Flow
        If s.Count = 0 Then Return Flow.Normal
        LastSql = TSql.Render(s)
        Dim f = s(0).Up, k = UpAt(s, 1)
        Select Case f
            Case "DECLARE"
                For Each part In SplitTop(s, 1, s.Count - 1)
                    If part.Count = 0 Then Continue For
                    If UpAt(part, 1) = "TABLE" OrElse UpAt(part, 2) = "TABLE" Then Throw New SqlError(50000, "Table variables are not handled by the SQL Server stand-in.")
                    Dim eq = part.FindIndex(Function(t) t.IsOp("="))
                    Vars(part(0).Text) = If(eq > 0, Evaluate(Slice(part, eq + 1)), DBNull.Value)
                Next
                Return Flow.Normal
            Case "SET"
                If s.Count > 1 AndAlso s(1).Text.StartsWith("@") AndAlso Not s(1).Text.StartsWith("@@") Then
                    If Not Vars.ContainsKey(s(1).Text) Then Throw New SqlError(137, String.Format("Must declare the scalar variable ""{0}"".", s(1).Text))
                    If s(2).Text = "+=" OrElse s(2).Text = "-=" Then
                        Dim expr = New List(Of Token) From {s(1), New Token(TK.Op, s(2).Text.Substring(0, 1)), New Token(TK.Op, "(")}
                        expr.AddRange(Slice(s, 3)) : expr.Add(New Token(TK.Op, ")"))
                        Vars(s(1).Text) = Evaluate(expr)
                    Else
                        Vars(s(1).Text) = Evaluate(Slice(s, 3))
                    End If
                    Return Flow.Normal
                End If
                Dim onOff = s.Count > 2 AndAlso s(s.Count - 1).Up = "ON"
                ' Only NOCOUNT, FMTONLY, NO_BROWSETABLE and TRANSACTION ISOLATION LEVEL have an
                ' effect here. Any other SET option, such as XACT_ABORT or ANSI_NULLS, is accepted
                ' and ignored, unlike SQL Server.
                Select Case k
                    Case "NOCOUNT" : NoCount = onOff
                    Case "FMTONLY" : FmtOnly = onOff
                    Case "NO_BROWSETABLE" : BrowseMode = onOff
                    Case "TRANSACTION"
                        Dim level = String.Join(" ", s.Skip(4).Select(Function(t) t.Up))
                        ' MariaDB has no SNAPSHOT level, so it runs as REPEATABLE READ, which does
                        ' not behave like SQL Server's row-versioned snapshot isolation.
                        If level = "SNAPSHOT" Then level = "REPEATABLE READ"
                        Execute("SET SESSION TRANSACTION ISOLATION LEVEL " & level, False)
                End Select
                Return Flow.Normal
            Case "USE"
                UseDatabase(s(1).Text)
                Return Flow.Normal
            Case "PRINT"
                WriteError(0, 0, Convert.ToString(Evaluate(Slice(s, 1))), True)
                Return Flow.Normal
            Case "RAISERROR", "THROW"
                Dim args = If(f = "THROW", SplitTop(s, 1, s.Count - 1), SplitTop(s, 2, TSql.FindClose(s, 1) - 1))
                If f = "THROW" Then
                    If args.Count < 2 Then Throw New SqlError(LastErrorNumber, LastErrorMessage)
                    Throw New SqlError(CInt(Evaluate(args(0))), Convert.ToString(Evaluate(args(1))))
                End If
                Dim sev = If(args.Count > 1, CInt(Evaluate(args(1))), 16)
                Dim msg = Convert.ToString(Evaluate(args(0)))
                ' Each %s and %d takes the first substitution argument, other specifiers and later
                ' arguments are ignored, the state is ignored and severity is capped at 18. SQL
                ' Server fills arguments in order, allows severity up to 25 WITH LOG, and looks up
                ' a numeric message id in sys.messages, while here args(0) is always evaluated as
                ' the text.
                If args.Count > 3 Then msg = msg.Replace("%s", Convert.ToString(Evaluate(args(3)))).Replace("%d", Convert.ToString(Evaluate(args(3))))
                Throw New SqlError(50000, msg, CByte(Math.Min(Math.Max(sev, 0), 18)))
            Case "RETURN"
                If s.Count > 1 Then ReturnValue = CInt(Evaluate(Slice(s, 1)))
                Return Flow.Return
            Case "BREAK" : Return Flow.Break
            Case "CONTINUE" : Return Flow.Continue
            Case "BEGIN"
                ' Every statement starting with BEGIN that reaches here runs as START TRANSACTION,
                ' which in MariaDB commits any open transaction. SQL Server nests the transaction
                ' and raises @@TRANCOUNT instead.
                Execute("START TRANSACTION", False) : Return Flow.Normal
            Case "COMMIT"
                Execute("COMMIT", False) : Return Flow.Normal
            Case "ROLLBACK"
                ' The savepoint name is not passed on, so ROLLBACK TRANSACTION name rolls back the
                ' whole transaction. SQL Server rolls back only to that savepoint.
                Execute("ROLLBACK", False) : Return Flow.Normal
            Case "SAVE"
                Execute("SAVEPOINT " & QuoteName(s.Last().Text), False) : Return Flow.Normal
            Case "EXEC", "EXECUTE"
                ExecStatement(s) : Return Flow.Normal
            Case "CREATE"
                Select Case k
                    Case "DATABASE" : CreateDatabase(s(2).Text) : Return Flow.Normal
                    Case "TYPE"
                        StoreObject(NormalName(TSql.Render(Slice(s, 2, AfterNameIndex(s, 2) - 2))), "TT", TSql.Render(s), False)
                        Return Flow.Normal
                    ' CREATE LOGIN, USER, SCHEMA, ROLE and STATISTICS succeed without creating
                    ' anything, unlike SQL Server.
                    Case "LOGIN", "USER", "SCHEMA", "ROLE", "STATISTICS" : Return Flow.Normal
                End Select
            Case "DROP"
                Select Case k
                    Case "DATABASE" : DropDatabases(s) : Return Flow.Normal
                    Case "PROCEDURE", "PROC", "FUNCTION", "TYPE", "TRIGGER"
                        DropObject(s) : Return Flow.Normal
                    ' The matching DROP statements likewise succeed without checking that the
                    ' object exists.
                    Case "LOGIN", "USER", "SCHEMA", "ROLE", "STATISTICS" : Return Flow.Normal
                End Select
            Case "ALTER"
                ' ALTER DATABASE only checks that the database exists, and ALTER INDEX does
                ' nothing. SQL Server applies the options or rebuilds the index.
                If k = "DATABASE" Then
                    Dim name = s(2).Text
                    If Not Catalog.DatabaseExists(Db, name) Then Throw New SqlError(5011, String.Format("User does not have permission to alter database '{0}', the database does not exist, or the database is not in a state that allows access checks.", name))
                    Return Flow.Normal
                End If
                If k = "INDEX" Then Return Flow.Normal
            Case "UPDATE"
                If k = "STATISTICS" Then Execute("ANALYZE TABLE " & TSql.Render(Slice(s, 2, 1)), False) : Return Flow.Normal
            Case "BACKUP"
                BackupDatabase(s) : Return Flow.Normal
            Case "RESTORE"
                RestoreStatement(s) : Return Flow.Normal
            ' These statements do nothing and report success. SQL Server checks, grants, denies,
            ' revokes or writes a checkpoint.
            Case "DBCC", "GRANT", "DENY", "REVOKE", "CHECKPOINT"
                Return Flow.Normal
            Case "SELECT"
                If s.Count > 2 AndAlso s(1).Text.StartsWith("@") AndAlso Not s(1).Text.StartsWith("@@") AndAlso s(2).IsOp("=") Then
                    AssignSelect(s) : Return Flow.Normal
                End If
        End Select
        ' Under FMTONLY a SELECT still runs on MariaDB and Execute only skips its rows, while
        ' every other statement is skipped. SQL Server runs nothing and returns metadata only.
        If FmtOnly AndAlso f <> "SELECT" Then Return Flow.Normal
        Execute(Translator.Translate(Substitute(s)), True, f)
        Return Flow.Normal
    End Function

    Private Function AfterNameIndex(s As List(Of Token), i As Integer) As Integer
        While i < s.Count AndAlso s(i).IsName
            If i + 1 < s.Count AndAlso s(i + 1).IsOp(".") Then i += 2 Else Return i + 1
        End While
        Return i
    End Function

    ''' <summary>Replaces @variables and @@functions with their values as MariaDB literals.</summary>
    Private Function Substitute(s As List(Of Token)) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0
        While i < s.Count
            Dim t = s(i)
            i += 1
            If t.Kind = TK.Word AndAlso t.Text.StartsWith("@") Then
                If t.Text.StartsWith("@@") Then
                    Select Case t.Up
                        Case "@@IDENTITY" : r.Add(L(IdentityLiteral()))
                        Case "@@ROWCOUNT" : r.Add(L(LastRowCount.ToString()))
                        ' @@ERROR is always 0 here. In SQL Server it holds the error number of the
                        ' last statement.
                        Case "@@ERROR" : r.Add(L("0"))
                        ' @@in_transaction is only 0 or 1, so nested transactions never count
                        ' above 1, unlike SQL Server's @@TRANCOUNT.
                        Case "@@TRANCOUNT" : r.Add(L("@@in_transaction"))
                        ' @@VERSION, @@SERVERNAME and @@SERVICENAME are fixed strings here, not
                        ' the real server's version and names.
                        Case "@@VERSION" : r.Add(L("'SQL Server stand-in 11.0.2100 on MariaDB'"))
                        Case "@@SERVERNAME", "@@SERVICENAME" : r.Add(L("'localhost'"))
                        Case "@@SPID" : r.Add(L("CONNECTION_ID()"))
                        Case Else : r.Add(t)
                    End Select
                    Continue While
                End If
                If Not Vars.ContainsKey(t.Text) Then Throw New SqlError(137, String.Format("Must declare the scalar variable ""{0}"".", t.Text))
                Dim tv = TryCast(Vars(t.Text), TableValue)
                r.Add(L(If(tv IsNot Nothing, QuoteName(tv.TableName), SqlLiteral(Vars(t.Text)))))
            ElseIf t.Kind = TK.Word AndAlso i + 1 < s.Count AndAlso s(i).IsOp("(") AndAlso s(i + 1).IsOp(")") AndAlso
                   (t.Up = "SCOPE_IDENTITY" OrElse t.Up = "ERROR_MESSAGE" OrElse t.Up = "ERROR_NUMBER" OrElse t.Up = "HOST_NAME") Then
                ' SCOPE_IDENTITY() and @@IDENTITY both read LastIdentity, which an INSERT inside a
                ' called procedure overwrites. SQL Server limits SCOPE_IDENTITY() to the current
                ' scope.
                r.Add(L(If(t.Up = "SCOPE_IDENTITY", IdentityLiteral(), If(t.Up = "ERROR_NUMBER", LastErrorNumber.ToString(), SqlLiteral(If(t.Up = "HOST_NAME", HostName, LastErrorMessage))))))
                i += 2
            Else
                r.Add(t)
            End If
        End While
        Return r
    End Function

    ''' <summary>@@IDENTITY and SCOPE_IDENTITY() are numeric(38,0) in SQL Server.</summary>
    Private Function IdentityLiteral() As String
        Return "CAST(" & SqlLiteral(LastIdentity) & " AS DECIMAL(38,0))"
    End Function

    Public Shared Function SqlLiteral(v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
        Dim inv = CultureInfo.InvariantCulture
        If TypeOf v Is String Then Return "'" & DirectCast(v, String).Replace("'", "''") & "'"
        If TypeOf v Is Boolean Then Return If(DirectCast(v, Boolean), "1", "0")
        If TypeOf v Is Date Then Return "TIMESTAMP'" & DirectCast(v, Date).ToString("yyyy-MM-dd HH:mm:ss.ffffff", inv) & "'"
        If TypeOf v Is DateTimeOffset Then Return "'" & DirectCast(v, DateTimeOffset).DateTime.ToString("yyyy-MM-dd HH:mm:ss.ffffff", inv) & "'"
        If TypeOf v Is TimeSpan Then
            Dim ts = DirectCast(v, TimeSpan)
            Return String.Format(inv, "'{0}{1}:{2:00}:{3:00}.{4:000}'", If(ts < TimeSpan.Zero, "-", ""), Math.Abs(CLng(Math.Truncate(ts.TotalHours))), Math.Abs(ts.Minutes), Math.Abs(ts.Seconds), Math.Abs(ts.Milliseconds))
        End If
        If TypeOf v Is Guid Then Return "'" & v.ToString().ToUpperInvariant() & "'"
        If TypeOf v Is Byte() Then Return "X'" & BitConverter.ToString(DirectCast(v, Byte())).Replace("-", "") & "'"
        If TypeOf v Is Double OrElse TypeOf v Is Single Then
            Dim d = Convert.ToDouble(v)
            If Double.IsNaN(d) OrElse Double.IsInfinity(d) Then Return "NULL"
            Return d.ToString("R", inv)
        End If
        If TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(Nothing, inv)
        Return "'" & v.ToString().Replace("'", "''") & "'"
    End Function

    Private Function Evaluate(expr As List(Of Token)) As Object
        If expr.Count = 0 Then Return DBNull.Value
        Using cmd As New MySqlCommand("SELECT " & Translator.Translate(Substitute(expr)), Db)
            Dim v = cmd.ExecuteScalar()
            Return If(v, DBNull.Value)
        End Using
    End Function

    Private Function Condition(cond As List(Of Token)) As Boolean
        Using cmd As New MySqlCommand("SELECT CASE WHEN " & Translator.Translate(Substitute(cond)) & " THEN 1 ELSE 0 END", Db)
            Return Convert.ToInt32(cmd.ExecuteScalar()) = 1
        End Using
    End Function

    ''' <summary>SELECT @a = x, @b = y FROM ...: sets the variables from the last row, returns no rows.</summary>
    Private Sub AssignSelect(s As List(Of Token))
        Dim fromAt = s.Count, d = 0
        For i = 1 To s.Count - 1
            If s(i).IsOp("(") Then d += 1
            If s(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso s(i).Up = "FROM" Then fromAt = i : Exit For
        Next
        Dim items = SplitTop(s, 1, fromAt - 1)
        Dim names As New List(Of String)
        Dim q As New List(Of Token) From {s(0)}
        For k = 0 To items.Count - 1
            If k > 0 Then q.Add(New Token(TK.Op, ","))
            names.Add(items(k)(0).Text)
            q.AddRange(Slice(items(k), 2))
        Next
        q.AddRange(Slice(s, fromAt))
        Using cmd As New MySqlCommand(Translator.Translate(Substitute(q)), Db)
            Using rdr = cmd.ExecuteReader()
                Dim rows = 0
                While rdr.Read()
                    rows += 1
                    For k = 0 To names.Count - 1
                        Vars(names(k)) = rdr.GetValue(k)
                    Next
                End While
                LastRowCount = rows
            End Using
        End Using
    End Sub

    ''' <summary>EXEC proc args / EXEC (string) / EXEC @rc = proc.</summary>
    Private Sub ExecStatement(s As List(Of Token))
        Dim i = 1
        Dim keepSet = KeepSetOptions()
        If s.Count > 1 AndAlso s(1).IsOp("(") Then
            Try
                RunText(Convert.ToString(Evaluate(Slice(s, 2, TSql.FindClose(s, 1) - 2))))
            Finally
                keepSet()
            End Try
            Return
        End If
        Dim target As String = Nothing
        If s.Count > 3 AndAlso s(1).Text.StartsWith("@") AndAlso s(2).IsOp("=") Then target = s(1).Text : i = 3
        Dim nameEnd = AfterNameIndex(s, i)
        Dim name = NormalName(TSql.Render(Slice(s, i, nameEnd - i)))
        Dim params As New List(Of KeyValuePair(Of String, Object))
        For Each a In SplitTop(s, nameEnd, s.Count - 1)
            If a.Count = 0 Then Continue For
            a = a.Where(Function(t) t.Up <> "OUTPUT" AndAlso t.Up <> "OUT").ToList()
            If a.Count > 2 AndAlso a(0).Text.StartsWith("@") AndAlso a(1).IsOp("=") Then
                params.Add(New KeyValuePair(Of String, Object)(a(0).Text, Evaluate(Slice(a, 2))))
            Else
                params.Add(New KeyValuePair(Of String, Object)("", Evaluate(a)))
            End If
        Next
        Dim keepReturn = ReturnValue
        ReturnValue = 0
        InProc += 1
        Try
            If name = "sp_executesql" Then
                Dim keep = Vars
                Vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For k = 2 To params.Count - 1
                    Vars(params(k).Key) = params(k).Value
                Next
                Try
                    RunText(Convert.ToString(params(0).Value))
                Finally
                    Vars = keep
                End Try
            Else
                CallNamed(name, params)
            End If
        Finally
            InProc -= 1
            keepSet()
        End Try
        If target IsNot Nothing Then Vars(target) = ReturnValue
        ReturnValue = keepReturn
    End Sub

    ''' <summary>
    ''' SET options (NOCOUNT, FMTONLY, NO_BROWSETABLE) set inside a procedure, sp_executesql or EXEC (string)
    ''' last until it returns, as in SQL Server: SqlClient puts SET FMTONLY ON into the sp_executesql text of
    ''' a parameterized command read for its schema and sends no SET FMTONLY OFF after it.
    ''' Returns what puts the caller's options back.
    ''' </summary>
    Private Function KeepSetOptions() As Action
        Dim noCountWas = NoCount, fmtOnlyWas = FmtOnly, browseWas = BrowseMode
        Return Sub()
                   NoCount = noCountWas : FmtOnly = fmtOnlyWas : BrowseMode = browseWas
               End Sub
    End Function

    ''' <summary>A table-valued parameter becomes a temporary table shaped by its CREATE TYPE ... AS TABLE.</summary>
    Private Sub MaterializeTable(pname As String, tv As TableValue, typeName As String)
        Dim def As String
        Using cmd As New MySqlCommand("SELECT definition FROM mssql_meta.procs WHERE db = LOWER(DATABASE()) AND name = @n AND kind = 'TT'", Db)
            cmd.Parameters.AddWithValue("@n", NormalName(typeName))
            def = TryCast(cmd.ExecuteScalar(), String)
        End Using
        If def Is Nothing Then Throw New SqlError(2715, String.Format("Column, parameter, or variable {0}: Cannot find data type {1}.", pname, typeName))
        Dim toks = TSql.Lex(def)
        Dim open = toks.FindIndex(Function(t) t.IsOp("("))
        Dim table = "#tvp_" & pname.TrimStart("@"c)
        Dim create As New List(Of Token) From {New Token(TK.Word, "CREATE"), New Token(TK.Word, "TABLE"), New Token(TK.Word, table)}
        create.AddRange(TSql.Slice(toks, open))
        Catalog.Exec(Db, "DROP TEMPORARY TABLE IF EXISTS " & QuoteName(table))
        Catalog.Exec(Db, Translator.Translate(create))
        For Each row In tv.Rows
            Catalog.Exec(Db, "INSERT INTO " & QuoteName(table) & " VALUES (" & String.Join(",", row.Select(Function(v) SqlLiteral(v))) & ")")
        Next
        tv.TableName = table
    End Sub

    ' ---- MariaDB ----

    ''' <summary>Runs translated SQL and sends what it returns as TDS result sets and DONE tokens.</summary>
    Private Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"

    Private Sub Execute(sql As String, sendResults As Boolean, Optional verb As String = "")
        LastSql = sql
        If Trace Then Console.WriteLine("[" & CurrentDatabase & "] " & sql)
        Using cmd As New MySqlCommand(sql, Db)
            cmd.CommandTimeout = 0
            Using rdr = cmd.ExecuteReader()
                Dim hadRows = False
                Do
                    If rdr.FieldCount > 0 Then
                        hadRows = True
                        Dim cols = Columns(rdr)
                        Dim count As Long = 0
                        If sendResults Then WriteColumns(cols)
                        If Not FmtOnly Then
                            Dim values(cols.Count - 1) As Object
                            While rdr.Read()
                                For c = 0 To cols.Count - 1
                                    values(c) = ReadValue(rdr, c)
                                Next
                                If sendResults Then WriteRow(cols, values)
                                count += 1
                            End While
                        End If
                        LastRowCount = count
                        If sendResults Then WriteDone(DoneToken, If(NoCount, 1, &H11), &HC1, count)
                    End If
                Loop While rdr.NextResult()
                rdr.Close()
                If Not hadRows Then
                    Dim affected = Math.Max(0, rdr.RecordsAffected)
                    LastRowCount = affected
                    If verb = "INSERT" AndAlso cmd.LastInsertedId > 0 Then LastIdentity = cmd.LastInsertedId + Math.Max(0, affected - 1)
                    If sendResults AndAlso (verb = "INSERT" OrElse verb = "UPDATE" OrElse verb = "DELETE" OrElse verb = "MERGE") Then
                        WriteDone(DoneToken, If(NoCount, 1, &H11), If(verb = "INSERT", &HC3, If(verb = "DELETE", &HC4, &HC5)), affected)
                    End If
                End If
            End Using
        End Using
    End Sub

    Private Function ReadValue(rdr As MySqlDataReader, c As Integer) As Object
        If rdr.IsDBNull(c) Then Return DBNull.Value
        Try
            Return rdr.GetValue(c)
        Catch ex As FormatException
            Return rdr.GetString(c)
        End Try
    End Function

    Private Function Columns(rdr As MySqlDataReader) As List(Of TdsColumn)
        Dim schema = rdr.GetSchemaTable()
        Dim cols As New List(Of TdsColumn)
        For i = 0 To rdr.FieldCount - 1
            Dim row = schema.Rows(i)
            Dim c As New TdsColumn With {.Name = rdr.GetName(i), .ClrType = rdr.GetFieldType(i)}
            c.Size = IntOf(row("ColumnSize"))
            c.Precision = IntOf(row("NumericPrecision"))
            c.Scale = IntOf(row("NumericScale"))
            c.Nullable = Not (TypeOf row("AllowDBNull") Is Boolean) OrElse CBool(row("AllowDBNull"))
            c.Identity = TypeOf row("IsAutoIncrement") Is Boolean AndAlso CBool(row("IsAutoIncrement"))
            c.IsKey = TypeOf row("IsKey") Is Boolean AndAlso CBool(row("IsKey"))
            c.BaseTable = If(TryCast(row("BaseTableName"), String), "")
            c.BaseColumn = If(TryCast(row("BaseColumnName"), String), "")
            If c.ClrType Is GetType(String) AndAlso c.Size > 4000 Then c.Size = -1
            If c.ClrType Is GetType(Byte()) AndAlso c.Size > 8000 Then c.Size = -1
            cols.Add(c)
        Next
        Return cols
    End Function

    Private Shared Function IntOf(v As Object) As Integer
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        Dim l = Convert.ToInt64(v)
        Return CInt(Math.Min(Integer.MaxValue, l))
    End Function

    ''' <summary>MariaDB's error as the SqlException number SQL Server gives for it.</summary>
    Private Function MapError(ex As MySqlException) As SqlError
        Dim m = ex.Message
        Dim q = Regex.Match(m, "`([^`]*)`")
        If Not q.Success Then q = Regex.Match(m, "'([^']*)'")
        Dim name = If(q.Success, q.Groups(1).Value, "")
        If name.Contains(".") AndAlso ex.Number = 1146 OrElse ex.Number = 1051 Then name = name.Substring(name.LastIndexOf("."c) + 1)
        Select Case ex.Number
            Case 1054 : Return New SqlError(207, String.Format("Invalid column name '{0}'.", name))
            Case 1146 : Return New SqlError(208, String.Format("Invalid object name '{0}'.", name))
            Case 1061 : Return New SqlError(1913, String.Format("The operation failed because an index or statistics with name '{0}' already exists.", name))
            Case 1050 : Return New SqlError(2714, String.Format("There is already an object named '{0}' in the database.", name))
            Case 1060 : Return New SqlError(2705, String.Format("Column names in each table must be unique. Column name '{0}' is specified more than once.", name))
            Case 1062 : Return New SqlError(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key. " & m)
            Case 1051 : Return New SqlError(3701, String.Format("Cannot drop the table '{0}', because it does not exist or you do not have permission.", name))
            Case 1091
                If m.IndexOf("COLUMN", StringComparison.OrdinalIgnoreCase) >= 0 Then Return New SqlError(4924, String.Format("ALTER TABLE DROP COLUMN failed because column '{0}' does not exist.", name))
                Return New SqlError(3701, String.Format("Cannot drop the index '{0}', because it does not exist or you do not have permission.", name))
            Case 1049 : Return New SqlError(911, String.Format("Database '{0}' does not exist. Make sure that the name is entered correctly.", name))
            Case 1007 : Return New SqlError(1801, String.Format("Database '{0}' already exists. Choose a different database name.", name))
            Case 1008 : Return New SqlError(3701, String.Format("Cannot drop the database '{0}', because it does not exist or you do not have permission.", name))
            Case 1048, 1364 : Return New SqlError(515, String.Format("Cannot insert the value NULL into column '{0}'; column does not allow nulls.", name))
            Case 1451, 1452 : Return New SqlError(547, "The statement conflicted with a FOREIGN KEY constraint. " & m)
            Case 1406 : Return New SqlError(8152, "String or binary data would be truncated.")
            Case 1305 : Return New SqlError(4121, "Cannot find the object or user-defined function: " & m)
            Case 1213 : Return New SqlError(1205, "Transaction was deadlocked. " & m, 13)
            Case 1205 : Return New SqlError(1222, "Lock request time out period exceeded.")
            Case 1292, 1366, 1265 : Return New SqlError(245, "Conversion failed. " & m)
            Case 1064, 1149 : Return New SqlError(102, "Incorrect syntax: " & m, 15)
            ' A MariaDB error with no mapping keeps MariaDB's text under number 50000. SQL Server
            ' uses that number only for ad hoc RAISERROR messages.
            Case Else : Return New SqlError(50000, m)
        End Select
    End Function

    ' ---- databases and objects ----

    Private Sub UseDatabase(name As String)
        If Not Catalog.DatabaseExists(Db, name) Then Throw New SqlError(911, String.Format("Database '{0}' does not exist. Make sure that the name is entered correctly.", name))
        Catalog.Exec(Db, "USE " & QuoteName(name))
        Dim old = CurrentDatabase
        CurrentDatabase = name
        WriteEnvDatabase(name, old)
    End Sub

    Private Sub CreateDatabase(name As String)
        If Catalog.DatabaseExists(Db, name) Then Throw New SqlError(1801, String.Format("Database '{0}' already exists. Choose a different database name.", name))
        Catalog.Exec(Db, "CREATE DATABASE " & QuoteName(name) & " CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci")
        Catalog.RememberName(Db, name)
    End Sub

    Private Sub DropDatabases(s As List(Of Token))
        Dim ifExists = UpAt(s, 2) = "IF"
        For Each part In SplitTop(s, If(ifExists, 4, 2), s.Count - 1)
            Dim name = part(0).Text
            If Not Catalog.DatabaseExists(Db, name) Then
                If ifExists Then Continue For
                Throw New SqlError(3701, String.Format("Cannot drop the database '{0}', because it does not exist or you do not have permission.", name))
            End If
            ' Dropping the database in use is allowed here and leaves CurrentDatabase empty. SQL
            ' Server refuses with error 3702 while the database is in use.
            Catalog.Exec(Db, "DROP DATABASE " & QuoteName(name))
            Catalog.ForgetDatabase(Db, name)
            If String.Equals(CurrentDatabase, name, StringComparison.OrdinalIgnoreCase) Then CurrentDatabase = ""
        Next
    End Sub

    Private Sub DefineProcedure(s As List(Of Token))
        Dim isAlter = s(0).Up = "ALTER" OrElse UpAt(s, 1) = "OR"
        Dim k = If(UpAt(s, 1) = "OR", 3, 1)
        Dim kind = s(k).Up
        Dim nameEnd = AfterNameIndex(s, k + 1)
        Dim name = NormalName(TSql.Render(Slice(s, k + 1, nameEnd - k - 1)))
        If kind = "VIEW" Then Return
        If kind = "TRIGGER" Then Throw New SqlError(50000, "Triggers are not handled by the SQL Server stand-in.")
        ' Keep the text as written: the original statement from its first token on.
        If kind = "FUNCTION" Then CreateMariaFunction(s, name, Db)
        ' Functions are always stored with replace set, so CREATE FUNCTION over an existing name
        ' overwrites it. SQL Server raises error 2714 unless ALTER or CREATE OR ALTER is used.
        StoreObject(name, If(kind = "FUNCTION", "FN", "P"), TSql.Render(s), isAlter OrElse kind = "FUNCTION")
    End Sub

    ''' <summary>A scalar function whose body is RETURN expression becomes a MariaDB function.</summary>
    Private Shared Sub CreateMariaFunction(s As List(Of Token), name As String, conn As MySqlConnection)
        Dim open = s.FindIndex(Function(t) t.IsOp("("))
        Dim close = TSql.FindClose(s, open)
        Dim ps As New List(Of String)
        Dim body = s.FindIndex(close, Function(t) t.Up = "RETURN")
        Dim returnsAt = s.FindIndex(close, Function(t) t.Up = "RETURNS")
        If body < 0 OrElse returnsAt < 0 Then Return
        Dim retType = s(returnsAt + 1)
        Dim args As New List(Of String)
        Dim renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each p In SplitTop(s, open + 1, close - 1)
            If p.Count < 2 Then Continue For
            Dim pn = "p_" & p(0).Text.TrimStart("@"c)
            renamed(p(0).Text) = pn
            Dim targs = If(p.Count > 3 AndAlso p(2).IsOp("("), p(3).Text, "")
            args.Add(pn & " " & Translator.ColumnType(p(1).Text, targs))
        Next
        Dim expr = Slice(s, body + 1).TakeWhile(Function(t) t.Up <> "END").Select(Function(t) If(renamed.ContainsKey(t.Text), New Token(TK.Word, renamed(t.Text)), t)).ToList()
        Dim sql = "CREATE OR REPLACE FUNCTION " & QuoteName(name) & "(" & String.Join(", ", args) & ") RETURNS " & Translator.ColumnType(retType.Text, "") &
                  " DETERMINISTIC RETURN " & Translator.Translate(expr)
        Catalog.Exec(conn, sql)
    End Sub

    Private Sub StoreObject(name As String, kind As String, definition As String, replace As Boolean)
        Using cmd As New MySqlCommand("SELECT COUNT(*) FROM mssql_meta.procs WHERE db = LOWER(DATABASE()) AND name = @n", Db)
            cmd.Parameters.AddWithValue("@n", name)
            If CInt(cmd.ExecuteScalar()) > 0 AndAlso Not replace Then Throw New SqlError(2714, String.Format("There is already an object named '{0}' in the database.", name))
        End Using
        Using cmd As New MySqlCommand("REPLACE INTO mssql_meta.procs (db, name, kind, definition) VALUES (LOWER(DATABASE()), @n, @k, @d)", Db)
            cmd.Parameters.AddWithValue("@n", name)
            cmd.Parameters.AddWithValue("@k", kind)
            cmd.Parameters.AddWithValue("@d", definition)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub DropObject(s As List(Of Token))
        Dim ifExists = UpAt(s, 2) = "IF"
        Dim kind = s(1).Up
        For Each part In SplitTop(s, If(ifExists, 4, 2), s.Count - 1)
            Dim name = NormalName(TSql.Render(part))
            Using cmd As New MySqlCommand("DELETE FROM mssql_meta.procs WHERE db = LOWER(DATABASE()) AND name = @n", Db)
                cmd.Parameters.AddWithValue("@n", name)
                If cmd.ExecuteNonQuery() = 0 AndAlso Not ifExists Then
                    Throw New SqlError(3701, String.Format("Cannot drop the {0} '{1}', because it does not exist or you do not have permission.", kind.ToLowerInvariant(), name))
                End If
            End Using
            If kind = "FUNCTION" Then Catalog.Exec(Db, "DROP FUNCTION IF EXISTS " & QuoteName(name))
        Next
    End Sub

End Class
