Imports System.IO
Imports System.Data.SqlClient

''' <summary>
''' Makes a fresh company database on the SQL Server at 127.0.0.1 (the stand-in in stubs/SqlServer)
''' with the project's own table scripts, and points Settings.Connection at it.
''' </summary>
Public Module TestDatabase
    Public Sub Create(catalog As String, ParamArray tables() As String)
        With BelvoDex.Data.Settings.Connection
            .Clear()
            .DataSource = "127.0.0.1"
            .UserID = "sa"
            .Password = "BelvoDex"
            .InitialCatalog = "master"
        End With
        Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(dir.FullName, "011_BelvoDexCore"))
            dir = dir.Parent
        End While
        Using cn As New SqlConnection(BelvoDex.Data.Settings.Connection.ConnectionString)
            cn.Open()
            Try
                Run(cn, "DROP DATABASE [" & catalog & "]")
            Catch ex As SqlException
            End Try
            Run(cn, "CREATE DATABASE [" & catalog & "]")
            For Each table In tables
                Run(cn, File.ReadAllText(Path.Combine(dir.FullName, "011_BelvoDexCore", "src", "Data", "Tables", table & ".sql")).Replace("{CompanyName}", catalog))
            Next
        End Using
        BelvoDex.Data.Settings.Connection.InitialCatalog = catalog
    End Sub

    Private Sub Run(cn As SqlConnection, sql As String)
        Using cmd As New SqlCommand(sql, cn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module
