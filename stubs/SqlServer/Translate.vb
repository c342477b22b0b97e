' Stands for SQL Server's T-SQL dialect: rewrites one T-SQL statement into MariaDB's (names and
' system views, functions, TOP, CREATE/ALTER TABLE with T-SQL types, indexes, table hints).

Public Module Translator

    Private ReadOnly Hints As New HashSet(Of String)({"NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX",
        "PAGLOCK", "READPAST", "XLOCK", "READCOMMITTED", "REPEATABLEREAD", "SERIALIZABLE", "NOWAIT"})

    Public Function Translate(s As List(Of Token)) As String
        s = RewriteNames(s)
        Dim f = UpAt(s, 0), k = UpAt(s, 1)
        If f = "CREATE" AndAlso k = "TABLE" Then
            s = RewriteCreateTable(s)
        ElseIf f = "ALTER" AndAlso k = "TABLE" Then
            s = RewriteAlterTable(s)
        ElseIf f = "CREATE" AndAlso s.Any(Function(t) t.Up = "INDEX") AndAlso s.Take(5).Any(Function(t) t.Up = "INDEX") Then
            s = RewriteCreateIndex(s)
        ElseIf f = "DROP" AndAlso k = "INDEX" AndAlso s.Count >= 5 AndAlso s(3).IsOp(".") Then
            s = New List(Of Token) From {s(0), s(1), s(4), L("ON"), s(2)}
        End If
        s = ForXmlPath(s)
        s = ConcatPass(s)
        s = RewriteFunctionCalls(s)
        s = RewriteTop(s)
        s = RemoveHints(s)
        If f = "DELETE" AndAlso UpAt(s, 1) <> "FROM" AndAlso TopIndex(s, "FROM") < 0 Then s.Insert(1, L("FROM"))
        If f = "UPDATE" Then s = UpdateFrom(s)
        Return Render(s)
    End Function

    ' ---- names: [dbo]. prefixes, db..table, sys.* and INFORMATION_SCHEMA.* views ----

    Private Function IsDot(s As IList(Of Token), i As Integer) As Boolean
        Return i >= 0 AndAlso i < s.Count AndAlso s(i).IsOp(".")
    End Function

    Private Function IsNameAt(s As IList(Of Token), i As Integer) As Boolean
        Return i >= 0 AndAlso i < s.Count AndAlso s(i).IsName
    End Function

    Private Function NameIs(t As Token, name As String) As Boolean
        Return t.IsName AndAlso String.Equals(t.Text, name, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function RewriteNames(s As List(Of Token)) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0
        While i < s.Count
            If Not IsDot(s, i - 1) AndAlso IsNameAt(s, i) Then
                If IsDot(s, i + 1) AndAlso IsNameAt(s, i + 2) AndAlso IsDot(s, i + 3) AndAlso IsNameAt(s, i + 4) Then
                    If NameIs(s(i + 2), "sys") OrElse NameIs(s(i + 2), "INFORMATION_SCHEMA") Then
                        i = AddView(r, s, i + 5, s(i).Text, s(i + 2).Text, s(i + 4).Text) : Continue While
                    ElseIf NameIs(s(i + 2), "dbo") Then
                        r.Add(s(i)) : r.Add(s(i + 1)) : r.Add(s(i + 4)) : i += 5 : Continue While
                    End If
                End If
                If IsDot(s, i + 1) AndAlso IsDot(s, i + 2) AndAlso IsNameAt(s, i + 3) Then
                    r.Add(s(i)) : r.Add(s(i + 1)) : r.Add(s(i + 3)) : i += 4 : Continue While
                End If
                If IsDot(s, i + 1) AndAlso IsNameAt(s, i + 2) Then
                    If NameIs(s(i), "sys") OrElse NameIs(s(i), "INFORMATION_SCHEMA") Then
                        i = AddView(r, s, i + 3, Nothing, s(i).Text, s(i + 2).Text) : Continue While
                    ElseIf NameIs(s(i), "dbo") Then
                        r.Add(s(i + 2)) : i += 3 : Continue While
                    End If
                End If
            End If
            r.Add(s(i)) : i += 1
        End While
        Return r
    End Function

    Private Function AddView(r As List(Of Token), s As List(Of Token), nextAt As Integer, db As String, schema As String, name As String) As Integer
        Dim where = If(db Is Nothing, "DATABASE()", "'" & db.Replace("'", "''") & "'")
        Dim hidden = "'" & String.Join("','", Catalog.HiddenSchemas) & "'"
        Dim sql As String = Nothing
        Dim tables = "SELECT TABLE_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS object_id, 1 AS schema_id, {1} AS type, {2} AS type_desc, " &
                     "CREATE_TIME AS create_date, IFNULL(UPDATE_TIME, CREATE_TIME) AS modify_date FROM information_schema.TABLES WHERE TABLE_SCHEMA = {0} AND TABLE_TYPE {3}"
        Dim procs = "SELECT name, CRC32(LOWER(name)) AS object_id, 1 AS schema_id, kind AS type, CASE kind WHEN 'P' THEN 'SQL_STORED_PROCEDURE' ELSE 'SQL_SCALAR_FUNCTION' END AS type_desc, " &
                    "NULL AS create_date, NULL AS modify_date FROM mssql_meta.procs WHERE db = LOWER({0}) AND kind <> 'TT'"
        Select Case schema.ToLowerInvariant() & "." & name.ToLowerInvariant()
            Case "sys.databases", "sys.sysdatabases"
                ' The state, state_desc and user_access_desc columns are fixed values and
                ' create_date is the current time. SQL Server's sys.databases instead reports each
                ' database's real state, access mode and creation date.
                sql = "SELECT IFNULL(d.display, s.SCHEMA_NAME) AS name, CRC32(s.SCHEMA_NAME) AS database_id, CRC32(s.SCHEMA_NAME) AS dbid, 0 AS state, 'ONLINE' AS state_desc, " &
                      "'MULTI_USER' AS user_access_desc, NOW() AS create_date FROM information_schema.SCHEMATA s LEFT JOIN mssql_meta.dbnames d ON d.name = s.SCHEMA_NAME " &
                      "WHERE s.SCHEMA_NAME NOT IN (" & hidden & ")"
            Case "sys.tables", "sys.sysobjects", "sys.objects", "sys.views", "sys.procedures"
                Dim n = name.ToLowerInvariant()
                Dim parts As New List(Of String)
                If n <> "views" AndAlso n <> "procedures" Then parts.Add(String.Format(tables, where, "'U'", "'USER_TABLE'", "= 'BASE TABLE'"))
                If n = "views" OrElse n = "objects" OrElse n = "sysobjects" Then parts.Add(String.Format(tables, where, "'V'", "'VIEW'", "= 'VIEW'"))
                If n = "procedures" OrElse n = "objects" OrElse n = "sysobjects" Then parts.Add(String.Format(procs, where))
                sql = String.Join(" UNION ALL ", parts)
                If n = "sysobjects" Then sql = "SELECT name, object_id AS id, type AS xtype, type, create_date AS crdate FROM (" & sql & ") o"
            Case "sys.columns", "sys.syscolumns"
                sql = "SELECT COLUMN_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS object_id, CRC32(LOWER(TABLE_NAME)) AS id, ORDINAL_POSITION AS column_id, " &
                      "CASE WHEN IS_NULLABLE = 'YES' THEN 1 ELSE 0 END AS is_nullable, CASE WHEN EXTRA LIKE '%auto_increment%' THEN 1 ELSE 0 END AS is_identity, " &
                      "CHARACTER_MAXIMUM_LENGTH AS max_length, DATA_TYPE AS type_name FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = " & where
            Case "sys.indexes", "sys.sysindexes"
                sql = "SELECT INDEX_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS object_id, CRC32(LOWER(TABLE_NAME)) AS id, CASE WHEN INDEX_NAME = 'PRIMARY' THEN 1 ELSE 0 END AS is_primary_key, " &
                      "CASE WHEN MAX(NON_UNIQUE) = 0 THEN 1 ELSE 0 END AS is_unique FROM information_schema.STATISTICS WHERE TABLE_SCHEMA = " & where & " GROUP BY TABLE_NAME, INDEX_NAME"
            Case "sys.types", "sys.table_types"
                sql = "SELECT name, CRC32(LOWER(name)) AS user_type_id, 1 AS is_user_defined, 1 AS is_table_type FROM mssql_meta.procs WHERE db = LOWER(" & where & ") AND kind = 'TT'"
            Case "sys.schemas"
                ' Only the one schema dbo is ever listed here. SQL Server's sys.schemas holds
                ' every schema of the database, including the built-in ones.
                sql = "SELECT 'dbo' AS name, 1 AS schema_id"
            Case "information_schema.tables"
                sql = "SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, CASE WHEN TABLE_TYPE = 'VIEW' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE " &
                      "FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & where
            Case "information_schema.columns"
                sql = "SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, COLUMN_DEFAULT, IS_NULLABLE, DATA_TYPE, " &
                      "CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = " & where
            Case "information_schema.routines"
                sql = "SELECT db AS ROUTINE_CATALOG, 'dbo' AS ROUTINE_SCHEMA, name AS ROUTINE_NAME, CASE kind WHEN 'P' THEN 'PROCEDURE' ELSE 'FUNCTION' END AS ROUTINE_TYPE " &
                      "FROM mssql_meta.procs WHERE db = LOWER(" & where & ") AND kind <> 'TT'"
            Case "information_schema.views"
                sql = "SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, VIEW_DEFINITION FROM information_schema.VIEWS WHERE TABLE_SCHEMA = " & where
            Case "information_schema.table_constraints"
                sql = "SELECT CONSTRAINT_SCHEMA AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, CONSTRAINT_NAME, TABLE_NAME, CONSTRAINT_TYPE FROM information_schema.TABLE_CONSTRAINTS WHERE TABLE_SCHEMA = " & where
        End Select
        If sql Is Nothing Then
            ' any other system view: MariaDB's own of that name
            r.Add(New Token(TK.Ident, schema)) : r.Add(New Token(TK.Op, ".")) : r.Add(New Token(TK.Ident, name))
            Return nextAt
        End If
        r.Add(L("(" & sql & ")"))
        Dim hasAlias = nextAt < s.Count AndAlso (s(nextAt).Kind = TK.Ident OrElse (s(nextAt).Kind = TK.Word AndAlso Not ClauseWordsOrStart(s(nextAt).Up)))
        If Not hasAlias Then r.Add(L("AS " & Quote(name)))
        Return nextAt
    End Function

    Private Function ClauseWordsOrStart(u As String) As Boolean
        Return {"WHERE", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "ON", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT",
                "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "FROM", "WITH", "AND", "OR", "END", "ELSE", "WHEN", "THEN", "OPTION", "IF", "BEGIN",
                "DROP", "CREATE", "ALTER", "EXEC", "EXECUTE", "PRINT", "RETURN", "DECLARE", "USE", "FOR"}.Contains(u)
    End Function

    ' ---- functions ----

    Public Function RewriteFunctionCalls(s As List(Of Token)) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0
        While i < s.Count
            Dim t = s(i)
            If t.Kind = TK.Word AndAlso i + 1 < s.Count AndAlso s(i + 1).IsOp("(") AndAlso Not IsDot(s, i - 1) Then
                Dim close = FindClose(s, i + 1)
                Dim args = SplitTop(s, i + 2, close - 1).Select(Function(a) RewriteFunctionCalls(a)).ToList()
                Dim repl = RewriteFunction(t.Up, args)
                If repl IsNot Nothing Then
                    r.AddRange(repl)
                    i = close + 1
                    Continue While
                End If
            ElseIf t.Kind = TK.Word AndAlso (t.Up = "CURRENT_TIMESTAMP") Then
                ' CURRENT_USER becomes the fixed string 'dbo' here. In SQL Server it returns the
                ' name of the current user.
                r.Add(L("NOW(3)")) : i += 1 : Continue While
            ElseIf t.Kind = TK.Word AndAlso t.Up = "CURRENT_USER" Then
                r.Add(L("'dbo'")) : i += 1 : Continue While
            End If
            r.Add(t) : i += 1
        End While
        Return r
    End Function

    Private Function FunctionCall(name As String, args As List(Of List(Of Token))) As List(Of Token)
        Dim r As New List(Of Token) From {L(name), New Token(TK.Op, "(")}
        For k = 0 To args.Count - 1
            If k > 0 Then r.Add(New Token(TK.Op, ","))
            r.AddRange(args(k))
        Next
        r.Add(New Token(TK.Op, ")"))
        Return r
    End Function

    Private Function Seq(ParamArray parts As Object()) As List(Of Token)
        Dim r As New List(Of Token)
        For Each p In parts
            If TypeOf p Is String Then r.Add(L(DirectCast(p, String))) Else r.AddRange(DirectCast(p, List(Of Token)))
        Next
        Return r
    End Function

    Private Function DatePartName(a As List(Of Token)) As String
        Dim p = If(a.Count > 0, a(0).Text.ToLowerInvariant(), "")
        Select Case p
            Case "year", "yy", "yyyy" : Return "YEAR"
            Case "quarter", "qq", "q" : Return "QUARTER"
            Case "month", "mm", "m" : Return "MONTH"
            Case "dayofyear", "dy", "y", "day", "dd", "d", "weekday", "dw", "w" : Return "DAY"
            Case "week", "wk", "ww" : Return "WEEK"
            Case "hour", "hh" : Return "HOUR"
            Case "minute", "mi", "n" : Return "MINUTE"
            Case "second", "ss", "s" : Return "SECOND"
            Case "millisecond", "ms" : Return "MILLISECOND"
            Case Else : Return p.ToUpperInvariant()
        End Select
    End Function

    Private Function RewriteFunction(name As String, a As List(Of List(Of Token))) As List(Of Token)
        Select Case name
            Case "GETDATE", "SYSDATETIME" : Return Seq("NOW(3)")
            Case "GETUTCDATE", "SYSUTCDATETIME" : Return Seq("UTC_TIMESTAMP(3)")
            Case "ISNULL" : Return FunctionCall("IFNULL", a)
            ' CHAR_LENGTH counts trailing spaces, while SQL Server's LEN leaves them out. For
            ' example, 'ab  ' gives 4 here and 2 in SQL Server.
            Case "LEN" : Return FunctionCall("CHAR_LENGTH", a)
            Case "DATALENGTH" : Return FunctionCall("OCTET_LENGTH", a)
            Case "NEWID" : Return Seq("UUID()")
            Case "CHARINDEX" : Return FunctionCall("LOCATE", a)
            Case "REPLICATE" : Return FunctionCall("REPEAT", a)
            Case "IIF" : Return FunctionCall("IF", a)
            ' The pattern accepts only plain signed decimals with an optional exponent. SQL
            ' Server's ISNUMERIC also returns 1 for some other strings, such as a lone currency
            ' sign.
            Case "ISNUMERIC"
                If a.Count <> 1 Then Return Nothing
                Return Seq("(CAST(", a(0), " AS CHAR) REGEXP '^ *[-+]?[0-9]*[.]?[0-9]+([eE][-+]?[0-9]+)? *$')")
            Case "DB_NAME" : Return Seq("DATABASE()")
            ' These functions return the fixed 'dbo'. SQL Server returns the actual database user
            ' or login name of the caller.
            Case "USER_NAME", "SUSER_SNAME", "SUSER_NAME" : Return Seq("'dbo'")
            Case "OBJECT_ID"
                If a.Count = 0 OrElse a(0).Count <> 1 OrElse a(0)(0).Kind <> TK.Str Then Return Nothing
                Dim parts = Lex(a(0)(0).Text).Where(Function(t) t.IsName).Select(Function(t) t.Text).ToList()
                If parts.Count = 0 Then Return Seq("NULL")
                Dim obj = parts.Last().Replace("'", "''")
                Dim db = If(parts.Count >= 3, "'" & parts(0).Replace("'", "''") & "'", "DATABASE()")
                ' The id produced is a CRC32 of the lower-cased object name, matching the
                ' object_id values that AddView builds. SQL Server's OBJECT_ID returns the
                ' object's real catalog id instead.
                Return Seq(String.Format("(SELECT CRC32(LOWER(n)) FROM (SELECT TABLE_NAME AS n FROM information_schema.TABLES WHERE TABLE_SCHEMA = {0} AND TABLE_NAME = '{1}' " &
                                         "UNION ALL SELECT name FROM mssql_meta.procs WHERE db = LOWER({0}) AND name = LOWER('{1}')) q LIMIT 1)", db, obj))
            Case "DATEADD"
                If a.Count <> 3 Then Return Nothing
                Dim unit = DatePartName(a(0))
                If unit = "MILLISECOND" Then Return Seq("DATE_ADD(", a(2), ", INTERVAL (", a(1), ") * 1000 MICROSECOND)")
                Return Seq("DATE_ADD(", a(2), ", INTERVAL (", a(1), ") " & unit & ")")
            Case "DATEDIFF"
                If a.Count <> 3 Then Return Nothing
                Select Case DatePartName(a(0))
                    Case "DAY" : Return Seq("DATEDIFF(", a(2), ",", a(1), ")")
                    Case "YEAR" : Return Seq("(YEAR(", a(2), ") - YEAR(", a(1), "))")
                    Case "MONTH" : Return Seq("((YEAR(", a(2), ") * 12 + MONTH(", a(2), ")) - (YEAR(", a(1), ") * 12 + MONTH(", a(1), ")))")
                    Case "MILLISECOND" : Return Seq("(TIMESTAMPDIFF(MICROSECOND,", a(1), ",", a(2), ") DIV 1000)")
                    ' TIMESTAMPDIFF counts whole elapsed units, but SQL Server's DATEDIFF counts
                    ' unit boundaries crossed. For example, HOUR from 10:59 to 11:01 gives 0 here
                    ' and 1 in SQL Server.
                    Case Else : Return Seq("TIMESTAMPDIFF(" & DatePartName(a(0)) & ",", a(1), ",", a(2), ")")
                End Select
            Case "DATEPART", "DATENAME"
                If a.Count <> 2 Then Return Nothing
                Dim p = a(0)(0).Text.ToLowerInvariant()
                If p = "weekday" OrElse p = "dw" OrElse p = "w" Then Return Seq(If(name = "DATENAME", "DAYNAME(", "DAYOFWEEK("), a(1), ")")
                If p = "dayofyear" OrElse p = "dy" OrElse p = "y" Then Return Seq("DAYOFYEAR(", a(1), ")")
                If name = "DATENAME" AndAlso DatePartName(a(0)) = "MONTH" Then Return Seq("MONTHNAME(", a(1), ")")
                If DatePartName(a(0)) = "MILLISECOND" Then Return Seq("(MICROSECOND(", a(1), ") DIV 1000)")
                Return Seq("EXTRACT(" & DatePartName(a(0)) & " FROM ", a(1), ")")
            Case "CONVERT", "TRY_CONVERT"
                If a.Count < 2 Then Return Nothing
                Dim target = a(0)
                Dim tname = If(target.Count > 0, target(0).Text.ToLowerInvariant(), "")
                Dim style = If(a.Count > 2 AndAlso a(2).Count = 1, a(2)(0).Text, "")
                If (tname.EndsWith("char")) AndAlso style <> "" Then
                    Dim fmt As String = Nothing
                    Select Case style
                        Case "120", "20" : fmt = "%Y-%m-%d %H:%i:%s"
                        Case "121", "21", "126" : fmt = "%Y-%m-%d %H:%i:%s.%f"
                        Case "102" : fmt = "%Y.%m.%d"
                        Case "112" : fmt = "%Y%m%d"
                        Case "108", "8" : fmt = "%H:%i:%s"
                        Case "23" : fmt = "%Y-%m-%d"
                        Case "104" : fmt = "%d.%m.%Y"
                        Case "103" : fmt = "%d/%m/%Y"
                        Case "101" : fmt = "%m/%d/%Y"
                        Case "111" : fmt = "%Y/%m/%d"
                    End Select
                    If fmt IsNot Nothing Then
                        Dim len = If(target.Count >= 4 AndAlso target(2).Kind = TK.Num, target(2).Text, "")
                        Dim body = Seq("DATE_FORMAT(", a(1), ",'" & fmt & "')")
                        Return If(len <> "", Seq("LEFT(", body, "," & len & ")"), body)
                    End If
                End If
                ' TRY_CONVERT and TRY_CAST get no handling of their own and become a plain CAST.
                ' In SQL Server they yield NULL on a failed conversion instead of raising an
                ' error.
                Return Seq("CAST(", a(1), " AS " & CastType(target) & ")")
            Case "CAST", "TRY_CAST"
                If a.Count <> 1 Then Return Nothing
                Dim e = a(0)
                Dim asAt = -1, d = 0
                For k = 0 To e.Count - 1
                    If e(k).IsOp("(") Then d += 1
                    If e(k).IsOp(")") Then d -= 1
                    If d = 0 AndAlso e(k).Up = "AS" Then asAt = k
                Next
                If asAt < 0 Then Return Nothing
                Return Seq("CAST(", Slice(e, 0, asAt), " AS " & CastType(Slice(e, asAt + 1)) & ")")
        End Select
        Return Nothing
    End Function

    Private Function TypeArgs(t As List(Of Token)) As String
        Dim o = t.FindIndex(Function(x) x.IsOp("("))
        If o < 0 Then Return ""
        Return String.Join("", t.Skip(o + 1).Take(FindClose(t, o) - o - 1).Select(Function(x) x.Text))
    End Function

    Public Function CastType(t As List(Of Token)) As String
        Dim n = If(t.Count > 0, t(0).Text.ToLowerInvariant(), "")
        Dim args = TypeArgs(t)
        Select Case n
            ' Casting to bit keeps the whole number here. SQL Server's cast to bit turns any
            ' nonzero value into 1.
            Case "int", "integer", "bigint", "smallint", "tinyint", "bit" : Return "SIGNED"
            Case "decimal", "numeric" : Return "DECIMAL(" & If(args = "", "18,0", args) & ")"
            Case "money" : Return "DECIMAL(19,4)"
            Case "smallmoney" : Return "DECIMAL(10,4)"
            Case "float", "real" : Return "DOUBLE"
            Case "datetime", "datetime2", "smalldatetime", "datetimeoffset" : Return "DATETIME(3)"
            Case "date" : Return "DATE"
            Case "time" : Return "TIME(3)"
            Case "varbinary", "binary", "image" : Return "BINARY"
            Case Else
                If args <> "" AndAlso args.ToLowerInvariant() <> "max" Then Return "CHAR(" & args & ")"
                ' A character type cast without a length gives an unbounded CHAR. SQL Server's
                ' CAST or CONVERT to varchar without a length defaults to 30 characters.
                Return "CHAR"
        End Select
    End Function

    ''' <summary>A T-SQL column type as MariaDB's, for CREATE and ALTER TABLE.</summary>
    Public Function ColumnType(n As String, args As String) As String
        Dim a = args.ToLowerInvariant()
        Dim size As Integer = 0
        Integer.TryParse(a.Split(","c)(0), size)
        Select Case n.ToLowerInvariant()
            Case "int", "integer" : Return "INT"
            Case "bigint" : Return "BIGINT"
            Case "smallint" : Return "SMALLINT"
            Case "tinyint" : Return "TINYINT UNSIGNED"
            Case "bit" : Return "TINYINT(1)"
            Case "decimal", "numeric" : Return "DECIMAL(" & If(a = "", "18,0", a) & ")"
            Case "money" : Return "DECIMAL(19,4)"
            Case "smallmoney" : Return "DECIMAL(10,4)"
            Case "float" : Return If(size > 0 AndAlso size <= 24, "FLOAT", "DOUBLE")
            Case "real" : Return "FLOAT"
            ' datetimeoffset loses its time-zone offset here, and datetime2 loses any precision
            ' beyond milliseconds. SQL Server keeps both.
            Case "datetime", "datetime2", "smalldatetime", "datetimeoffset" : Return "DATETIME(3)"
            Case "date" : Return "DATE"
            Case "time" : Return "TIME(3)"
            Case "uniqueidentifier" : Return "CHAR(36)"
            Case "image" : Return "LONGBLOB"
            Case "varbinary", "binary"
                If a = "max" OrElse size > 4000 Then Return "LONGBLOB"
                Return If(n.ToLowerInvariant() = "binary", "BINARY(", "VARBINARY(") & If(size = 0, 1, size) & ")"
            Case "text", "ntext", "xml", "sql_variant" : Return "LONGTEXT"
            Case "char", "nchar"
                If size = 0 Then size = 1
                Return If(size <= 255, "CHAR(" & size & ")", "TEXT")
            Case "varchar", "nvarchar", "sysname"
                If n.ToLowerInvariant() = "sysname" Then size = 128
                If a = "max" Then Return "LONGTEXT"
                If size = 0 Then size = 1
                Return If(size <= 255, "VARCHAR(" & size & ")", "TEXT")
            ' timestamp and rowversion become a date-time column that refreshes on update. In SQL
            ' Server they are an 8-byte binary counter, unique within the database.
            Case "timestamp", "rowversion" : Return "TIMESTAMP(6) NULL DEFAULT CURRENT_TIMESTAMP(6) ON UPDATE CURRENT_TIMESTAMP(6)"
            Case Else : Return n & If(a <> "", "(" & a & ")", "")
        End Select
    End Function

    ' ---- string concatenation with + ----

    Private ReadOnly NotOperand As New HashSet(Of String)({"SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "AS", "ON", "IN", "IS", "CASE", "WHEN",
        "THEN", "ELSE", "END", "LIKE", "BETWEEN", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "GROUP", "ORDER", "BY", "HAVING", "UNION",
        "ALL", "DISTINCT", "TOP", "INTO", "VALUES", "SET", "UPDATE", "INSERT", "DELETE", "EXISTS", "ASC", "DESC", "WITH", "FOR", "ESCAPE"})

    Private Function StartsOperand(s As List(Of Token), i As Integer) As Boolean
        If i >= s.Count OrElse IsDot(s, i - 1) Then Return False
        Dim t = s(i)
        If t.Kind = TK.Word Then Return Not NotOperand.Contains(t.Up)
        Return t.Kind <> TK.Op OrElse t.IsOp("(")
    End Function

    Private Function OperandEnd(s As List(Of Token), i As Integer) As Integer
        If s(i).IsOp("(") Then Return FindClose(s, i) + 1
        If s(i).Kind = TK.Word AndAlso i + 1 < s.Count AndAlso s(i + 1).IsOp("(") Then Return FindClose(s, i + 1) + 1
        Dim e = i + 1
        While e + 1 < s.Count AndAlso s(e).IsOp(".") AndAlso s(e + 1).IsName : e += 2 : End While
        Return e
    End Function

    Private Function IsText(op As List(Of Token)) As Boolean
        If op.Count = 1 AndAlso op(0).Kind = TK.Str Then Return True
        If op.Count > 2 AndAlso op(0).Up = "CONVERT" AndAlso op(2).IsName AndAlso op(2).Text.ToLowerInvariant().EndsWith("char") Then Return True
        If op.Count > 2 AndAlso op(0).Up = "CAST" Then
            Dim asAt = op.FindLastIndex(Function(t) t.Up = "AS")
            Return asAt > 0 AndAlso asAt + 1 < op.Count AndAlso op(asAt + 1).Text.ToLowerInvariant().EndsWith("char")
        End If
        Return False
    End Function

    ''' <summary>a + 'text' + b becomes CONCAT(a, 'text', b); other + stays arithmetic.</summary>
    Private Function ConcatPass(s As List(Of Token)) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0
        While i < s.Count
            If Not StartsOperand(s, i) Then r.Add(s(i)) : i += 1 : Continue While
            Dim ops As New List(Of List(Of Token))
            Dim j = i, e = i
            Do
                e = OperandEnd(s, j)
                Dim op = Slice(s, j, e - j)
                Dim open = op.FindIndex(Function(t) t.IsOp("("))
                If open >= 0 AndAlso op.Last().IsOp(")") Then
                    op = Slice(op, 0, open + 1).Concat(ConcatPass(Slice(op, open + 1, op.Count - open - 2))).Concat({op.Last()}).ToList()
                End If
                ops.Add(op)
                If e < s.Count AndAlso s(e).IsOp("+") AndAlso StartsOperand(s, e + 1) Then j = e + 1 Else Exit Do
            Loop
            If ops.Count > 1 AndAlso ops.Any(Function(o) IsText(o)) Then
                r.Add(New Token(TK.Word, "CONCAT")) : r.Add(New Token(TK.Op, "("))
                For k = 0 To ops.Count - 1
                    If k > 0 Then r.Add(New Token(TK.Op, ","))
                    r.AddRange(ops(k))
                Next
                r.Add(New Token(TK.Op, ")"))
            Else
                For k = 0 To ops.Count - 1
                    If k > 0 Then r.Add(New Token(TK.Op, "+"))
                    r.AddRange(ops(k))
                Next
            End If
            i = e
        End While
        Return r
    End Function

    ''' <summary>(SELECT x AS 'data()' FROM ... FOR XML PATH('')) becomes a GROUP_CONCAT subquery.</summary>
    Private Function ForXmlPath(s As List(Of Token)) As List(Of Token)
        Dim f = s.FindIndex(Function(t) t.Up = "FOR")
        While f >= 0 AndAlso f + 2 < s.Count
            If UpAt(s, f + 1) = "XML" AndAlso UpAt(s, f + 2) = "PATH" Then
                Dim pathClose = FindClose(s, f + 3)
                Dim open = f - 1, d = 0
                While open >= 0
                    If s(open).IsOp(")") Then d += 1
                    If s(open).IsOp("(") Then
                        If d = 0 Then Exit While
                        d -= 1
                    End If
                    open -= 1
                End While
                If open >= 0 AndAlso UpAt(s, open + 1) = "SELECT" Then
                    Dim fromAt = s.FindIndex(open + 2, Function(t) t.Up = "FROM")
                    Dim sep = "''"
                    Dim exprs As New List(Of List(Of Token))
                    For Each it In SplitTop(s, open + 2, fromAt - 1)
                        Dim asAt = it.FindLastIndex(Function(t) t.Up = "AS")
                        If asAt > 0 Then
                            If it(asAt + 1).Text = "data()" Then sep = "' '"
                            it = Slice(it, 0, asAt)
                        End If
                        exprs.Add(it)
                    Next
                    Dim agg As New List(Of Token) From {New Token(TK.Word, "GROUP_CONCAT"), New Token(TK.Op, "("), New Token(TK.Word, "CONCAT"), New Token(TK.Op, "(")}
                    For k = 0 To exprs.Count - 1
                        If k > 0 Then agg.Add(New Token(TK.Op, ","))
                        agg.AddRange(exprs(k))
                    Next
                    agg.Add(New Token(TK.Op, ")")) : agg.Add(L("SEPARATOR " & sep)) : agg.Add(New Token(TK.Op, ")"))
                    Dim tail = pathClose + 1
                    If tail < s.Count AndAlso s(tail).IsOp(",") AndAlso UpAt(s, tail + 1) = "TYPE" Then tail += 2
                    s = Slice(s, 0, open + 2).Concat(agg).Concat(Slice(s, fromAt, f - fromAt)).Concat(Slice(s, tail)).ToList()
                End If
            End If
            f = s.FindIndex(f + 1, Function(t) t.Up = "FOR")
        End While
        Return s
    End Function

    Private Function TopIndex(s As List(Of Token), word As String, Optional from As Integer = 0) As Integer
        Dim d = 0
        For i = from To s.Count - 1
            If s(i).IsOp("(") Then d += 1
            If s(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso s(i).Up = word Then Return i
        Next
        Return -1
    End Function

    ''' <summary>UPDATE x SET ... FROM a JOIN b ... WHERE becomes UPDATE a JOIN b ... SET x.col = ... WHERE.</summary>
    Private Function UpdateFrom(s As List(Of Token)) As List(Of Token)
        Dim setAt = TopIndex(s, "SET")
        If setAt < 0 Then Return s
        Dim fromAt = TopIndex(s, "FROM", setAt)
        If fromAt < 0 Then Return s
        Dim whereAt = TopIndex(s, "WHERE", fromAt)
        If whereAt < 0 Then whereAt = s.Count
        Dim target = Slice(s, 1, setAt - 1)
        Dim r As New List(Of Token) From {s(0)}
        r.AddRange(Slice(s, fromAt + 1, whereAt - fromAt - 1))
        r.Add(s(setAt))
        Dim items = SplitTop(s, setAt + 1, fromAt - 1)
        For k = 0 To items.Count - 1
            If k > 0 Then r.Add(New Token(TK.Op, ","))
            If items(k).Count > 1 AndAlso Not items(k)(1).IsOp(".") Then r.AddRange(target) : r.Add(New Token(TK.Op, "."))
            r.AddRange(items(k))
        Next
        r.AddRange(Slice(s, whereAt))
        Return r
    End Function

    ' ---- TOP n ----

    Private Function RewriteTop(s As List(Of Token)) As List(Of Token)
        Dim i = 1
        While i < s.Count
            Dim p = s(i - 1).Up
            If s(i).Up = "TOP" AndAlso (p = "SELECT" OrElse p = "DISTINCT" OrElse p = "ALL" OrElse p = "DELETE" OrElse p = "UPDATE") Then
                Dim n As List(Of Token)
                Dim k As Integer
                If i + 1 < s.Count AndAlso s(i + 1).IsOp("(") Then
                    Dim c = FindClose(s, i + 1)
                    n = Slice(s, i + 2, c - i - 2)
                    k = c + 1
                Else
                    n = Slice(s, i + 1, 1)
                    k = i + 2
                End If
                Dim percent = UpAt(s, k) = "PERCENT"
                If percent Then k += 1
                ' WITH TIES is dropped, so rows that tie with the last of the first n are cut off.
                ' SQL Server includes them.
                If UpAt(s, k) = "WITH" AndAlso UpAt(s, k + 1) = "TIES" Then k += 2
                s.RemoveRange(i, k - i)
                Dim d = 0, e = s.Count
                For j = i To s.Count - 1
                    If s(j).IsOp("(") Then d += 1
                    If s(j).IsOp(")") Then
                        If d = 0 Then e = j : Exit For
                        d -= 1
                    End If
                Next
                ' With PERCENT, TOP is removed and no LIMIT is added, so every row is returned.
                ' SQL Server returns only that share of the rows.
                If Not percent Then
                    s.Insert(e, L("LIMIT"))
                    s.InsertRange(e + 1, n)
                    ' MariaDB takes no LIMIT in an IN/ANY/ALL subquery: wrap it in a derived table
                    Dim open = i - 2
                    If e < s.Count AndAlso open >= 1 AndAlso s(open).IsOp("(") AndAlso {"IN", "ANY", "ALL", "SOME"}.Contains(s(open - 1).Up) Then
                        s.Insert(e + 1 + n.Count, L(") AS top_subquery"))
                        s.Insert(open + 1, L("SELECT * FROM ("))
                    End If
                End If
            End If
            i += 1
        End While
        Return s
    End Function

    Private Function RemoveHints(s As List(Of Token)) As List(Of Token)
        Dim i = 0
        While i < s.Count
            Dim at = i
            If s(i).Up = "WITH" AndAlso i + 1 < s.Count AndAlso s(i + 1).IsOp("(") Then at = i + 1
            If s(at).IsOp("(") AndAlso at + 1 < s.Count AndAlso Hints.Contains(s(at + 1).Up) Then
                Dim c = FindClose(s, at)
                If s.Skip(at + 1).Take(c - at - 1).All(Function(t) Hints.Contains(t.Up) OrElse t.IsOp(",")) Then
                    s.RemoveRange(i, c - i + 1)
                    Continue While
                End If
            End If
            i += 1
        End While
        Return s
    End Function

    ' ---- DDL ----

    ''' <summary>Index after a possibly dotted name that starts at i.</summary>
    Private Function AfterName(s As List(Of Token), i As Integer) As Integer
        While i < s.Count AndAlso s(i).IsName
            If IsDot(s, i + 1) Then i += 2 Else Return i + 1
        End While
        Return i
    End Function

    Private Function CleanConstraint(e As List(Of Token)) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0
        Dim closedList = False
        While i < e.Count
            Dim u = e(i).Up
            If u = "CLUSTERED" OrElse u = "NONCLUSTERED" Then i += 1 : Continue While
            If u = "WITH" AndAlso i + 1 < e.Count AndAlso e(i + 1).IsOp("(") Then i = FindClose(e, i + 1) + 1 : Continue While
            If u = "WITH" AndAlso (UpAt(e, i + 1) = "CHECK" OrElse UpAt(e, i + 1) = "NOCHECK") Then i += 2 : Continue While
            If u = "ON" AndAlso closedList AndAlso UpAt(e, i + 1) <> "DELETE" AndAlso UpAt(e, i + 1) <> "UPDATE" Then
                i += 2
                If i < e.Count AndAlso e(i).IsOp("(") Then i = FindClose(e, i) + 1
                Continue While
            End If
            If u = "NOT" AndAlso UpAt(e, i + 1) = "FOR" AndAlso UpAt(e, i + 2) = "REPLICATION" Then i += 3 : Continue While
            If e(i).IsOp("(") Then
                Dim c = FindClose(e, i)
                r.AddRange(Slice(e, i, c - i + 1))
                i = c + 1
                closedList = True
                Continue While
            End If
            r.Add(e(i)) : i += 1
        End While
        Return r
    End Function

    Private Function ColumnDef(e As List(Of Token), ByRef identity As String) As List(Of Token)
        Dim r As New List(Of Token) From {e(0)}
        Dim i = 1
        If i < e.Count AndAlso e(i).IsName AndAlso e(i).Up <> "AS" Then
            Dim typeName = e(i).Text
            i += 1
            If IsDot(e, i) AndAlso i + 1 < e.Count Then typeName = e(i + 1).Text : i += 2
            Dim args = ""
            If i < e.Count AndAlso e(i).IsOp("(") Then
                Dim c = FindClose(e, i)
                args = String.Join("", Slice(e, i + 1, c - i - 1).Select(Function(t) t.Text))
                i = c + 1
            End If
            r.Add(L(ColumnType(typeName, args)))
        End If
        While i < e.Count
            Dim u = e(i).Up
            Select Case u
                Case "IDENTITY"
                    r.Add(L("AUTO_INCREMENT"))
                    identity = e(0).Text
                    i += 1
                    If i < e.Count AndAlso e(i).IsOp("(") Then i = FindClose(e, i) + 1
                    Continue While
                Case "CONSTRAINT"
                    i += 2 : Continue While
                Case "COLLATE"
                    i += 2 : Continue While
                Case "ROWGUIDCOL", "SPARSE", "FILESTREAM", "CLUSTERED", "NONCLUSTERED"
                    i += 1 : Continue While
                Case "NOT"
                    If UpAt(e, i + 1) = "FOR" Then i += 3 : Continue While
                Case "DEFAULT"
                    r.Add(e(i)) : i += 1
                    If i < e.Count AndAlso e(i).IsOp("(") Then
                        Dim c = FindClose(e, i)
                        r.AddRange(Slice(e, i, c - i + 1))
                        i = c + 1
                    ElseIf i < e.Count Then
                        r.Add(e(i)) : i += 1
                    End If
                    Continue While
            End Select
            r.Add(e(i)) : i += 1
        End While
        Return r
    End Function

    Private Function RewriteCreateTable(s As List(Of Token)) As List(Of Token)
        Dim open = s.FindIndex(Function(t) t.IsOp("("))
        If open < 0 Then Return s
        Dim close = FindClose(s, open)
        Dim head = Slice(s, 0, open)
        If s.Count > 2 AndAlso s(2).Text.StartsWith("#") Then head.Insert(1, L("TEMPORARY"))
        Dim parts As New List(Of List(Of Token))
        Dim identity As String = Nothing
        For Each e In SplitTop(s, open + 1, close - 1)
            If e.Count = 0 Then Continue For
            Select Case e(0).Up
                Case "CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX", "KEY"
                    parts.Add(CleanConstraint(e))
                Case Else
                    parts.Add(ColumnDef(e, identity))
            End Select
        Next
        If identity IsNot Nothing Then
            Dim keyed = parts.Any(Function(p) (p.Any(Function(t) t.Up = "PRIMARY" OrElse t.Up = "UNIQUE")) AndAlso
                                              (p(0).Up = "CONSTRAINT" OrElse p(0).Up = "PRIMARY" OrElse p(0).Up = "UNIQUE" OrElse String.Equals(p(0).Text, identity, StringComparison.OrdinalIgnoreCase)) AndAlso
                                              p.Any(Function(t) t.IsName AndAlso String.Equals(t.Text, identity, StringComparison.OrdinalIgnoreCase)))
            If Not keyed Then parts.Add(New List(Of Token) From {L("KEY (" & Quote(identity) & ")")})
        End If
        Dim r = head
        r.Add(New Token(TK.Op, "("))
        For k = 0 To parts.Count - 1
            If k > 0 Then r.Add(New Token(TK.Op, ","))
            r.AddRange(parts(k))
        Next
        r.Add(New Token(TK.Op, ")"))
        r.Add(L("DEFAULT CHARSET=utf8mb4"))
        Return r
    End Function

    Private Function RewriteAlterTable(s As List(Of Token)) As List(Of Token)
        Dim a = AfterName(s, 2)
        Dim head = Slice(s, 0, a)
        If UpAt(s, a) = "WITH" AndAlso (UpAt(s, a + 1) = "CHECK" OrElse UpAt(s, a + 1) = "NOCHECK") Then s.RemoveRange(a, 2)
        Dim action = UpAt(s, a)
        Dim rest = Slice(s, a + 1)
        Dim r = head
        Select Case action
            Case "ADD"
                If UpAt(rest, 0) = "CONSTRAINT" AndAlso rest.Any(Function(t) t.Up = "DEFAULT") AndAlso rest.Any(Function(t) t.Up = "FOR") Then
                    Dim d = rest.FindIndex(Function(t) t.Up = "DEFAULT"), f = rest.FindLastIndex(Function(t) t.Up = "FOR")
                    r.Add(L("ALTER COLUMN")) : r.Add(rest(f + 1)) : r.Add(L("SET DEFAULT"))
                    r.AddRange(Slice(rest, d + 1, f - d - 1))
                    Return r
                End If
                If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"}.Contains(UpAt(rest, 0)) Then
                    r.Add(L("ADD")) : r.AddRange(CleanConstraint(rest))
                    Return r
                End If
                Dim identity As String = Nothing
                Dim cols = SplitTop(rest, 0, rest.Count - 1)
                For k = 0 To cols.Count - 1
                    If k > 0 Then r.Add(New Token(TK.Op, ","))
                    If UpAt(cols(k), 0) = "COLUMN" Then cols(k).RemoveAt(0)
                    r.Add(L("ADD COLUMN"))
                    r.AddRange(ColumnDef(cols(k), identity))
                Next
            Case "ALTER"
                If UpAt(rest, 0) = "COLUMN" Then rest.RemoveAt(0)
                Dim identity As String = Nothing
                r.Add(L("MODIFY COLUMN"))
                r.AddRange(ColumnDef(rest, identity))
            Case "DROP"
                If UpAt(rest, 0) = "CONSTRAINT" Then
                    Dim name = If(rest.Count > 1, rest(rest.Count - 1).Text, "")
                    ' Dropping a constraint whose name starts with DF becomes a no-op statement.
                    ' In SQL Server the default constraint is actually removed.
                    If name.StartsWith("DF", StringComparison.OrdinalIgnoreCase) Then Return New List(Of Token) From {L("DO 0")}
                    If name.StartsWith("PK", StringComparison.OrdinalIgnoreCase) Then r.Add(L("DROP PRIMARY KEY")) : Return r
                    r.Add(L("DROP CONSTRAINT")) : r.AddRange(Slice(rest, 1))
                    Return r
                End If
                If UpAt(rest, 0) = "COLUMN" Then rest.RemoveAt(0)
                Dim cols = SplitTop(rest, 0, rest.Count - 1)
                For k = 0 To cols.Count - 1
                    If k > 0 Then r.Add(New Token(TK.Op, ","))
                    r.Add(L("DROP COLUMN")) : r.AddRange(cols(k))
                Next
            Case "CHECK", "NOCHECK", "SET", "ENABLE", "DISABLE"
                ' These ALTER TABLE actions, such as enabling, disabling or checking constraints,
                ' become DO 0 and have no effect. SQL Server carries them out.
                Return New List(Of Token) From {L("DO 0")}
            Case Else
                Return s
        End Select
        Return r
    End Function

    Private Function RewriteCreateIndex(s As List(Of Token)) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0
        While i < s.Count
            Dim u = s(i).Up
            If u = "CLUSTERED" OrElse u = "NONCLUSTERED" Then i += 1 : Continue While
            r.Add(s(i))
            If s(i).IsOp("(") Then
                Dim c = FindClose(s, i)
                r.AddRange(Slice(s, i + 1, c - i))
                Exit While
            End If
            i += 1
        End While
        Return r
    End Function

End Module
