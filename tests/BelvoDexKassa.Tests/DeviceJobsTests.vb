Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' Card payments on the Xenta terminal with the receipt signed by the control unit, through MainForm's own code on a
''' company database made for the run, with the devices played by their stand-ins (stubs/BPTI in process; the built
''' stubs/CleanCash server started by the test on a free loopback port). Needs the SQL Server stand-in
''' (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class DeviceJobsTests
    Implements IDisposable

    Private Shared Function Run(form As MainForm, name As String, ParamArray args() As Object) As Object
        Dim method As MethodInfo = GetType(MainForm).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First(Function(m) m.Name = name AndAlso m.GetParameters.Length >= args.Length)
        Dim values As New List(Of Object)(args)
        For i As Integer = args.Length To method.GetParameters.Length - 1
            values.Add(method.GetParameters(i).DefaultValue)
        Next
        Return method.Invoke(form, values.ToArray)
    End Function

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

    ''' <summary>The dialogs the till showed while waiting, closed unanswered.</summary>
    Private Shared ReadOnly Dialogs As New List(Of String)

    ''' <summary>Runs the window's messages until the condition holds (the terminal answers on its own thread).</summary>
    Private Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim until As Date = Date.Now.AddSeconds(8)
        ' A timer of the window's thread, so that it also closes a dialog shown in a modal loop below this one.
        Using closer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
                                            Dialogs.Add(String.Join(" ", dialog.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                            dialog.Close()
                                        Next
                                    End Sub
            closer.Start()
            Do Until condition() OrElse Date.Now > until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        End Using
        Return condition()
    End Function

    Private Shared myControlUnit As Process

    Public Sub Dispose() Implements IDisposable.Dispose
        If myControlUnit IsNot Nothing AndAlso Not myControlUnit.HasExited Then myControlUnit.Kill()
        myControlUnit = Nothing
    End Sub

    ''' <summary>The CleanCash stand-in on a free loopback port, set as the till's control unit server.</summary>
    Private Shared Sub UseControlUnit()
        If myControlUnit Is Nothing OrElse myControlUnit.HasExited Then
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start() : Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
            Dim exe As String = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(DeviceJobsTests).Assembly.Location), "../../../../../stubs/CleanCash/bin/Debug/net48/CleanCash.exe"))
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "CleanCash-" & port)
            myControlUnit = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" {port} ""{folder}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            myControlUnit.StandardOutput.ReadLine()
            Tools.SetRegistryValue("CleanCashServerAddress", $"http://127.0.0.1:{port}/", "ControlUnit", "BelvoDex")
        End If
        Tools.SetRegistryValue("Type", 4, "ControlUnit", "BelvoDex")
    End Sub

    Private Shared Sub RingUp(form As MainForm, number As String)
        Dim button As New CashTouchUltraButton(Nothing)
        button.Command = New CashTouchUltraButton.ButtonCommand($"GetArticleByNumber({number})")
        Run(form, "myCashButtonPanel_CashButtonClick", button, MouseButtons.Left)
    End Sub

    ''' <summary>A company with article 1001 at 49,50 and a returned article 1002 at -20, opened on a new till.</summary>
    Private Shared Function OpenTill() As MainForm
        Tools.SetRegistryValue("ServerName", "127.0.0.1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Username", "sa", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Password", "BelvoDex1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("IntegratedSecurity", False, "Sql", "BelvoDex")
        Tools.SetRegistryValue("Path", IO.Path.GetTempPath(), "Sql", "BelvoDex")
        Dim clientFile As String = NewClientGuide.CreateClient("Kortbolaget " & DateTime.Now.ToString("HHmmssfff"))
        Dim cs As String = New SqlDatabase().GetConnectionStringFromClientFile(clientFile)
        Using connection As New SqlConnection(cs)
            connection.Open()
            Using command As New SqlCommand("INSERT INTO ArticlesTable (Active, Number, BarCode, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, InStock, StockProduct) VALUES (1, '1001', '7310000000011', 'Kaffe', 10, 39.6, 49.5, 1, 1, 10, 0), (1, '1002', '7310000000028', 'Retur', 0, -16, -20, 1, 1, 10, 0)", connection)
                command.ExecuteNonQuery()
            End Using
            Using command As New SqlCommand("UPDATE SettingsTable SET GiftCertificateAccountNumber=2420, GiftcardPurchaseAccountNumber=2421; UPDATE ClientTable SET OrgNumber=@org", connection)
                command.Parameters.AddWithValue("@org", "556000-0016")
                command.ExecuteNonQuery()
            End Using
        End Using
        Dim form As New MainForm
        ' Behind the licence check: a licence of no apps.
        Dim noApps = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(License.LicenseInfo)), License.LicenseInfo)
        noApps.AppDictionary = New Dictionary(Of String, License.LicenseInfo.AppInfo)
        noApps.LicenseKey = ""
        noApps.Email = ""
        Globals.LicenseInfo = noApps
        Run(form, "Initialize")
        Globals.ConnectionString = cs
        Globals.ArticlesTableFields = Globals.GetArticlesTableFields()
        Assert.True(CBool(Run(form, "ChangeClientDatabase", clientFile)))
        Dim handle = form.Handle
        Dialogs.Clear()
        Return form
    End Function

    ''' <summary>The till with the Xenta terminal connected as the Babs option connects it.</summary>
    Private Shared Function OpenTillWithXenta() As MainForm
        UseControlUnit()
        Dim form = OpenTill()
        Run(form, "Bpti_Connect", New MainForm.Bpti_FunctionParamenters With {.IP = "127.0.0.1"})
        Dim terminal = CType(Member(form, "bptiTerminal"), BelvoDex.Xenta.Emv.Client)
        Assert.True(WaitFor(Function() terminal.Status = BelvoDex.Xenta.Emv.Client.StatusValues.Opened))
        Return form
    End Function

    ''' <summary>Rings the article up and pays by card on the Xenta terminal; the saved receipt, once the terminal has answered.</summary>
    Private Shared Function PayByXenta(form As MainForm, number As String) As DataRow
        RingUp(form, number)
        Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
        WaitFor(Function() Query("SELECT * FROM CashTable WHERE Number>@id", 0).Rows.Count = 1)
        Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE ID>@id", 0)
        Assert.Equal(1, cash.Rows.Count)
        Return cash.Rows(0)
    End Function

    <Fact>
    Public Sub XentaCardPurchase_SavesTheReceiptPaidByCardSignedByTheControlUnit()
        BPTI.PresentedCard.AvailableAmount = 100000D
        BPTI.PresentedCard.PressesStop = False
        Using form As MainForm = OpenTillWithXenta()
            Dim cash As DataRow = PayByXenta(form, "1001")

            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(cash("State")))
            Assert.Matches("^[A-Z0-9]+;[A-Z0-9]+$", CStr(cash("ControlBoxCode")))
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE CashID=@id", CLng(cash("ID")))
            Assert.Equal(1, pays.Rows.Count)
            Assert.Equal(CInt(Globals.PayType.Card), CInt(pays.Rows(0)("PayType")))
            Assert.Equal(49.5D, CDec(pays.Rows(0)("Amount")))
            Assert.Equal("BABS", CStr(pays.Rows(0)("CardAcquirer")))
            Assert.Equal("12345678", CStr(pays.Rows(0)("CardTermId")))
            Assert.Empty(Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub XentaCardRefund_SavesTheNegativeReceiptRefundedToTheCard()
        BPTI.PresentedCard.PressesStop = False
        Using form As MainForm = OpenTillWithXenta()
            Dim cash As DataRow = PayByXenta(form, "1002")

            Assert.Equal(-20D, CDec(cash("Total")))
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE CashID=@id", CLng(cash("ID")))
            Assert.Equal(CInt(Globals.PayType.Card), CInt(pays.Rows(0)("PayType")))
            Assert.Equal(-20D, CDec(pays.Rows(0)("Amount")))
            Assert.Equal("BABS", CStr(pays.Rows(0)("CardAcquirer")))
        End Using
    End Sub

    <Fact>
    Public Sub XentaDeclinedCard_LeavesTheReceiptUnpaid()
        BPTI.PresentedCard.AvailableAmount = 10D
        BPTI.PresentedCard.PressesStop = False
        Try
            Using form As MainForm = OpenTillWithXenta()
                RingUp(form, "1001")
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
                Assert.True(WaitFor(Function() Not CBool(Member(form, "myUseCardTerminal"))))
                Assert.Equal(0, Query("SELECT * FROM CashTable WHERE Number>@id", 0).Rows.Count)
                Assert.Equal(1, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
                Assert.Empty(CType(Member(form, "PayTable"), DataTable).Select("PayType=" & CInt(Globals.PayType.Card)))
            End Using
        Finally
            BPTI.PresentedCard.AvailableAmount = 100000D
        End Try
    End Sub

    <Fact>
    Public Sub ControlUnitUnreachable_CardReceiptIsCancelledWithAMessage()
        BPTI.PresentedCard.AvailableAmount = 100000D
        BPTI.PresentedCard.PressesStop = False
        Using form As MainForm = OpenTillWithXenta()
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start() : Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
            Tools.SetRegistryValue("CleanCashServerAddress", $"http://127.0.0.1:{port}/", "ControlUnit", "BelvoDex")
            RingUp(form, "1001")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)

            Assert.True(WaitFor(Function() Dialogs.Count > 0))
            Assert.Contains("Kontrollenhet saknas", Dialogs(0))
            Assert.True(WaitFor(Function() Query("SELECT * FROM CashTable WHERE State=@id", CInt(Globals.ReceiptStatus.Cancelled)).Rows.Count = 1))
            Assert.Equal("", CStr(Query("SELECT * FROM CashTable WHERE ID>@id", 0).Rows(0)("ControlBoxCode")).Trim)
        End Using
    End Sub

End Class
