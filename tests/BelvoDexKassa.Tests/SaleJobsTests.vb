Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' Selling and paying on the till through MainForm's own code, on a company database made for the run:
''' barcode, row edits, removing a row, cancel, and a gift card and cash split payment.
''' Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class SaleJobsTests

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
            Using command As New SqlCommand("INSERT INTO ArticlesTable (Active, Number, BarCode, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, InStock, StockProduct) VALUES (1, '1001', '7310000000011', 'Kaffe', 10, 39.6, 49.5, 1, 1, 10, 0), (1, '1002', '7310000000028', 'Te', 5, 16, 20, 1, 1, 10, 0)", connection)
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

    Private NotInheritable Class DialogAnswerer
        Implements IDisposable
        Public ReadOnly Titles As New List(Of String)
        Private ReadOnly myAnswer As Action(Of Form)
        Private ReadOnly myDone As New HashSet(Of Form)
        Private WithEvents myTimer As New Windows.Forms.Timer With {.Interval = 150}

        Public Sub New(Optional answer As Action(Of Form) = Nothing)
            myAnswer = If(answer, Sub(f) f.Close())
            myTimer.Start()
        End Sub

        Private Sub myTimer_Tick(sender As Object, e As EventArgs) Handles myTimer.Tick
            For Each form In Application.OpenForms.Cast(Of Form).ToList
                If TypeOf form Is MainForm OrElse TypeOf form Is SplashDialog OrElse Not form.Visible OrElse myDone.Contains(form) Then Continue For
                myDone.Add(form)
                Titles.Add(form.Text & If(TypeOf form Is InformationDialog, ": " & CType(form.GetType.GetField("TextLabel", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(form), Control).Text, ""))
                myAnswer(form)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            myTimer.Dispose()
        End Sub
    End Class


    Private Shared Function Rows(form As MainForm) As DataTable
        Return CType(Field(form, "RowsTable"), DataTable)
    End Function

    <Fact>
    Public Sub Barcode_RingsUpTheArticleOfEachScannedCode()
        Using form As MainForm = OpenTill(), answerer As New DialogAnswerer
            Run(form, "MainForm_BarCodeScanned", "7310000000028")
            Run(form, "MainForm_BarCodeScanned", "7310000000011" & vbCr)
            Dim table As DataTable = Rows(form)
            Assert.Equal({"1002", "1001"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Number"))).ToArray)
            Assert.Equal(69.5D, table.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))
        End Using
    End Sub

    <Fact>
    Public Sub RowEdits_QuantityPriceAndDiscount_GiveVatAndRoundedTotal()
        Using form As MainForm = OpenTill(), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "PriceAndQuantity(3,19.99)")
            Press(form, "DiscountRowProcent(15)")
            Dim row As DataRow = Rows(form).Rows(0)
            ' 19.99 less 15 % is 16.9915 a unit; 25 % VAT is a fifth of the price incl. VAT.
            Assert.Equal(3D, CDec(row("Quantity")))
            Assert.Equal(50.97D, CDec(row("TotalInclVat")))
            Assert.Equal(10.1949D, Math.Round(CDec(row("Vat")), 4))
            Assert.Equal(50.97D, CDec(Run(form, "ReceiptTotal", False)))
        End Using
    End Sub

    <Fact>
    Public Sub ClearRow_RemovesTheActiveRowOfTwo()
        Using form As MainForm = OpenTill(), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "GetArticleByNumber(1002)")
            Press(form, "ClearRow()")
            Assert.Empty(answerer.Titles)
            ' The removed row stays on the receipt with State 2 and nothing to pay.
            Assert.Equal(2, CInt(Rows(form).Rows(1)("State")))
            Assert.Equal(49.5D, Rows(form).Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))
        End Using
    End Sub

    <Fact>
    Public Sub CancelReceipt_StoresTheReceiptAsCancelledAndStartsANewOne()
        Using form As MainForm = OpenTill(), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "CancelReceipt()")
            Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE ID>@id", 0)
            Assert.Equal(1, cash.Rows.Count)
            Assert.Equal(CInt(Globals.ReceiptStatus.Cancelled), CInt(cash.Rows(0)("State")))
            Assert.Equal(0, Rows(form).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GiftCardThenCash_SplitPaymentIsSavedWithBothWays()
        Using form As MainForm = OpenTill(), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "GiftCard", 50, "")
            Press(form, "Payment(Cash)")
            Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE ID>@id", 0)
            Assert.Equal(1, cash.Rows.Count)
            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(cash.Rows(0)("State")))
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE CashID=@id ORDER BY ID", CLng(cash.Rows(0)("ID")))
            Assert.Equal({CInt(Globals.PayType.GiftCard), CInt(Globals.PayType.Cash)}, pays.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("PayType"))).ToArray)
            Assert.Equal({50D, 49D}, pays.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Amount"))).ToArray)
        End Using
    End Sub

End Class
