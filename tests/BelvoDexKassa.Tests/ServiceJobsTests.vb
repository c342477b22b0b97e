Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Reflection.Emit
Imports BelvoDex.Core

''' <summary>
''' The till's services, through MainForm's own code on a company database made for the run, with a licence of no apps:
''' a table opened, filled, parked (no kitchen ticket without its app), split and paid; a Visma Administration order and
''' invoice made from receipts in a company of the ADK stand-in; a tiny plug-in, emitted by the test into the Plugins
''' folder, found by LoadPlugins and adding a receipt row through IPluginHost, on a key and from its own ribbon button.
''' NAV sales orders (NAV2015) and kitchen tickets stay behind their licence gates.
''' Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class ServiceJobsTests

    ''' <summary>A company with article group 1 and its articles 1001 (49,50) and 1002 (25,00), opened on a new till with a licence of no apps.</summary>
    Private Shared Function OpenTill() As MainForm
        ' The Replace turns 1002 into Bulle at 25,00. It only takes effect if Articles holds
        ' exactly that text.
        Return Till.OpenTill("Pluggbolaget", Articles.Replace("'Te', 5, 16, 20", "'Bulle', 5, 20, 25"))
    End Function

    ''' <summary>
    ''' Writes a plug-in assembly: with a key, a public class that puts its button Example.Add on the ribbon and whose
    ''' KeyDown(keyValue) and ToolClick(key) add one article-1001 row at 20,00 through the IPluginHost it was made with;
    ''' without a key, the same class lacking the PluginKey attribute.
    ''' </summary>
    Private Shared Sub EmitPlugin(folder As String, fileName As String, key As String)
        ' A GUID in the assembly name keeps each emitted assembly's identity distinct, even when
        ' the same file name is written again.
        Dim name As New AssemblyName(IO.Path.GetFileNameWithoutExtension(fileName) & Guid.NewGuid.ToString("N"))
        ' Save access with a folder writes the assembly to disk there, so the plug-in loader can
        ' find it as a file.
        Dim assembly = AppDomain.CurrentDomain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Save, folder)
        ' The module is named after the file, so Save writes the type into fileName.
        Dim type = assembly.DefineDynamicModule(name.Name, fileName).DefineType("ExamplePlugin", TypeAttributes.Public Or TypeAttributes.Class)
        ' Without a key the type gets no PluginKey attribute. A class like that is what the loader
        ' must pass over.
        If key IsNot Nothing Then type.SetCustomAttribute(New CustomAttributeBuilder(GetType(Plugins.Attributes.PluginKey).GetConstructor({GetType(String)}), {key}))
        Dim host = type.DefineField("myHost", GetType(Plugins.IPluginHost), FieldAttributes.Private)
        Dim il = type.DefineConstructor(MethodAttributes.Public, CallingConventions.Standard, {GetType(Plugins.IPluginHost)}).GetILGenerator
        ' The constructor calls Object's constructor and then stores the host argument in myHost.
        il.Emit(OpCodes.Ldarg_0) : il.Emit(OpCodes.Call, GetType(Object).GetConstructor(Type.EmptyTypes))
        il.Emit(OpCodes.Ldarg_0) : il.Emit(OpCodes.Ldarg_1) : il.Emit(OpCodes.Stfld, host)
        ' Its toolbar button, in a group of its own on the plug-ins' ribbon tab.
        il.Emit(OpCodes.Ldarg_1) : il.Emit(OpCodes.Ldstr, "Example") : il.Emit(OpCodes.Ldstr, "Exempel")
        ' Pop drops each host call's return value so that the stack is empty when Ret is reached.
        il.Emit(OpCodes.Callvirt, GetType(Plugins.IPluginHost).GetMethod("AddToolbarGroup")) : il.Emit(OpCodes.Pop)
        il.Emit(OpCodes.Ldarg_1) : il.Emit(OpCodes.Ldstr, "Example") : il.Emit(OpCodes.Ldstr, "Example.Add") : il.Emit(OpCodes.Ldstr, "Lägg till")
        ' The button's last two arguments are Nothing and an empty string, after the group, key
        ' and caption.
        il.Emit(OpCodes.Ldnull) : il.Emit(OpCodes.Ldstr, "")
        il.Emit(OpCodes.Callvirt, GetType(Plugins.IPluginHost).GetMethod("AddToolbarButton")) : il.Emit(OpCodes.Pop) : il.Emit(OpCodes.Ret)
        ' KeyDown(Integer) and ToolClick(String) get the same body and ignore their argument, so
        ' any key or tool click that reaches them adds a row.
        For Each method In {("KeyDown", GetType(Integer)), ("ToolClick", GetType(String))}
            il = type.DefineMethod(method.Item1, MethodAttributes.Public, GetType(Void), {method.Item2}).GetILGenerator
            ' Pushes the host, "1001", new Decimal(1), new Decimal(20), "Pluggrad", 8, 0 and 0,
            ' then calls AddReceiptRow: one unit at 20,00.
            il.Emit(OpCodes.Ldarg_0) : il.Emit(OpCodes.Ldfld, host) : il.Emit(OpCodes.Ldstr, "1001")
            il.Emit(OpCodes.Ldc_I4_1) : il.Emit(OpCodes.Newobj, GetType(Decimal).GetConstructor({GetType(Integer)}))
            il.Emit(OpCodes.Ldc_I4_S, CSByte(20)) : il.Emit(OpCodes.Newobj, GetType(Decimal).GetConstructor({GetType(Integer)}))
            il.Emit(OpCodes.Ldstr, "Pluggrad") : il.Emit(OpCodes.Ldc_I4_8) : il.Emit(OpCodes.Ldc_I4_0) : il.Emit(OpCodes.Ldc_I4_0)
            il.Emit(OpCodes.Callvirt, GetType(Plugins.IPluginHost).GetMethod("AddReceiptRow")) : il.Emit(OpCodes.Pop) : il.Emit(OpCodes.Ret)
        Next
        ' CreateType must finish the type before Save writes the assembly.
        type.CreateType()
        assembly.Save(fileName)
    End Sub

    <Fact>
    Public Sub Table_OpenedFilledParkedAndSplit_ThePaidPartIsItsOwnReceipt()
        Using form As MainForm = OpenTill()
            ' Adding table 5 must write exactly one note for it: a CashTable row with that table
            ' number and a TableState above 0.
            Run(form, "TableButtonUserControl_AddTable", 5D)
            Dim note As DataTable = Query("SELECT * FROM CashTable WHERE TableNumber=5 AND TableState>0")
            Assert.Equal(1, note.Rows.Count)
            Dim noteID As Long = CLng(note.Rows(0)("ID"))

            Run(form, "TableButtonUserControl_OpenTable", 5D)
            ' Opening the table makes its note the till's current receipt.
            Assert.Equal(noteID, Globals.CashID)
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "GetArticleByNumber(1002)")
            ' With no kitchen-ticket app (PINCHOS, TABLENOTE) the ticket is not made: the note is only parked.
            Run(form, "TableButtonUserControl_PrintBong", 5D)
            ' The print still saves both rows on the note, even though no ticket is made.
            Assert.Equal(2, Query($"SELECT * FROM CashRowsTable WHERE CashID={noteID}").Rows.Count)
            Assert.Equal(0, Query("SELECT * FROM BongTable").Rows.Count)

            Run(form, "TableButtonUserControl_OpenTable", 5D)
            ' SplitTable shows its dialog modally, so this timer answers it from that dialog's
            ' message loop. Every 150 ms it checks for a visible dialog, then stops, selects the
            ' first row (Kaffe) and presses OK.
            Dim timer As New Windows.Forms.Timer With {.Interval = 150}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog = Application.OpenForms.OfType(Of SplitTableDialog).FirstOrDefault
                    If dialog Is Nothing OrElse Not dialog.Visible Then Return
                    timer.Stop()
                    Dim list = CType(dialog.Controls("RowsListBox"), ListBox)
                    list.SelectedIndices.Add(0)
                    dialog.DialogResult = DialogResult.OK
                End Sub
            timer.Start()
            Run(form, "TableButtonUserControl_SplitTable", 5D)
            timer.Dispose()
            Dim rows As DataTable = Member(form, "RowsTable")
            Assert.Equal(1, rows.Rows.Count)
            Assert.Equal(49.5D, CDec(rows.Rows(0)("TotalInclVat")))
            ' Only the chosen row moves, onto a receipt of its own with a new CashID.
            Assert.NotEqual(noteID, Globals.CashID)

            ' 50,00 in cash against 49,50.
            Run(form, "SetPayedAmount", Globals.PayType.Cash, "Kontant", 50D, "SEK", "")
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))
            Dim paid As DataTable = Query($"SELECT * FROM CashTable WHERE ID={Globals.CashID}")
            Assert.Equal(49.5D, CDec(paid.Rows(0)("Total")))
            ' Number 1: the first receipt numbered in the new company.
            Assert.Equal(1L, CLng(paid.Rows(0)("Number")))
            ' The table's own note stays parked, its rows untouched (they are taken off only with a table-note app).
            Assert.Equal(2, Query($"SELECT * FROM CashTable c JOIN CashRowsTable r ON r.CashID=c.ID WHERE c.ID={noteID} AND c.State=3").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TablePanel_GivesTheTillBackAfterANewTableAndAProforma()
        Using form As MainForm = Till.OpenTill("Bordsbolaget", apps:="TABLENOTE")
            Dim panel = CType(Member(form, "TableButtonUserControl"), TableButtonUserControl2)
            ' The control's own Visible, which its window, not shown in a test, leaves out of Visible (Mono's field).
            Dim shown = Function() CBool(GetType(Control).GetField("is_visible", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(panel))
            Press(form, "TableNoteShowTableButtonLayer()")
            ' Pressing key 6 and then Add makes table 6, and the panel must then hide.
            Run(panel, "KeyButton_Click", Member(panel, "Key6Button"), EventArgs.Empty)
            Run(panel, "AddUltraButton_Click", panel, EventArgs.Empty)
            Assert.Equal(1, Query("SELECT * FROM CashTable WHERE TableNumber=6 AND TableState>0").Rows.Count)
            Assert.False(shown())
            Press(form, "TableNoteShowTableButtonLayer()")
            Assert.True(shown())
            ' Proforma must hide the panel too.
            Run(panel, "ProformaUltraButton_Click", panel, EventArgs.Empty)
            Assert.False(shown())
        End Using
    End Sub

    <Fact>
    Public Sub KitchenTicket_OfATableNote_PrintsOnThePrinterItsGroupsCategoryNames()
        ' The category's ticket printer is PDF. CategoryID=1 points every article group at that
        ' category, which is the first row of its table.
        Using form As MainForm = Till.OpenTill("Köksbolaget", Articles & "; INSERT INTO ArticleGroupCategoryTable (Description, BongPrinterName) VALUES ('Kök', 'PDF'); UPDATE ArticleGroupsTable SET CategoryID=1", apps:="TABLENOTE")
            SaleJobsTests.LogInCashier(form)
            Run(form, "TableButtonUserControl_AddTable", 38D)
            Run(form, "TableButtonUserControl_OpenTable", 38D)
            Press(form, "GetArticleByNumber(1001)")
            ' The time is taken before printing and handed to PrintedTexts along with the text the
            ' ticket must hold.
            Dim since As Date = Date.Now
            Run(form, "TableButtonUserControl_PrintBong", 38D)
            Dim tickets = PrintedTexts(since, "Bord 38", 1)
            Assert.Single(tickets)
            Assert.Contains("Kaffe", tickets(0))
        End Using
    End Sub

    <Fact>
    Public Sub BackupUpload_HandsTheLastBackupToTheUploadProgram()
        ' Both paths carry a GUID, so runs never share a folder or a backup file.
        Dim cloud As String = IO.Path.Combine(IO.Path.GetTempPath(), "cloud-" & Guid.NewGuid.ToString("N"))
        Dim backup As String = IO.Path.Combine(IO.Path.GetTempPath(), "Molnbolaget " & Guid.NewGuid.ToString("N") & ".zip")
        IO.File.WriteAllText(backup, "backup")
        ' This variable supplies the upload folder. The copy is expected under it, in a folder
        ' named after the licence e-mail.
        Environment.SetEnvironmentVariable("BELVODEX_BACKUP_CLOUD", cloud)
        Try
            NoApps()
            Globals.LicenseInfo.Email = "kund@example.se"
            Tools.SetRegistryValue("LastBackup", backup, "Backup", "BelvoDex")
            Globals.SendLastBackup()
            Dim sent As String = IO.Path.Combine(cloud, "kund@example.se", IO.Path.GetFileName(backup))
            ' The file is waited for, because it may appear only after SendLastBackup has
            ' returned.
            Assert.True(WaitFor(Function() IO.File.Exists(sent), 20))
            Assert.Equal("backup", IO.File.ReadAllText(sent))
        Finally
            Environment.SetEnvironmentVariable("BELVODEX_BACKUP_CLOUD", Nothing)
            Tools.SetRegistryValue("LastBackup", "", "Backup", "BelvoDex")
            IO.File.Delete(backup)
        End Try
    End Sub

    Private Shared Sub Seed(table As Integer, ParamArray fields As Object())
        ' The fields come in pairs of field and value. An odd count runs off the array at fields(i
        ' + 1).
        Dim h = AdkNetWrapper.Api.AdkCreateData(table)
        For i = 0 To fields.Length - 1 Step 2
            ' String values go through AdkSetStr and every other value through AdkSetDouble.
            If TypeOf fields(i + 1) Is String Then AdkNetWrapper.Api.AdkSetStr(h, fields(i), fields(i + 1)) Else AdkNetWrapper.Api.AdkSetDouble(h, fields(i), fields(i + 1))
        Next
        ' An lRc other than 0 means the record was not added, and the test stops here.
        Assert.Equal(0, AdkNetWrapper.Api.AdkAdd(h).lRc)
        AdkNetWrapper.Api.AdkDeleteStruct(h)
    End Sub

    <Fact>
    Public Sub VismaOrderAndInvoice_AreMadeInTheCompanyFromTheReceiptRows_AndTheReceiptIsCleared()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "adk-kassa-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' The folder is given a company.xml before VismaAdk opens it as a company.
        IO.File.WriteAllText(IO.Path.Combine(folder, "company.xml"), "<Company Edition=""2"" Major=""2018"" Minor=""1""/>")
        Dim adk As New Sync.Visma.VismaAdk(folder, IO.Path.GetTempPath())
        Try
            ' The company's settings, VAT rates and accounting code 01, then the customer and the till's articles.
            Seed(27, 0, "Visma AB", 67, "01")
            Seed(58, 0, 25.0, 1, 12.0, 2, 6.0, 3, 0.0)
            Seed(23, 0, "01", 2, "3010", 5, "4010", 9, "1")
            Assert.True(adk.UpdateCustomer("K1", "Kund Ett", "Gatan 1", "22100", "Lund", "556000-0000", "Anna", "", "", "046-1", ""))
            For Each article In {("1001", 49.5), ("1002", 25.0)}
                Assert.True(adk.AddArticle(article.Item1) AndAlso adk.UpdateArticle(article.Item1, "Artikel " & article.Item1, "", 10, article.Item2, "10", "Dryck", "st", "1", 0D))
            Next
        Finally
            ' The seeding connection is closed in Finally, before the till works on the same
            ' company.
            adk.Close()
        End Try
        Try
            Using form As MainForm = OpenTill()
                ' The till knows the company by the Visma folders and the database the integration was set up for.
                Tools.SetRegistryValue("ConnectionString", Globals.ConnectionString, "Sync", "BelvoDex")
                Tools.SetRegistryValue("VismaCompanyPath", folder, "Sync", "BelvoDex")
                For Each node In {"", "Wow6432Node\"}
                    ' SpcsAdm.exe's App Paths entry, in both registry views, points CommonFiles at
                    ' the temp folder.
                    My.Computer.Registry.SetValue($"HKEY_LOCAL_MACHINE\SOFTWARE\{node}Microsoft\Windows\CurrentVersion\App Paths\SpcsAdm.exe", "CommonFiles", IO.Path.GetTempPath())
                Next
                Dim customerID As Integer
                ' The same customer number K1 is added to the till's database. SCOPE_IDENTITY
                ' returns its ID for the order guide.
                Using connection As New SqlConnection(Globals.ConnectionString), command As New SqlCommand("INSERT INTO CustomersTable (Number, Name, Reference) VALUES ('K1', 'Kund Ett', ''); SELECT CAST(SCOPE_IDENTITY() AS int)", connection)
                    connection.Open()
                    customerID = CInt(command.ExecuteScalar())
                End Using
                Press(form, "GetArticleByNumber(1001)")
                Press(form, "GetArticleByNumber(1002)")
                ' 49,50 + 2 × 25,00 = 99,50.
                Press(form, "GetArticleByNumber(1002)")

                ' Every 150 ms the timer answers each visible modal form. The guide gets the
                ' customer and "Order 7" and is OKed; others are cancelled. It runs through both
                ' the order and the invoice and is disposed only after them.
                Dim timer As New Windows.Forms.Timer With {.Interval = 150}
                AddHandler timer.Tick,
                    Sub()
                        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal).ToList
                            Dim guide = TryCast(dialog, VismaCreateOrderGuideDialog)
                            If guide IsNot Nothing Then guide.CustomerID = customerID : guide.Controls.Find("IdentificationTextBox", True)(0).Text = "Order 7"
                            dialog.DialogResult = If(guide IsNot Nothing, DialogResult.OK, DialogResult.Cancel)
                        Next
                    End Sub
                timer.Start()
                Dim since As Date = Date.Now
                Dim made = CBool(Run(form, "VismaCreateOrder"))
                Assert.True(made)
                Assert.Equal(0, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
                ' The order's delivery notes on the printer, the shop's signed one first, each with the rows and the order number.
                Dim notes = PrintedTexts(since, CStr(Query("SELECT Name FROM ClientTable").Rows(0)(0)) & vbLf, 2)
                Assert.Equal(2, notes.Count)
                Assert.All(notes, Sub(note) Assert.Contains("F Ö L J E S E D E L" & vbLf & "49,50" & vbLf & "Kaffe" & vbLf & "50,00" & vbLf & "Bulle" & vbLf & "2 * 25,00" & vbLf, note))
                Assert.All(notes, Sub(note) Assert.Contains("SUMMA" & vbLf & "99,50kr" & vbLf, note))
                Assert.All(notes, Sub(note) Assert.Contains("Vårt ordernr:" & vbLf & "1" & vbLf & "Godsmärke:" & vbLf & "Order 7" & vbLf, note))
                Assert.Contains("BUTIKENS EX", notes(0))
                Assert.DoesNotContain("BUTIKENS EX", notes(1))

                ' The next receipt becomes an invoice to the same customer.
                Press(form, "GetArticleByNumber(1001)")
                ' 2 × 49,50 = 99,00 for the invoice.
                Press(form, "GetArticleByNumber(1001)")
                Assert.True(CBool(Run(form, "VismaCreateCustomerInvoice")))
                timer.Dispose()
                Assert.Equal(0, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
            End Using
            adk = New Sync.Visma.VismaAdk(folder, IO.Path.GetTempPath())
            Try
                Dim orders As DataTable = adk.GetOrdersList("K1")
                Assert.Equal(1, orders.Rows.Count)
                ' The two 1002 rows come back as one order row of quantity 2.
                Dim rows = adk.GetOrder(CDbl(orders.Rows(0)("OrderNumber"))).Rows.Cast(Of DataRow).Select(Function(r) (CStr(r("Number")), CDbl(r("Quantity")), CDbl(r("Price")))).ToArray
                Assert.Equal({("1001", 1.0, 49.5), ("1002", 2.0, 25.0)}, rows)
                ' Single requires exactly one unprinted invoice.
                Dim invoice = adk.GetInvoice(adk.GetInvoicesNotPrinted().Single.Number)
                Assert.Equal("Kund Ett", invoice.CustomerName)
                ' Nothing is paid on the invoice, so no rounding row may take its total away.
                Assert.Equal(99.0, invoice.Total)
                Assert.Equal(99.0, invoice.Balance)
            Finally
                adk.Close()
            End Try
        Finally
            Tools.SetRegistryValue("ConnectionString", "", "Sync", "BelvoDex")
            Tools.SetRegistryValue("VismaCompanyPath", "", "Sync", "BelvoDex")
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ExamplePlugin_IsLoadedFromThePluginsFolder_AndAddsAReceiptRowThroughTheHost()
        ' The Plugins folder next to the application. The three files test the file name pattern
        ' and the key attribute separately.
        Dim folder As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugins")
        IO.Directory.CreateDirectory(folder)
        Dim files = {"BelvoDex.PluginExample.DLL", "BelvoDex.PluginNoKey.DLL", "Other.PluginExample.DLL"}
        EmitPlugin(folder, files(0), "EXAMPLE")
        EmitPlugin(folder, files(1), Nothing)
        EmitPlugin(folder, files(2), "OTHER")
        Try
            Using form As MainForm = OpenTill()
                form.LoadPlugins()
                Dim plugins = form.MainPluginManager.EventPluginContainer
                ' Only the BelvoDex.Plugin*.DLL files, and in them only classes with a PluginKey.
                Assert.Equal({"EXAMPLE"}, plugins.Select(Function(p) p.Key).ToArray)
                ' The plug-in's myHost must be the form itself, so MainForm is the IPluginHost
                ' given to the constructor.
                Assert.Same(form, CType(plugins(0).Core, Object).GetType.GetField("myHost", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(plugins(0).Core))

                ' F9 is sent, but the emitted KeyDown ignores its key.
                Run(form, "MainForm_KeyDown", form, New KeyEventArgs(Keys.F9))
                Dim rows As DataTable = Member(form, "RowsTable")
                Assert.Equal(1, rows.Rows.Count)
                Assert.Equal("1001", rows.Rows(0)("Number"))
                Assert.Equal(20D, CDec(rows.Rows(0)("TotalInclVat")))

                ' Its button on the ribbon adds one more.
                Dim manager = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
                Assert.True(manager.Ribbon.Tabs("PluginsTab").Groups("Example").Tools.Exists("Example.Add"))
                manager.PerformToolClick("Example.Add")
                Assert.Equal(2, rows.Rows.Count)

                ' A plug-in turned off gets no keys.
                plugins(0).Active = False
                ' Once the plug-in is turned off, the same key must add no row.
                Run(form, "MainForm_KeyDown", form, New KeyEventArgs(Keys.F9))
                Assert.Equal(2, rows.Rows.Count)
            End Using
        Finally
            ' Sets the EXAMPLE plug-in setting back to True and deletes the three emitted files.
            Tools.SetRegistryValue("EXAMPLE", True, "Plugins", "BelvoDex")
            For Each file In files
                IO.File.Delete(IO.Path.Combine(folder, file))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub VismaDeliveryNote_TheVatRowsNetIsTheRowsTotalLessTheirVat()
        Using form As MainForm = OpenTill()
            Press(form, "GetArticleByNumber(1002)")
            Press(form, "GetArticleByNumber(1002)")
            Dim since As Date = Date.Now
            ' Prints the delivery note with 8 and "Order 8" for the receipt's two Bulle.
            Run(form, "VismaDelveryNote", 8, "", "Order 8")
            Dim note = PrintedTexts(since, CStr(Query("SELECT Name FROM ClientTable").Rows(0)(0)) & vbLf, 1).Single
            ' The VAT section's row: rate, net, VAT and gross. Two Bulle at 25,00 make 50,00 gross, which net and VAT share.
            Dim lines = note.Split(ControlChars.Lf)
            ' Skip passes the "Brutto" heading and the rate, then takes net, VAT and gross. "kr"
            ' is stripped and the amounts are parsed with sv-SE's decimal comma.
            Dim amounts = lines.Skip(Array.IndexOf(lines, "Brutto") + 2).Take(3).Select(Function(l) Decimal.Parse(l.Replace("kr", ""), Globalization.CultureInfo.GetCultureInfo("sv-SE"))).ToArray
            Assert.Equal(50D, amounts(2))
            Assert.Equal(amounts(2), amounts(0) + amounts(1))
        End Using
    End Sub

    <Fact>
    Public Sub VismaBusinessOrder_ForACustomerWithNoReference_IsSavedAsAnInvoicedReceipt()
        ' The customer is inserted without any Reference.
        Using form As MainForm = Till.OpenTill("Referensbolaget", Articles & "; INSERT INTO CustomersTable (Number, Name) VALUES ('K1', 'Kund Ett')", apps:="VBS")
            ' myCustomerID is set by reflection, as if the customer had been chosen at the till.
            GetType(MainForm).GetField("myCustomerID", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, CInt(Query("SELECT ID FROM CustomersTable").Rows(0)(0)))
            Press(form, "GetArticleByNumber(1001)")
            Using New DialogAnswerer(Sub(dialog) dialog.DialogResult = If(TypeOf dialog Is VismaCreateOrderGuideDialog, DialogResult.OK, DialogResult.Cancel))
                Assert.True(CBool(Run(form, "VismaCreateOrder2")))
            End Using
            ' Single requires exactly one receipt, and it must be stored as Invoiced.
            Assert.Equal(CInt(Globals.ReceiptStatus.Invoiced), CInt(Query("SELECT State FROM CashTable").Rows.Cast(Of DataRow).Single()(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Table_AnEmptyTableOpened_ThePanelShowsItsNumber()
        Using form As MainForm = OpenTill()
            Run(form, "TableButtonUserControl_AddTable", 6D)
            ' Table 6 is opened with no rows on its note.
            Run(form, "TableButtonUserControl_OpenTable", 6D)
            Press(form, "TableNoteShowTableButtonLayer()")
            ' The panel must still show the number of the open table.
            Assert.Equal("6", CType(Member(Member(form, "TableButtonUserControl"), "TableNumberTextBox"), Control).Text)
        End Using
    End Sub

End Class
