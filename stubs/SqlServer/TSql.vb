' Stands for SQL Server's T-SQL language: reads a batch into statements and rewrites the T-SQL forms
' that BelvoDex sends into the MariaDB statements that do the same.
Imports System.Globalization

Public Enum TK
    Word
    Ident
    Str
    Num
    Op
    Lit
End Enum

Public Class Token
    Public Kind As TK
    Public Text As String
    Public Sub New(kind As TK, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub
    ''' <summary>The upper-case text of a bare word, else "".</summary>
    Public ReadOnly Property Up As String
        Get
            Return If(Kind = TK.Word, Text.ToUpperInvariant(), "")
        End Get
    End Property
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.Ident
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>A statement, or IF/WHILE/BEGIN..END/TRY..CATCH around statements.</summary>
Public Class SqlNode
    Public Kind As String           ' STMT, BLOCK, IF, WHILE, TRY, PROC
    Public Tokens As New List(Of Token)
    Public Cond As New List(Of Token)
    Public Children As New List(Of SqlNode)
    Public ThenNode As SqlNode
    Public ElseNode As SqlNode
    Public Text As String = ""
End Class

Public Module TSql

    Private ReadOnly StartWords As New HashSet(Of String)({"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "USE", "EXEC", "EXECUTE",
        "DECLARE", "SET", "IF", "BEGIN", "END", "ELSE", "WHILE", "PRINT", "RETURN", "TRUNCATE", "BACKUP", "RESTORE", "COMMIT", "ROLLBACK",
        "RAISERROR", "THROW", "GRANT", "DENY", "REVOKE", "BREAK", "CONTINUE", "MERGE", "DBCC", "SAVE", "CHECKPOINT"})

    ' Words MariaDB reserves that T-SQL leaves free as names: written quoted.
    Private ReadOnly MariaReserved As New HashSet(Of String)({"ACCESSIBLE", "ANALYZE", "CHANGE", "CONDITION", "DATABASES", "DIV", "DUAL", "EACH", "ELSEIF",
        "ENCLOSED", "ESCAPED", "EXIT", "EXPLAIN", "FLOAT4", "FLOAT8", "FORCE", "FULLTEXT", "HIGH_PRIORITY", "IGNORE", "INFILE", "INT1", "INT2", "INT3",
        "INT4", "INT8", "INTERVAL", "ITERATE", "KEYS", "LEAVE", "LINEAR", "LINES", "LOCK", "LONG", "LOOP", "LOW_PRIORITY", "MATCH",
        "MAXVALUE", "MOD", "MODIFIES", "NATURAL", "OPTIMIZE", "OPTIONALLY", "OUTFILE", "PURGE", "RANGE", "READS", "RELEASE", "RENAME",
        "REPEAT", "REQUIRE", "RESIGNAL", "RLIKE", "ROWS", "SCHEMAS", "SENSITIVE", "SEPARATOR", "SHOW", "SIGNAL", "SPATIAL", "SPECIFIC",
        "SQLEXCEPTION", "SQLSTATE", "SQLWARNING", "SSL", "STARTING", "STRAIGHT_JOIN", "TERMINATED", "UNDO", "UNLOCK", "UNSIGNED", "USAGE",
        "VARCHARACTER", "WRITE", "XOR", "ZEROFILL", "ROW", "RECURSIVE", "OVER", "WINDOW", "DELAYED", "RETURNING", "SLOW", "LIMIT"})

    Private ReadOnly ClauseWords As New HashSet(Of String)({"WHERE", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "ON", "GROUP", "ORDER",
        "HAVING", "UNION", "EXCEPT", "INTERSECT", "LIMIT", "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "FROM", "WITH", "AND", "OR", "INTO", "VALUES",
        "END", "ELSE", "WHEN", "THEN", "OPTION", "FOR"})

    ' ---- lexer ----

    Public Function Lex(sql As String) As List(Of Token)
        Dim r As New List(Of Token)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                ' The N prefix is dropped, so Unicode and non-Unicode literals become the same
                ' string token, unlike T-SQL, which types them differently.
                If c <> "'"c Then i += 1
                r.Add(New Token(TK.Str, ReadQuoted(sql, i, "'"c, "'"c)))
            ElseIf c = "["c Then
                r.Add(New Token(TK.Ident, ReadQuoted(sql, i, "["c, "]"c)))
            ElseIf c = """"c OrElse c = "`"c Then
                r.Add(New Token(TK.Ident, ReadQuoted(sql, i, c, c)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                Dim s = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".IndexOf(sql(i)) >= 0) : i += 1 : End While
                r.Add(New Token(TK.Word, sql.Substring(s, i - s)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim s = i
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                Else
                    While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                    End If
                End If
                r.Add(New Token(TK.Num, sql.Substring(s, i - s)))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "+=" OrElse two = "-=" OrElse two = "!<" OrElse two = "!>" Then
                    r.Add(New Token(TK.Op, two)) : i += 2
                Else
                    r.Add(New Token(TK.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Private Function ReadQuoted(sql As String, ByRef i As Integer, open As Char, close As Char) As String
        Dim sb As New StringBuilder()
        i += 1
        While i < sql.Length
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    sb.Append(close) : i += 2
                Else
                    i += 1
                    Return sb.ToString()
                End If
            Else
                sb.Append(sql(i)) : i += 1
            End If
        End While
        ' An unclosed quote runs to the end of the batch and is taken as it is, where SQL Server
        ' reports an unclosed quotation mark.
        Return sb.ToString()
    End Function

    ' ---- rendering ----

    Public Function Quote(name As String) As String
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    Public Function Render(toks As IList(Of Token)) As String
        Dim sb As New StringBuilder()
        Dim prev As Token = Nothing
        For Each t In toks
            Dim text As String
            Select Case t.Kind
                Case TK.Ident : text = Quote(t.Text)
                Case TK.Str : text = "'" & t.Text.Replace("'", "''") & "'"
                ' An odd number of hex digits gets a 0 appended, so 0x1 becomes X'10', whereas SQL
                ' Server pads on the left and reads 0x1 as 0x01.
                Case TK.Num : text = If(t.Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase), "X'" & t.Text.Substring(2) & If(t.Text.Length Mod 2 = 1, "0", "") & "'", t.Text)
                Case TK.Word
                    If t.Text.StartsWith("#") OrElse (MariaReserved.Contains(t.Up)) Then text = Quote(t.Text) Else text = t.Text
                Case Else : text = t.Text
            End Select
            If prev IsNot Nothing Then
                Dim glue = prev.IsOp(".") OrElse t.IsOp(".") OrElse t.IsOp(",") OrElse t.IsOp(")") OrElse prev.IsOp("(") OrElse
                           (t.IsOp("(") AndAlso (prev.Kind = TK.Word OrElse prev.Kind = TK.Lit) AndAlso Not ClauseWords.Contains(prev.Up) AndAlso prev.Up <> "IN" AndAlso prev.Up <> "AS")
                If Not glue Then sb.Append(" "c)
            End If
            sb.Append(text)
            prev = t
        Next
        Return sb.ToString()
    End Function

    ' ---- helpers ----

    Public Function L(text As String) As Token
        Return New Token(TK.Lit, text)
    End Function

    Public Function FindClose(s As IList(Of Token), open As Integer) As Integer
        Dim d = 0
        For i = open To s.Count - 1
            If s(i).IsOp("(") Then d += 1
            If s(i).IsOp(")") Then
                d -= 1
                If d = 0 Then Return i
            End If
        Next
        Return s.Count - 1
    End Function

    ''' <summary>The tokens from..to split at commas outside parentheses.</summary>
    Public Function SplitTop(s As IList(Of Token), from As Integer, [to] As Integer) As List(Of List(Of Token))
        Dim r As New List(Of List(Of Token))
        Dim cur As New List(Of Token)
        Dim d = 0
        For i = from To [to]
            Dim t = s(i)
            If t.IsOp("(") Then d += 1
            If t.IsOp(")") Then d -= 1
            If d = 0 AndAlso t.IsOp(",") Then
                r.Add(cur) : cur = New List(Of Token)
            Else
                cur.Add(t)
            End If
        Next
        If cur.Count > 0 OrElse r.Count > 0 Then r.Add(cur)
        Return r
    End Function

    Public Function Slice(s As IList(Of Token), from As Integer, Optional count As Integer = -1) As List(Of Token)
        If count < 0 Then count = s.Count - from
        Return s.Skip(from).Take(count).ToList()
    End Function

    Public Function UpAt(s As IList(Of Token), i As Integer) As String
        Return If(i >= 0 AndAlso i < s.Count, s(i).Up, "")
    End Function

    ' ---- parser ----

    Public Function Parse(sql As String) As List(Of SqlNode)
        Return Parse(Lex(sql))
    End Function

    Public Function Parse(toks As List(Of Token)) As List(Of SqlNode)
        Dim sql = ""
        Dim r As New List(Of SqlNode)
        Dim i = 0
        Do
            Dim n = ParseStatement(toks, i, sql)
            If n Is Nothing Then Exit Do
            r.Add(n)
        Loop
        Return r
    End Function

    Private Function ParseStatement(t As List(Of Token), ByRef i As Integer, sql As String) As SqlNode
        While i < t.Count AndAlso t(i).IsOp(";") : i += 1 : End While
        If i >= t.Count Then Return Nothing
        Dim w = t(i).Up
        ' When Parse meets a stray END or ELSE at the top level, it stops there, so the rest of
        ' the batch is dropped without the syntax error SQL Server gives.
        If w = "END" OrElse w = "ELSE" Then Return Nothing
        Select Case w
            Case "IF", "WHILE"
                Dim n As New SqlNode With {.Kind = w}
                i += 1
                Dim d = 0
                While i < t.Count
                    If t(i).IsOp("(") Then d += 1
                    If t(i).IsOp(")") Then d -= 1
                    If d = 0 AndAlso n.Cond.Count > 0 AndAlso StartWords.Contains(t(i).Up) Then Exit While
                    n.Cond.Add(t(i)) : i += 1
                End While
                n.ThenNode = ParseStatement(t, i, sql)
                While i < t.Count AndAlso t(i).IsOp(";") : i += 1 : End While
                If w = "IF" AndAlso UpAt(t, i) = "ELSE" Then
                    i += 1
                    n.ElseNode = ParseStatement(t, i, sql)
                End If
                Return n
            Case "BEGIN"
                Dim nx = UpAt(t, i + 1)
                If nx = "TRAN" OrElse nx = "TRANSACTION" OrElse nx = "DISTRIBUTED" Then Return Simple(t, i)
                If nx = "TRY" Then
                    Dim n As New SqlNode With {.Kind = "TRY"}
                    i += 2
                    n.ThenNode = Block(t, i, sql)
                    ' A missing END TRY or BEGIN CATCH is accepted, whereas T-SQL requires a TRY
                    ' block to be followed at once by its CATCH block.
                    If UpAt(t, i) = "TRY" Then i += 1
                    If UpAt(t, i) = "BEGIN" AndAlso UpAt(t, i + 1) = "CATCH" Then
                        i += 2
                        n.ElseNode = Block(t, i, sql)
                        If UpAt(t, i) = "CATCH" Then i += 1
                    End If
                    Return n
                End If
                i += 1
                Return Block(t, i, sql)
            Case "CREATE", "ALTER"
                Dim k = i + 1
                If UpAt(t, k) = "OR" Then k += 2
                Dim what = UpAt(t, k)
                If what = "PROCEDURE" OrElse what = "PROC" OrElse what = "FUNCTION" OrElse what = "TRIGGER" OrElse what = "VIEW" Then
                    Dim n As New SqlNode With {.Kind = If(what = "VIEW", "STMT", "PROC")}
                    ' The definition takes every remaining token of the batch, even when other
                    ' statements came before it, where SQL Server requires CREATE PROCEDURE,
                    ' FUNCTION, TRIGGER and VIEW to be first in their batch.
                    n.Tokens = Slice(t, i)
                    i = t.Count
                    Return n
                End If
        End Select
        Return Simple(t, i)
    End Function

    Private Function Block(t As List(Of Token), ByRef i As Integer, sql As String) As SqlNode
        Dim n As New SqlNode With {.Kind = "BLOCK"}
        Do
            Dim c = ParseStatement(t, i, sql)
            If c Is Nothing Then Exit Do
            n.Children.Add(c)
        Loop
        If UpAt(t, i) = "END" Then i += 1
        Return n
    End Function

    Private Function Simple(t As List(Of Token), ByRef i As Integer) As SqlNode
        Dim n As New SqlNode With {.Kind = "STMT"}
        Dim s = n.Tokens
        Dim d = 0, caseDepth = 0
        While i < t.Count
            Dim tok = t(i)
            If tok.IsOp("(") Then d += 1
            If tok.IsOp(")") Then d -= 1
            If d = 0 AndAlso tok.IsOp(";") Then i += 1 : Exit While
            If d = 0 AndAlso s.Count > 0 AndAlso tok.Kind = TK.Word Then
                Dim u = tok.Up
                If u = "CASE" Then
                    caseDepth += 1
                ElseIf u = "END" Then
                    If caseDepth = 0 Then Exit While
                    caseDepth -= 1
                ElseIf u = "ELSE" Then
                    If caseDepth = 0 Then Exit While
                ElseIf StartWords.Contains(u) AndAlso Not Continues(s, u) Then
                    Exit While
                End If
            End If
            s.Add(tok) : i += 1
        End While
        Return n
    End Function

    Private Function Continues(s As List(Of Token), u As String) As Boolean
        Dim f = s(0).Up, p = s(s.Count - 1).Up
        Select Case u
            Case "SELECT"
                If p = "UNION" OrElse p = "ALL" OrElse p = "EXCEPT" OrElse p = "INTERSECT" OrElse p = "AS" OrElse p = "FOR" OrElse f = "WITH" Then Return True
                If f = "INSERT" AndAlso Not s.Any(Function(x) x.Up = "VALUES" OrElse x.Up = "SELECT") Then Return True
            Case "SET"
                If f = "UPDATE" AndAlso Not s.Any(Function(x) x.Up = "SET") Then Return True
                If f = "ALTER" OrElse p = "DELETE" OrElse p = "UPDATE" Then Return True
            Case "UPDATE", "DELETE"
                Return p = "ON" OrElse p = "FOR"
            Case "DROP", "ALTER"
                Return f = "ALTER"
            Case "ROLLBACK"
                Return p = "WITH"
            Case "IF"
                Return {"TABLE", "PROCEDURE", "PROC", "VIEW", "INDEX", "FUNCTION", "DATABASE", "TYPE", "COLUMN", "CONSTRAINT", "TRIGGER"}.Contains(p)
            Case "EXEC", "EXECUTE"
                Return f = "INSERT"
        End Select
        Return False
    End Function

End Module
