Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports BelvoDex.Core
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Send against the Sparakvittot stand-in (stubs/Sparakvittot) on 127.0.0.1, whose address the
''' registry setting Sparakvittot\BaseUrl gives, with a company database on the SQL Server stand-in.
''' </summary>
Public Class ReceiptSendTests
    Implements IDisposable

    Private Const DataSource As String = "127.0.0.1", UserID As String = "sa", Password As String = "BelvoDex1"
    ''' <summary>
    ''' Each instance gets its own folder under the temp path, removed again in Dispose.
    ''' </summary>
    Private ReadOnly myFolder As String = Path.Combine(Path.GetTempPath(), "BelvoDexSparakvittotTests", Guid.NewGuid.ToString("N"))
    Private ReadOnly myDatabase As String
    Private ReadOnly myConnectionString As String
    Private ReadOnly myServer As Global.Sparakvittot.Server
    Private ReadOnly myStore As String

    Public Sub New()
        Directory.CreateDirectory(myFolder)
        Dim db As New SqlDatabase
        ' An eight-character random suffix keeps each instance's database name apart. Create
        ' returns the name that Dispose removes.
        myDatabase = db.Create(DataSource, myFolder, "Kvitton " & Guid.NewGuid.ToString("N").Substring(0, 8), UserID, Password)
        myConnectionString = db.ConnectionString

        ' Port 0 lets the system choose a free port, which is read off and released for the server
        ' to bind.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Dim baseUrl As String = String.Format("http://127.0.0.1:{0}/re-gateway", port)
        myStore = Path.Combine(myFolder, "store")
        ' The local server keeps the receipts it accepts as files under myStore, which the tests
        ' inspect.
        myServer = New Global.Sparakvittot.Server(baseUrl, myStore, "YOUR_USERNAME", "YOUR_PASSWORD")
        myServer.Start()
        ' These registry values send the receipt code to the local server and set party id 4711,
        ' which starts the stored file's name.
        Tools.SetRegistryValue("BaseUrl", baseUrl, "Sparakvittot", "BelvoDex")
        Tools.SetRegistryValue("PartyId", "4711", "Sparakvittot", "BelvoDex")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose undoes the constructor: stop the server, drop the two registry values (False
        ' means no error if a value is gone), remove the database, delete the folder.
        myServer.Stop()
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\BelvoDex\Sparakvittot", True)
            key.DeleteValue("BaseUrl", False)
            key.DeleteValue("PartyId", False)
        End Using
        ' A method call on a new object needs Call to stand as a statement in Visual Basic.
        Call New SqlDatabase().Remove(DataSource, myDatabase, UserID, Password)
        Directory.Delete(myFolder, True)
    End Sub

    Private Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using cn As New SqlConnection(myConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i.ToString("00"), values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A paid receipt of two rows, number 1001, for the recipient's account.</summary>
    Private Sub StoreReceipt(account As Object)
        ' The receipt's total is 62.5 = 2 × 25 + 1 × 12.5. The new row's identity comes back from
        ' the same batch.
        Dim cashID As Integer = CInt(Scalar("INSERT INTO CashTable (Number, State, SparakvittotRecipientAccount, CashierID, UserName, CreatedDateTime, Total) VALUES (@p00, @p01, @p02, @p03, @p04, @p05, @p06); SELECT CAST(@@IDENTITY AS int)",
                                            1001L, 0, account, 1, "anna", New Date(2026, 3, 4, 13, 5, 6), 62.5D))
        ' The 25 percent row must already exist in the new company database.
        Dim vatID As Integer = CInt(Scalar("SELECT ID FROM VatTable WHERE AddProcent=@p00", 25))
        For Each r In {Tuple.Create("Kaffe", 2D, 25D), Tuple.Create("Kaka", 1D, 12.5D)}
            ' Two at 25 give Price 20, Vat 10, Total 40 and TotalInclVat 50. One at 12.5 gives 10,
            ' 2.5, 10 and 12.5.
            Scalar("INSERT INTO CashRowsTable (CashID, ArticleID, Number, Description, Quantity, Price, Vat, Total, PriceInclVat, TotalInclVat, VatID) VALUES (@p00, @p01, @p02, @p03, @p04, @p05, @p06, @p07, @p08, @p09, @p10)",
                   cashID, 1, "1", r.Item1, r.Item2, r.Item3 * 0.8D, r.Item2 * r.Item3 * 0.2D, r.Item2 * r.Item3 * 0.8D, r.Item3, r.Item2 * r.Item3, vatID)
        Next
        Scalar("INSERT INTO CashPayTable (CashID, Payway, Amount) VALUES (@p00, @p01, @p02)", cashID, "Kontant", 62.5D)
    End Sub

    ''' <summary>The till's own key is not this test's to make: Send is called past the check.</summary>
    Private Function PastTheKeyCheck() As BelvoDex.Sparakvittot.Receipt
        Dim receipt As New BelvoDex.Sparakvittot.Receipt("", "")
        ' The private connection string is set on a receipt built with an empty key and connection
        ' string.
        GetType(BelvoDex.Sparakvittot.Receipt).GetField("myConnectionString", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(receipt, myConnectionString)
        Return receipt
    End Function

    <Fact>
    Public Sub SendPostsTheStoredReceiptOnceAndMarksItSent()
        StoreReceipt("198001011234")
        Dim receipt = PastTheKeyCheck()
        Dim messages As New List(Of String)
        AddHandler receipt.SendEvent, Sub(done, message) messages.Add(done.ToString() & ":" & message)

        Assert.True(receipt.Send(1001))
        ' The stored file is named party id, receipt number and account, joined with hyphens.
        Dim stored As String = Path.Combine(myStore, "4711-1001-198001011234.xml")
        Assert.True(File.Exists(stored))
        Assert.Contains("<OrganizationName>", File.ReadAllText(stored))
        ' The service's 201 answer and the send time are written back to the receipt's CashTable
        ' row.
        Assert.Equal(201, CInt(Scalar("SELECT SparakvittotResponseStatusCode FROM CashTable WHERE Number=@p00", 1001L)))
        Assert.IsType(Of Date)(Scalar("SELECT SparakvittotCreatedDateTime FROM CashTable WHERE Number=@p00", 1001L))

        ' The service already holds it: the second send is refused as a repeat.
        Assert.False(PastTheKeyCheck().Send(1001))
        ' The refused repeat overwrites the stored status code with 409.
        Assert.Equal(409, CInt(Scalar("SELECT SparakvittotResponseStatusCode FROM CashTable WHERE Number=@p00", 1001L)))
        Assert.Contains("Finnished:Kvitto nummer 1001 har skickats", messages)
    End Sub

    <Fact>
    Public Sub AReceiptWithoutRecipientIsNotSent()
        ' A null account means the receipt has no recipient.
        StoreReceipt(DBNull.Value)
        Dim receipt = PastTheKeyCheck()
        Dim created As String = ""
        AddHandler receipt.CreateEvent, Sub(done, message) created = message
        Assert.False(receipt.Send(1001))
        Assert.Equal("Kvittonr 1001 saknar kundens personnummer!", created)
        ' Nothing reached the server, so its store folder holds no file.
        Assert.Empty(Directory.GetFiles(myStore))
    End Sub

    <Fact>
    Public Sub WithoutTheTillsKeyOrAPartyIdNothingIsSent()
        StoreReceipt("198001011234")
        ' A receipt built with another key and the real connection string is refused. A party id
        ' set to empty is refused too, even past the key check.
        Assert.False(New BelvoDex.Sparakvittot.Receipt("another key", myConnectionString).Send(1001))
        Tools.SetRegistryValue("PartyId", "", "Sparakvittot", "BelvoDex")
        Assert.False(PastTheKeyCheck().Send(1001))
        Assert.Empty(Directory.GetFiles(myStore))
    End Sub

End Class
