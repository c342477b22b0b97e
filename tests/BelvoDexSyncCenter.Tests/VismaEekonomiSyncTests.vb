Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports BelvoDex.Core
Imports BelvoDex.Sync.Center

''' <summary>
''' The Visma eEkonomi sync as the tray menu runs it (Sync.Run): each unsynced receipt becomes a voucher, posted to the
''' eEkonomi stand-in on 127.0.0.1, and is marked synced.
''' </summary>
<Trait("Category", "Database")>
Public Class VismaEekonomiSyncTests

    Private Shared Function Insert(connectionString As String, sql As String, ParamArray values As Object()) As Long
        Using connection As New SqlConnection(connectionString), command As New SqlCommand(sql & "; SELECT CAST(SCOPE_IDENTITY() AS bigint)", connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            Return CLng(command.ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub UnsyncedReceiptBecomesOneVoucherWithMergedRowsAndIsMarkedSynced()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim posted As New Dictionary(Of String, String)
        Dim fiscalYear As Guid = Guid.NewGuid
        Dim eEkonomi = Serve(New Dictionary(Of String, String) From {
            {"fiscalyears", String.Format("[{{""Id"":""{0}"",""StartDate"":""{1}-01-01"",""EndDate"":""{1}-12-31""}}]", fiscalYear, Today.Year)},
            {"accounts/" & fiscalYear.ToString, "[{""Number"":""1689"",""Name"":""Utlägg""},{""Number"":""1910"",""Name"":""Kassa""}]"},
            {"vouchers", "{""NumberAndNumberSeries"":""A1""}"}}, posted)
        Try
            Dim cs As String = db.ConnectionString
            Dim receipt = Insert(cs, "INSERT INTO CashTable (Number, State, CreatedDate) VALUES (@p0, 0, @p1)", 1, Today)
            Dim synced = Insert(cs, "INSERT INTO CashTable (Number, State, CreatedDate, SyncDateTime) VALUES (@p0, 0, @p1, @p1)", 2, Today)
            For Each amount In {100D, 50D}
                Insert(cs, "INSERT INTO CashRowsTable (CashID, State, Description, ArticleID, Number, Quantity, PriceInclVat, TotalInclVat, Vat, VatAddProcent) VALUES (@p0, 0, @p1, -1, '', 1, @p2, @p2, 0, 0)", receipt, "Utlägg", amount)
            Next
            Insert(cs, "INSERT INTO CashPayTable (CashID, CurrencyAmount, AccountNumber) VALUES (@p0, 150, 1910)", receipt)

            For Each key In {"BaseUrl", "TokenUrl", "AuthUrl"}
                Tools.SetRegistryValue(key, eEkonomi.Prefixes.First, "Integration\Visma eEkonomi\Connection", "BelvoDex")
            Next
            Tools.SetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")
            Tools.SetRegistryValue("ApiVersion", 1, "Integration\Visma eEkonomi\Connection", "BelvoDex")
            Tools.SetRegistryValue("AccessToken", "token", "Integration\Visma eEkonomi\Connection", "BelvoDex")
            Tools.SetRegistryValue("Expires", Date.Now.AddDays(1).ToString, "Integration\Visma eEkonomi\Connection", "BelvoDex")
            Tools.SetRegistryValue("ConnectionString", cs, "Integration\Visma eEkonomi\Client", "BelvoDex")
            Tools.SetRegistryValue("TransferReceipts", True, "Integration\Visma eEkonomi", "BelvoDex")
            Tools.SetRegistryValue("InvoiceCount", 0, "Integration\Visma eEkonomi", "BelvoDex")
            Tools.SetRegistryValue("CostCenterItemId1", "", "Integration\Visma eEkonomi", "BelvoDex")

            Assert.True(New Sync().Run("Visma eEkonomi"))

            Dim voucher = New JavaScriptSerializer().Deserialize(Of Visma_eAccounting.Voucher)(posted("vouchers"))
            Assert.Equal(2, voucher.Rows.Count)
            Assert.Equal(150D, CDec(voucher.Rows.Single(Function(r) r.AccountNumber = 1689).CreditAmount))
            Assert.Equal(150D, CDec(voucher.Rows.Single(Function(r) r.AccountNumber = 1910).DebitAmount))
            Dim cash As New SqlTable(cs, "CashTable", True, "*", "", "Number", False)
            Assert.Equal("A1", cash.Select("Number=1").Single()("CustomerIdentification"))
            Assert.False(IsDBNull(cash.Select("Number=1").Single()("SyncDateTime")))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub
End Class
