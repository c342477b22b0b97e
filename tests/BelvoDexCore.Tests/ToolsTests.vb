Imports BelvoDex.Core

Public Class ToolsTests

    ''' <summary>
    ''' Each call makes a new, empty folder under the temp path, named by a GUID in N format (32 hex
    ''' digits, no hyphens), so no two tests share files; the folders are left in place.
    ''' </summary>
    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexCoreTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub RegistryValuesRoundTripAndDelete()
        ' Both writes must report True. The reads pass the same two trailing arguments, so they
        ' reach the same key.
        Assert.True(Tools.SetRegistryValue("Name", "Kassa 1", "Tests", "BelvoDexTests"))
        Assert.True(Tools.SetRegistryValue("TimeOut", 45, "Tests", "BelvoDexTests"))
        Assert.Equal("Kassa 1", Tools.GetRegistryValue("Name", "", "Tests", "BelvoDexTests"))
        ' GetRegistryValue returns Object, hence CInt. The default 30 is not used, because 45 is
        ' stored.
        Assert.Equal(45, CInt(Tools.GetRegistryValue("TimeOut", 30, "Tests", "BelvoDexTests")))

        ' Nothing deletes the value, and the default comes back.
        Assert.True(Tools.SetRegistryValue("Name", Nothing, "Tests", "BelvoDexTests"))
        ' After the Nothing write the value is gone, so the supplied default saknas comes back.
        Assert.Equal("saknas", Tools.GetRegistryValue("Name", "saknas", "Tests", "BelvoDexTests"))
        ' A key that does not exist yet gives Nothing, which the till's first start looks for.
        Assert.Null(Tools.GetRegistryValue("TimeOut", 30, "Saknas" & Guid.NewGuid.ToString("N"), "BelvoDexTests"))
    End Sub

    <Fact>
    Public Sub RegistryKeepsFractionsAndLargeNumbers()
        ' 2.5 has a fraction and 5000000000 is above Int32.MaxValue (2147483647). Both must come
        ' back unchanged through CDbl and CLng.
        Assert.True(Tools.SetRegistryValue("Rate", 2.5, "Tests", "BelvoDexTests"))
        Assert.True(Tools.SetRegistryValue("Total", 5000000000L, "Tests", "BelvoDexTests"))
        Assert.Equal(2.5, CDbl(Tools.GetRegistryValue("Rate", 0, "Tests", "BelvoDexTests")))
        Assert.Equal(5000000000L, CLng(Tools.GetRegistryValue("Total", 0, "Tests", "BelvoDexTests")))
    End Sub

    <Fact>
    Public Sub CompressAndDeCompressFolder()
        Dim source As String = NewFolder()
        File.WriteAllText(Path.Combine(source, "kvitto.txt"), "Välkommen åter!")
        ' The zip goes into a second folder, so the archive is never written inside the folder
        ' being packed.
        Dim zipFile As String = Path.Combine(NewFolder(), "kvitto.zip")

        Tools.CompressFile(source, zipFile)
        Dim target As String = NewFolder()
        Tools.DeCompressFile(zipFile, target)

        Assert.Equal("Välkommen åter!", File.ReadAllText(Path.Combine(target, "kvitto.txt")))
        ' Decompressing into a folder that does not exist is expected to throw Tools.ToolException
        ' rather than create the folder.
        Assert.Throws(Of Tools.ToolException)(Sub() Tools.DeCompressFile(zipFile, Path.Combine(target, "saknas")))
    End Sub

    <Fact>
    Public Sub EncryptedStringDecryptsOnlyWithTheSameKey()
        ' Swedish letters check that non-ASCII text survives both encryption and decryption.
        Dim secret As String = Tools.EncryptString128Bit("Lösenord åäö", "nyckel")

        Assert.NotEqual("Lösenord åäö", secret)
        Assert.Equal("Lösenord åäö", Tools.DecryptString128Bit(secret, "nyckel"))
        ' With another key the call must return a string, since an exception would fail the test,
        ' and that string must differ from the plain text.
        Assert.NotEqual("Lösenord åäö", Tools.DecryptString128Bit(secret, "annan nyckel"))
    End Sub

    <Fact>
    Public Sub XmlSettingsKeepTypedValuesBetweenInstances()
        Dim file As String = Path.Combine(NewFolder(), "settings.xml")
        Dim windowSize As New System.Drawing.Size(800, 600)
        ' No save call follows the indexer writes, so each assignment must reach the file for the
        ' second instance to read it. The Size and the Integer must also come back as those types,
        ' or Assert.Equal would not match them.
        Dim settings As New XmlSettings(file)
        settings("WindowSize") = windowSize
        settings("Copies") = 2
        settings("Printer") = "Kvittoskrivare"

        Dim again As New XmlSettings(file)
        Assert.Equal(windowSize, again("WindowSize"))
        Assert.Equal(2, again("Copies"))
        Assert.Equal("Kvittoskrivare", again("Printer"))

        ' An empty value removes the setting.
        again("Printer") = ""
        Dim reread As New XmlSettings(file)
        ' Reading a removed setting gives String.Empty.
        Assert.Equal(String.Empty, reread("Printer"))
    End Sub

    <Fact>
    Public Sub FilterStringNarrowsRowsByEachTerm()
        Dim table As New DataTable
        table.Columns.Add("Number", GetType(Integer))
        table.Columns.Add("Description", GetType(String))
        table.Rows.Add(101, "Kaffe bryggt")
        table.Rows.Add(102, "Kaffe latte")
        table.Rows.Add(203, "Te grönt")

        ' Lower-case kaffe matches both Kaffe rows, so matching ignores case.
        Assert.Equal(2, SqlTools.FilterString("kaffe", table).Rows.Count)
        ' A second term narrows further: kaffe together with the quoted latte leaves only row 102.
        Dim result As DataTable = SqlTools.FilterString("kaffe ""latte""", table)
        Assert.Equal(1, result.Rows.Count)
        Assert.Equal(102, result.Rows(0)("Number"))
    End Sub

    <Fact>
    Public Sub FilterStringSkipsEmptyNumbersAndListsEachRowOnce()
        Dim table As New DataTable
        table.Columns.Add("Number", GetType(Integer))
        table.Columns.Add("Description", GetType(String))
        table.Rows.Add(101, "Kaffe 101")
        table.Rows.Add(DBNull.Value, "Te grönt")

        ' 101 matches both the Number and the Description of the first row, yet Assert.Single
        ' requires that row once. The row with a DBNull Number must be skipped, not raise an
        ' error.
        Dim result As DataTable = SqlTools.FilterString("101", table)
        Assert.Equal(101, Assert.Single(result.Rows)("Number"))
    End Sub

    <Fact>
    Public Sub CompanyFileIsFoundByItsConnectionString()
        Dim folder As String = NewFolder()
        Dim db As New SqlDatabase
        Dim mine As String = "Data Source=127.0.0.1;Initial Catalog=TestAB;User ID=sa;Password=x;"
        File.WriteAllText(Path.Combine(folder, "Test AB.belvodex"), "[Database]" & vbCrLf & "ConnectionString=Data Source=127.0.0.1;Initial Catalog=Annat;User ID=sa;Password=x;" & vbCrLf)
        ' Both files share the base name Test AB. Only the one ending (1) carries the connection
        ' string searched for.
        File.WriteAllText(Path.Combine(folder, "Test AB(1).belvodex"), "[Database]" & vbCrLf & "ConnectionString=" & mine & vbCrLf)

        Dim found As String = db.GetCompanyFilename(folder, "Test AB", mine)

        Assert.Equal("Test AB(1).belvodex", found)
        Assert.Equal(mine, db.GetConnectionStringFromClientFile(Path.Combine(folder, found)))
        ' A connection string that no file holds gets the next free numbered name, (2), after the
        ' two existing files.
        Assert.Equal("Test AB(2).belvodex", db.GetCompanyFilename(folder, "Test AB", "Data Source=127.0.0.1;Initial Catalog=Ny;"))
    End Sub

End Class
