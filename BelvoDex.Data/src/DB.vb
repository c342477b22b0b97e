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

    ''' <summary>Runs Data\CreateDB.sql (beside the program) for the new database and points Settings.Connection at it.</summary>
    Public Function CreateDatabase(ByVal name As String, ByVal path As String) As Boolean
        Execute(IO.File.ReadAllText(IO.Path.Combine(DataFolder, "CreateDB.sql")).Replace("GO", " ").Replace("{CompanyName}", name).Replace("{SQLDataPath}", path & "\"))
        Settings.Connection.InitialCatalog = name
        Return True
    End Function

    ''' <summary>Runs each Data\Tables\*.sql script on the database in Settings.Connection.</summary>
    Public Sub CreateTables()
        For Each file In IO.Directory.GetFiles(IO.Path.Combine(DataFolder, "Tables"), "*.sql")
            RunScript(file)
        Next
    End Sub

    ''' <summary>
    ''' Runs the scripts of each Data\Updates\&lt;n&gt; folder above SettingsTable's DatabaseVersion, lowest first, and stores n.
    ''' A script whose change is already there (column, table or index exists or is gone) counts as run.
    ''' </summary>
    Public Sub UpgradeDatabaseVersion()
        Dim folder = IO.Path.Combine(DataFolder, "Updates")
        If Not IO.Directory.Exists(folder) Then Return
        Dim version = Query(Of Integer?)("SELECT DatabaseVersion FROM SettingsTable").FirstOrDefault().GetValueOrDefault(1)
        For Each n In IO.Directory.GetDirectories(folder).Select(Function(d) IO.Path.GetFileName(d)).Where(Function(d) d.All(AddressOf Char.IsDigit)).Select(Function(d) CInt(d)).Where(Function(v) v > version).OrderBy(Function(v) v)
            For Each file In IO.Directory.GetFiles(IO.Path.Combine(folder, n.ToString()), "*.sql")
                Try
                    RunScript(file)
                Catch ex As SqlClient.SqlException When {207, 1913, 2705, 2714, 3701, 4924}.Contains(ex.Number)
                End Try
            Next
            Using cn = OpenConnection()
                cn.Execute("UPDATE SettingsTable SET DatabaseVersion = @n", New With {n})
            End Using
        Next
    End Sub

    Private Shared ReadOnly DataFolder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")

    Private Sub RunScript(ByVal file As String)
        Execute(IO.File.ReadAllText(file).Replace("GO", " ").Replace("{CompanyName}", Settings.Connection.InitialCatalog))
    End Sub

    ''' <summary>
    ''' Opens and closes a connection; throws when the server can't be reached.
    ''' </summary>
    Public Sub TestConnection()
        Using cn = OpenConnection()
            cn.Open()
        End Using
    End Sub
End Class
