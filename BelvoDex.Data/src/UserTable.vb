Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper
Imports Dapper.FastCrud

''' <summary>
''' Provides select, insert, update and delete for UserTable rows, each row mapped to the nested
''' Model class. Every call opens and disposes its own connection from the inherited OpenConnection.
''' Selects and deletes send SQL text through Dapper, while inserts and updates go through FastCrud,
''' which reads the Table, Key and identity attributes on Model.
''' </summary>
Public Class UserTable
    Inherits TableBase

#Region " Get - Select() "

    ''' <summary>
    ''' The filter is a raw SQL condition appended after WHERE; Nothing or an empty string returns
    ''' all users.
    ''' </summary>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using cn = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                Return cn.Query(Of Model)("SELECT * FROM UserTable WHERE " & filter.ToString())
            Else
                Return cn.Query(Of Model)("SELECT * FROM UserTable")
            End If
        End Using
    End Function

    ''' <summary>
    ''' FirstOrDefault yields Nothing when no user has this ID.
    ''' </summary>
    Public Function [Get](id As Integer) As Model
        Using cn = OpenConnection()
            Return cn.Query(Of Model)("SELECT * FROM UserTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function
#End Region

#Region " Insert() "

    ''' <summary>
    ''' ID is database-generated, so FastCrud writes the new value onto the passed instance;
    ''' returning row hands back that same object with its ID filled in.
    ''' </summary>
    Public Function Insert(row As Model) As Model
        Using cn = OpenConnection()
            cn.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Each row is inserted with its own statement on one connection, and each object receives its
    ''' generated ID.
    ''' </summary>
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cn = OpenConnection()
            For Each row In rows
                cn.Insert(Of Model)(row)
            Next
            Return rows
        End Using
    End Function
#End Region

#Region " Update() "

    Public Function Update(row As Model) As Model
        Using cn = OpenConnection()
            cn.Update(Of Model)(row)
            Return row
        End Using
    End Function
#End Region

#Region " Delete() "
    Public Sub Delete(id As Long)
        Using cn = OpenConnection()
            cn.Execute("DELETE FROM UserTable WHERE ID = " & id)
        End Using
    End Sub

    Public Sub Delete(filter As String)
        Using cn = OpenConnection()
            cn.Execute("DELETE FROM UserTable WHERE " & filter)
        End Using
    End Sub
#End Region

    <Serializable()>
    <Table("UserTable")>
    Public Class Model
        Implements ICloneable
        ''' <summary>
        ''' FastCrud uses this key to find the row on Update, and the identity option keeps it out
        ''' of the inserted columns so the database assigns it.
        ''' </summary>
        <Key()>
        <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer
        Public Property Name As String
        Public Property Password As String
        Public Property Picture As Integer?
        Public Property CreatedDateTime As Date?
        Public Property CreatedBy As String
        Public Property ClientFileName As String
        Public Property NetsCashierId As Integer?
        Public Property UserGroupID As Integer?


        ''' <summary>
        ''' MemberwiseClone makes a shallow copy; because every property is a string or value type,
        ''' assigning to the copy's properties leaves the original unchanged.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class
End Class
