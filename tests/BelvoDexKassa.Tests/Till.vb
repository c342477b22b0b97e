Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' What the till's test classes share: a company database opened on a new MainForm, calls into MainForm's own
''' members, queries of the company, cash-button presses and an answerer of the dialogs a job shows.
''' Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Friend Module Till

    Private Const AnyMember As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Article group 1, articles 1001 Kaffe (49,50 incl. 25 % VAT) and 1002 Te (20,00), and the organisation number for
    ''' which the till's control-unit code signs receipts without the unit (used with unit type 4). The user 1, its group and the
    ''' accounts are the new company's own.</summary>
    Public Const Articles As String =
        "INSERT INTO ArticleGroupsTable (Number, Description, VatID, SalesAccountNumber, CostAccountNumber, NotifyMessage) VALUES ('1', 'Drycker', 1, 3010, 4010, ''); " &
        "INSERT INTO ArticlesTable (Active, Number, BarCode, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, InStock, StockProduct) VALUES (1, '1001', '7310000000011', 'Kaffe', 10, 39.6, 49.5, 1, 1, 10, 0), (1, '1002', '7310000000028', 'Te', 5, 16, 20, 1, 1, 10, 0); " &
        "UPDATE ClientTable SET OrgNumber='559999-0000'"

    ''' <summary>Till.Articles, a returned article 1003 at -20 and the company's organisation number.</summary>
    Public Const CardArticles As String = Till.Articles & "; INSERT INTO ArticlesTable (Active, Number, BarCode, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, InStock, StockProduct) VALUES (1, '1003', '7310000000035', 'Retur', 0, -16, -20, 1, 1, 10, 0); UPDATE ClientTable SET OrgNumber='556000-0016'"

    ''' <summary>Runs the window's messages until the condition holds (terminals and services answer on their own threads).</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 8) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Public Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>The loopback port of the CleanCash stand-in that UseCleanCash runs in this process (0 before).</summary>
    Public CleanCashPort As Integer

    ''' <summary>The CleanCash stand-in's server, run in this process on a free loopback port, set as the till's control unit server.</summary>
    Public Sub UseCleanCash()
        If CleanCashPort = 0 Then
            CleanCashPort = FreePort()
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "CleanCash-" & CleanCashPort)
            Call New Threading.Thread(Sub() CleanCash.Program.Main({CStr(CleanCashPort), folder})) With {.IsBackground = True}.Start()
        End If
        Tools.SetRegistryValue("CleanCashServerAddress", $"http://127.0.0.1:{CleanCashPort}/", "ControlUnit", "BelvoDex")
        Tools.SetRegistryValue("Type", 4, "ControlUnit", "BelvoDex")
        Assert.True(WaitFor(Function()
                                Try
                                    Using probe As New Net.Sockets.TcpClient("127.0.0.1", CleanCashPort)
                                        Return True
                                    End Using
                                Catch ex As Net.Sockets.SocketException
                                    Return False
                                End Try
                            End Function))
    End Sub

    ''' <summary>Clicks the ribbon's tool of the key.</summary>
    Public Sub Tool(form As MainForm, key As String)
        CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).PerformToolClick(key)
    End Sub

    ''' <summary>The idle shut-down timer that the window's Shown starts and the kiosk jobs hold.</summary>
    Public Sub ShutDownTimer(form As MainForm)
        GetType(MainForm).GetProperty("ShutDownTimer", AnyMember).SetValue(form, New Threading.Timer(Sub(state) Return, Nothing, -1, -1))
    End Sub

    ''' <summary>Calls a method of the target by name, filling the optional parameters left out with their defaults.</summary>
    Public Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Dim method As MethodInfo = target.GetType.GetMethods(AnyMember).First(Function(m) m.Name = name AndAlso m.GetParameters.Length >= args.Length)
        Dim values As New List(Of Object)(args)
        For i As Integer = args.Length To method.GetParameters.Length - 1
            values.Add(method.GetParameters(i).DefaultValue)
        Next
        Return method.Invoke(target, values.ToArray)
    End Function

    ''' <summary>A property or field of the target, public or not.</summary>
    Public Function Member(target As Object, name As String) As Object
        Dim prop = target.GetType.GetProperty(name, AnyMember)
        If prop IsNot Nothing Then Return prop.GetValue(target)
        Return target.GetType.GetField(name, AnyMember).GetValue(target)
    End Function

    ''' <summary>Rows of the open company; @id in the SQL takes the id given.</summary>
    Public Function Query(sql As String, Optional id As Long = 0) As DataTable
        Dim table As New DataTable
        Using adapter As New SqlDataAdapter(sql, Globals.ConnectionString)
            If sql.Contains("@id") Then adapter.SelectCommand.Parameters.AddWithValue("@id", id)
            adapter.Fill(table)
        End Using
        Return table
    End Function

    Public Function Press(form As MainForm, command As String) As CashTouchUltraButton
        Dim button As New CashTouchUltraButton(Nothing)
        button.Command = New CashTouchUltraButton.ButtonCommand(command)
        Run(form, "myCashButtonPanel_CashButtonClick", button, MouseButtons.Left)
        Return button
    End Function

    ''' <summary>Kontant, then OK on the amount page it opens (TakeTheAmount).</summary>
    Public Sub PayCash(form As MainForm)
        Press(form, "Payment(Cash)")
        TakeTheAmount(form)
    End Sub

    ''' <summary>OK on the open amount page, which takes the amount proposed: what is left to pay.</summary>
    Public Sub TakeTheAmount(form As MainForm)
        Run(Member(form, "myPayAmountUserControl"), "OkUltraButton_Click", Nothing, EventArgs.Empty)
    End Sub

    Public Sub SetSqlServer()
        Tools.SetRegistryValue("ServerName", "127.0.0.1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Username", "sa", "Sql", "BelvoDex")
        Tools.SetRegistryValue("Password", "BelvoDex1", "Sql", "BelvoDex")
        Tools.SetRegistryValue("IntegratedSecurity", False, "Sql", "BelvoDex")
        Tools.SetRegistryValue("Path", IO.Path.GetTempPath(), "Sql", "BelvoDex")
    End Sub

    ''' <summary>A start with a fresh update check, no recent company and none open.</summary>
    Public Sub ClearStart()
        Tools.SetRegistryValue("Token", Tools.EncryptString128Bit(Date.Now.ToString(), "camel001"), "", "BelvoDex")
        My.Computer.Registry.SetValue(Globals.RegistryKeyName, "RecentDatabase", "")
        Globals.ConnectionString = ""
    End Sub

    ''' <summary>A MainForm as the program starts it: the splash dialog up, then the constructor.</summary>
    Public Function NewMainForm() As MainForm
        Globals.SplashDlg = New SplashDialog
        Globals.ClosingSoftwareState = False
        Return New MainForm
    End Function

    ''' <summary>A licence of no apps: none can be had here, and no licence check is run by the tests that set it.</summary>
    Public Sub NoApps()
        Dim licence = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(License.LicenseInfo)), License.LicenseInfo)
        licence.AppDictionary = New Dictionary(Of String, License.LicenseInfo.AppInfo)
        licence.LicenseKey = ""
        licence.Email = ""
        Globals.LicenseInfo = licence
    End Sub

    ''' <summary>Puts the apps into the licence of the process, for a job behind an app's gate.</summary>
    Public Sub AddApps(ParamArray keys() As String)
        For Each key As String In keys
            Globals.LicenseInfo.AppDictionary(key) = New License.LicenseInfo.AppInfo With {.AppKey = key, .AppName = key, .AppEnabled = True, .AppStartDate = Date.Today.AddYears(-1), .AppEndDate = Date.Today.AddYears(1)}
        Next
    End Sub

    ''' <summary>
    ''' A new company made by the company guide, with the setup SQL run in it, opened on a new till with a licence of no
    ''' apps but those given (keys, comma-separated); set up by Initialize, or with load by the window's Load as at a start.
    ''' </summary>
    Public Function OpenTill(company As String, Optional setupSql As String = Articles, Optional load As Boolean = False, Optional apps As String = "") As MainForm
        WaitOutTheDayTurn()
        ClearStart()
        SetSqlServer()
        Dim clientFile As String = NewClientGuide.CreateClient(company & " " & DateTime.Now.ToString("HHmmssfff"))
        If setupSql <> "" Then
            Using connection As New SqlConnection(New SqlDatabase().GetConnectionStringFromClientFile(clientFile))
                connection.Open()
                Using command As New SqlCommand(setupSql, connection)
                    command.ExecuteNonQuery()
                End Using
            End Using
        End If
        Tools.SetRegistryValue("Type", 4, "ControlUnit", "BelvoDex")
        Dim form As MainForm = NewMainForm()
        NoApps()
        AddApps(apps.Split(","c).Where(Function(k) k.Length > 0).ToArray)
        If load Then Run(form, "MainForm_Load", form, EventArgs.Empty) Else Run(form, "Initialize")
        Assert.True(CBool(Run(form, "ChangeClientDatabase", clientFile)))
        Return form
    End Function

    ''' <summary>
    ''' The history's business day turns at 06:00, so a test that sells and then reads the day's receipts does not start
    ''' in the three minutes before the turn.
    ''' </summary>
    Private Sub WaitOutTheDayTurn()
        Dim wait As TimeSpan = Date.Today.AddHours(6).AddSeconds(2) - Date.Now
        If wait > TimeSpan.Zero AndAlso wait < TimeSpan.FromMinutes(3) Then Threading.Thread.Sleep(wait)
    End Sub

    ''' <summary>The history tab with the receipts of this business day, which runs from 06:00 up to 06:00.</summary>
    Public Sub ShowTodaysHistory(form As MainForm)
        Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
        ribbon.SelectedTab = ribbon.Tabs("HistoryTab")
        Tool(form, If(Date.Now.Hour < 6, "tabHistory.Yesterday", "tabHistory.Today"))
    End Sub

    ''' <summary>Answers Yes to a question and closes the dialog.</summary>
    Public Sub SayYes(form As Form)
        form.DialogResult = DialogResult.Yes
        form.Close()
    End Sub

    ''' <summary>Answers the dialogs that a modal loop of the test's thread shows after it starts, and notes their titles.</summary>
    Public NotInheritable Class DialogAnswerer
        Implements IDisposable
        Public ReadOnly Titles As New List(Of String)
        Private ReadOnly myAnswer As Action(Of Form)
        Private ReadOnly myDone As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible))
        Private WithEvents myTimer As New Windows.Forms.Timer With {.Interval = 150}

        Public Sub New(Optional answer As Action(Of Form) = Nothing)
            myAnswer = If(answer, Sub(f) f.Close())
            myTimer.Start()
        End Sub

        Private Sub myTimer_Tick(sender As Object, e As EventArgs) Handles myTimer.Tick
            For Each form In Application.OpenForms.Cast(Of Form).ToList
                If TypeOf form Is MainForm OrElse TypeOf form Is SplashDialog OrElse Not form.Visible OrElse myDone.Contains(form) Then Continue For
                myDone.Add(form)
                Titles.Add(form.Text)
                myAnswer(form)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            myTimer.Dispose()
        End Sub
    End Class

End Module
