Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports BelvoDex.Sync.VismaNET
Imports Xunit

''' <summary>Runs Api against the Visma.net stand-in, started on a free loopback port for each test.</summary>
Public Class ApiTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key of the connection settings. The constructor overwrites BaseUrl and CompanyId
    ''' here, and Dispose writes back what saved captured.
    ''' </summary>
    Private Const Key As String = "HKEY_CURRENT_USER\Software\BelvoDex\Integration\Visma NET\Connection"
    ''' <summary>
    ''' The GUID in the "N" format makes the folder unique to this test instance, so runs do not
    ''' share resource files.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "vismanet-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly server As Global.VismaNET.Server
    ''' <summary>
    ''' Holds each setting's value from before the test, by name. Nothing marks a value that was
    ''' absent, which Dispose deletes instead of writing.
    ''' </summary>
    Private ReadOnly saved As New Dictionary(Of String, Object)

    Public Sub New()
        ' Binding port 0 lets the system choose a free loopback port. Stopping the probe releases
        ' that port so the server can bind the same number.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Directory.CreateDirectory(folder)
        ' Each file seeds one resource as a JSON array. Every value the tests expect, such as
        ' account 1930, customer 10001, items A1 and A2, VAT rate 25 and subaccount 100, comes
        ' from these files.
        File.WriteAllText(Path.Combine(folder, "account.json"), "[{""accountID"":1,""accountCD"":""1930"",""description"":""Bank"",""active"":true}]")
        File.WriteAllText(Path.Combine(folder, "customer.json"), "[{""internalId"":7,""number"":""10001"",""name"":""Kund AB"",""mainAddress"":{""city"":""Lund""}}]")
        ' A2 has no price or account information, so it only appears in the listing, where the
        ' order A1 then A2 is kept.
        File.WriteAllText(Path.Combine(folder, "inventory.json"), "[{""inventoryNumber"":""A1"",""description"":""Kaffe"",""defaultPrice"":25,""accountInformation"":{""salesAccount"":{""number"":""3010""}}},{""inventoryNumber"":""A2"",""description"":""Te""}]")
        File.WriteAllText(Path.Combine(folder, "vat.json"), "[{""vatId"":""MP1"",""schedules"":[{""vatRate"":25}]}]")
        File.WriteAllText(Path.Combine(folder, "subaccount.json"), "[{""subaccountNumber"":""100"",""subaccountId"":3,""segments"":[{""segmentId"":1,""segmentValue"":""100""}]}]")
        ' The server accepts token-1 and company 4711, the same values the client is given below.
        ' FailuresBecomeStatusMessages switches the token to get the 401 answers.
        server = New Global.VismaNET.Server(port, folder, "token-1", "4711")
        server.Start()
        For Each name In {"BaseUrl", "CompanyId", "AccessToken"}
            saved(name) = My.Computer.Registry.GetValue(Key, name, Nothing)
        Next
        My.Computer.Registry.SetValue(Key, "BaseUrl", $"http://127.0.0.1:{port}/API/controller/api/v1/")
        My.Computer.Registry.SetValue(Key, "CompanyId", "4711")
        ' The token is set through Auth, not the registry, so a test that changes it must set it
        ' back.
        Auth.AccessToken = "token-1"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped before its folder is deleted, so no request is still reading the
        ' files.
        server.Stop()
        Directory.Delete(folder, True)
        ' The settings of this machine are put back as they were.
        Using connection = My.Computer.Registry.CurrentUser.OpenSubKey("Software\BelvoDex\Integration\Visma NET\Connection", True)
            For Each pair In saved
                ' DeleteValue with False does not throw when the value is already gone.
                If pair.Value Is Nothing Then connection.DeleteValue(pair.Key, False) Else connection.SetValue(pair.Key, pair.Value)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EachGetterReturnsWhatTheServiceHolds()
        Dim api As New Api()
        Assert.Equal("1930", api.GetAccounts().Single().accountCD)
        Dim customer = api.GetCustomers().Single()
        Assert.Equal("Kund AB", customer.name)
        Assert.Equal("Lund", customer.mainAddress.city)
        Assert.Equal({"A1", "A2"}, api.GetItems().Select(Function(i) i.inventoryNumber))
        ' One item comes back as an object, which GetItems wraps into a list.
        Assert.Equal(25.0, api.GetItems("A1").Single().defaultPrice)
        Assert.Equal("3010", api.GetItemWithAccountInformation("A1").accountInformation.salesAccount.number)
        Assert.Equal(25.0, api.GetVatInfo().Single().schedules.Single().vatRate)
        Assert.Equal("100", api.GetSubAccount("100").segments.Single().segmentValue)
    End Sub

    <Fact>
    Public Sub PostedSalesOrderIsReturnedByALaterGet()
        Dim api As New Api()
        ' JavaScriptSerializer writes the declared property names, giving the same
        ' {"Customer":{"Value":...}} shape as the raw body refused in
        ' FailuresBecomeStatusMessages.
        Dim order As New Api.SalesOrderUpdate With {.Customer = New Api.DtoValueString With {.Value = "10001"}}
        order.Lines.Add(New Api.SalesOrderLineUpdate With {.InventoryNumber = New Api.DtoValueString With {.Value = "A1"},
                        .Quantity = New Api.DtoValueDecimal With {.Value = 3}, .UnitPrice = New Api.DtoValueDecimal With {.Value = 20}})
        Dim json = New Web.Script.Serialization.JavaScriptSerializer().Serialize(order)
        ' PostJsonData answers with the HTTP status code as text, and 201 means the order was
        ' created.
        Assert.Equal("201", api.PostJsonData(json, "salesorder"))
        ' Each test starts its own server, so this first posted order is expected under number
        ' 000001.
        Dim fetched = api.GetSalesOrder("000001")
        Assert.Equal("10001", fetched.customer.number)
        ' The description Kaffe was never posted. It comes from inventory.json for A1, so the
        ' fetched line carries the item's stored data.
        Assert.Equal("Kaffe", fetched.Lines.Single().Inventory.description)
        Assert.Equal(3D, fetched.Lines.Single().Quantity)
        Assert.Equal(20D, fetched.Lines.Single().UnitPrice)
    End Sub

    <Fact>
    Public Sub FailuresBecomeStatusMessages()
        Dim api As New Api()
        Auth.AccessToken = "wrong"
        ' A failure surfaces as an Exception whose message is the status code and the reason
        ' phrase joined by " - ".
        Assert.Equal("401 - Unauthorized", Assert.Throws(Of Exception)(Sub() api.GetCustomers()).Message)
        Assert.StartsWith("401", Assert.Throws(Of Exception)(Sub() api.PostJsonData("{}", "salesorder")).Message)
        Auth.AccessToken = "token-1"
        ' With the right token again, the 404 comes from the unknown order number and not from
        ' authentication.
        Assert.Equal("404 - Not Found", Assert.Throws(Of Exception)(Sub() api.GetSalesOrder("999999")).Message)
        ' A sales order for a customer the service does not know is refused.
        Assert.StartsWith("400", Assert.Throws(Of Exception)(Sub() api.PostJsonData("{""Customer"":{""Value"":""nobody""}}", "salesorder")).Message)
    End Sub

    <Fact>
    Public Sub EmptyResourceGivesAnEmptyList()
        ' The file is rewritten after the server started. The next request already sees the empty
        ' array, and GetCustomers gives an empty list instead of failing.
        File.WriteAllText(Path.Combine(folder, "customer.json"), "[]")
        Assert.Empty(New Api().GetCustomers())
    End Sub

End Class
