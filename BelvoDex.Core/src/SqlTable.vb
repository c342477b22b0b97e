Imports BelvoDex.Data
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
''' <summary>
''' A DataTable that fills itself from SQL Server and writes its changes back through Adapter inside
''' one transaction.
''' </summary>
Public Class SqlTable
    Inherits DataTable
    ''' <summary>
    ''' Save and Adapter_RowUpdated share these, so the identity query runs on the connection and
    ''' transaction of the inserts.
    ''' </summary>
    Public Transaction As SqlTransaction
    Public Connection As SqlConnection
    ''' <summary>
    ''' Declared WithEvents so that Adapter_RowUpdated can capture the identity of each inserted
    ''' row.
    ''' </summary>
    Public WithEvents Adapter As New SqlDataAdapter
    Private ReturnID As Boolean = True
    Private GetIDCommand As New SqlCommand("SELECT @@IDENTITY")
    Public Database As String = ""
    Public Data As SQLData
    ''' <summary>
    ''' The last SELECT that loaded without error; Clone reloads from it, and LastSQL keeps a public
    ''' copy.
    ''' </summary>
    Private _SQL As String = String.Empty
    Public InitiatingSQL As String = String.Empty
    Public LastSQL As String = String.Empty
    ''' <summary>
    ''' Stays -1 until Save inserts rows with ReturnID on; after that it holds the last identity
    ''' read.
    ''' </summary>
    Public ID As Integer = -1
    Public TimeOut As Integer = GetRegistryValue("TimeOut", 30, "Sql", "BelvoDex")
    ''' <summary>
    ''' Creates a new Sql table 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        If Debugger.IsAttached Then Console.WriteLine("Core.SqlTable.New()")
    End Sub
    Public Sub New(database As String, TableName As String, Optional getRows As Boolean = True, Optional fields As String = "*", Optional filter As String = "", Optional sort As String = "", Optional schemaOnly As Boolean = False)
        PrepareTable(database, TableName)
        ' With getRows and schemaOnly both False, the table is only prepared and loads nothing.
        If getRows Or schemaOnly Then Me.GetRows(fields, filter, sort, schemaOnly)
        If Debugger.IsAttached Then Console.WriteLine("Core.SqlTable.New() TableName: " & TableName & IIf(schemaOnly, " SchemaOnly", "") & " " & filter)
    End Sub
    Public Sub New(database As String, TableName As String, sql As String, Optional schemaOnly As Boolean = False)
        PrepareTable(database, TableName)
        ' Stored before loading so that later GetRows(fields, filter, sort) calls can rebuild from
        ' it; an empty sql loads nothing.
        InitiatingSQL = sql
        If sql.Length > 0 Then GetRows(sql, schemaOnly)
        If Debugger.IsAttached Then Console.WriteLine("Core.SqlTable.New() TableName: " & TableName & IIf(schemaOnly, " SchemaOnly", "") & " " & sql)
    End Sub
    Private Sub PrepareTable(databaseName As String, TableName As String)
        Try
            ' A string without "data source" (in any case) gets a prefix, so "SRV01;Initial
            ' Catalog=Dex" becomes "Data Source = SRV01;Initial Catalog=Dex".
            Me.Database = IIf(databaseName.ToLower.IndexOf("data source") = -1, "Data Source = " & databaseName, databaseName)
            Me.Data = New SQLData(Me.Database)
            Me.Data.TimeOut = TimeOut
            ' An empty TableName leaves the current name, which is empty on a new table, and
            ' GetRows then throws.
            If TableName.Length > 0 Then Me.TableName = TableName
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetRows(Optional fields As String = "*", Optional filter As String = "", Optional sort As String = "", Optional schemaOnly As Boolean = False)
        Try
            Dim sql As String = String.Empty
            ' With default arguments, InitiatingSQL is run again unchanged.
            If fields = "*" And filter = String.Empty And sort = String.Empty And Not String.IsNullOrEmpty(InitiatingSQL) Then
                sql = InitiatingSQL
            Else
                If Not String.IsNullOrEmpty(InitiatingSQL) Then
                    sql = InitiatingSQL
                    Dim OrderBy As String = String.Empty
                    Dim Where As String = String.Empty
                    Dim pos As Integer = -1
                    ' ORDER BY is cut off before WHERE so that the WHERE tail excludes it; both
                    ' need a space on each side and match the first occurrence in any case.
                    pos = sql.ToLower.IndexOf(" order by ")
                    If pos > -1 Then
                        OrderBy = sql.Substring(pos)
                        sql = sql.Substring(0, pos)
                    End If
                    pos = sql.ToLower.IndexOf(" where ")
                    If pos > -1 Then
                        Where = sql.Substring(pos)
                        sql = sql.Substring(0, pos)
                    End If
                    ' Sort replaces the original ORDER BY, and filter is ANDed on, so "SELECT *
                    ' FROM Items WHERE Active = 1 ORDER BY Name" with filter "Qty > 0" becomes
                    ' "SELECT * FROM Items WHERE Active = 1 AND (Qty > 0) ORDER BY Name"; the
                    ' fields argument is not used in this branch.
                    If Not String.IsNullOrEmpty(sort) Then OrderBy = " ORDER BY " & sort
                    If Not String.IsNullOrEmpty(filter) Then
                        If String.IsNullOrEmpty(Where) Then
                            Where = " WHERE " & filter
                        Else
                            Where &= " AND (" & filter & ")"
                        End If
                    End If
                    sql &= Where & OrderBy
                Else
                    ' For example, fields "Id, Name", table Items and filter "Qty > 0" give
                    ' "SELECT Id, Name From Items WHERE Qty > 0".
                    sql = "SELECT " & fields & " From " & TableName &
                    IIf(filter.Length > 0, " WHERE " & filter, "") &
                    IIf(sort.Length > 0, " ORDER BY " & sort, "")
                End If
            End If
            GetRows(sql, schemaOnly)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetRows(sql As String, schemaOnly As Boolean)
        If TableName.Length > 0 Then
            Try
                ' Each load makes a new connection; Save later opens this same one for its
                ' transaction.
                Connection = New SqlConnection(Database)
                Adapter.SelectCommand = New SqlCommand(sql, Connection)
                ' Clearing first makes a reload replace the rows rather than merge into them.
                If Rows.Count > 0 Then Rows.Clear()
                If Not schemaOnly Then
                    Adapter.Fill(Me)
                Else
                    Adapter.FillSchema(Me, SchemaType.Mapped)
                End If
                ' Write commands are built only for more than one column and a TableName without
                ' "View" (the match is case-sensitive); SqlCommandBuilder throws for update or
                ' delete when the SELECT returns no key column, and that error is wrapped below.
                If Columns.Count > 1 And TableName.IndexOf("View") <= -1 Then
                    Dim builder As SqlCommandBuilder = New SqlCommandBuilder(Adapter)
                    Adapter.InsertCommand = builder.GetInsertCommand()
                    Adapter.UpdateCommand = builder.GetUpdateCommand()
                    Adapter.DeleteCommand = builder.GetDeleteCommand()
                End If
                ' Set only after a load that did not throw.
                _SQL = sql
                LastSQL = sql
            Catch ex As Exception
                Throw New DataExceptionSQL("An error occured while getting rows!", sql, ex)
            Finally
                Connection.Close()
            End Try
        Else
            Throw New DataExceptionSQL("You have to specify a TableName!", Nothing, Nothing)
        End If
    End Sub
    Public Overloads Function Clone(Optional getSourceRows As Boolean = True) As SqlTable
        Try
            ' The clone loads only the schema from _SQL, and ImportRow then copies each row's
            ' values and RowState.
            Dim clonedTable As New SqlTable(Database, TableName, _SQL, True)
            If getSourceRows Then
                For Each dr As DataRow In Rows
                    clonedTable.ImportRow(dr)
                Next
            End If
            Return clonedTable
        Catch ex As Exception
            Throw New DataExceptionSQL("An error occured while trying to clone table '" & TableName & "'!", Nothing, ex)
        End Try
    End Function
    Public Sub Save(Optional ReturnID As Boolean = True)
        If Columns.Count > 0 Then
            Try
                ' Identities are captured only when rows exist and the caller asks for them.
                If Rows.Count > 0 And ReturnID Then
                    Me.ReturnID = True
                Else
                    Me.ReturnID = False
                End If
                ' The adapter commands use the Connection set by GetRows, so GetRows must run
                ' first; the connection stays open so that the transaction and the identity
                ' queries share it.
                If Connection.State <> ConnectionState.Open Then Connection.Open()
                Transaction = Connection.BeginTransaction
                Adapter.InsertCommand.Transaction = Transaction
                Adapter.DeleteCommand.Transaction = Transaction
                Adapter.UpdateCommand.Transaction = Transaction
                ' Update sends each Added, Modified and Deleted row and raises RowUpdated after
                ' each one.
                Adapter.Update(Me)
                Transaction.Commit()
            Catch ex As Exception
                ' Any failure rolls back every row sent in this Save.
                If Transaction IsNot Nothing Then Transaction.Rollback()
                Throw New DataExceptionSQL("An error occured while saving table!", Nothing, ex)
            Finally
                Connection.Close()
            End Try
        Else
            Throw New DataExceptionSQL("You can not save a table '" & TableName & "' when schema only contains one column!", Nothing, Nothing)
        End If
    End Sub
    Public Function GetFields() As SortedList
        Dim result As New SortedList
        Dim FieldType As String = ""
        For Each column As DataColumn In Columns
            ' A String Name column gives Name → "{S}Name", an Int32 Qty column gives Qty →
            ' "{N}Qty", and DateTime also counts as {S}.
            If column.DataType Is GetType(String) Or column.DataType Is GetType(DateTime) Then FieldType = "{S}" Else FieldType = "{N}"
            result.Add(column.ColumnName, FieldType & column.ColumnName)
        Next
        Return result
    End Function
    Public Sub DeleteAllRows()
        Try
            ' The loop walks a copy, because deleting an Added row takes it out of Rows; other
            ' rows are only marked Deleted and are removed from the database on Save.
            For Each row As DataRow In Rows.Cast(Of DataRow)().ToList()
                row.Delete()
            Next
        Catch ex As Exception
            Throw New DataExceptionSQL("An error occured while geting ID for inserted row!", Nothing, ex)
        End Try
    End Sub
    Private Sub Adapter_RowUpdated(sender As Object, e As SqlClient.SqlRowUpdatedEventArgs) Handles Adapter.RowUpdated
        Try
            ' Only inserted rows are read; the command joins Transaction because a SqlCommand on a
            ' connection with a pending transaction must use it.
            If ReturnID And e.Row.RowState = DataRowState.Added Then
                GetIDCommand.Connection = Connection
                GetIDCommand.Transaction = Transaction
                Try
                    ' The identity goes into the first column; if that write fails it is ignored,
                    ' and ID is still set.
                    e.Row(0) = GetIDCommand.ExecuteScalar
                Catch
                End Try
                ID = GetIDCommand.ExecuteScalar
            End If
        Catch ex As Exception
            Throw New DataExceptionSQL("An error occured while geting ID for inserted row!", Nothing, ex)
        End Try
    End Sub
    ''' <summary>
    ''' RunQuery
    ''' </summary>
    ''' <param name="sql">SQL statement</param>
    ''' <param name="scalar">Query returns a scalar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RunQuery(sql As String, Optional scalar As Boolean = False) As Object
        ' Uses a transaction and passes timeout 0, which makes SQLData use its registry fallback;
        ' the query runs on SQLData's own connection, not on this table's.
        Return Data.RunQuery(sql, scalar, True, 0)
    End Function
    Private Sub Adapter_RowUpdating(sender As Object, e As SqlClient.SqlRowUpdatingEventArgs) Handles Adapter.RowUpdating
        Try
        Catch ex As Exception
        End Try
    End Sub
End Class
Public Class DataExceptionSQL
    Inherits Exception
    Public Sub New(message As String, sql As String, InnerException As Exception)
        ' Builds the same bracketed message as DataException, so a Nothing sql gives "message []".
        MyBase.New(message & " [" & sql & "]", InnerException)
    End Sub
End Class
