Imports BelvoDex.Data
Imports System.Data.SqlClient
Public Class SQLData
    ''' <summary>
    ''' Holds a connection string, which every SqlConnection built here uses as it stands.
    ''' </summary>
    Private _Database As String = ""
    ''' <summary>
    ''' Trans, Connection and Command belong to the instance and are reused by every RunQuery call
    ''' on it.
    ''' </summary>
    Private Trans As SqlTransaction
    Private Connection As SqlConnection
    Private Command As New SqlCommand
    ''' <summary>
    ''' Timeout in seconds for Create and GetTable; RunQuery takes its timeout from its argument or
    ''' from the "Timeout" registry value.
    ''' </summary>
    Public TimeOut As Integer = GetRegistryValue("TimeOut", 30, "Sql", "BelvoDex")
    Sub New(database As String)
        _Database = database
        Connection = New SqlConnection(_Database)
    End Sub
    Public Function Save(table As DataTable, Optional ReturnID As Boolean = True) As SqlTable
        If Debugger.IsAttached Then Debug.WriteLine("Data.Save: " & table.TableName & " ReturnID: " & ReturnID.ToString)
        Try
            Dim FieldsList As String = ""
            Dim nullField As String = ""
            ' Columns Id and Name give "Id, Name, ", trimmed to "Id, Name"; with no columns,
            ' Substring gets length -2 and throws, and the outer Catch wraps that.
            For Each column As DataColumn In table.Columns
                FieldsList &= column.ColumnName & ", "
            Next
            FieldsList = FieldsList.Substring(0, FieldsList.Length - 2)
            ' Loads only the schema of these columns, and SqlTable.GetRows also builds the insert,
            ' update and delete commands that Save needs.
            Dim savedTable As New SqlTable(_Database, table.TableName, True, FieldsList, "", "", True)
            For Each row As DataRow In table.Rows
                Try
                    ' ImportRow keeps each row's RowState, so Added, Modified and Deleted rows
                    ' become inserts, updates and deletes.
                    savedTable.ImportRow(row)
                Catch ex As NoNullAllowedException
                    ' Takes the column name between the first and last apostrophe, so "Column 'Id'
                    ' does not allow nulls." gives Id.
                    nullField = ex.Message.Substring(ex.Message.IndexOf("'") + 1, ex.Message.LastIndexOf("'") - (ex.Message.IndexOf("'") + 1))
                    If savedTable.Columns(nullField).AutoIncrement Then
                        ' An auto-increment column gets 0 so that the import passes; this writes
                        ' into the caller's own row, and the real identity is set later by
                        ' SqlTable's RowUpdated handler.
                        row(nullField) = 0
                        savedTable.ImportRow(row)
                    Else
                        Throw New DataException("Column '" & nullField & "' does not allow Null!", Nothing, ex)
                    End If
                End Try
            Next
            ' The returned table holds the saved rows, so callers can read back any captured IDs.
            savedTable.Save(ReturnID)
            Return savedTable
        Catch ex As Exception
            Throw New DataException("An unhandled error occured while saving disconnected table! ", Nothing, ex)
        End Try
    End Function
    ''' <summary>
    ''' RunQuery
    ''' </summary>
    ''' <param name="sql">SQL statement</param>
    ''' <param name="scalar">Query returns a scalar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RunQuery(sql As String, Optional scalar As Boolean = False, Optional useTransactions As Boolean = True, Optional commandTimeoutSeconds As Integer = Nothing) As Object
        If Debugger.IsAttached Then Debug.WriteLine("Data.SQL.RunQuery() " & IIf(scalar, " (ReturnValue)", "") & " sql: " & sql)
        Dim ReturnValue = ""
        Dim returnedValue As Object = Nothing
        ' An argument of 0 or Nothing falls back to GetRegistryValue("Timeout", 2160, ...).
        If commandTimeoutSeconds = Nothing Then commandTimeoutSeconds = GetRegistryValue("Timeout", 2160, "Sql", "BelvoDex")
        Try
            ' Command text, transaction and connection are assigned only when the connection is
            ' not open; the Finally below closes it after every attempt.
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
                If useTransactions Then Trans = Connection.BeginTransaction()
                Command.CommandText = sql
                If useTransactions Then Command.Transaction = Trans
                Command.Connection = Connection
            End If
            Try
                Command.CommandTimeout = commandTimeoutSeconds
                If Not scalar Then
                    Command.ExecuteNonQuery()
                Else
                    ' A non-scalar call returns Nothing; a scalar call returns the first column of
                    ' the first row.
                    returnedValue = Command.ExecuteScalar
                End If
                If useTransactions Then Trans.Commit()
                Return returnedValue
            Catch ex As SqlException
                ' SQL error 4208 is dropped: nothing is committed or rolled back here, the
                ' connection closes, and the function returns Nothing; any other SqlException is
                ' rethrown and wrapped by the outer Catch.
                Select Case ex.Number
                    Case 4208
                    Case Else
                        Throw ex
                End Select
            Catch ex As Exception
                ' Other failures are rolled back and wrapped twice, and since ReturnValue is ""
                ' both messages end in " []".
                If useTransactions Then Trans.Rollback()
                Throw New DataException("An unhandled error occured while running query", ReturnValue, ex)
            Finally
                Connection.Close()
            End Try
        Catch ex As Exception
            Throw New DataException("An unhandled error occured while initiating for running query(s)", ReturnValue, ex)
        End Try
    End Function
    Public Function Create(dataBaseName As String, scriptFile As String) As Boolean
        Dim cn As New SqlConnection(_Database)
        Try
            ' Replaces every "{DataBaseName}" in the script and sends the whole text as one
            ' command; the function returns True or throws, never False.
            Dim script = My.Computer.FileSystem.ReadAllText(scriptFile).Replace("{DataBaseName}", dataBaseName)
            Dim cmd As New SqlCommand With {.Connection = cn, .CommandText = script, .CommandTimeout = TimeOut}
            cn.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Throw New DataException("En error occured while creating SQL " & dataBaseName, Nothing, ex)
        Finally
            cn.Close()
        End Try
    End Function
    Public Function GetTable(sql As String, tableName As String, Optional schemaOnly As Boolean = False) As SqlTable
        Try
            ' This local shadows the Connection field; Fill and FillSchema open and close it
            ' themselves.
            Dim Connection As New SqlConnection(_Database)
            Dim SqlCommand As New SqlCommand(sql, Connection) With {.CommandTimeout = TimeOut}
            Dim Adapter As New SqlDataAdapter(SqlCommand)
            Dim resultTable As New SqlTable
            If Not schemaOnly Then
                Adapter.Fill(resultTable)
            Else
                ' Mapped FillSchema loads the columns and key information without any rows.
                Adapter.FillSchema(resultTable, SchemaType.Mapped)
            End If
            resultTable.TableName = tableName
            Return resultTable
        Catch ex As Exception
            Throw New DataException("An unhandled error occured while retrieving table! ", sql, ex)
        Finally
            Connection.Close()
        End Try
    End Function
End Class
Public Class DataException
    Inherits Exception
    Public Sub New(message As String, sql As String, InnerException As Exception)
        ' The SQL is appended in brackets: ("Failed", "SELECT 1", ex) gives "Failed [SELECT 1]",
        ' and Nothing gives "Failed []".
        MyBase.New(message & " [" & sql & "]", InnerException)
    End Sub
End Class
