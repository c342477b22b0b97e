''' <summary>
''' Makes a fresh company database on the SQL Server at 127.0.0.1 (the stand-in in stubs/SqlServer)
''' through DB.CreateDatabase and DB.CreateTables, and points Settings.Connection at it.
''' </summary>
Public Module TestDatabase
    Public Sub Create(catalog As String)
        With BelvoDex.Data.Settings.Connection
            .Clear()
            .DataSource = "127.0.0.1"
            .UserID = "sa"
            .Password = "BelvoDex"
            .InitialCatalog = "master"
        End With
        Dim db As New BelvoDex.Data.DB
        Try
            db.Execute("DROP DATABASE [" & catalog & "]")
        Catch ex As SqlClient.SqlException
        End Try
        db.CreateDatabase(catalog, IO.Path.GetTempPath())
        db.CreateTables()
    End Sub
End Module
