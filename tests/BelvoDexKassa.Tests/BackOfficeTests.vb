Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The till's back-office screens through MainForm's own code on a company database made for the run: the
''' article and customer registers driven by the ribbon's tools, users and their groups, settings saved, the
''' backup dialog's zip restored through SqlDatabase, the free SQL dialog, statistics and their Excel export, the
''' cash-button and kiosk designers, the import guide's exports, auto-logout and the licence page. Needs the SQL
''' Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class BackOfficeTests

    ''' <summary>
    ''' Drives the article editor only through the ribbon tools. New and Save create an article, and
    ''' selecting its grid row loads it for an edit and a second Save. Delete then removes it once
    ''' its confirmation is answered Yes.
    ''' </summary>
    <Fact>
    Public Sub ArticleRegister_RibbonAddsChangesAndDeletesAnArticleWithGroupAndUnit()
        Using form = OpenTill("Kontoret", "", load:=True)
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Tool(form, "tabArticle.New")
            CType(Member(articles, "NumberTextBox"), Control).Text = "2001"
            CType(Member(articles, "DescriptionTextBox"), Control).Text = "Te"
            CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = 1
            CType(Member(articles, "UnitUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Text = "st"
            CType(Member(articles, "SellPriceInclNumericEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = 25D
            Tool(form, "tabArticle.Save")
            ' With 0 for @id, ID>@id lets any identity value through, so this counts every article
            ' numbered 2001; exactly one must exist after Save.
            Dim saved = Query("SELECT * FROM ArticlesTable WHERE Number='2001' AND ID>@id", 0)
            Assert.Equal(1, saved.Rows.Count)
            Assert.Equal("Te", saved.Rows(0)("Description"))
            Assert.Equal(1, CInt(saved.Rows(0)("ArticleGroupID")))
            Assert.Equal("st", saved.Rows(0)("UnitCode"))
            Assert.Equal(25D, CDec(saved.Rows(0)("SellPriceInclVat")))
            ' StockProduct was never touched in the editor, so the new row is expected to hold
            ' False.
            Assert.False(CBool(saved.Rows(0)("StockProduct")))
            Dim id As Integer = CInt(saved.Rows(0)("ID"))

            Dim grid = CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            ' The selection is cleared first, so only the new article ends up selected, and it is
            ' also made the active row. The description box then showing Te proves that selecting
            ' loads the article into the editor.
            grid.Selected.Rows.Clear()
            Dim gridRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells("ID").Value) = id)
            grid.ActiveRow = gridRow
            grid.Selected.Rows.Add(gridRow)
            Assert.Equal("Te", CType(Member(articles, "DescriptionTextBox"), Control).Text)
            CType(Member(articles, "DescriptionTextBox"), Control).Text = "Grönt te"
            Tool(form, "tabArticle.Save")
            ' The second Save must update the same ID, not add another row.
            Assert.Equal("Grönt te", Query("SELECT * FROM ArticlesTable WHERE ID=@id", id).Rows(0)("Description"))

            Using answerer As New DialogAnswerer(AddressOf SayYes)
                Tool(form, "tabArticle.Delete")
                ' Titles holds the caption of each dialog met, so the array allows exactly one
                ' question and no other dialog.
                Assert.Equal({"Ta bort"}, answerer.Titles)
            End Using
            Assert.Equal(0, Query("SELECT * FROM ArticlesTable WHERE ID=@id", id).Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' No group and an empty description: Save must refuse, even though every question is answered
    ''' Yes.
    ''' </summary>
    <Fact>
    Public Sub ArticleWithoutGroup_IsRefused_LeavingNoRow()
        Using form = OpenTill("Kontoret", "", load:=True)
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Tool(form, "tabArticle.New")
            CType(Member(articles, "NumberTextBox"), Control).Text = "3001"
            CType(Member(articles, "DescriptionTextBox"), Control).Text = ""
            CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = Nothing
            Using answerer As New DialogAnswerer(AddressOf SayYes)
                Tool(form, "tabArticle.Save")
                Assert.Contains("Spara", answerer.Titles)
            End Using
            ' No filter here, so the whole table must be empty. This company is thus expected to
            ' start with no articles, and the refused save must store none.
            Assert.Equal(0, Query("SELECT * FROM ArticlesTable").Rows.Count)
            ' The editor's ID stays 0 after the refusal.
            Assert.Equal(0, articles.ID)
        End Using
    End Sub

    ''' <summary>
    ''' The same path as the article test, on the customer register: create, select and rename, then
    ''' delete after one confirmation.
    ''' </summary>
    <Fact>
    Public Sub CustomerRegister_RibbonAddsChangesAndDeletesACustomer()
        Using form = OpenTill("Kontoret", "", load:=True)
            Dim customers = CType(Member(form, "myCustomersUserControl"), CustomersUserControl)
            Tool(form, "tabCustomers.New")
            CType(Member(customers, "NameTextBox"), Control).Text = "Eva Ek"
            CType(Member(customers, "PhoneTextBox"), Control).Text = "08-123"
            Tool(form, "tabCustomers.Save")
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
            ' The phone box showing 08-123 proves the selected row was loaded into the editor.
            Assert.Equal("08-123", CType(Member(customers, "PhoneTextBox"), Control).Text)
            CType(Member(customers, "NameTextBox"), Control).Text = "Eva Ekström"
            Tool(form, "tabCustomers.Save")
            Assert.Equal("Eva Ekström", Query("SELECT * FROM CustomersTable WHERE ID=@id", id).Rows(0)("Name"))

            Using answerer As New DialogAnswerer(AddressOf SayYes)
                Tool(form, "tabCustomers.Delete")
                Assert.Equal({"Ta bort"}, answerer.Titles)
            End Using
            Assert.Equal(0, Query("SELECT * FROM CustomersTable WHERE ID=@id", id).Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Eva is created, her row is made active, and the Purchase tool starts a sale. Two sales are
    ''' paid in cash before the Receipts tool opens the history.
    ''' </summary>
    <Fact>
    Public Sub CustomerReceipts_TheHistoryTabListsOnlyTheShownCustomersReceipts()
        Using form = OpenTill("Kunden29", load:=True)
            Dim customers = CType(Member(form, "myCustomersUserControl"), CustomersUserControl)
            Tool(form, "tabCustomers.New")
            CType(Member(customers, "NameTextBox"), Control).Text = "Eva Ek"
            Tool(form, "tabCustomers.Save")
            Dim grid = CType(Member(Member(customers, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            Dim eva = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CStr(r.Cells("Name").Value) = "Eva Ek")
            grid.ActiveRow = eva
            Tool(form, "tabCustomers.Purchase")
            Press(form, "GetArticleByNumber(1001)")
            PayCash(form)
            Press(form, "GetArticleByNumber(1002)")
            PayCash(form)
            ' Both sales must be stored.
            Assert.Equal(2, Query("SELECT ID FROM CashTable WHERE ID>@id", 0).Rows.Count)
            grid.ActiveRow = eva
            Tool(form, "tabCustomers.Receipts")
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ' Receipts must switch the ribbon to the history tab.
            Assert.Equal("HistoryTab", ribbon.SelectedTab.Key)
            Dim listed = CType(Member(Member(form, "myHistoryTabUserControl"), "HistoryFilterGrid"), FilterGrid).Table
            ' The expected array holds one element, Eva's ID. Of the two stored sales, exactly one
            ' must be listed, and it must be hers.
            Assert.Equal({CInt(eva.Cells("ID").Value)}, listed.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("CustomerID"))).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' Calls a non-public MainForm handler by name, with the form as sender and empty event args,
    ''' as if its event had fired. A wrong name makes GetMethod return Nothing, and the call then
    ''' fails with NullReferenceException.
    ''' </summary>
    Private Shared Sub Invoke(form As MainForm, name As String)
        GetType(MainForm).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Users_AddedAsCashierThenMadeResponsible_AndAPinUserOnlyByThemselves()
        Using form = OpenTill("Kontoret", "", load:=True)
            Dim group As Integer = 1, name As String = "Dan", pin As String = ""
            ' The lambda reads name, pin and group only when a dialog appears, so changing them
            ' between calls sets the next answer. Any dialog other than UserEditDialog is passed
            ' to SayYes.
            Dim answer As Action(Of Form) =
                Sub(dialog)
                    Dim edit = TryCast(dialog, UserEditDialog)
                    If edit Is Nothing Then SayYes(dialog) : Return
                    CType(Member(edit, "NameTextBox"), TextBox).Text = name
                    CType(Member(edit, "PincodeTextBox"), TextBox).Text = pin
                    ' group is a list index, not an ID. Index 1 is stored as UserGroupID 2, as
                    ' checked for Cilla, and index 0 as 1, as checked after her own change.
                    CType(Member(edit, "UserGroupComboBox"), ComboBox).SelectedIndex = group
                    edit.DialogResult = DialogResult.OK
                End Sub
            Using New DialogAnswerer(answer)
                Invoke(form, "UserAddToolStripMenuItem_Click")
            End Using
            ' Cilla gets pin 55, which must be stored in the Password column.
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
            ' myClickedUserID is set by reflection to Cilla's ID, so the properties command runs
            ' with her as both the clicked and the logged-in user.
            GetType(MainForm).GetField("myClickedUserID", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Static).SetValue(form, id)
            group = 0
            Using New DialogAnswerer(answer)
                Invoke(form, "UserPropertiesToolStripMenuItem_Click")
            End Using
            Assert.Equal(1, CInt(Query("SELECT * FROM UserTable WHERE ID=@id", id).Rows(0)("UserGroupID")))

            ' Another user may not change a user who has a pin code.
            Dim other As Integer = CInt(Query("SELECT * FROM UserTable WHERE Name='Dan' AND ID>@id", 0).Rows(0)("ID"))
            ' Dan is now the logged-in user, while myClickedUserID still names Cilla.
            GetType(MainForm).GetMethod("SetUser", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, {other})
            ' Index 1 would make Cilla a UserGroupID 2 user again if the change went through.
            group = 1
            Using answerer As New DialogAnswerer(answer)
                Invoke(form, "UserPropertiesToolStripMenuItem_Click")
                ' One dialog titled Ändra användare is expected, and Cilla's group must still read
                ' 1 afterwards, whatever group the answer held.
                Assert.Equal({"Ändra användare"}, answerer.Titles)
            End Using
            Assert.Equal(1, CInt(Query("SELECT * FROM UserTable WHERE ID=@id", id).Rows(0)("UserGroupID")))
        End Using
    End Sub

    <Fact>
    Public Sub Settings_TheReceiptTextLeftIsSavedToTheCompany()
        Using form = OpenTill("Kontoret", "", load:=True)
            CType(Member(form, "ReceiptAdvertisingTextOnBottomTextBox"), TextBox).Text = "Välkommen åter"
            ' The Leave handler is called directly and is expected to write the box's text to the
            ' first settings row at once.
            Invoke(form, "SettingsCashReceiptAdvertisingTextOnBottomTextBox_Leave")
            Assert.Equal("Välkommen åter", Query("SELECT CashReceiptAdvertisingTextOnBottom FROM SettingsTable WHERE ID>@id", 0).Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsPage_TheTokenTypedOnItsPageStaysInTheCompanyWhenSettingsAreSaved()
        Using form = OpenTill("Kontoret", "", load:=True, apps:="PERSONALKOLLEN")
            CType(Member(Member(form, "myPersonalkollenSettingsUserControl"), "Token"), TextBox).Text = "tok29"
            ' The same Leave handler that saves the receipt text must also carry the token from
            ' the settings page. The token must reach both the database and the cached
            ' Globals.SettingsTable.
            Invoke(form, "SettingsCashReceiptAdvertisingTextOnBottomTextBox_Leave")
            Assert.Equal("tok29", Query("SELECT PersonalkollenToken FROM SettingsTable WHERE ID>@id", 0).Rows(0)(0))
            Assert.Equal("tok29", Globals.SettingsTable.Rows(0)("PersonalkollenToken"))
        End Using
    End Sub

    <Fact>
    Public Sub Backup_WritesTheCompanysZipFile_WhichRestoresTheData()
        Using form = OpenTill("Kontoret", "", load:=True)
            ' A time down to the millisecond keeps the backup folder unique between runs.
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "kassa-backup-" & DateTime.Now.ToString("HHmmssfff"))
            Using New DialogAnswerer(Sub(dialog)
                                         CType(Member(dialog, "FolderTextBox"), TextBox).Text = folder
                                         ' The backup dialog gets the folder, runs the backup and
                                         ' is then closed by the answer itself.
                                         CType(Member(dialog, "BackupUltraButton"), Infragistics.Win.Misc.UltraButton).PerformClick()
                                         dialog.Close()
                                     End Sub)
                Tool(form, "BackupButtonTool")
            End Using
            ' The zip's full path is taken from the LastBackup registry value and must lie in the
            ' chosen folder.
            Dim zipFile As String = CStr(Tools.GetRegistryValue("LastBackup", "", "Backup", "BelvoDex"))
            Assert.True(IO.File.Exists(zipFile), zipFile)
            Assert.Equal(folder, IO.Path.GetDirectoryName(zipFile))

            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                ' A customer added after the backup, straight through SqlConnection. It must be
                ' gone after the restore, which the empty CustomersTable at the end checks.
                Using command As New SqlCommand("INSERT INTO CustomersTable (Name) VALUES (@name)", connection)
                    command.Parameters.AddWithValue("@name", "Efter backup")
                    command.ExecuteNonQuery()
                End Using
            End Using
            ' The same dialog restores it: the zip chosen in the file dialog, the question answered Yes.
            Dim status As String = ""
            Using New DialogAnswerer(Sub(dialog)
                                         ' Three kinds of dialog arrive: the backup guide itself,
                                         ' the question titled Säkerhetskopiering, which is
                                         ' answered Yes, and any other. That last one is taken as
                                         ' the open-file dialog and given the zip through SaveAs.
                                         If TypeOf dialog Is BackupGuideDialog Then
                                             ' BeginInvoke queues the restore click, so it runs
                                             ' after this answer returns, from the guide's own
                                             ' message loop. The question and file dialog it opens
                                             ' can then be answered in turn, and the status text
                                             ' is read before the guide closes.
                                             dialog.BeginInvoke(Sub()
                                                                    CType(Member(dialog, "RestoreUltraButton"), Infragistics.Win.Misc.UltraButton).PerformClick()
                                                                    status = CType(Member(dialog, "StatusLabel"), Label).Text
                                                                    dialog.Close()
                                                                End Sub)
                                         ElseIf dialog.Text = "Säkerhetskopiering" Then
                                             SayYes(dialog)
                                         Else
                                             SaveAs(zipFile)(dialog)
                                         End If
                                     End Sub)
                Tool(form, "BackupButtonTool")
            End Using
            ' A finished restore reports Klart: followed by the company's name.
            Assert.StartsWith("Klart: " & Globals.ClientTable.Rows(0)("Name").ToString, status)
            Assert.Equal(0, Query("SELECT * FROM CustomersTable WHERE ID>@id", 0).Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The SQL dialog is opened on its own beside the till, and its run button is clicked twice:
    ''' once with a valid select and once with a missing table.
    ''' </summary>
    <Fact>
    Public Sub SqlDialog_ShowsTheRowsOfASelect_AndTheErrorOfABadStatement()
        Using form = OpenTill("Kontoret", "", load:=True), dialog As New SqlCommandDialog
            dialog.Show()
            Dim sql = CType(Member(dialog, "SqlTextBox"), TextBox), run = CType(Member(dialog, "RunUltraButton"), Infragistics.Win.Misc.UltraButton)
            sql.Text = "SELECT Name FROM ClientTable"
            run.PerformClick()
            ' ClientTable has one row, so the grid gets one row and the status reads 1 rader.
            Assert.Equal(1, CType(CType(Member(dialog, "ResultGrid"), Infragistics.Win.UltraWinGrid.UltraGrid).DataSource, DataTable).Rows.Count)
            Assert.Equal("1 rader", CType(Member(dialog, "StatusLabel"), Label).Text)
            sql.Text = "SELECT * FROM NoSuchTable"
            run.PerformClick()
            ' A failing statement shows its error in the status label, where the table name is
            ' expected in lower case.
            Assert.Contains("nosuchtable", CType(Member(dialog, "StatusLabel"), Label).Text)
        End Using
    End Sub

    ''' <summary>Answers a save dialog with the file name given.</summary>
    Private Shared Function SaveAs(fileName As String) As Action(Of Form)
        ' Looks only at each top-level control and its direct children. It takes the first
        ' DropDown-style combo box as the file-name box and confirms through the dialog's
        ' AcceptButton; First throws if no such box exists.
        Return Sub(dialog)
                   Dim box = dialog.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c})).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   box.Text = fileName
                   CType(dialog.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Statistics_TabShowsTheWeeksSalesInChartAndGrid_WhichExportToAnXlsxWithTheSameCells()
        ' Three sales rows, totals without VAT. Today: article 1 twice for 79.2 and article 2 once
        ' for 16. Yesterday: article 1 once for 39.6.
        Using form = OpenTill("Statistik", Articles & "; INSERT INTO CashRowsTable (ArticleID, Quantity, Total, TotalInclVat, PurchasePrice, CreatedDate, IncludeInStatitics) VALUES " &
                              String.Format("(1, 2, 79.2, 99, 10, '{0:yyyy-MM-dd}', 1), (2, 1, 16, 20, 5, '{0:yyyy-MM-dd}', 1), (1, 1, 39.6, 49.5, 10, '{1:yyyy-MM-dd}', 1)", Today, Today.AddDays(-1)))
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ribbon.SelectedTab = ribbon.Tabs("StatTab")
            Dim chart = CType(CType(Member(form, "UltraChart1"), Infragistics.Win.UltraWinChart.UltraChart).DataSource, DataTable)
            ' The chart has one row per day, oldest first: 39.6 for yesterday and 79.2 + 16 = 95.2
            ' for today.
            Assert.Equal({39.6D, 95.2D}, chart.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(1))).ToArray)
            Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "statistik-" & DateTime.Now.ToString("HHmmssfff") & ".xlsx")
            Using New DialogAnswerer(SaveAs(fileName))
                Tool(form, "tabArticle.Excel")
            End Using
            Using zip = IO.Compression.ZipFile.OpenRead(fileName)
                Dim ns As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
                ' An xlsx is a zip, and each c element of the first sheet is a cell. The cell is
                ' keyed by its r reference, such as A1, with the cell's text as the value.
                Dim cells = XDocument.Load(zip.GetEntry("xl/worksheets/sheet1.xml").Open).Descendants(ns + "c").ToDictionary(Function(c) c.Attribute("r").Value, Function(c) c.Value)
                ' The grid sums per article across both days: Kaffe is 79.2 + 39.6 = 118.8 for 2 +
                ' 1 = 3 items, and Te is 16 for 1. The double spaces come from the Summa and Antal
                ' headers, which end in a space.
                Assert.Equal("A1=Benämning B1=Varugrupp C1=Nummer D1=Summa  E1=Antal  A2=Kaffe B2=Drycker C2=1001 D2=118.8 E2=3 A3=Te B3=Drycker C3=1002 D3=16 E3=1",
                             String.Join(" ", cells.Select(Function(c) c.Key & "=" & c.Value)))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The cash button designer, entered from the ribbon. A button is set through the change
    ''' wizard, then cut and pasted onto its neighbour.
    ''' </summary>
    <Fact>
    Public Sub ButtonDesigner_AButtonSetInTheWizard_CutAndPastedElsewhere_IsSavedThere()
        ' Two empty buttons side by side, at positions 1,1 and 1,2, both set to NotAssigned().
        Const Buttons As String = "INSERT INTO CashButtonsTable (LayerID, LayerParentID, Type, Enabled, Name, Text, Position, Size, LayerSize, Font, ForeColor, BackColor, BackColor2, Command) VALUES " &
            "(0, -1, 1, 1, 'Button1', '', '1,1', '1,1', '1,2', 'MS Sans Serif,13,False', '0,0,0', '218,218,218', '218,218,218', 'NotAssigned()'), " &
            "(0, -1, 1, 1, 'Button2', '', '1,2', '1,1', '1,2', 'MS Sans Serif,13,False', '0,0,0', '218,218,218', '218,218,218', 'NotAssigned()')"
        Using form = OpenTill("Knappar", Articles & "; " & Buttons, load:=True)
            ' This tool turns design mode on; the same tool turns it off at the end.
            Tool(form, "tabFile.DesignClick")
            Dim panel = CType(Member(form, "myCashButtonsPanel"), CashButtonPanel), menu = CType(Member(form, "ButtonContextMenuStrip"), ContextMenuStrip)
            ' Designing enables the empty buttons, so that a right-click reaches them and not the panel behind.
            Assert.All(panel.Buttons, Sub(b) Assert.True(b.Enabled, b.Name))
            ' A right-click (WM_CONTEXTMENU) on the button opens its menu, then the item is clicked.
            Dim onButton = Sub(name As String, item As String)
                               Dim button = panel.Buttons.First(Function(b) b.Name = name)
                               ' WndProc is protected, so it is called by reflection. An lParam of
                               ' -1 is the keyboard form of the message, which asks for the menu
                               ' at the control itself rather than at a mouse point.
                               GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, {Message.Create(button.Handle, &H7B, button.Handle, New IntPtr(-1))})
                               ' The menu must report the button, not the panel, as its source.
                               Assert.Same(button, menu.SourceControl)
                               CType(Member(form, item), ToolStripMenuItem).PerformClick()
                               ' The menu is closed after each item, so the next right-click opens
                               ' it afresh.
                               menu.Close()
                           End Sub
            Dim wizard As Action(Of Form) =
                Sub(dialog)
                    CType(Member(dialog, "CaptionTextBox"), TextBox).Text = "Kaffe"
                    CType(Member(dialog, "FunctionComboBox"), ComboBox).SelectedItem = "GetArticleByNumber"
                    ' The quotes are typed as part of the argument, which is why the stored
                    ' command reads GetArticleByNumber('1001').
                    CType(Member(dialog, "Argument1TextBox"), TextBox).Text = "'1001'"
                    dialog.DialogResult = DialogResult.OK
                End Sub
            Using New DialogAnswerer(wizard)
                onButton("Button1", "ButtonChangePopUpToolStripMenuItem")
            End Using
            ' The wizard's answer is saved as soon as the wizard closes.
            Assert.Equal("GetArticleByNumber('1001')", Query("SELECT Command FROM CashButtonsTable WHERE Name='Button1' AND ID>@id").Rows(0)(0))
            onButton("Button1", "ButtonCutToolStripMenuItem")
            onButton("Button2", "ButtonPasteToolStripMenuItem")
            Dim saved = Query("SELECT Name, Text, Command, Position FROM CashButtonsTable WHERE ID>@id ORDER BY Name")
            ' After the cut and paste, Button1 is back to an empty text (the double space) with
            ' NotAssigned(), and Button2 holds the caption and command. Each button keeps its own
            ' position, so only the content moves.
            Assert.Equal({"Button1  NotAssigned() 1,1", "Button2 Kaffe GetArticleByNumber('1001') 1,2"}, saved.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray)
            Tool(form, "tabFile.DesignClick")
            ' Leaving design mode disables the empty button again.
            Assert.False(panel.Buttons.First(Function(b) b.Name = "Button1").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ImportGuide_ExportsArticlesGroupsAndButtonsToSpreadsheets_AndWritesASie4FileOfTheJournaledSales()
        ' Noon today stamps the receipt, its row and its payment, so the one-day SIE range below
        ' covers all three.
        Dim noon As Date = Today.AddHours(12)
        ' One cash receipt of 49.5 with VAT: 39.6 goes to sales account 3051 at 25 % (39.6 × 1.25
        ' = 49.5, so 9.9 of VAT), paid in cash to account 1910.
        Dim receipt As String = String.Format("; INSERT INTO CashTable (State, Total, JournalNumber, CreatedDateTime, CreatedDate) VALUES (0, 49.5, 1, '{0:yyyy-MM-dd HH:mm}', '{0:yyyy-MM-dd}'); " &
            "INSERT INTO CashRowsTable (CashID, ArticleID, Quantity, Price, PriceInclVat, Discount, Total, TotalInclVat, VatID, VatAddProcent, SalesAccountNumber, CreatedDate, CreatedDateTime) VALUES (1, 1, 1, 39.6, 49.5, 0, 39.6, 49.5, 1, 25, 3051, '{0:yyyy-MM-dd}', '{0:yyyy-MM-dd HH:mm}'); " &
            "INSERT INTO CashPayTable (CashID, Payway, AccountNumber, CurrencyExchange, CurrencyAmount, CreatedDateTime) VALUES (1, 'Kontant', 1910, 1, 49.5, '{0:yyyy-MM-dd HH:mm}')", noon)
        Using form = OpenTill("Export", Articles & receipt & "; INSERT INTO CashButtonsTable (LayerID, Name, Text, Position, Command) VALUES (0, 'Button1', 'Makulera', '1,1', 'CancelReceipt()')")
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "export-" & DateTime.Now.ToString("HHmmssfff"))
            IO.Directory.CreateDirectory(folder)
            ' The guide from the ribbon: Next to the source page, the action, a file chosen by its button, then Finish.
            Dim runGuide = Sub(action As Integer, table As Integer, fileButton As String, fileName As String)
                               ' Save-as dialogs get the file name, and any other dialog that is
                               ' not the guide is closed. The guide itself is walked: Next, then
                               ' the action, the table and a one-day date range.
                               Dim answer As Action(Of Form) =
                                   Sub(dialog)
                                       If dialog.Text = "Spara som" Then SaveAs(fileName)(dialog) : Return
                                       If TypeOf dialog IsNot ImportGuideDialog Then dialog.Close() : Return
                                       Dim wizard = Member(dialog, "WizardTemplate1")
                                       CType(Member(wizard, "btnNext"), Button).PerformClick()
                                       CType(Member(dialog, "ActionComboBox"), ComboBox).SelectedIndex = action
                                       CType(Member(dialog, "ExportTableComboBox"), ComboBox).SelectedIndex = table
                                       CType(Member(dialog, "SieFromDateTimePicker"), DateTimePicker).Value = Today
                                       CType(Member(dialog, "SieToDateTimePicker"), DateTimePicker).Value = Today
                                       ' Queued with BeginInvoke, so the file button's save dialog
                                       ' and Finish run from the guide's own message loop after
                                       ' this answer returns. The guide is closed afterwards.
                                       dialog.BeginInvoke(Sub()
                                                              CType(Member(dialog, fileButton), Button).PerformClick()
                                                              CType(Member(wizard, "btnFinish"), Button).PerformClick()
                                                              dialog.Close()
                                                          End Sub)
                                   End Sub
                               Using New DialogAnswerer(answer)
                                   Tool(form, "tabFile.Import")
                               End Using
                           End Sub
            ' Articles (0), groups (1) and cash buttons (2), each to its own spreadsheet.
            For Each export In {({"0", "varor.xlsx", "7310000000028"}), ({"1", "grupper.xlsx", "Drycker"}), ({"2", "knappar.xls", "Makulera"})}
                runGuide(1, CInt(export(0)), "ExportFileNameButton", IO.Path.Combine(folder, export(1)))
                Dim written = IO.File.ReadAllBytes(IO.Path.Combine(folder, export(1)))
                ' Names ending in x are read as zips through their first sheet; the .xls is
                ' searched as UTF-16 text.
                If export(1).EndsWith("x") Then
                    Using zip As New IO.Compression.ZipArchive(New IO.MemoryStream(written))
                        Assert.Contains(export(2), New IO.StreamReader(zip.GetEntry("xl/worksheets/sheet1.xml").Open).ReadToEnd)
                    End Using
                Else
                    Assert.Contains(export(2), Text.Encoding.Unicode.GetString(written))
                End If
            Next

            runGuide(2, 0, "SieFileNameButton", IO.Path.Combine(folder, "bok.si"))
            ' The guide was given bok.si, but the file is read under a name that carries the from
            ' and to dates. Its text is read with code page 437, matching the PC8 format line.
            Dim sie = IO.File.ReadAllText(IO.Path.Combine(folder, String.Format("bok {0:yyyy-MM-dd} - {0:yyyy-MM-dd}.si", Today)), Text.Encoding.GetEncoding(437))
            Assert.Contains("#FORMAT" & vbTab & "PC8", sie)
            ' The transaction balances: 49.50 into 1910, -9.90 of VAT on 2610 and -39.60 on 3051
            ' sum to zero. Each amount is right-aligned in nine characters.
            Assert.Contains(String.Join(vbCrLf & vbTab, "{", "#TRANS" & vbTab & "1910" & vbTab & "{}" & vbTab & "    49.50", "#TRANS" & vbTab & "2610" & vbTab & "{}" & vbTab & "    -9.90",
                                        "#TRANS" & vbTab & "3051" & vbTab & "{}" & vbTab & "   -39.60") & vbCrLf & "}", sie)
        End Using
    End Sub

    ''' <summary>
    ''' Logout after one idle second. Enabling the setting must start what locks the till behind a
    ''' pin dialog, and the user's empty pin must open it again.
    ''' </summary>
    <Fact>
    Public Sub AutoLogout_TheSettingStartsTheTimer_WhichLocksTheIdleTillBehindThePinDialog()
        Using form = OpenTill("Utloggning", "INSERT INTO CashButtonsTable (LayerID, LayerParentID, Type, Enabled, Name, Text, Position, Size, LayerSize, Command) VALUES (0, -1, 1, 1, 'Button1', 'Makulera', '1,1', '1,1', '1,1', 'CancelReceipt()'); " &
                              "INSERT INTO UserTable (Name, UserGroupID, Password) VALUES ('Kassör', 2, '')", load:=True)
            Run(form, "SetUser", CInt(Query("SELECT ID FROM UserTable WHERE ID>@id").Rows(0)(0)))
            CType(Member(form, "LogoutAfterSecondsUltraNumericEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = 1
            ' Unchecking first makes the next line a real change, so the CheckedChanged work runs
            ' even if the box was already checked.
            CType(Member(form, "LogoutCheckBox"), CheckBox).Checked = False
            CType(Member(form, "LogoutCheckBox"), CheckBox).Checked = True
            ' The choice must also be written to the registry as Logout under the Cash key.
            Assert.True(CBool(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "Logout", False)))
            ' The lock is opened again with the user's (empty) pin code.
            Using answerer As New DialogAnswerer(Sub(dialog) CType(Member(dialog, "OKDialogButton"), Button).PerformClick())
                Dim until = Now.AddSeconds(5)
                ' Pumps messages for at most five seconds, until the first dialog has been
                ' answered, so the lock can happen on this thread.
                While answerer.Titles.Count = 0 AndAlso Now < until
                    Application.DoEvents()
                End While
                CType(Member(form, "LogoutCheckBox"), CheckBox).Checked = False
                Assert.Equal({"Ange pinkod för att låsa upp programmet"}, answerer.Titles)
            End Using
            ' After unlocking, the ribbon is enabled again.
            Assert.True(CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub UserRights_WithoutTheUserAccessApp_ACashierOpensEveryTab_AndNoRuleIsStored()
        ' A cashier (UserGroupID 2) with an empty pin, logged in through SetUser.
        Using form = OpenTill("Rättigheter", "INSERT INTO UserTable (Name, UserGroupID, Password) VALUES ('Kassör', 2, '')", load:=True)
            Run(form, "SetUser", CInt(Query("SELECT ID FROM UserTable WHERE Name='Kassör' AND ID>@id").Rows(0)(0)))
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ' Each tab must accept selection for the cashier; a refused tab would leave a
            ' different SelectedTab key.
            For Each key In {"StatTab", "ArticlesTab", "CustomersTab"}
                ribbon.SelectedTab = ribbon.Tabs(key)
                Assert.Equal(key, ribbon.SelectedTab.Key)
            Next
            ' Without the user-access app, the access check must answer True, and no rule row may
            ' be written for articleEdit.
            Assert.True(CBool(Run(form, "UserHasAccess", "articleEdit", False)))
            Assert.Equal(0, Query("SELECT * FROM UserFunctionsTable WHERE FunctionName='articleEdit' AND ID>@id").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsPages_AnAccountIsNamedAndUsed_AndTheLoggingAndCashierChoicesAreKept()
        Using form = OpenTill("Inställningar", "", load:=True)
            ' Account 2425 is chosen and named, and leaving the box saves both.
            CType(Member(form, "GiftcardPurchaseUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = 2425
            CType(Member(form, "GiftcardPurchaseUltraTextEditor"), Infragistics.Win.UltraWinEditors.UltraTextEditor).Text = "Sålda presentkort"
            Invoke(form, "GiftcardPurchaseUltraComboEditor_Leave")
            ' A known account and the settings row are updated on threads of their own.
            Dim saved = "SELECT * FROM SettingsTable, AccountTable WHERE GiftcardPurchaseAccountNumber=@id AND Number=@id AND Name='Sålda presentkort'"
            Dim until = Now.AddSeconds(5)
            ' Polls every 100 ms for at most five seconds, which is about 50 reads.
            While Query(saved, 2425).Rows.Count = 0 AndAlso Now < until
                Threading.Thread.Sleep(100)
            End While
            Assert.Equal(1, Query(saved, 2425).Rows.Count)

            ' The registry is shared with the other tests: the values are put back.
            Dim logType = Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex"), cashier = Tools.GetRegistryValue("CashierID", 1, "Cash", "BelvoDex")
            ' Choosing an entry writes the log type to the registry at once, while the cashier ID
            ' is written only when its box is left.
            CType(Member(form, "LoggWhatUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).SelectedIndex = 1
            Assert.Equal(1, CInt(Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")))
            CType(Member(form, "CashierIDUltraNumericEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = 7
            Invoke(form, "CashierIDUltraNumericEditor_Leave")
            Assert.Equal(7, CInt(Tools.GetRegistryValue("CashierID", 1, "Cash", "BelvoDex")))
            Tools.SetRegistryValue("Type", logType, "Log", "BelvoDex")
            Tools.SetRegistryValue("CashierID", cashier, "Cash", "BelvoDex")
        End Using
    End Sub

    ''' <summary>
    ''' A licence without apps: the file tab lists none. Its activate link opens the licence guide,
    ''' and closing that guide must leave the main window alive.
    ''' </summary>
    <Fact>
    Public Sub LicencePage_UnderALicenceOfNoApps_ListsNoApps_AndItsActivateLinkOpensTheGuide_WhoseCancelKeepsTheTill()
        Using form = OpenTill("Licens", "", load:=True)
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ribbon.SelectedTab = ribbon.Tabs("FileTab")
            Dim info = CType(Member(form, "InfoUserControl"), FileInfoPageUserControl)
            ' Selecting the file tab on the ribbon must also select the File page of the tab
            ' control.
            Assert.Equal("File", CType(Member(form, "FileUltraTabControl"), Infragistics.Win.UltraWinTabControl.UltraTabControl).SelectedTab.Key)
            Run(form, "SetAppStore")
            ' After SetAppStore the app list must be empty.
            Assert.Equal(0, CType(Member(Member(info, "AppStoreUserControl"), "AppsCheckedListBox"), CheckedListBox).Items.Count)
            Using answerer As New DialogAnswerer(Sub(dialog) dialog.Close())
                Run(form, "InfoUserControl_ActivateLicense")
                Assert.Equal({"Aktivera licens"}, answerer.Titles)
            End Using
            ' Closing the guide without activating must not dispose the till.
            Assert.False(form.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' The mapping row of the guide's target page as it stands once a sheet of two columns is read (Mono's OleDb
    ''' reads none, so the row is laid out here): a target taken by one column is offered to no other, and Next
    ''' is offered only while some column has a target.
    ''' </summary>
    <Fact>
    Public Sub ImportMapping_ATargetGoesToOneColumnOnly_AndNextNeedsOneMappedColumn()
        ' The entry that means no target is chosen for a column.
        Const None As String = "(välj kolumn)"
        Using form = OpenTill("Mappning", ""), dialog As New ImportGuideDialog("Mappning", Globals.Version)
            dialog.Show()
            Dim sheet As New DataTable
            sheet.Columns.Add("RowNo", GetType(Integer))
            sheet.Columns.Add("F1")
            sheet.Columns.Add("F2")
            ' Row 0 holds each sheet column's chosen target, still none; row 1 is data.
            sheet.Rows.Add(0, None, None)
            sheet.Rows.Add(1, "1001", "Kaffe")
            CType(Member(dialog, "TargetUltraGrid"), Infragistics.Win.UltraWinGrid.UltraGrid).DataSource = sheet
            Dim first As New ComboBox With {.Tag = "1"}, second As New ComboBox With {.Tag = "2"}
            Dim page = CType(Member(dialog, "TargetTableWizardPage"), Design.Wizard.WizardPage)
            first.Text = "Varunummer"
            ' Picking Varunummer for the first column must turn Next on.
            Run(dialog, "myColummComboBox_SelectedIndexChanged", first, EventArgs.Empty)
            Assert.True(page.HasNextButton)
            Run(dialog, "myColummComboBox_DropDown", second, EventArgs.Empty)
            ' The second column's list, opened after that, starts with the none entry and then
            ' other targets; Varunummer is no longer among the first three.
            Assert.Equal({None, "Benämning", "Enhet"}, second.Items.Cast(Of String).Take(3).ToArray)
            Run(dialog, "myColummComboBox_DropDown", first, EventArgs.Empty)
            ' The first column's own choice stays in its own list.
            Assert.Contains("Varunummer", first.Items.Cast(Of String))
            first.Text = None
            Run(dialog, "myColummComboBox_SelectedIndexChanged", first, EventArgs.Empty)
            ' With no column mapped any more, Next is turned off.
            Assert.False(page.HasNextButton)
        End Using
    End Sub

    <Fact>
    Public Sub KioskDesigner_AnArticlePutOnAnEmptyKioskButton_IsSavedWhenTheDesignCloses()
        Using form = OpenTill("Kiosk", Articles & "; INSERT INTO KioskButtonsTable (LayerID, LayerParentID, Type, Enabled, Name, Text, Position, Size, LayerSize, Font, ForeColor, BackColor, BackColor2, Command) " &
                              "VALUES (0, -1, 1, 1, 'Button1', '', '1,1', '1,1', '1,1', 'MS Sans Serif,13,False', '0,0,0', '255,255,255', '255,255,255', 'NotAssigned()')", load:=True)
            ' The kiosk tool shows only with the KIOSK app; the job is tried behind that gate.
            ' The window's Shown (not run here) starts the idle shutdown timer that the kiosk stops.
            Tools.SetRegistryValue("UsePassword", False, "Kiosk", "BelvoDex")
            ShutDownTimer(form)
            Run(form, "KioskInitilize")
            Try
                Run(form, "ReceiptControl_KioskChangeButtons")
                ' Exactly one kiosk button must exist: the empty Button1 inserted above.
                Dim button = CType(Member(form, "myKioskButtonsPanel"), CashButtonPanel).Buttons.Single
                ' Opens the button's context menu by sending it the message directly, as in the
                ' cash button test.
                GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, {Message.Create(button.Handle, &H7B, button.Handle, New IntPtr(-1))})
                ' The article dialog is answered by searching for Te and confirming with OK.
                Using New DialogAnswerer(Sub(dialog)
                                             CType(Member(dialog, "SearchUltraTextEditor"), Control).Text = "Te"
                                             dialog.DialogResult = DialogResult.OK
                                         End Sub)
                    CType(Member(form, "NyttToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                End Using
                CType(Member(form, "KioskContextMenuStrip"), ContextMenuStrip).Close()
                ' The button must be saved once change mode is closed, with the text Te and the
                ' command for article 1002.
                Run(form, "ReceiptControl_KioskCloseChangeButtons")
                Assert.Equal({"Te", "GetArticleByNumber('1002')"}, Query("SELECT Text, Command FROM KioskButtonsTable WHERE ID>@id").Rows(0).ItemArray)
            Finally
                ' The kiosk idle timer is a System.Threading.Timer, whose callbacks run on pool
                ' threads. It is disposed even when the test fails, and ?. skips it when the field
                ' is Nothing.
                CType(Member(form, "KioskIdleTimer"), Threading.Timer)?.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub HidePurchasePrice_TheLabelsMenuShowsItAgain_AndTheLastChoiceHoldsAtTheNextStart()
        ' Reads the PurchasePrice column of the article grid's first band, to check whether it is
        ' hidden.
        Dim column = Function(articles As Object) CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).Columns("PurchasePrice")
        ' Starts from the price being shown, whatever an earlier run left in the registry.
        Tools.SetRegistryValue("HidePurchasePrice", False, "Settings", "BelvoDex")
        Using form = OpenTill("HC Inköp", load:=True)
            Dim articles = Member(form, "myArticlesUserControl"), hide = CType(Member(articles, "HidePurchasePriceToolStripMenuItem"), ToolStripMenuItem)
            ' The menu item belongs to the context menu of the purchase price label.
            Assert.Same(hide.Owner, CType(Member(articles, "PurchaseLabel"), Label).ContextMenuStrip)
            hide.PerformClick()
            Assert.True(column(articles).Hidden)
            hide.PerformClick()
            Assert.False(column(articles).Hidden)
            ' Three clicks toggle hidden, shown, hidden, so hidden is the last choice carried to
            ' the next start.
            hide.PerformClick()
        End Using
        Using form = OpenTill("HC Inköp", load:=True)
            Dim articles = Member(form, "myArticlesUserControl")
            Assert.True(column(articles).Hidden)
            ' The item is clicked once more, which by the toggle seen above shows the price again.
            CType(Member(articles, "HidePurchasePriceToolStripMenuItem"), ToolStripMenuItem).PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SettingsWithoutTheStockCostChoice_ShowItOff_AndTheLaterSettingsStill()
        ' A NULL stock-cost choice must show as unchecked without stopping the load of settings
        ' read after it, such as the token.
        Using form = OpenTill("Kontoret", "UPDATE SettingsTable SET PrintStockCostAtDayslip=NULL, PersonalkollenToken='tok44'", load:=True)
            Assert.False(CType(Member(form, "PrintCostAccountsUltraCheckEditor"), Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked)
            Assert.Equal("tok44", CType(Member(Member(form, "myPersonalkollenSettingsUserControl"), "Token"), TextBox).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ArticleRegister_AfterAChangeOfCompany_OffersTheUnitsOfTheNewCompany()
        Using form = OpenTill("Enheten", Articles & "; INSERT INTO ArticleUnitsTable (Description) VALUES ('Kartong')")
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            ' Reads the descriptions from the unit box's data table on each call, so the second
            ' call sees whatever the company change loaded.
            Dim units = Function() CType(CType(Member(articles, "UnitUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray
            Assert.Contains("Kartong", units())
            ' Kartong exists only in the first company. After ChangeClientDatabase switches to a
            ' newly created company, the unit list must no longer hold it.
            Assert.True(CBool(Run(form, "ChangeClientDatabase", NewClientGuide.CreateClient("Enheten2 " & DateTime.Now.ToString("HHmmssfff")))))
            Assert.DoesNotContain("Kartong", units())
        End Using
    End Sub

    <Fact>
    Public Sub CustomerSms_GoesToTheChosenCustomersWhoWantSms_WhateverTheShownCustomerChose()
        ' Eva wants SMS (NotWantSms 0); Olle does not (1).
        Using form = OpenTill("Smsen", "INSERT INTO CustomersTable (Name, Mobile, NotWantSms) VALUES ('Eva Ek', '070-1', 0), ('Olle Ek', '070-2', 1)", load:=True)
            Dim customers = CType(Member(form, "myCustomersUserControl"), CustomersUserControl)
            Dim grid = CType(Member(Member(customers, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            ' Refreshed so the two inserted customers appear in the grid.
            Tool(form, "tabCustomers.Refresh")
            Dim all = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).ToList
            grid.Selected.Rows.Clear()
            ' Eva is the active row, but both rows are selected. The SMS list must follow the
            ' selection and each customer's own choice.
            grid.ActiveRow = all.Single(Function(r) CStr(r.Cells("Name").Value) = "Eva Ek")
            For Each row In all
                grid.Selected.Rows.Add(row)
            Next
            Dim numbers As New List(Of String)
            Using New DialogAnswerer(Sub(dialog)
                                         ' Every dialog is closed once the SMS guide's private
                                         ' number list has been copied.
                                         If TypeOf dialog Is SmsGuideDialog Then numbers.AddRange(CType(Member(dialog, "myNumbers"), List(Of String)))
                                         dialog.Close()
                                     End Sub)
                Tool(form, "tabCustomers.Sms")
            End Using
            ' Only Eva's number is expected, since Olle refuses SMS.
            Assert.Equal({"070-1"}, numbers.ToArray)
        End Using
    End Sub

End Class
