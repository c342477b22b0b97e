Imports BelvoDex.Core

''' <summary>
''' Galsarix newspaper sales through MainForm's own ribbon tools against the service's stand-in (stubs/Galsarix) on a
''' loopback port, with the GALSARIX app in the licence: the account set, its products synced, the seller read from
''' the card and the sale sent. Needs the SQL Server stand-in and a display (Xvfb).
''' </summary>
Public Class GalsarixTests

    ''' <summary>Fills in the account, the seller's card, and closes the seller's message.</summary>
    Private Shared Sub Answer(dialog As Form)
        ' Handles every dialog the till opens in these tests: the settings dialog is matched by
        ' type, the seller's card prompt by its title, and any other dialog is closed unanswered.
        If TypeOf dialog Is GalsarixSettingsDialog Then
            CType(Member(dialog, "UsernameTextBox"), TextBox).Text = "kiosk24"
            CType(Member(dialog, "PasswordTextBox"), TextBox).Text = "hemligt"
            ' Setting DialogResult on a modal dialog closes it with that result.
            dialog.DialogResult = DialogResult.OK
        ElseIf dialog.Text = "Säljare" Then
            Dim controls = dialog.Controls.Cast(Of Control).ToList
            ' The prompt must have exactly one text box, or Single throws; RF24 matches the
            ' seller's rfid in sellers.json.
            controls.OfType(Of TextBox).Single.Text = "RF24"
            controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
        Else
            dialog.Close()
        End If
    End Sub

    <Fact>
    Public Sub GalsarixSale_SyncsTheProducts_AndSendsTheSaleWithTheSellerReadFromTheCard()
        ' Each run gets a fresh folder named by a GUID, so the service reads only this test's
        ' files.
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "galsarix-" & Guid.NewGuid.ToString("N"))).FullName
        ' The service serves products, issues and sellers from these JSON files; p-1 is product
        ' G100 at a price of 30 with 25 % VAT.
        IO.File.WriteAllText(IO.Path.Combine(folder, "products.json"), "[{""id"":""p-1"",""productNo"":""G100"",""internalPrice"":30,""vat"":25,""description"":""Korsord""}]")
        IO.File.WriteAllText(IO.Path.Combine(folder, "issues.json"), "[{""id"":""i-50"",""displayName"":""nr 50""}]")
        IO.File.WriteAllText(IO.Path.Combine(folder, "sellers.json"), "[{""id"":""s-7"",""officeId"":""o-1"",""rfid"":""RF24""}]")
        Dim port As Integer = FreePort()
        ' The service accepts only these credentials, which are the same ones Answer types into
        ' the settings dialog.
        Dim service As New Global.Galsarix.Server(port, folder, "kiosk24", "hemligt")
        service.Start()
        ' The till reads the service's base address from the registry.
        Tools.SetRegistryValue("BaseUrl", $"http://127.0.0.1:{port}/", "Integration\Galsarix", "BelvoDex")
        UseCleanCash()
        Try
            Using form As MainForm = OpenTill("Galsarix24", "UPDATE ClientTable SET OrgNumber='556000-0016'"), answerer As New DialogAnswerer(AddressOf Answer)
                AddApps("GALSARIX")
                ' The settings tool asks for the account and then syncs, so the articles are in
                ' the company by the time it returns.
                Tool(form, "Galsarix.Settings")
                ' Worked: ordered by number, G100 comes before ISSUE; the product keeps its
                ' description, and the issue article gets "Tidning " in front of the issue's
                ' display name "nr 50".
                Assert.Equal({"Korsord", "Tidning nr 50"}, Query("SELECT Description FROM ArticlesTable WHERE Number IN ('G100', 'ISSUE') ORDER BY Number").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))

                ' The seller tool prompts for a card; Answer gives RF24, which the service maps to
                ' seller s-7 of office o-1.
                Tool(form, "Galsarix.Seller")
                Press(form, "GetArticleByNumber(G100)")
                Press(form, "GetArticleByNumber(ISSUE)")
                PayCash(form)

                ' The sale is sent in the background after the cash payment, so the service's list
                ' is polled.
                Assert.True(WaitFor(Function() service.Sales.Count = 1))
                Dim sale = service.Sales.Single
                Assert.Equal({"s-7", "o-1"}, {CStr(sale("sellerId")), CStr(sale("officeId"))})
                ' The sale names products and issues by the service's own ids, not by the till's
                ' article numbers.
                Assert.Equal("p-1", CStr(CType(CType(sale("products"), ArrayList)(0), Dictionary(Of String, Object))("productId")))
                Assert.Equal("i-50", CStr(CType(CType(sale("issues"), ArrayList)(0), Dictionary(Of String, Object))("issueId")))
                ' Once the sale has been sent, the positive receipt gets a sync time; Total>0
                ' picks out that sale.
                Assert.True(WaitFor(Function() Not IsDBNull(Query("SELECT SyncDateTime FROM CashTable WHERE Total>0").Rows(0)(0))))
            End Using
        Finally
            ' Stopped in Finally so the port is freed whatever the outcome.
            service.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub GalsarixSync_WithNoIssueListed_StillSavesTheProducts()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "galsarix-" & Guid.NewGuid.ToString("N"))).FullName
        IO.File.WriteAllText(IO.Path.Combine(folder, "products.json"), "[{""id"":""p-1"",""productNo"":""G100"",""internalPrice"":30,""vat"":25,""description"":""Korsord""}]")
        ' Both the issue list and the seller list are empty.
        IO.File.WriteAllText(IO.Path.Combine(folder, "issues.json"), "[]")
        IO.File.WriteAllText(IO.Path.Combine(folder, "sellers.json"), "[]")
        Dim port As Integer = FreePort()
        Dim service As New Global.Galsarix.Server(port, folder, "kiosk24", "hemligt")
        service.Start()
        Tools.SetRegistryValue("BaseUrl", $"http://127.0.0.1:{port}/", "Integration\Galsarix", "BelvoDex")
        Try
            Using form As MainForm = OpenTill("Galsarix25", "UPDATE ClientTable SET OrgNumber='556000-0016'"), answerer As New DialogAnswerer(AddressOf Answer)
                AddApps("GALSARIX")
                Tool(form, "Galsarix.Settings")
                ' With no issue listed, no ISSUE article is created, but the product is still
                ' saved.
                Assert.Equal({"Korsord"}, Query("SELECT Description FROM ArticlesTable WHERE Number IN ('G100', 'ISSUE') ORDER BY Number").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
            End Using
        Finally
            service.Stop()
        End Try
    End Sub

End Class
