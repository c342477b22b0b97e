Option Strict Off

Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper
Imports Dapper.FastCrud

''' <summary>
''' Reads and writes article rows in the ArticlesTable database table, opening a fresh connection
''' from the inherited OpenConnection for every call and disposing it when the call ends. Reads and
''' deletes build SQL text by hand and run it through Dapper's Query and Execute, while single-row
''' writes go through FastCrud's Insert and Update, which map the nested Model class to the table by
''' its attributes. Each method stands alone, so calls can come in any order and no state is kept
''' between them. PhotoModel maps the same table with only its ID and Photo columns.
''' </summary>
Public Class ArticlesTable
    Inherits TableBase

    ''' <summary>
    ''' The filter is pasted verbatim after WHERE, so it must be valid SQL for this table; for
    ''' example "Active = 1" runs "SELECT * FROM ArticlesTable WHERE Active = 1", while Nothing or
    ''' an empty string returns every row.
    ''' </summary>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using connection As IDbConnection = OpenConnection()
            If (Not String.IsNullOrEmpty(filter)) Then
                Return connection.Query(Of Model)("SELECT * FROM ArticlesTable WHERE " & filter.ToString)
            Else
                Return connection.Query(Of Model)("SELECT * FROM ArticlesTable")
            End If
        End Using
    End Function

    ''' <summary>
    ''' FirstOrDefault gives Nothing when no row has this ID, so callers must check for it.
    ''' </summary>
    Public Function [Get](ByVal id As Int32) As Model
        Using connection As IDbConnection = OpenConnection()
            Return connection.Query(Of Model)("SELECT * FROM ArticlesTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    ''' <summary>
    ''' With ID marked as an identity key, FastCrud leaves ID out of the INSERT and writes the
    ''' generated value back into the row, so the returned object carries its new ID.
    ''' </summary>
    Public Function Insert(ByVal row As Model) As Model
        Using connection As IDbConnection = OpenConnection()
            connection.Insert(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Each row gets its own INSERT on one shared connection, and this method opens no transaction,
    ''' so rows written before a failing one are not undone here.
    ''' </summary>
    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using connection As IDbConnection = OpenConnection()
            For Each row In rows
                connection.Insert(row)
            Next
            Return rows
        End Using
    End Function

    ''' <summary>
    ''' FastCrud matches the row by its ID key and writes all other mapped properties, so a property
    ''' left at Nothing is stored as NULL.
    ''' </summary>
    Public Function Update(ByVal row As Model) As Model
        Using connection As IDbConnection = OpenConnection()
            connection.Update(row)
            Return row
        End Using
    End Function

    Public Sub Delete(ByVal id As Int64)
        Using connection As IDbConnection = OpenConnection()
            connection.Execute("DELETE FROM ArticlesTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' As in the filtered Get, the text becomes the WHERE clause, so a filter that matches every
    ''' row deletes them all.
    ''' </summary>
    Public Sub Delete(ByVal filter As String)
        Using connection As IDbConnection = OpenConnection()
            connection.Execute("DELETE FROM ArticlesTable WHERE " & filter)
        End Using
    End Sub

    ''' <summary>
    ''' Shares the table name with Model but maps only two columns.
    ''' </summary>
    <Table("ArticlesTable")>
    <Serializable()>
    Public Class PhotoModel
        <Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Int32
        Public Property Photo As Byte()
    End Class

    <Table("ArticlesTable")>
    <Serializable()>
    Public Class Model
        Implements ICloneable
        <Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Int32
        Public Property Active As Nullable(Of Boolean)
        Public Property Number As String
        Public Property BarCode As String
        Public Property Description As String
        Public Property PurchasePrice As Nullable(Of Decimal)
        Public Property SellPrice As Nullable(Of Decimal)
        Public Property ArticleGroupID As Nullable(Of Int32)
        Public Property ArticleUnitID As Nullable(Of Int32)
        Public Property InStock As Nullable(Of Int32)
        Public Property CreatedBy As String
        Public Property CreatedDateTime As Nullable(Of Date)
        Public Property ModifiedBy As String
        Public Property ModifiedDateTime As Nullable(Of Date)
        Public Property SupplierName As String
        Public Property SellPriceInclVat As Nullable(Of Decimal)
        Public Property CampaignPrice As Nullable(Of Decimal)
        Public Property CampaignStartDate As Nullable(Of Date)
        Public Property CampaignEndDate As Nullable(Of Date)
        Public Property Advertisement As String
        Public Property DiscountQuantity As Nullable(Of Decimal)
        Public Property DiscountPrice As Nullable(Of Decimal)
        Public Property PackageArticleNumber As String
        Public Property PackagePrice As Nullable(Of Decimal)
        Public Property PlaceInStock As String
        Public Property BongHot As Nullable(Of Boolean)
        Public Property NeverDiscountThisArticle As Nullable(Of Boolean)
        Public Property CombiStartDate As Nullable(Of Date)
        Public Property CombiEndDate As Nullable(Of Date)
        Public Property CombiQuantity As Nullable(Of Int32)
        Public Property CombiDiscountAmount As Nullable(Of Decimal)
        Public Property PrintLunchBong As Nullable(Of Boolean)
        Public Property UnitCode As String
        Public Property VatID As Nullable(Of Int32)
        Public Property StockProduct As Nullable(Of Boolean)
        Public Property ExtraInfo As String
        Public Property HotValue As Nullable(Of Int32)
        Public Property WeightThisArticle As Nullable(Of Boolean)
        Public Property ImageModifiedDateTime As Nullable(Of Date)
        Public Property SearchDescription As String
        Public Property Tags As String
        Public Property CampaignDiscount As Nullable(Of Boolean)
        Public Property CampaignDiscountOnlyOnce As Nullable(Of Boolean)
        Public Property CampaignDiscountProcent As Nullable(Of Decimal)
        Public Property CampaignDiscountAmount As Nullable(Of Decimal)
        Public Property PackageArticleNumber2 As String
        ''' <summary>
        ''' Every property is a String or a Nullable value type, so this shallow MemberwiseClone
        ''' already yields a copy whose edits never touch the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class


End Class
