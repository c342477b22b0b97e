Imports Dapper

''' <summary>
''' Plain SQL against the database in Settings.Connection; every method opens its own connection
''' from TableBase.OpenConnection and disposes it before returning.
''' </summary>
Public Class DB
    Inherits TableBase

    Public Function Query(Of T)(ByVal sql As String) As IEnumerable(Of T)
        Using cn = OpenConnection()
            Return cn.Query(Of T)(sql)
        End Using
    End Function

    Public Function Execute(ByVal sql As String) As Integer
        Using cn = OpenConnection()
            Return cn.Execute(sql)
        End Using
    End Function

    ''' <summary>
    ''' Opens and closes a connection; throws when the server can't be reached.
    ''' </summary>
    Public Sub TestConnection()
        Using cn = OpenConnection()
            cn.Open()
        End Using
    End Sub
End Class
