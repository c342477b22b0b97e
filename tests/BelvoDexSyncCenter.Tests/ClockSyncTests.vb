Imports BelvoDex.Core
Imports BelvoDex.Sync.Center

''' <summary>
''' The Clock sync as the tray menu runs it (Sync.Run): Clock's categories and products, served from 127.0.0.1, go into a
''' company database on the SQL Server stand-in.
''' </summary>
<Trait("Category", "Database")>
Public Class ClockSyncTests

    <Fact>
    Public Sub ClockFillsArticleGroupsAndArticles()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim clock = Serve(New Dictionary(Of String, String) From {
            {"categories", "[{""id"":""10"",""vat"":12,""name_sw"":""Mat""}]"},
            {"products", "[{""id"":""P1"",""status"":""active"",""name_sw"":""Kaffe"",""price"":""25.00"",""cat_id"":""10"",""image"":""""}]"}})
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Clock\Client", "BelvoDex")
            Tools.SetRegistryValue("BaseUrl", clock.Prefixes.First, "Integration\Clock", "BelvoDex")

            Assert.True(New Sync().Run("Clock"))

            Dim groups As New SqlTable(db.ConnectionString, "ArticleGroupsTable", True, "*", "Number='10'")
            Assert.Equal("Mat", groups.Rows.Cast(Of DataRow).Single()("Description"))
            Dim articles As New SqlTable(db.ConnectionString, "ArticlesTable", True, "*", "Number='P1'")
            Dim article = articles.Rows.Cast(Of DataRow).Single()
            Assert.Equal("Kaffe", article("Description"))
            Assert.Equal(25D, CDec(article("SellPriceInclVat")))
            Assert.Equal(groups.Rows(0)("ID"), article("ArticleGroupID"))
        Finally
            clock.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableClockFailsTheRunAndLeavesTheArticleGroups()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim clock = Serve(New Dictionary(Of String, String))
        Dim url As String = clock.Prefixes.First
        clock.Stop()
        Try
            SetLogFolder()
            Tools.SetRegistryValue("Email", "", "Log", "BelvoDex")
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Clock\Client", "BelvoDex")
            Tools.SetRegistryValue("BaseUrl", url, "Integration\Clock", "BelvoDex")
            Dim before As DataTable = New SqlTable(db.ConnectionString, "ArticleGroupsTable", True, "*", "", "ID")

            Assert.False(New Sync().Run("Clock"))

            Dim after As DataTable = New SqlTable(db.ConnectionString, "ArticleGroupsTable", True, "*", "", "ID")
            Assert.Equal(before.Rows.Cast(Of DataRow).Select(Function(r) r("Description")), after.Rows.Cast(Of DataRow).Select(Function(r) r("Description")))
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub
End Class
