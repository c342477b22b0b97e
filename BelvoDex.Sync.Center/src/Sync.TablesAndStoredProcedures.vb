' Defines the empty DataTable shapes used to sync accounts, articles, article identifiers, stock,
' variants and customers. It merges the rows of myExternalCustomersTable into the local customers
' table, and it runs the SQL scripts that set up and call the sync stored procedures. The customer
' merge depends on the fields below. The external table must be filled before
' UpdateCustomersFromExternalSystem runs, and each run rebuilds the local table and the number
' dictionary. Each Sync...SQL function follows the same order: run the drop script, create the
' table type, create the procedure, then call it with a DataTable as a table-valued parameter and
' return its result set.
Imports BelvoDex.Core
Imports BelvoDex.Integration
Imports Infragistics.Win.UltraWinGrid
Imports System.Web
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinTabControl
Imports BelvoDex.Sync.Visma
Imports edtFTPnetPRO
Imports System.Web.UI.WebControls
Imports System.Web.Services.Description
Imports System.Linq
Imports BelvoDex.Sync.Dynamics.Nav.NavWebServices


Partial Public Class Sync

    ''' <summary>
    ''' Local customers table, loaded at the start of UpdateCustomersFromExternalSystem. Its rows
    ''' are edited and added in memory and then passed to Save(False) in batches.
    ''' </summary>
    Private myCustomersTable As SqlTable
    ''' <summary>
    ''' Source rows for the customer merge. It is read but never filled in this code, so it has to
    ''' be set before UpdateCustomersFromExternalSystem runs; otherwise Rows.Count fails on Nothing.
    ''' The merge overwrites null fields in these rows with empty strings.
    ''' </summary>
    Private myExternalCustomersTable As DataTable
    ''' <summary>
    ''' Incremented once for each customer added by the merge. It is never reset here, so it
    ''' accumulates across runs on the same instance.
    ''' </summary>
    Private myCustomersAddCount As Integer
    ''' <summary>
    ''' Incremented only when at least one of the ten compared fields differed. Like the add count,
    ''' it is not reset between runs.
    ''' </summary>
    Private myCustomersUpdatedCount As Integer
    ''' <summary>
    ''' Set of local customer numbers, where key and value are the same string. The merge relies on
    ''' a lookup of a missing key throwing KeyNotFoundException to detect a new customer.
    ''' </summary>
    Private myCustomreDictionary As New Dictionary(Of String, String)

#Region "Helper Functions"
    ''' <summary>
    ''' Returns an empty, unattached DataTable named Article with 16 typed columns. Rows added later
    ''' must fit these types, for example a 16-bit integer for VatNo and a Decimal for VatPercent.
    ''' Unlike the CreateTableForSp_ functions below, a failure here is rethrown to the caller
    ''' instead of being passed to Globals.ErrorHandler.
    ''' </summary>
    Private Function CreateBelvoDexArticleTable() As DataTable
        Try
            Dim myArticleTable As New DataTable("Article")
            myArticleTable.TableName = "Article"
            myArticleTable.Columns.Add(New DataColumn("Active", GetType(Boolean)))
            myArticleTable.Columns.Add(New DataColumn("Number", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("Name", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("Unit", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("PurchasePrice", GetType(Double)))
            myArticleTable.Columns.Add(New DataColumn("SellPriceInclVat", GetType(Double)))
            myArticleTable.Columns.Add(New DataColumn("BarCode", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("StockQuantity", GetType(Double)))
            myArticleTable.Columns.Add(New DataColumn("GroupNumber", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("GroupName", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("SellAccount", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("PurchaseAccount", GetType(String)))
            myArticleTable.Columns.Add(New DataColumn("VatNo", GetType(Int16)))
            myArticleTable.Columns.Add(New DataColumn("VatPercent", GetType(Decimal)))
            myArticleTable.Columns.Add(New DataColumn("ModifiedDateTime", GetType(DateTime)))
            myArticleTable.Columns.Add(New DataColumn("PlaceInStock", GetType(String)))
            '
            Return myArticleTable
            '
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Empty table for account data, with Number as Int32 and Name as a string. When a DataTable
    ''' like this is sent as a table-valued parameter, SQL Server binds its columns by position, not
    ''' by name, so this order has to match the table type created for the procedure.
    ''' </summary>
    Private Function CreateTableForSp_sync_AccountTableScript() As DataTable
        Try
            Dim uploadTable As New Data.DataTable
            With uploadTable
                .TableName = "Accounts"
                With .Columns
                    .Add("Number", GetType(System.Int32))
                    .Add("Name", GetType(System.String))
                End With
            End With
            Return uploadTable

        Catch ex As Exception
            ' On any exception the error goes to Globals.ErrorHandler and the function ends
            ' without a Return, so the caller receives Nothing. The other CreateTableForSp_
            ' functions below behave the same way.
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sixteen columns in a fixed order that a table type would bind by position. Prices and stock
    ''' are Decimal here, while CreateBelvoDexArticleTable uses Double for the same kind of values.
    ''' The group and VAT columns here hold Int32 ids rather than the group number text and VatNo
    ''' used there.
    ''' </summary>
    Private Function CreateTableForSp_sync_ArticlesTableScript() As DataTable
        Try
            Dim uploadTable As New Data.DataTable
            With uploadTable
                .TableName = "Articles"
                With .Columns
                    .Add("Number", GetType(System.String))
                    .Add("Active", GetType(System.Boolean))
                    .Add("BarCode", GetType(System.String))
                    .Add("Description", GetType(System.String))
                    .Add("PurchasePrice", GetType(System.Decimal))
                    .Add("SellPrice", GetType(System.Decimal))
                    .Add("SellPriceInclVat", GetType(System.Decimal))
                    .Add("ArticleGroupID", GetType(System.Int32))
                    .Add("InStock", GetType(System.Decimal))
                    .Add("UnitCode", GetType(System.String))
                    .Add("VatID", GetType(System.Int32))
                    .Add("StockProduct", GetType(System.Boolean))
                    .Add("CreatedBy", GetType(System.String))
                    .Add("PlaceInStock", GetType(System.String))
                    .Add("ExtraInfo", GetType(System.String))
                    .Add("SearchDescription", GetType(System.String))
                End With
            End With
            Return uploadTable

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Links a code to an article number, an optional variant code and a unit. All four columns are
    ''' strings.
    ''' </summary>
    Private Function CreateTableForSp_sync_ArticleIdentifierTableScript() As DataTable
        Try
            Dim uploadTable As New Data.DataTable
            With uploadTable
                .TableName = "ArticleIdentifier"
                With .Columns
                    .Add("Code", GetType(System.String))
                    .Add("ArticleNumber", GetType(System.String))
                    .Add("VariantCode", GetType(System.String))
                    .Add("Unit", GetType(System.String))
                End With
            End With
            Return uploadTable

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Function


    ''' <summary>
    ''' Reduced article shape holding only the number and the stock quantity. It has the same
    ''' TableName, Articles, as the full article upload table, so the name alone does not tell the
    ''' two shapes apart.
    ''' </summary>
    Private Function CreateTableForSp_sync_StockToArticleTableScript() As DataTable
        Try
            Dim uploadTable As New Data.DataTable
            With uploadTable
                .TableName = "Articles"
                With .Columns
                    .Add("Number", GetType(System.String))
                    .Add("InStock", GetType(System.Decimal))
                End With
            End With
            Return uploadTable

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Variant rows, each keyed by its own Code plus the ArticleNumber it belongs to.
    ''' </summary>
    Private Function CreateTableForSp_sync_ArticleVariantTableScript() As DataTable
        Try
            Dim uploadTable As New Data.DataTable
            With uploadTable
                .TableName = "ArticleVariant"
                With .Columns
                    .Add("Code", GetType(System.String))
                    .Add("ArticleNumber", GetType(System.String))
                    .Add("Description", GetType(System.String))
                End With
            End With
            Return uploadTable

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Customer upload shape with 12 string columns. It has CreatedBy but none of the ModifiedBy or
    ''' date columns that UpdateCustomersFromExternalSystem writes into the local table.
    ''' </summary>
    Private Function CreateTableForSp_sync_CustomerTableScript() As DataTable
        Try
            Dim uploadTable As New Data.DataTable
            With uploadTable
                .TableName = "Customers"
                With .Columns
                    .Add("Number", GetType(System.String))
                    .Add("Name", GetType(System.String))
                    .Add("Address", GetType(System.String))
                    .Add("ZipCode", GetType(System.String))
                    .Add("City", GetType(System.String))
                    .Add("CreatedBy", GetType(System.String))
                    .Add("CorporateNumber", GetType(System.String))
                    .Add("Reference", GetType(System.String))
                    .Add("Mobile", GetType(System.String))
                    .Add("Email", GetType(System.String))
                    .Add("Notes", GetType(System.String))
                    .Add("Phone", GetType(System.String))
                End With
            End With
            Return uploadTable

        Catch ex As Exception
            Globals.ErrorHandler(ex, Nothing)
        End Try
    End Function


    ''' <summary>
    ''' Merges each external customer into the local table by Number. An unknown number becomes a
    ''' new row. A known number with a non-empty external name gets its ten contact fields
    ''' overwritten whenever any of them differs. Saves happen in batches of about a tenth of the
    ''' external rows, plus once at the end. Setting Quiting stops the run with an exception, and
    ''' batches saved before that stay saved.
    ''' </summary>
    Private Sub UpdateCustomersFromExternalSystem()
        Dim myCurrentRowIndex As Integer
        Dim myRowsPerActionUpdate As Integer
        Dim myContinueUpdating As Boolean
        Dim myCustRow As DataRow
        Dim myExRow As DataRow
        Dim myNumber As Long
        Dim myFoundedCustomers() As DataRow
        Try
            myCurrentRowIndex = 0
            ' Assigning the Double quotient to an Integer rounds half to even. For example, 250
            ' rows give 25 rows per batch and 25 rows give 2.5, which becomes 2. Five rows give
            ' 0.5, which becomes 0 and is raised to 1 below. 20,000 rows give 2000, which is
            ' capped to 1000.
            myRowsPerActionUpdate = myExternalCustomersTable.Rows.Count / 10 ' Will update 10 times
            If myRowsPerActionUpdate < 1 Then myRowsPerActionUpdate = 1
            If myRowsPerActionUpdate > 1000 Then myRowsPerActionUpdate = 1000
            myContinueUpdating = False
            '
            myCustomersTable = New SqlTable(ConnectionString, "CustomersTable", True, "*", "", "", False)


            ' Cleared so that numbers from an earlier run on this instance cannot count as
            ' existing customers.
            myCustomreDictionary.Clear()

            'Add data
            For Each myCustRow In myCustomersTable.Rows
                If Quiting Then Throw New Exception("Cancelled by user")
                Try
                    ' Add throws on a repeated number, and the empty catch ignores it. Duplicates
                    ' in the local table therefore leave one dictionary entry, and the update
                    ' below only touches the first row that Select returns.
                    myCustomreDictionary.Add(myCustRow.Item("Number").ToString, myCustRow.Item("Number").ToString)
                Catch ex As Exception
                    'mycustomerdict already contains this number
                End Try
            Next

            ' Row counter used only for the progress message.
            myNumber = 0
            For Each myExRow In myExternalCustomersTable.Rows
                If Quiting Then Throw New Exception("Cancelled by user")
                myNumber += 1
                ' Progress is shown as a whole percentage of external rows processed, for example
                ' row 3 of 12 gives 25 percent. The event is raised for every row, not just at
                ' batch boundaries.
                RaiseEvent StatusEvent(String.Format("Uppdaterat {0} kunder", FormatPercent(CDbl(myNumber) / myExternalCustomersTable.Rows.Count, 0)), False)
                Try
                    ' For an unknown number, Item throws KeyNotFoundException, which jumps to the
                    ' add branch at the end of this Try. When the key exists the equality always
                    ' holds, because key and value are the same string.
                    If myCustomreDictionary.Item(myExRow.Item("Number").ToString) = myExRow.Item("Number").ToString Then
                        ' Single quotes are doubled so the filter's string literal stays intact,
                        ' for example O'Brien becomes O''Brien.
                        myFoundedCustomers = myCustomersTable.Select("Number='" & myExRow.Item("Number").ToString.Replace("'", "''") & "'")
                        If myFoundedCustomers.Length > 0 Then
                            ' When the customer already exists, an external row with an empty name
                            ' is skipped entirely, so a blank name never overwrites local data.
                            ' New customers are added whatever their name.
                            If myExRow.Item("Name").ToString.Length > 0 Then
                                Try
                                    ' Null fields on the local row and then on the external row
                                    ' are replaced with empty strings before comparing and
                                    ' copying. This writes into the external table's rows as well
                                    ' as the local ones.
                                    If myFoundedCustomers(0).Item("Name") Is DBNull.Value Then myFoundedCustomers(0).Item("Name") = ""
                                    If myFoundedCustomers(0).Item("Address") Is DBNull.Value Then myFoundedCustomers(0).Item("Address") = ""
                                    If myFoundedCustomers(0).Item("ZipCode") Is DBNull.Value Then myFoundedCustomers(0).Item("ZipCode") = ""
                                    If myFoundedCustomers(0).Item("City") Is DBNull.Value Then myFoundedCustomers(0).Item("City") = ""
                                    If myFoundedCustomers(0).Item("CorporateNumber") Is DBNull.Value Then myFoundedCustomers(0).Item("CorporateNumber") = ""
                                    If myFoundedCustomers(0).Item("Reference") Is DBNull.Value Then myFoundedCustomers(0).Item("Reference") = ""
                                    If myFoundedCustomers(0).Item("Mobile") Is DBNull.Value Then myFoundedCustomers(0).Item("Mobile") = ""
                                    If myFoundedCustomers(0).Item("Email") Is DBNull.Value Then myFoundedCustomers(0).Item("Email") = ""
                                    If myFoundedCustomers(0).Item("Notes") Is DBNull.Value Then myFoundedCustomers(0).Item("Notes") = ""
                                    If myFoundedCustomers(0).Item("Phone") Is DBNull.Value Then myFoundedCustomers(0).Item("Phone") = ""

                                    If myExRow.Item("Name") Is DBNull.Value Then myExRow.Item("Name") = ""
                                    If myExRow.Item("Address") Is DBNull.Value Then myExRow.Item("Address") = ""
                                    If myExRow.Item("ZipCode") Is DBNull.Value Then myExRow.Item("ZipCode") = ""
                                    If myExRow.Item("City") Is DBNull.Value Then myExRow.Item("City") = ""
                                    If myExRow.Item("CorporateNumber") Is DBNull.Value Then myExRow.Item("CorporateNumber") = ""
                                    If myExRow.Item("Reference") Is DBNull.Value Then myExRow.Item("Reference") = ""
                                    If myExRow.Item("Mobile") Is DBNull.Value Then myExRow.Item("Mobile") = ""
                                    If myExRow.Item("Email") Is DBNull.Value Then myExRow.Item("Email") = ""
                                    If myExRow.Item("Notes") Is DBNull.Value Then myExRow.Item("Notes") = ""
                                    If myExRow.Item("Phone") Is DBNull.Value Then myExRow.Item("Phone") = ""


                                    ' Or, unlike OrElse, evaluates all ten comparisons. The row
                                    ' counts as changed if the text of any single field differs.
                                    If myFoundedCustomers(0).Item("Name").ToString <> myExRow.Item("Name").ToString Or
                                        myFoundedCustomers(0).Item("Address").ToString <> myExRow.Item("Address").ToString Or
                                        myFoundedCustomers(0).Item("ZipCode").ToString <> myExRow.Item("ZipCode").ToString Or
                                        myFoundedCustomers(0).Item("City").ToString <> myExRow.Item("City").ToString Or
                                        myFoundedCustomers(0).Item("CorporateNumber").ToString <> myExRow.Item("CorporateNumber").ToString Or
                                        myFoundedCustomers(0).Item("Reference").ToString <> myExRow.Item("Reference").ToString Or
                                        myFoundedCustomers(0).Item("Mobile").ToString <> myExRow.Item("Mobile").ToString Or
                                        myFoundedCustomers(0).Item("Email").ToString <> myExRow.Item("Email").ToString Or
                                        myFoundedCustomers(0).Item("Phone").ToString <> myExRow.Item("Phone").ToString Or
                                        myFoundedCustomers(0).Item("Notes").ToString <> myExRow.Item("Notes").ToString Then
                                        If Debugger.IsAttached Then Console.WriteLine(CStr(Now) & " ==== UPDATE Customer to BelvoDex " & myExRow.Item("Number").ToString & " " & myExRow.Item("Name").ToString)

                                        myFoundedCustomers(0).Item("Name") = myExRow.Item("Name").ToString
                                        myFoundedCustomers(0).Item("Address") = myExRow.Item("Address").ToString
                                        myFoundedCustomers(0).Item("ZipCode") = myExRow.Item("ZipCode").ToString
                                        myFoundedCustomers(0).Item("City") = myExRow.Item("City").ToString
                                        myFoundedCustomers(0).Item("CorporateNumber") = myExRow.Item("CorporateNumber").ToString
                                        myFoundedCustomers(0).Item("Reference") = myExRow.Item("Reference").ToString
                                        myFoundedCustomers(0).Item("Mobile") = myExRow.Item("Mobile").ToString
                                        myFoundedCustomers(0).Item("Email") = myExRow.Item("Email").ToString
                                        myFoundedCustomers(0).Item("Phone") = myExRow.Item("Phone").ToString
                                        myFoundedCustomers(0).Item("Notes") = myExRow.Item("Notes").ToString
                                        ' ModifiedBy records the machine name and the current
                                        ' user. ModifiedDateTime is copied from the external row,
                                        ' not from the clock, so the external table must have that
                                        ' column.
                                        myFoundedCustomers(0).Item("ModifiedBy") = "BelvoDex Sync Center på " & Environment.MachineName.ToString & "\" & My.User.Name
                                        myFoundedCustomers(0).Item("ModifiedDateTime") = myExRow.Item("ModifiedDateTime")
                                        myCustomersUpdatedCount += 1
                                        ' Marks that there are unsaved changes, so the next batch
                                        ' boundary triggers a save.
                                        myContinueUpdating = True
                                    Else
                                        If Debugger.IsAttached Then Console.WriteLine(CStr(Now) & " EQUAL " & myExRow.Item("Number").ToString & " " & myExRow.Item("Name").ToString)
                                    End If
                                Catch ex As Exception
                                    ' The outer handler catches only KeyNotFoundException. Any
                                    ' other error from the comparison or copy therefore ends the
                                    ' whole run instead of being treated as a new customer.
                                    Throw
                                End Try

                            End If
                        End If
                    End If
                Catch ex As KeyNotFoundException
                    If Debugger.IsAttached Then Console.WriteLine(CStr(Now) & " **** ADD Customer to BelvoDex " & myExRow.Item("Number").ToString & " " & myExRow.Item("Name").ToString)
                    With myCustomersTable
                        ' New customer. The ten contact fields are copied as text, so a null
                        ' external field becomes an empty string through ToString. CreatedDateTime
                        ' is the local current time.
                        Dim myCustRow2 As DataRow = .NewRow
                        myCustRow2.Item("Number") = myExRow.Item("Number").ToString
                        myCustRow2.Item("Name") = myExRow.Item("Name").ToString
                        myCustRow2.Item("Address") = myExRow.Item("Address").ToString
                        myCustRow2.Item("ZipCode") = myExRow.Item("ZipCode").ToString
                        myCustRow2.Item("City") = myExRow.Item("City").ToString
                        myCustRow2.Item("CorporateNumber") = myExRow.Item("CorporateNumber").ToString
                        myCustRow2.Item("Reference") = myExRow.Item("Reference").ToString
                        myCustRow2.Item("Mobile") = myExRow.Item("Mobile").ToString
                        myCustRow2.Item("Email") = myExRow.Item("Email").ToString
                        myCustRow2.Item("Phone") = myExRow.Item("Phone").ToString
                        myCustRow2.Item("Notes") = myExRow.Item("Notes").ToString
                        myCustRow2.Item("CreatedBy") = "BelvoDex Sync Center på " & Environment.MachineName.ToString & "\" & My.User.Name
                        myCustRow2.Item("CreatedDateTime") = Now
                        .Rows.Add(myCustRow2)
                        myContinueUpdating = True
                    End With
                    myCustomersAddCount += 1
                End Try
                ' Every external row counts toward the batch size, whether it changed or not.
                myCurrentRowIndex += 1
                If myCurrentRowIndex >= myRowsPerActionUpdate Then
                    If myContinueUpdating Then
                        ' Batch save. With 250 external rows the check falls after rows 25, 50 and
                        ' so on, and a stretch with no changes is not saved.
                        myCustomersTable.Save(False)
                        myCurrentRowIndex = 0
                        myContinueUpdating = False
                    Else 'No changes we do not need to save
                        myCurrentRowIndex = 0
                    End If
                End If
            Next
            ' Final save for rows after the last batch boundary. It is called even when nothing
            ' changed since the last save.
            myCustomersTable.Save(False)
        Catch ex As Exception
            ' Cancellation and any other error reach the caller from here. They skip the final
            ' save, so changes made after the last batch save are not saved.
            Throw ex
        End Try
    End Sub
#End Region


#Region "Stored Procedures"
    ''' <summary>
    ''' Runs the sp_sync_dropAll resource script once and returns True. Any failure propagates to
    ''' the caller, and Finally disposes the connection either way.
    ''' </summary>
    Private Function DropStoredProcedures() As Boolean
        Dim myConnection As New System.Data.SqlClient.SqlConnection
        Try
            myConnection.ConnectionString = ConnectionString
            Dim myCommandString1 As String = My.Resources.sp_sync_dropAll
            Dim myCommand As New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Recreates the account sync objects and calls the procedure with the given table. The steps
    ''' run on one connection, opened and closed around each command: the drop script, the table
    ''' type script, the procedure script, then the call. The type must exist before the procedure
    ''' script can declare a parameter of that type. syncType defaults to 1.
    ''' </summary>
    Private Function SyncAccountsSQL(accounts As DataTable, Optional syncType As Int32 = 1) As DataTable
        Dim myConnection As New System.Data.SqlClient.SqlConnection

        Try
            ' Appending Connect Timeout=60 allows 60 seconds to open the connection. This is
            ' separate from the command timeout set below.
            myConnection.ConnectionString = ConnectionString & ";Connect Timeout=60"


            Dim myCommandString1 As String = My.Resources.sp_sync_dropAll
            Dim myCommand As New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)


            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myCommandString1 = My.Resources.sp_sync_AccountTable_type
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)


            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myCommandString1 = My.Resources.sp_sync_AccountTable
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()


            myCommand = New System.Data.SqlClient.SqlCommand("sp_sync_AccountTable", myConnection)
            myCommand.CommandType = Data.CommandType.StoredProcedure
            ' The command timeout in seconds is 60 times the registry value, so that value acts as
            ' minutes. With the fallback argument of 30 the timeout is 1800 seconds.
            myCommand.CommandTimeout = 60 * Tools.GetRegistryValue("Timeout", 30, "Sql", "BelvoDex")

            With myCommand.Parameters
                ' AddWithValue with a DataTable sends it as a table-valued parameter. Its columns
                ' bind to the table type by position, so the order of columns in the DataTable
                ' must follow the type.
                .AddWithValue("@accounts", accounts)
                .AddWithValue("@syncType", syncType) '1=Sync BelvoDex to NAV, 4=Delete
            End With

            Dim myDataTable As New DataTable

            Try
                ' Fill uses the connection as it finds it and leaves an open connection open,
                ' which is why it is closed explicitly afterwards. The Close before Open resets a
                ' connection that was left open.
                Dim myAdapter As New SqlDataAdapter(myCommand)
                myConnection.Close()
                myConnection.Open()
                myAdapter.Fill(myDataTable)
                myConnection.Close()
                Return myDataTable
            Catch ex As Exception
                ' The error is reported through Globals.ErrorHandler and then rethrown. The outer
                ' handler passes it on, and Finally still disposes the connection.
                Globals.ErrorHandler(ex, Nothing)
                Throw
            End Try

            Return myDataTable

        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same four-step sequence as SyncAccountsSQL, using the price-update type and procedure
    ''' scripts. Unlike the other sync functions, the sync type is always 1 here.
    ''' </summary>
    Private Function SyncPricesToArticlesSQL(articles As DataTable) As DataTable
        Dim myConnection As New System.Data.SqlClient.SqlConnection

        Try
            myConnection.ConnectionString = ConnectionString & ";Connect Timeout=60"


            Dim myCommandString1 As String = My.Resources.sp_sync_dropAll
            Dim myCommand As New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)


            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myCommandString1 = My.Resources.sp_sync_PricesToArticlesTable_Type
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)


            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myCommandString1 = My.Resources.sp_sync_PricesToArticlesTable
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()


            ' The procedure is called by name, so this name must match the procedure created by
            ' the sp_sync_PricesToArticlesTable script just before.
            myCommand = New System.Data.SqlClient.SqlCommand("sp_sync_PricesToArticlesTable", myConnection)
            myCommand.CommandType = Data.CommandType.StoredProcedure
            myCommand.CommandTimeout = 60 * Tools.GetRegistryValue("Timeout", 30, "Sql", "BelvoDex")

            With myCommand.Parameters
                .AddWithValue("@articles", articles)
                .AddWithValue("@syncType", 1) '1=Sync BelvoDex to NAV, 4=Delete
            End With

            Dim myDataTable As New DataTable

            Try
                Dim myAdapter As New SqlDataAdapter(myCommand)
                myConnection.Close()
                myConnection.Open()
                myAdapter.Fill(myDataTable)
                myConnection.Close()
                Return myDataTable
            Catch ex As Exception
                Globals.ErrorHandler(ex, Nothing)
                Throw
            End Try

            Return myDataTable

        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Dispose()
        End Try
    End Function

    Private Function SyncArticlesSQL(articles As DataTable, Optional syncType As Int32 = 1) As DataTable
        Dim myConnection As New System.Data.SqlClient.SqlConnection

        Try
            myConnection.ConnectionString = ConnectionString & ";Connect Timeout=60"

            Dim myStartTime As DateTime = Now
            'Drop all stored procedures that I'll create later
            Dim myCommandString1 As String = My.Resources.sp_sync_dropAll
            Dim myCommand As New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myStartTime = Now
            'Create table to fill from BelvoDex
            myCommandString1 = My.Resources.sp_sync_ArticlesTable_Type
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myStartTime = Now
            myCommandString1 = My.Resources.sp_sync_ArticlesTable
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myStartTime = Now
            ' The procedure is looked up by name, so this call depends on the script above having
            ' created sp_sync_ArticlesTable after the drop step.
            myCommand = New System.Data.SqlClient.SqlCommand("sp_sync_ArticlesTable", myConnection)
            myCommand.CommandType = Data.CommandType.StoredProcedure
            myCommand.CommandTimeout = 60 * Tools.GetRegistryValue("Timeout", 30, "Sql", "BelvoDex")

            With myCommand.Parameters
                .AddWithValue("@articles", articles)
                .AddWithValue("@syncType", syncType) '1=Sync BelvoDex to NAV, 4=Delete
            End With

            Dim myDataTable As New DataTable
            Try
                Dim myAdapter As New SqlDataAdapter(myCommand)
                myConnection.Close()
                myConnection.Open()
                myAdapter.Fill(myDataTable)
                myConnection.Close()
                myStartTime = Now
                Return myDataTable
            Catch ex As Exception
                Globals.ErrorHandler(ex, Nothing)
                Throw
            End Try

            Return myDataTable

        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Dispose()
        End Try
    End Function

    Private Function SyncCustomersSQL(customers As DataTable, Optional syncType As Int32 = 1) As DataTable
        Dim myConnection As New System.Data.SqlClient.SqlConnection
        Try
            myConnection.ConnectionString = ConnectionString & ";Connect Timeout=60"


            Dim myCommandString1 As String = My.Resources.sp_sync_dropAll
            Dim myCommand As New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myCommandString1 = My.Resources.sp_sync_CustomersTable_Type
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            myCommandString1 = My.Resources.sp_sync_CustomersTable
            myCommand = New System.Data.SqlClient.SqlCommand(myCommandString1, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()




            ' Calls the procedure just created. Its parameter names have to match @customers and
            ' @syncType as declared by the procedure script.
            myCommand = New System.Data.SqlClient.SqlCommand("sp_sync_CustomersTable", myConnection)
            myCommand.CommandType = Data.CommandType.StoredProcedure
            myCommand.CommandTimeout = 60 * Tools.GetRegistryValue("Timeout", 30, "Sql", "BelvoDex")

            With myCommand.Parameters
                .AddWithValue("@customers", customers)
                .AddWithValue("@syncType", syncType) '1=Sync BelvoDex to NAV, 4=Delete
            End With

            Dim myDataTable As New DataTable

            Try
                Dim myAdapter As New SqlDataAdapter(myCommand)
                myConnection.Close()
                myConnection.Open()
                myAdapter.Fill(myDataTable)
                myConnection.Close()
                Return myDataTable
            Catch ex As Exception
                Globals.ErrorHandler(ex, Nothing)
                Throw
            End Try

            Return myDataTable

        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Dispose()
        End Try
    End Function

#End Region

End Class
