Imports System.Data.SqlClient

Public Class Settings
    ''' <summary>
    ''' OpenConnection reads this on each call, so changes affect later connections.
    ''' </summary>
    Public Shared Connection As New SqlConnectionStringBuilder
    Public Shared ProgressReporter As Progress(Of Object)
End Class
