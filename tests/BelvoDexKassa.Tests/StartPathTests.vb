Imports System.Data.SqlClient
Imports BelvoDex.Core

''' <summary>
''' The till's start path: its labels, the company database the company dialog creates, the pin lock and
''' the licence activation that the maker's service (stand-in on 127.0.0.1:8731) refuses.
''' Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb) for the dialogs.
''' </summary>
Public Class StartPathTests

    <Fact>
    Public Sub Translate_ReadsTheTillsLabelsAndGivesBackAnUnknownKey()
        Assert.Equal("Bord", Globals.Translate("Table"))
        Assert.Equal("Utskrivet av {0} {1}", Globals.Translate("Print_PrintedByDateTime"))
        Assert.Equal("NoSuchLabel", Globals.Translate("NoSuchLabel"))
    End Sub

    <Fact>
    Public Sub NewClientGuide_CreatesACompanyDatabaseAndItsCompanyFile()
        Tools.SetRegistryValue("ServerName", "127.0.0.1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Username", "sa", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Password", "BelvoDex1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("IntegratedSecurity", False, "Sql", "BelvoDex")
        Tools.SetRegistryValue("Path", IO.Path.GetTempPath(), "Sql", "BelvoDex")
        Dim name As String = "Testbolaget " & DateTime.Now.ToString("HHmmss")

        Dim clientFile As String = NewClientGuide.CreateClient(name)

        Assert.True(IO.File.Exists(clientFile))
        Dim connectionString As String = New SqlDatabase().GetConnectionStringFromClientFile(clientFile)
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Using command As New SqlCommand("SELECT Name FROM ClientTable", connection)
                Assert.Equal(name, CStr(command.ExecuteScalar()))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LoginDialog_UnlocksOnlyWithTheUsersPinCode()
        Dim users As New DataTable
        users.Columns.Add("ID", GetType(Integer))
        users.Columns.Add("Name", GetType(String))
        users.Columns.Add("Password", GetType(String))
        users.Rows.Add(1, "Anna", "1234")
        users.Rows.Add(2, "Bo", "")
        Using dialog As New LoginDialog(users)
            Assert.True(dialog.IsPinCodeOfUser(1, "1234"))
            Assert.False(dialog.IsPinCodeOfUser(1, "4321"))
            Assert.True(dialog.IsPinCodeOfUser(2, ""))
            Assert.False(dialog.IsPinCodeOfUser(3, ""))
        End Using
    End Sub

    <Fact>
    Public Sub ActivationGuideDialog_LicenceServiceRefuses_NoLicenceIsStored()
        Dim server As New MakerServices.Server("http://127.0.0.1:8731/", IO.Path.Combine(IO.Path.GetTempPath(), "makerservices-test"))
        server.Start()
        Try
            Tools.SetRegistryValue("LicenseKey", "", "", "BelvoDex")
            Using dialog As New ActivationGuideDialog
                dialog.CodeTextBox.Text = "ABCD-1234"
                dialog.EmailTextBox.Text = "kassa@example.com"
                dialog.Show()
                dialog.ActivateButton.PerformClick()

                Assert.NotEqual(DialogResult.OK, dialog.DialogResult)
                Assert.StartsWith("Licensen kunde inte aktiveras", dialog.StatusLabel.Text)
            End Using
            Assert.True(String.IsNullOrEmpty(License.GetLicenseKeyInRegistry()))
        Finally
            server.Stop()
        End Try
    End Sub

End Class
