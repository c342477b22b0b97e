Imports BelvoDex.Core
Imports BelvoDex.Sync.Center

''' <summary>
''' The Clock sync as the tray program runs it: Clock's categories, products and product images, served by the Clock
''' stand-in, go into a company database on the SQL Server stand-in.
''' </summary>
<Trait("Category", "Database")>
Public Class ClockSyncTests

    <Fact>
    Public Sub ScheduledClockSyncFillsArticleGroupsArticlesAndPhotos()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        ' These bytes must come back unchanged in the article's Photo column.
        Dim photo As Byte() = {137, 80, 78, 71, 1, 2, 3}
        Dim port As Integer = FreePort()
        ' The local Clock server listens on the free port and serves the files of this dictionary:
        ' categories, products, and the product image under product_img.
        Dim clock As New ClockStandIn.Server(port, DataFolder(New Dictionary(Of String, Byte()) From {
            {"categories.json", Utf8("[{""id"":""10"",""vat"":12,""name_sw"":""Mat""}]")},
            {"products.json", Utf8("[{""id"":""P1"",""status"":""active"",""name_sw"":""Kaffe"",""price"":""25.00"",""cat_id"":""10"",""image"":""p1.png""}]")},
            {"product_img/p1.png", photo}}))
        clock.Start()
        Try
            ' The sync finds the company database and the Clock address through these registry
            ' values.
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Clock\Client", "BelvoDex")
            Tools.SetRegistryValue("BaseUrl", "http://127.0.0.1:" & port & "/", "Integration\Clock", "BelvoDex")

            ' The run goes through the tray program as a scheduled run.
            RunFromTray("Clock", fromSchedule:=True)

            Dim groups As New SqlTable(db.ConnectionString, "ArticleGroupsTable", True, "*", "Number='10'")
            Assert.Equal("Mat", groups.Rows.Cast(Of DataRow).Single()("Description"))
            ' Clock's vat of 12 must arrive as VatID 2.
            Assert.Equal(2, CInt(groups.Rows(0)("VatID")))
            Dim article = New SqlTable(db.ConnectionString, "ArticlesTable", True, "*", "Number='P1'").Rows.Cast(Of DataRow).Single()
            Assert.Equal("Kaffe", article("Description"))
            Assert.Equal(25D, CDec(article("SellPriceInclVat")))
            ' The article links to its group by the group row's ID, not by its number.
            Assert.Equal(groups.Rows(0)("ID"), article("ArticleGroupID"))
            Assert.Equal(photo, CType(article("Photo"), Byte()))
        Finally
            clock.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub ClockPriceWithOreIsTakenAsItsAmount()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim port As Integer = FreePort()
        Dim clock As New ClockStandIn.Server(port, DataFolder(New Dictionary(Of String, Byte()) From {
            {"categories.json", Utf8("[{""id"":""10"",""vat"":12,""name_sw"":""Mat""}]")},
            {"products.json", Utf8("[{""id"":""P2"",""status"":""active"",""name_sw"":""Bulle"",""price"":""12.50"",""cat_id"":""10"",""image"":""""}]")}}))
        clock.Start()
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Clock\Client", "BelvoDex")
            Tools.SetRegistryValue("BaseUrl", "http://127.0.0.1:" & port & "/", "Integration\Clock", "BelvoDex")

            ' Run called directly returns True when the sync succeeds.
            Assert.True(New Sync().Run("Clock"))

            Dim article = New SqlTable(db.ConnectionString, "ArticlesTable", True, "*", "Number='P2'").Rows.Cast(Of DataRow).Single()
            ' The price text "12.50" must become 12.5.
            Assert.Equal(12.5D, CDec(article("SellPriceInclVat")))
        Finally
            clock.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableClockFailsTheRunAndLeavesTheArticleGroups()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Try
            ' Logging goes to a folder, and the e-mail setting is emptied before the run is made
            ' to fail.
            SetLogFolder()
            Tools.SetRegistryValue("Email", "", "Log", "BelvoDex")
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Clock\Client", "BelvoDex")
            ' A fresh free port with no server behind it, so every request fails to connect.
            Tools.SetRegistryValue("BaseUrl", "http://127.0.0.1:" & FreePort() & "/", "Integration\Clock", "BelvoDex")
            ' The groups are read ordered by ID, so the before and after lists compare in the same
            ' order.
            Dim before As DataTable = New SqlTable(db.ConnectionString, "ArticleGroupsTable", True, "*", "", "ID")

            Assert.False(New Sync().Run("Clock"))

            Dim after As DataTable = New SqlTable(db.ConnectionString, "ArticleGroupsTable", True, "*", "", "ID")
            ' The descriptions are compared in order, so any added, removed or renamed group fails
            ' the test.
            Assert.Equal(before.Rows.Cast(Of DataRow).Select(Function(r) r("Description")), after.Rows.Cast(Of DataRow).Select(Function(r) r("Description")))
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub
End Class
