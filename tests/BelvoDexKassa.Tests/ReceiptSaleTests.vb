Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' A sale on the till, through MainForm's own code on a company database made for the run: articles
''' rung up by cash button, paid in cash with change, saved (SaveReceipt) and printed (PrintOneReceipt
''' into the preview). Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class ReceiptSaleTests

    Private Shared Function Run(form As MainForm, name As String, ParamArray args() As Object) As Object
        Dim method As MethodInfo = GetType(MainForm).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First(Function(m) m.Name = name AndAlso m.GetParameters.Length >= args.Length)
        Dim values As New List(Of Object)(args)
        For i As Integer = args.Length To method.GetParameters.Length - 1
            values.Add(method.GetParameters(i).DefaultValue)
        Next
        Return method.Invoke(form, values.ToArray)
    End Function

    Private Shared Function Field(form As MainForm, name As String) As Object
        Return GetType(MainForm).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form)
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

    Private Shared Function Press(form As MainForm, command As String) As CashTouchUltraButton
        Dim button As New CashTouchUltraButton(Nothing)
        button.Command = New CashTouchUltraButton.ButtonCommand(command)
        Run(form, "myCashButtonPanel_CashButtonClick", button, MouseButtons.Left)
        Return button
    End Function

    ''' <summary>A company with one article, number 1001 at 49,50 incl. 25 % VAT, opened on a new till.</summary>
    Private Shared Function OpenTill() As MainForm
        Tools.SetRegistryValue("ServerName", "127.0.0.1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Username", "sa", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Password", "BelvoDex1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("IntegratedSecurity", False, "Sql", "BelvoDex")
        Tools.SetRegistryValue("Path", IO.Path.GetTempPath(), "Sql", "BelvoDex")
        Dim clientFile As String = NewClientGuide.CreateClient("Kassabolaget " & DateTime.Now.ToString("HHmmssfff"))
        Dim cs As String = New SqlDatabase().GetConnectionStringFromClientFile(clientFile)
        Using connection As New SqlConnection(cs)
            connection.Open()
            Using command As New SqlCommand("INSERT INTO ArticlesTable (Active, Number, BarCode, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, InStock, StockProduct) VALUES (1, '1001', '7310000000011', 'Kaffe', 10, 39.6, 49.5, 1, 1, 10, 0)", connection)
                command.ExecuteNonQuery()
            End Using
            ' The gift card accounts the receipt rows are checked against.
            Using command As New SqlCommand("UPDATE SettingsTable SET GiftCertificateAccountNumber=2420, GiftcardPurchaseAccountNumber=2421", connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Dim form As New MainForm
        ' The till as Load leaves it, with a licence of no apps (no licence check is run here).
        Dim noApps = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(License.LicenseInfo)), License.LicenseInfo)
        noApps.AppDictionary = New Dictionary(Of String, License.LicenseInfo.AppInfo)
        noApps.LicenseKey = ""
        noApps.Email = ""
        Globals.LicenseInfo = noApps
        Run(form, "Initialize")
        ' Nothing in the till fills the article column list yet (see the report of helper N1).
        Globals.ConnectionString = cs
        Globals.ArticlesTableFields = Globals.GetArticlesTableFields()
        Assert.True(CBool(Run(form, "ChangeClientDatabase", clientFile)))
        Return form
    End Function

    <Fact>
    Public Sub CashButtonsRingUpAndCashWithChange_SaveReceiptStoresReceiptRowsAndPayments()
        Using form As MainForm = OpenTill()
            Press(form, "GetArticleByNumber('1001')")
            Press(form, "GetArticleByNumber(1001)")
            Dim rows As DataTable = Field(form, "RowsTable")
            Assert.Equal(99D, rows.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))

            Run(form, "SetPayedAmount", Globals.PayType.Cash, "Kontant", 200D, "SEK", "")
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))

            Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE ID=@id", Globals.CashID)
            Assert.Equal(1, cash.Rows.Count)
            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(cash.Rows(0)("State")))
            Assert.Equal(1L, CLng(cash.Rows(0)("Number")))
            Assert.Equal(99D, CDec(cash.Rows(0)("Total")))
            Assert.Equal(101D, CDec(cash.Rows(0)("BackToCustomerAmount")))
            Assert.Equal(99D, CDec(cash.Rows(0)("CashAmount")))
            Assert.Equal(2D, CDec(cash.Rows(0)("Quantity")))
            Assert.Equal(99D, Query("SELECT * FROM CashRowsTable WHERE CashID=@id", Globals.CashID).Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE CashID=@id ORDER BY ID", Globals.CashID)
            Assert.Equal({200D, -101D}, pays.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Amount"))).ToArray)

            ' A second save of the same receipt updates it and adds nothing.
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))
            Assert.Equal(2, Query("SELECT * FROM CashPayTable WHERE CashID=@id", Globals.CashID).Rows.Count)
            Assert.Equal(1L, CLng(Query("SELECT * FROM CashTable WHERE ID=@id", Globals.CashID).Rows(0)("Number")))

            ' The receipt printed into the preview reads the stored receipt back.
            Run(form, "PrintOneReceipt", Globals.CashID, True, True, True, False)
            Assert.Equal(2, CType(Field(form, "PrintCashPayTable"), DataTable).Rows.Count)
            Assert.Equal(1L, CLng(CType(Field(form, "PrintCashTable"), DataTable).Rows(0)("Number")))
        End Using
    End Sub

    <Fact>
    Public Sub ParkedReceipt_IsStoredWithoutNumberAndOpensAgainWithItsRows()
        Using form As MainForm = OpenTill()
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "ParkReceipt", True)
            Dim parked As DataTable = Query("SELECT * FROM CashTable WHERE State=3 AND ID>@id", 0)
            Assert.Equal(1, parked.Rows.Count)
            Assert.Equal(0L, CLng(parked.Rows(0)("Number")))

            Run(form, "OpenParkedReceipt", CLng(parked.Rows(0)("ID")), "")
            Assert.Equal(1, CType(Field(form, "RowsTable"), DataTable).Rows.Count)
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))
            Dim paid As DataTable = Query("SELECT * FROM CashTable WHERE ID=@id", CLng(parked.Rows(0)("ID")))
            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(paid.Rows(0)("State")))
            Assert.Equal(1L, CLng(paid.Rows(0)("Number")))
            Assert.Equal(1, Query("SELECT * FROM CashRowsTable WHERE CashID=@id", CLng(parked.Rows(0)("ID"))).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CancelOfAnEmptyReceipt_StoresNothing()
        Using form As MainForm = OpenTill()
            Assert.False(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Cancelled)))
            Assert.Equal(0, Query("SELECT * FROM CashTable WHERE ID>@id", 0).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub MacroButton_RunsEachCommandOfItsCode()
        Using form As MainForm = OpenTill()
            Dim button As New CashTouchUltraButton(Nothing)
            button.Command = New CashTouchUltraButton.ButtonCommand("Macro()")
            button.MacroCode = "GetArticleByNumber(""1001"")#GetArticleByNumber(""1001"")#"
            Run(form, "myCashButtonPanel_CashButtonClick", button, MouseButtons.Left)
            Dim rows As DataTable = Field(form, "RowsTable")
            Assert.Equal(2D, rows.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Quantity"))))
        End Using
    End Sub

End Class
