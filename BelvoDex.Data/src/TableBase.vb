Imports System.Data.SqlClient
Imports System.Data


Public MustInherit Class TableBase
    ''' <summary>
    ''' Builds a new SqlConnection that isn't opened here; Dapper opens it on demand for each call.
    ''' </summary>
    Protected Shared Function OpenConnection() As IDbConnection
        Return New SqlConnection(Settings.Connection.ConnectionString)
    End Function
End Class
