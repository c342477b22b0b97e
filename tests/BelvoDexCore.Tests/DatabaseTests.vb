Imports BelvoDex.Core

<Collection("Database"), Trait("Category", "Database")>
Public Class DatabaseTests
    Private ReadOnly company As CompanyDatabase

    ''' <summary>
    ''' xUnit hands in the fixture shared by the collection, so data added by one test stays visible
    ''' to the others; each test therefore uses its own account numbers and group numbers.
    ''' </summary>
    Public Sub New(company As CompanyDatabase)
        Me.company = company
    End Sub

    ''' <summary>
    ''' The values come in name/value pairs: AddRow(t, "Number", 8001, "Name", "Kassa") sets Number
    ''' to 8001 and Name to "Kassa". An odd count fails with an index error on the last name.
    ''' </summary>
    Private Shared Function AddRow(table As SqlTable, ParamArray values() As Object) As DataRow
        Dim row As DataRow = table.NewRow
        For i As Integer = 0 To values.Length - 1 Step 2
            row(CStr(values(i))) = values(i + 1)
        Next
        ' The row is only added to the in-memory table; it reaches the database when Save is
        ' called.
        table.Rows.Add(row)
        Return row
    End Function

    <Fact>
    Public Sub CreateMakesAnEmptyCompanyDatabaseThatRemoveDrops()
        Dim db As New SqlDatabase
        Dim suffix As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim name As String = db.Create(CompanyDatabase.DataSource, CompanyDatabase.NewFolder(), "Nya Företag & Co " & suffix, CompanyDatabase.UserID, CompanyDatabase.Password)

        ' The returned name keeps only plain letters and digits: "Nya Företag & Co " plus a suffix
        ' becomes "NyaForetagCo" plus the suffix, with the spaces and "&" dropped and "ö" turned
        ' into "o".
        Assert.Equal("NyaForetagCo" & suffix, name)
        Assert.Empty(New SqlTable(db.ConnectionString, "ArticlesTable", True, "*", "", "", False).Rows)
        ' A new company database has no articles, and one client row named after the database.
        Assert.Equal("NyaForetagCo" & suffix, New SqlTable(db.ConnectionString, "ClientTable", True, "*", "", "", False).Rows(0)("Name"))

        Assert.True(db.Remove(CompanyDatabase.DataSource, name, CompanyDatabase.UserID, CompanyDatabase.Password))
        ' Once Remove has dropped the database, opening a table with the same connection string
        ' fails.
        Assert.Throws(Of DataExceptionSQL)(Function() New SqlTable(db.ConnectionString, "ArticlesTable", True, "*", "", "", False))
    End Sub

    <Fact>
    Public Sub UpdateRunsTheMissingVersionsAndMovesUnitsToUnitCode()
        Dim cs As String = company.ConnectionString
        Dim units As New SqlTable(cs, "ArticleUnitsTable", True, "*", "", "", False)
        AddRow(units, "Description", "st")
        units.Save()
        Dim articles As New SqlTable(cs, "ArticlesTable", True, "*", "", "", False)
        ' units.ID holds the ID that Save gave the new unit row, so the article points at it.
        AddRow(articles, "Number", "U1", "Description", "Kaffe", "ArticleUnitID", units.ID)
        articles.Save()
        Dim settings As New SqlTable(cs, "SettingsTable", True, "*", "", "", False)
        ' Setting the version back to 63 makes Update run the step after it, which moves each
        ' article's unit text into UnitCode and clears ArticleUnitID; the version must then read
        ' 64.
        settings.Rows(0)("DatabaseVersion") = 63
        settings.Save(False)

        Assert.True(New SqlDatabase().Update(cs))

        Dim article As DataRow = New SqlTable(cs, "ArticlesTable", True, "*", "Number='U1'", "", False).Rows(0)
        Assert.Equal("st", article("UnitCode"))
        Assert.Equal(DBNull.Value, article("ArticleUnitID"))
        Assert.Equal(64, New SqlTable(cs, "SettingsTable", True, "*", "", "", False).Rows(0)("DatabaseVersion"))
    End Sub

    <Fact>
    Public Sub SqlMaintenanceOptimizesTheCompanyDatabase()
        ' Passes as long as no exception is thrown; it uses the Windows sign-in that the fixture
        ' set up.
        Call New SqlDatabase().SqlMaintenance(CompanyDatabase.DataSource, company.Name)
    End Sub

    <Fact>
    Public Sub BackupToZipFileAndRestoreZipFileBringBackTheData()
        Dim cs As String = company.ConnectionString
        Dim folder As String = CompanyDatabase.NewFolder()
        Dim zipFile As String = Path.Combine(folder, "Backup.zip")
        Dim client As New SqlTable(cs, "ClientTable", True, "*", "", "", False)
        client.Rows(0)("OrgName") = "Före backup"
        client.Save(False)

        Dim db As New SqlDatabase
        ' The backup is taken while OrgName is "Före backup". The change that follows must be
        ' undone by the restore, and the restore must give back the client name passed in here.
        Assert.True(db.BackupToZipFile(cs, "Test AB", zipFile, "", "", CompanyDatabase.DataSource))
        client.Rows(0)("OrgName") = "Efter backup"
        client.Save(False)
        Dim restored As String = db.RestoreZipFile(CompanyDatabase.DataSource, folder, zipFile, CompanyDatabase.UserID, CompanyDatabase.Password)
        ' The restore ends every other session, as SQL Server does: pooled connections are dead.
        SqlClient.SqlConnection.ClearAllPools()

        Assert.Equal("Test AB", db.ClientName)
        Assert.Equal("Före backup", New SqlTable(restored, "ClientTable", True, "*", "", "", False).Rows(0)("OrgName"))
    End Sub

    <Fact>
    Public Sub SqlTableSavesAddedChangedAndDeletedRows()
        Dim cs As String = company.ConnectionString
        ' The filter limits the table to this test's own rows in the shared database.
        Dim accounts As New SqlTable(cs, "AccountTable", True, "*", "Number IN (8001, 8002)", "", False)
        Dim cash As DataRow = AddRow(accounts, "Number", 8001, "Name", "Kassa")
        Dim bank As DataRow = AddRow(accounts, "Number", 8002, "Name", "Bank")
        accounts.Save()
        ' After Save, ID holds the database ID of the last row added, here bank.
        Assert.Equal(accounts.ID, bank("ID"))

        cash("Name") = "Kassa 1"
        ' Delete only marks the row; the next Save removes it from the database and writes Cash's
        ' new name in the same call.
        bank.Delete()
        accounts.Save()

        Dim back As New SqlTable(cs, "AccountTable", True, "*", "Number IN (8001, 8002)", "Number", False)
        Assert.Single(back.Rows)
        Assert.Equal("Kassa 1", back.Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub SqlTableGetRowsAgainTakesTheNewFilterAndFields()
        Dim cs As String = company.ConnectionString
        ' No row is expected to have ID 0, so this loads the table's columns with no rows, ready
        ' for new rows to be added.
        Dim accounts As New SqlTable(cs, "AccountTable", True, "*", "ID=0", "", False)
        AddRow(accounts, "Number", 8201, "Name", "Kassa")
        AddRow(accounts, "Number", 8202, "Name", "Bank")
        accounts.Save()

        Dim table As New SqlTable(cs, "AccountTable", True, "Name", "Number=8201", "", False)
        ' GetRows replaces both the field list and the filter given to the constructor: only
        ' 8202's row comes back, with ID and Number instead of Name.
        table.GetRows("ID, Number", "Number=8202", "", False)
        Assert.Equal(8202, CInt(Assert.Single(table.Rows)("Number")))
    End Sub

    <Fact>
    Public Sub SqlDataSavesADisconnectedTableAndRunsQueries()
        Dim data As New SQLData(company.ConnectionString)
        Dim table As SqlTable = data.GetTable("SELECT * FROM AccountTable WHERE ID=0", "AccountTable", True)
        AddRow(table, "Number", 8101, "Name", "Kort")

        Dim saved As SqlTable = data.Save(table)
        Assert.True(saved.ID > 0)
        data.RunQuery("UPDATE AccountTable SET Name='Kortbetalning' WHERE Number=8101")
        ' With True, RunQuery returns the single value that the SELECT reads.
        Assert.Equal("Kortbetalning", data.RunQuery("SELECT Name FROM AccountTable WHERE Number=8101", True))
    End Sub

    <Fact>
    Public Sub AllColumnFilterStringSelectsRowsOnTheServer()
        Dim cs As String = company.ConnectionString
        Dim groups As New SqlTable(cs, "ArticleGroupsTable", True, "*", "", "", False)
        AddRow(groups, "Number", "F1", "Description", "Kaffe bryggt", "CreatedDateTime", #2026-01-05 10:00:00#)
        AddRow(groups, "Number", "F2", "Description", "Kaffe latte", "CreatedDateTime", #2026-01-06 10:00:00#)
        AddRow(groups, "Number", "F3", "Description", "Te grönt", "CreatedDateTime", #2026-01-06 11:00:00#)
        groups.Save()

        ' The search text is matched against every column without regard to case, so "kaffe latte"
        ' finds only F2's description.
        Dim found As New SqlTable(cs, "ArticleGroupsTable", True, "*", SqlTools.GetAllColumnFilterString(groups, "kaffe latte"), "", False)
        Assert.Equal("F2", Assert.Single(found.Rows)("Number"))
        ' A date text matches the CreatedDateTime of F2 and F3, both made on the same day, and not
        ' F1, made the day before; ordering by Number fixes the order of the result.
        found = New SqlTable(cs, "ArticleGroupsTable", True, "*", SqlTools.GetAllColumnFilterString(groups, "2026-01-06"), "Number", False)
        Assert.Equal({"F2", "F3"}, found.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Number"))))
    End Sub

    <Fact>
    Public Sub TranslateObjectSwapsComboBoxItemsToTheOtherLanguage()
        Dim cs As String = company.ConnectionString
        Dim translations As New SqlTable(cs, "DatabaseTranslationTable", True, "*", "", "", False)
        AddRow(translations, "Type", "field", "en-us", "Description", "sv", "Benämning")
        AddRow(translations, "Type", "table", "en-us", "ArticlesTable", "sv", "Artiklar")
        translations.Save()

        Dim combo As New ComboBox
        combo.Items.AddRange(New Object() {"Description", "ArticlesTable"})
        ' Only the field-type translations are loaded, so "Description" becomes "Benämning" while
        ' "ArticlesTable", which has only a table-type row, stays as it is.
        TranslateObject.Translate(TranslateObject.GetTranslationCollection(cs, TranslateObject.TranslationType.Field), combo)

        Assert.Equal(New Object() {"Benämning", "ArticlesTable"}, combo.Items.Cast(Of Object).ToArray)
    End Sub

    <Fact>
    Public Sub TranslateObjectKeepsANameSpelledAlikeInBothLanguages()
        Dim cs As String = company.ConnectionString
        Dim translations As New SqlTable(cs, "DatabaseTranslationTable", True, "*", "", "", False)
        AddRow(translations, "Type", "table", "en-us", "Status", "sv", "Status")
        AddRow(translations, "Type", "table", "en-us", "CustomersTable", "sv", "Kunder")
        translations.Save()

        Dim combo As New ComboBox
        combo.Items.AddRange(New Object() {"Status", "CustomersTable"})
        TranslateObject.Translate(TranslateObject.GetTranslationCollection(cs, TranslateObject.TranslationType.Table), combo)

        ' A row whose two languages are spelled alike leaves the item unchanged, while the other
        ' item is still translated.
        Assert.Equal(New Object() {"Status", "Kunder"}, combo.Items.Cast(Of Object).ToArray)
    End Sub

    <Fact>
    Public Sub MissingTableAndFailedConnectionAreReported()
        Dim missing = Assert.Throws(Of DataExceptionSQL)(Function() New SqlTable(company.ConnectionString, "SaknasTable", True, "*", "", "", False))
        ' 208 is SQL Server's error number for an invalid object name; the SqlException is carried
        ' as the inner exception.
        Assert.Equal(208, DirectCast(missing.InnerException, SqlClient.SqlException).Number)

        Assert.True(SqlServers.CheckIfSqlServerIsRunning(CompanyDatabase.DataSource))
        ' Nothing listens on port 1, so the check answers False instead of throwing; Connect
        ' Timeout=2 keeps the failed connection short.
        Assert.False(SqlServers.CheckIfSqlServerIsRunning("127.0.0.1,1"))
        Assert.Throws(Of DataExceptionSQL)(Function() New SqlTable("Data Source=127.0.0.1,1;Initial Catalog=Test;User ID=sa;Password=x;Connect Timeout=2", "ClientTable", True, "*", "", "", False))
        Assert.ThrowsAny(Of Exception)(Function() New SqlDatabase().Create("127.0.0.1,1", CompanyDatabase.NewFolder(), "Saknas", "sa", "x"))
    End Sub

    <Fact>
    Public Sub RestoreOfAFileThatIsNotABackupFails()
        Dim folder As String = CompanyDatabase.NewFolder()
        Dim notABackup As String = Path.Combine(folder, "Backup.zip")
        ' A text file given a .zip name must make the restore throw.
        File.WriteAllText(notABackup, "Detta är ingen säkerhetskopia")

        Assert.ThrowsAny(Of Exception)(Function() New SqlDatabase().RestoreZipFile(CompanyDatabase.DataSource, folder, notABackup, CompanyDatabase.UserID, CompanyDatabase.Password))
    End Sub

End Class
