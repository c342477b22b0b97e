Imports BelvoDex.Core

''' <summary>
''' One company database, made with SqlDatabase.Create on the SQL Server stand-in
''' (stubs/SqlServer on this machine), shared by the tests of the "Database" collection.
''' </summary>
Public Class CompanyDatabase
    Implements IDisposable

    Public Const DataSource As String = "(local)"
    Public Const UserID As String = "sa"
    Public Const Password As String = "BelvoDex1"

    Public ReadOnly Name As String
    Public ReadOnly ConnectionString As String

    Public Sub New()
        UseWindowsSignIn()
        Dim db As New SqlDatabase
        Name = db.Create(DataSource, NewFolder(), "Test " & Guid.NewGuid.ToString("N").Substring(0, 8), UserID, Password)
        ConnectionString = db.ConnectionString
    End Sub

    ''' <summary>
    ''' Windows sign-in (Integrated Security, which SqlMaintenance uses) goes through gss-ntlmssp,
    ''' which takes the signed-in user from the file that NTLM_USER_FILE names.
    ''' </summary>
    Private Shared Sub UseWindowsSignIn()
        If Environment.GetEnvironmentVariable("NTLM_USER_FILE") IsNot Nothing Then Return
        Dim userFile As String = Path.Combine(NewFolder(), "ntlm_user")
        File.WriteAllText(userFile, "KASSA:kassa:kassa" & vbLf)
        Environment.SetEnvironmentVariable("NTLM_USER_FILE", userFile)
    End Sub

    Public Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexCoreTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Call New SqlDatabase().Remove(DataSource, Name, UserID, Password)
    End Sub
End Class

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of CompanyDatabase)
End Class
