Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The till's back-office screens through MainForm's own code on a company database made for the run: the
''' article and customer registers driven by the ribbon's tools, users and their groups, a setting saved, the
''' backup dialog's zip restored through SqlDatabase, and the free SQL dialog. Needs the SQL Server stand-in
''' (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class BackOfficeTests

    Private Shared Function Member(target As Object, name As String) As Object
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim prop = target.GetType.GetProperty(name, flags)
        If prop IsNot Nothing Then Return prop.GetValue(target)
        Return target.GetType.GetField(name, flags).GetValue(target)
    End Function

    Private Shared Function Query(sql As String, id As Long) As DataTable
        Dim table As New DataTable
        Using connection As New SqlConnection(Globals.ConnectionString)
            Using adapter As New SqlDataAdapter(sql, connection)
                adapter.SelectCommand.Parameters.AddWithValue("@id", id)
                adapter.Fill(table)
            End Using
        End Using
        Return table
    End Function

    ''' <summary>Answers each dialog that a modal loop of the test's thread shows: Yes to a question, else closes it.</summary>
    Private NotInheritable Class DialogAnswerer
        Implements IDisposable
        Public ReadOnly Titles As New List(Of String)
        Private ReadOnly myDone As New HashSet(Of Form)
        Private WithEvents myTimer As New Windows.Forms.Timer With {.Interval = 150}
        Private ReadOnly myAnswer As Action(Of Form)
        Public Sub New(Optional answer As Action(Of Form) = Nothing)
            myAnswer = answer
            myTimer.Start()
        End Sub
        Private Sub myTimer_Tick(sender As Object, e As EventArgs) Handles myTimer.Tick
            For Each form In Application.OpenForms.Cast(Of Form).ToList
                If TypeOf form Is MainForm OrElse TypeOf form Is SplashDialog OrElse Not form.Visible OrElse myDone.Contains(form) Then Continue For
                myDone.Add(form)
                Titles.Add(form.Text)
                If myAnswer IsNot Nothing AndAlso form.GetType.Assembly IsNot GetType(Form).Assembly Then myAnswer(form) : Continue For
                form.DialogResult = DialogResult.Yes
                form.Close()
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            myTimer.Dispose()
        End Sub
    End Class

    ''' <summary>A new company opened on a till, with a licence of no apps (none can be had here).</summary>
    Private Shared Function OpenTill() As MainForm
        Tools.SetRegistryValue("ServerName", "127.0.0.1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Username", "sa", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Password", "BelvoDex1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("IntegratedSecurity", False, "Sql", "BelvoDex")
        Tools.SetRegistryValue("Path", IO.Path.GetTempPath(), "Sql", "BelvoDex")
        Dim clientFile As String = NewClientGuide.CreateClient("Kontoret " & DateTime.Now.ToString("HHmmssfff"))
        Globals.SplashDlg = New SplashDialog
        Globals.ClosingSoftwareState = False
        Dim form As New MainForm
        Dim noApps = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(License.LicenseInfo)), License.LicenseInfo)
        noApps.AppDictionary = New Dictionary(Of String, License.LicenseInfo.AppInfo)
        noApps.LicenseKey = ""
        noApps.Email = ""
        Globals.LicenseInfo = noApps
        GetType(MainForm).GetMethod("MainForm_Load", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
        Assert.True(CBool(GetType(MainForm).GetMethod("ChangeClientDatabase", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, {clientFile})))
        Return form
    End Function

    Private Shared Sub Click(form As MainForm, key As String)
        CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).PerformToolClick(key)
    End Sub

    <Fact>
    Public Sub ArticleRegister_RibbonAddsChangesAndDeletesAnArticleWithGroupAndUnit()
        Using form = OpenTill()
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Click(form, "tabArticle.New")
            CType(Member(articles, "NumberTextBox"), Control).Text = "2001"
            CType(Member(articles, "DescriptionTextBox"), Control).Text = "Te"
            CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = 1
            CType(Member(articles, "UnitUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Text = "st"
            CType(Member(articles, "SellPriceInclNumericEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = 25D
            Click(form, "tabArticle.Save")
            Dim saved = Query("SELECT * FROM ArticlesTable WHERE Number='2001' AND ID>@id", 0)
            Assert.Equal(1, saved.Rows.Count)
            Assert.Equal("Te", saved.Rows(0)("Description"))
            Assert.Equal(1, CInt(saved.Rows(0)("ArticleGroupID")))
            Assert.Equal("st", saved.Rows(0)("UnitCode"))
            Assert.Equal(25D, CDec(saved.Rows(0)("SellPriceInclVat")))
            Dim id As Integer = CInt(saved.Rows(0)("ID"))

            Dim grid = CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            grid.Selected.Rows.Clear()
            Dim gridRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells("ID").Value) = id)
            grid.ActiveRow = gridRow
            grid.Selected.Rows.Add(gridRow)
            Assert.Equal("Te", CType(Member(articles, "DescriptionTextBox"), Control).Text)
            CType(Member(articles, "DescriptionTextBox"), Control).Text = "Grönt te"
            Click(form, "tabArticle.Save")
            Assert.Equal("Grönt te", Query("SELECT * FROM ArticlesTable WHERE ID=@id", id).Rows(0)("Description"))

            Using answerer As New DialogAnswerer
                Click(form, "tabArticle.Delete")
                Assert.Equal({"Ta bort"}, answerer.Titles)
            End Using
            Assert.Equal(0, Query("SELECT * FROM ArticlesTable WHERE ID=@id", id).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ArticleWithoutGroup_IsRefused_LeavingOnlyTheBareNewRow()
        Using form = OpenTill()
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Click(form, "tabArticle.New")
            CType(Member(articles, "NumberTextBox"), Control).Text = "3001"
            CType(Member(articles, "DescriptionTextBox"), Control).Text = ""
            CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = Nothing
            Using answerer As New DialogAnswerer
                Click(form, "tabArticle.Save")
                Assert.Contains("Spara", answerer.Titles)
            End Using
            Dim row = Query("SELECT * FROM ArticlesTable WHERE ID=@id", articles.ID).Rows(0)
            Assert.True(row.IsNull("Number"))
        End Using
    End Sub

    <Fact>
    Public Sub CustomerRegister_RibbonAddsChangesAndDeletesACustomer()
        Using form = OpenTill()
            Dim customers = CType(Member(form, "myCustomersUserControl"), CustomersUserControl)
            Click(form, "tabCustomers.New")
            CType(Member(customers, "NameTextBox"), Control).Text = "Eva Ek"
            CType(Member(customers, "PhoneTextBox"), Control).Text = "08-123"
            Click(form, "tabCustomers.Save")
            Dim saved = Query("SELECT * FROM CustomersTable WHERE ID>@id", 0)
            Assert.Equal(1, saved.Rows.Count)
            Assert.Equal("Eva Ek", saved.Rows(0)("Name"))
            Assert.Equal("08-123", saved.Rows(0)("Phone"))
            Dim id As Integer = CInt(saved.Rows(0)("ID"))

            Dim grid = CType(Member(Member(customers, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            grid.Selected.Rows.Clear()
            Dim gridRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells("ID").Value) = id)
            grid.ActiveRow = gridRow
            grid.Selected.Rows.Add(gridRow)
            Assert.Equal("08-123", CType(Member(customers, "PhoneTextBox"), Control).Text)
            CType(Member(customers, "NameTextBox"), Control).Text = "Eva Ekström"
            Click(form, "tabCustomers.Save")
            Assert.Equal("Eva Ekström", Query("SELECT * FROM CustomersTable WHERE ID=@id", id).Rows(0)("Name"))

            Using answerer As New DialogAnswerer
                Click(form, "tabCustomers.Delete")
                Assert.Equal({"Ta bort"}, answerer.Titles)
            End Using
            Assert.Equal(0, Query("SELECT * FROM CustomersTable WHERE ID=@id", id).Rows.Count)
        End Using
    End Sub

    Private Shared Sub Invoke(form As MainForm, name As String)
        GetType(MainForm).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Users_AddedAsCashierThenMadeResponsible_AndAPinUserOnlyByThemselves()
        Using form = OpenTill()
            Dim group As Integer = 1, name As String = "Dan", pin As String = ""
            Dim answer As Action(Of Form) =
                Sub(dialog)
                    Dim edit = CType(dialog, UserEditDialog)
                    CType(Member(edit, "NameTextBox"), TextBox).Text = name
                    CType(Member(edit, "PincodeTextBox"), TextBox).Text = pin
                    CType(Member(edit, "UserGroupComboBox"), ComboBox).SelectedIndex = group
                    edit.DialogResult = DialogResult.OK
                End Sub
            Using New DialogAnswerer(answer)
                Invoke(form, "UserAddToolStripMenuItem_Click")
            End Using
            name = "Cilla" : pin = "55"
            Using New DialogAnswerer(answer)
                Invoke(form, "UserAddToolStripMenuItem_Click")
            End Using
            Dim cilla = Query("SELECT * FROM UserTable WHERE Name='Cilla' AND ID>@id", 0)
            Assert.Equal(2, CInt(cilla.Rows(0)("UserGroupID")))
            Assert.Equal("55", cilla.Rows(0)("Password"))
            Dim id As Integer = CInt(cilla.Rows(0)("ID"))

            ' Changed by Cilla herself: her group becomes Ansvarig (1).
            GetType(MainForm).GetMethod("SetUser", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, {id})
            GetType(MainForm).GetField("myClickedUserID", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Static).SetValue(form, id)
            group = 0
            Using New DialogAnswerer(answer)
                Invoke(form, "UserPropertiesToolStripMenuItem_Click")
            End Using
            Assert.Equal(1, CInt(Query("SELECT * FROM UserTable WHERE ID=@id", id).Rows(0)("UserGroupID")))

            ' Another user may not change a user who has a pin code.
            Dim other As Integer = CInt(Query("SELECT * FROM UserTable WHERE Name='Dan' AND ID>@id", 0).Rows(0)("ID"))
            GetType(MainForm).GetMethod("SetUser", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, {other})
            group = 1
            Using answerer As New DialogAnswerer(answer)
                Invoke(form, "UserPropertiesToolStripMenuItem_Click")
                Assert.Equal({"Ändra användare"}, answerer.Titles)
            End Using
            Assert.Equal(1, CInt(Query("SELECT * FROM UserTable WHERE ID=@id", id).Rows(0)("UserGroupID")))
        End Using
    End Sub

    <Fact>
    Public Sub Settings_TheReceiptTextLeftIsSavedToTheCompany()
        Using form = OpenTill()
            CType(Member(form, "ReceiptAdvertisingTextOnBottomTextBox"), TextBox).Text = "Välkommen åter"
            Invoke(form, "SettingsCashReceiptAdvertisingTextOnBottomTextBox_Leave")
            Assert.Equal("Välkommen åter", Query("SELECT CashReceiptAdvertisingTextOnBottom FROM SettingsTable WHERE ID>@id", 0).Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub Backup_WritesTheCompanysZipFile_WhichRestoresTheData()
        Using form = OpenTill()
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "kassa-backup-" & DateTime.Now.ToString("HHmmssfff"))
            Using dialog As New BackupGuideDialog(False)
                dialog.Show()
                CType(Member(dialog, "FolderTextBox"), TextBox).Text = folder
                CType(Member(dialog, "BackupUltraButton"), Infragistics.Win.Misc.UltraButton).PerformClick()
            End Using
            Dim zipFile As String = CStr(Tools.GetRegistryValue("LastBackup", "", "Backup", "BelvoDex"))
            Assert.True(IO.File.Exists(zipFile), zipFile)
            Assert.Equal(folder, IO.Path.GetDirectoryName(zipFile))

            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                Using command As New SqlCommand("INSERT INTO CustomersTable (Name) VALUES (@name)", connection)
                    command.Parameters.AddWithValue("@name", "Efter backup")
                    command.ExecuteNonQuery()
                End Using
            End Using
            Dim database As New SqlDatabase
            database.RestoreZipFile("(local)", folder, zipFile, "sa", "BelvoDex1")
            SqlConnection.ClearAllPools()
            Assert.Equal(Globals.ClientTable.Rows(0)("Name"), database.ClientName)
            Assert.Equal(0, Query("SELECT * FROM CustomersTable WHERE ID>@id", 0).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SqlDialog_ShowsTheRowsOfASelect_AndTheErrorOfABadStatement()
        Using form = OpenTill(), dialog As New SqlCommandDialog
            dialog.Show()
            Dim sql = CType(Member(dialog, "SqlTextBox"), TextBox), run = CType(Member(dialog, "RunUltraButton"), Infragistics.Win.Misc.UltraButton)
            sql.Text = "SELECT Name FROM ClientTable"
            run.PerformClick()
            Assert.Equal(1, CType(CType(Member(dialog, "ResultGrid"), Infragistics.Win.UltraWinGrid.UltraGrid).DataSource, DataTable).Rows.Count)
            Assert.Equal("1 rader", CType(Member(dialog, "StatusLabel"), Label).Text)
            sql.Text = "SELECT * FROM NoSuchTable"
            run.PerformClick()
            Assert.Contains("nosuchtable", CType(Member(dialog, "StatusLabel"), Label).Text)
        End Using
    End Sub

End Class
