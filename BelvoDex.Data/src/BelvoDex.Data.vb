Imports Dapper
Imports Dapper.FastCrud

''' <summary>
''' Wraps ArticleGroupsTable; every method opens its own connection from
''' TableBase.OpenConnection and disposes it before returning.
''' </summary>
Public Class ArticleGroupsTable
    Inherits TableBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Get all rows in table
    ''' </summary>
    ''' <param name="filter"></param>
    ''' <returns></returns>
    ''' <example>
    ''' ArticleGroupsTable.Get("ID > 100")
    ''' </example>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        ' Dapper's Query buffers all rows by default, so the result can still be read after
        ' Using closes the connection.
        Using cn = TableBase.OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                ' The filter is placed verbatim after WHERE, so it must be a complete SQL
                ' predicate such as "ID > 100". A null or empty filter returns every row.
                Return cn.Query(Of Model)("SELECT * FROM ArticleGroupsTable WHERE " & filter.ToString())
            Else
                Return cn.Query(Of Model)("SELECT * FROM ArticleGroupsTable")
            End If
        End Using
    End Function

    ''' <summary>
    ''' Get a single row in table
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <example>
    ''' ArticleGroupsTable.Get (12)
    ''' </example>
    Public Function [Get](id As Integer) As Model
        Using cn = TableBase.OpenConnection()
            ' FirstOrDefault returns Nothing when no row has this ID.
            Return cn.Query(Of Model)("SELECT * FROM ArticleGroupsTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function


    ''' <summary>
    ''' Insert a single row in table
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    ''' <example>
    ''' Dim newRow = ArticleGroupsTable.Insert (row)
    ''' </example>
    Public Function Insert(row As Model) As Model
        Using cn = TableBase.OpenConnection()
            ' ID carries the Identity attribute, so it is left out of the insert and the
            ' generated value is written back into row. The returned object is the same
            ' instance, now holding its new ID.
            cn.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Insert all row in the enumerable in table
    ''' </summary>
    ''' <param name="rows"></param>
    ''' <returns></returns>
    ''' <example>
    ''' ArticleGroupsTable.Insert (rows)
    ''' </example>
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cn = TableBase.OpenConnection()
            ' Each row is inserted separately on one connection and no transaction is opened
            ' here. If one insert fails, the rows before it stay in the table.
            For Each row In rows
                cn.Insert(Of Model)(row)
            Next

            Return rows
        End Using
    End Function

    ''' <summary>
    ''' Update a single row in table
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    ''' <example>
    ''' Dim updatedRow = ArticleGroupsTable.Update (row)
    ''' </example>
    Public Function Update(row As Model) As Model
        Using cn = TableBase.OpenConnection
            ' The row is matched by its Key property, ID, and every other mapped property is
            ' written, including Nothing values, which become NULL.
            cn.Update(Of Model)(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Delete a single row in table
    ''' </summary>
    ''' <param name="id"></param>
    ''' <example>
    ''' ArticleGroupsTable.Delete(12)
    ''' </example>
    Public Sub Delete(id As Long)
        Using cn = TableBase.OpenConnection
            ' A missing ID deletes nothing and raises no error.
            cn.Execute("DELETE FROM ArticleGroupsTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' Delete all rows in table where filter expression is true
    ''' </summary>
    ''' <param name="filter"></param>
    ''' <example>
    ''' ArticleGroupsTable.Delete("ID > 100")
    ''' </example>
    Public Sub Delete(filter As String)
        Using cn = TableBase.OpenConnection
            ' Unlike Get, an empty filter is not checked here. It leaves a bare WHERE, and the
            ' command fails.
            cn.Execute("DELETE FROM ArticleGroupsTable WHERE " & filter)
        End Using
    End Sub


        ''' <remarks>
        ''' Add the following code to your DatabaseCode file to create this table:
        '''    CREATE TABLE [ArticleGroupsTable] (
        '''    [ID] int IDENTITY NOT NULL
        '''    ,[Number] nvarchar(255) NULL
        '''    ,[Description] nvarchar(255) NULL
        '''    ,[VatID] int NULL
        '''    ,[SalesAccountNumber] int NULL
        '''    ,[CostAccountNumber] int NULL
        '''    ,[NotifyMessage] nvarchar(255) NULL
        '''    ,[ClientName] nvarchar(255) NULL
        '''    ,[CreatedDateTime] datetime NULL,[CreatedBy] nvarchar(255) NULL,[ModifiedDateTime] datetime NULL,[ModifiedBy] nvarchar(255) NULL,[BongPrinterWord] nvarchar(255) NULL,[CategoryID] int NULL,[TakeAwayVatID] int NULL,[TakeAwaySalesAccountNumber] int NULL, PRIMARY KEY([ID]))
        ''' </remarks>
        <Serializable>
        <System.ComponentModel.DataAnnotations.Schema.Table("ArticleGroupsTable")>
        Public Class Model
            Implements ICloneable

            ''' <summary>
            ''' Key plus Identity tell FastCrud that the database assigns ID on insert.
            ''' </summary>
            <System.ComponentModel.DataAnnotations.Key()>
            <System.ComponentModel.DataAnnotations.Schema.DatabaseGeneratedAttribute(System.ComponentModel.DataAnnotations.Schema.DatabaseGeneratedOption.Identity)>
            Public Property ID As Integer
            Public Property Number As String
            Public Property Description As String
            Public Property VatID As Integer?
            Public Property SalesAccountNumber As Integer?
            Public Property CostAccountNumber As Integer?
            Public Property NotifyMessage As String
            Public Property ClientName As String
            Public Property CreatedDateTime As Date?
            Public Property CreatedBy As String
            Public Property ModifiedDateTime As Date?
            Public Property ModifiedBy As String
            Public Property BongPrinterWord As String
            Public Property CategoryID As Integer?
            Public Property TakeAwayVatID As Integer?
            Public Property TakeAwaySalesAccountNumber As Integer?

            ''' <summary>
            ''' MemberwiseClone makes a shallow copy. All members are strings or nullable
            ''' values, so the copy shares no changeable state. The copy keeps ID, and inserting
            ''' it still gets a new identity value.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Return Me.MemberwiseClone()
            End Function
        End Class

End Class

''' <summary>
''' Wraps MagneticCardTable with the same per-call connection pattern as ArticleGroupsTable.
''' </summary>
Public Class MagneticCardTable
    Inherits TableBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Get all rows in table
    ''' </summary>
    ''' <param name="filter"></param>
    ''' <returns></returns>
    ''' <example>
    ''' MagneticCardTable.Get("ID > 100")
    ''' </example>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using cn = TableBase.OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                ' The filter is placed verbatim after WHERE. A null or empty filter returns
                ' every card.
                Return cn.Query(Of Model)("SELECT * FROM MagneticCardTable WHERE " & filter.ToString())
            Else
                Return cn.Query(Of Model)("SELECT * FROM MagneticCardTable")
            End If
        End Using
    End Function

    ''' <summary>
    ''' Get a single row in table
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <example>
    ''' MagneticCardTable.Get (12)
    ''' </example>
    Public Function [Get](id As Integer) As Model
        Using cn = TableBase.OpenConnection()
            ' Returns Nothing when no card has this ID.
            Return cn.Query(Of Model)("SELECT * FROM MagneticCardTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function


    ''' <summary>
    ''' Insert a single row in table
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    ''' <example>
    ''' Dim newRow = MagneticCardTable.Insert (row)
    ''' </example>
    Public Function Insert(row As Model) As Model
        Using cn = TableBase.OpenConnection()
            ' The generated ID is written back into row on insert.
            cn.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Insert all row in the enumerable in table
    ''' </summary>
    ''' <param name="rows"></param>
    ''' <returns></returns>
    ''' <example>
    ''' MagneticCardTable.Insert (rows)
    ''' </example>
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cn = TableBase.OpenConnection()
            ' Cards are inserted one by one with no transaction. A failure leaves the earlier
            ' cards inserted.
            For Each row In rows
                cn.Insert(Of Model)(row)
            Next

            Return rows
        End Using
    End Function

    ''' <summary>
    ''' Update a single row in table
    ''' </summary>
    ''' <param name="row"></param>
    ''' <returns></returns>
    ''' <example>
    ''' Dim updatedRow = MagneticCardTable.Update (row)
    ''' </example>
    Public Function Update(row As Model) As Model
        Using cn = TableBase.OpenConnection
            cn.Update(Of Model)(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Delete a single row in table
    ''' </summary>
    ''' <param name="id"></param>
    ''' <example>
    ''' MagneticCardTable.Delete(12)
    ''' </example>
    Public Sub Delete(id As Long)
        Using cn = TableBase.OpenConnection
            cn.Execute("DELETE FROM MagneticCardTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' Delete all rows in table where filter expression is true
    ''' </summary>
    ''' <param name="filter"></param>
    ''' <example>
    ''' MagneticCardTable.Delete("ID > 100")
    ''' </example>
    Public Sub Delete(filter As String)
        Using cn = TableBase.OpenConnection
            ' An empty filter is not checked and produces a bare WHERE, which fails.
            cn.Execute("DELETE FROM MagneticCardTable WHERE " & filter)
        End Using
    End Sub


        ''' <remarks>
        ''' Add the following code to your DatabaseCode file to create this table:
        '''    CREATE TABLE [MagneticCardTable] (
        '''    [ID] int IDENTITY NOT NULL
        '''    ,[CardData] nvarchar(255) NULL
        '''    ,[Balance] decimal(10,2) NULL
        '''    ,[Discount] decimal(10,2) NULL
        '''    ,[SoldBy] nvarchar(255) NULL
        '''    ,[FirstUsedDateTime] datetime NULL,[LastUsedDateTime] datetime NULL,[CashID] bigint NULL, PRIMARY KEY([ID]))
        ''' </remarks>
        <Serializable>
        <System.ComponentModel.DataAnnotations.Schema.Table("MagneticCardTable")>
        Public Class Model
            Implements ICloneable

            <System.ComponentModel.DataAnnotations.Key()>
            <System.ComponentModel.DataAnnotations.Schema.DatabaseGeneratedAttribute(System.ComponentModel.DataAnnotations.Schema.DatabaseGeneratedOption.Identity)>
            Public Property ID As Integer
            Public Property CardData As String
            ''' <summary>
            ''' The decimal(10,2) column holds at most 8 digits before the point and 2 after, so
            ''' the largest value is 99,999,999.99. Discount uses the same type.
            ''' </summary>
            Public Property Balance As Decimal?
            Public Property Discount As Decimal?
            Public Property SoldBy As String
            Public Property FirstUsedDateTime As Date?
            Public Property LastUsedDateTime As Date?
            ''' <summary>
            ''' Long? matches the bigint NULL column, so a NULL reads back as Nothing.
            ''' </summary>
            Public Property CashID As Long?

            ''' <summary>
            ''' The shallow copy is independent because every member is immutable or a nullable
            ''' value.
            ''' </summary>
            Public Function Clone() As Object Implements ICloneable.Clone
                Return Me.MemberwiseClone()
            End Function
        End Class

End Class
