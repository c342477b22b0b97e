Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' The till's start path through MainForm's own code: its labels, the window's Load, the update-token gate, the company
''' database the company dialog creates (with its user logged in) and the recent one that Load opens, the licence check that asks for an
''' activation the maker's service refuses, logging in, changing user and unlocking with a pin code, and the window's place
''' saved on closing. Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class StartPathTests

    ''' <summary>
    ''' Calls MainForm's private Load handler by reflection, through Till.Run, as the window would
    ''' when it is shown, but without showing it.
    ''' </summary>
    Private Shared Sub Load(form As MainForm)
        Run(form, "MainForm_Load", form, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Translate_ReadsTheTillsLabelsAndGivesBackAnUnknownKey()
        ' The label table answers in Swedish, and format placeholders stay in the text, while a
        ' key it does not know comes back unchanged rather than empty.
        Assert.Equal("Bord", Globals.Translate("Table"))
        Assert.Equal("Utskrivet av {0} {1}", Globals.Translate("Print_PrintedByDateTime"))
        Assert.Equal("NoSuchLabel", Globals.Translate("NoSuchLabel"))
    End Sub

    <Fact>
    Public Sub Load_BuildsTheRibbonAndStatusBarAndStartsTheUpdateWindow()
        ' CreateSubKey opens or makes the key, and DeleteValue with False does not throw when
        ' Token is absent, so Load starts with no update token and must write one.
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\BelvoDex")
            key.DeleteValue("Token", False)
        End Using
        ' An empty RecentDatabase gives Load no company to open, so ConnectionString stays empty,
        ' as the last assert checks.
        My.Computer.Registry.SetValue(Globals.RegistryKeyName, "RecentDatabase", "")
        ' Reset here so that the assert after Load shows this Load set it, not an earlier test in
        ' the same process.
        Globals.IsInitialized = False

        Using form = NewMainForm()
            Load(form)

            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
            Assert.Contains(ribbon.Tabs.Cast(Of Infragistics.Win.UltraWinToolbars.RibbonTab), Function(t) t.Key.Equals("fileTab", StringComparison.OrdinalIgnoreCase))
            Assert.NotEmpty(CType(Member(form, "UltraStatusBar1"), Infragistics.Win.UltraWinStatusBar.UltraStatusBar).Panels)
            Assert.True(Globals.IsInitialized)
            ' The token is read back, decrypted with the same key it was written with, and parsed
            ' as a date; lying within the last five minutes shows that Load stamped it with the
            ' current time.
            Dim token = CDate(Tools.DecryptString128Bit(CStr(Tools.GetRegistryValue("Token", Nothing, "", "BelvoDex")), "camel001"))
            Assert.InRange(token, Date.Now.AddMinutes(-5), Date.Now)
            Assert.Equal("", Globals.ConnectionString)
        End Using
    End Sub

    <Fact>
    Public Sub Load_UpdateCheckOlderThanAWeek_StopsBeforeTheTillIsSetUp()
        ' A token eight days old is past the week, so Load shows exactly one dialog, titled with
        ' the SoftwareUpdate label, and returns before IsInitialized is set.
        Tools.SetRegistryValue("Token", Tools.EncryptString128Bit(Date.Now.AddDays(-8).ToString(), "camel001"), "", "BelvoDex")
        Globals.IsInitialized = False

        ' The answerer starts before Load, so its timer ticks inside the modal loop of the update
        ' dialog and closes it; without it Load would block.
        Using form = NewMainForm(), answerer As New DialogAnswerer
            Load(form)

            Assert.Equal({Globals.Translate("SoftwareUpdate")}, answerer.Titles)
            Assert.False(Globals.IsInitialized)
        End Using
    End Sub

    <Fact>
    Public Sub ShowClientDialog_CreatesACompanyAndTheTillOpensItWithItsUser()
        ClearStart()
        SetSqlServer()
        ' User 1 is the new company's own user, whose name, Användare, the status bar must show
        ' once the company opens.
        Tools.SetRegistryValue("RecentUser", 1, "Cash", "BelvoDex")
        ' The time to the millisecond makes each run's company name new on a server that keeps
        ' earlier runs' databases.
        Dim name As String = "Testbolaget " & DateTime.Now.ToString("HHmmssfff")

        Using form = NewMainForm()
            Load(form)
            Using New DialogAnswerer(
                Sub(dialog)
                    ' Every dialog but the company guide is closed unanswered; the guide gets the
                    ' server login and the name, then Create is clicked.
                    If TypeOf dialog IsNot NewClientGuide Then dialog.Close() : Return
                    With CType(Member(dialog, "mySqlServerUserControl"), SqlServerUserControl)
                        .ServerNameComboBox.Text = "127.0.0.1"
                        .AuthenticateSQLRadioButton.Checked = True
                        .UserNameTextBox.Text = "sa"
                        .PasswordTextBox.Text = "BelvoDex1"
                    End With
                    CType(Member(dialog, "NameTextBox"), TextBox).Text = name
                    CType(Member(dialog, "CreateButton"), Button).PerformClick()
                End Sub)
                Run(form, "ShowClientDialog", False)
            End Using

            ' The recent-company value now names the created company's file, and its connection
            ' string must equal the one the till opened.
            Dim clientFile = CStr(My.Computer.Registry.GetValue(Globals.RegistryKeyName, "RecentDatabase", ""))
            Assert.Equal(name, Globals.ClientTable.Rows(0)("Name"))
            Assert.Equal(New SqlDatabase().GetConnectionStringFromClientFile(clientFile), Globals.ConnectionString)
            Assert.Equal("Användare", CType(Member(form, "myUserNameStatusPanel"), Infragistics.Win.UltraWinStatusBar.UltraStatusPanel).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Load_OpensTheRecentCompany_AndStaysOnTheFileTabWhenItIsGone()
        ClearStart()
        SetSqlServer()
        ' The company is made directly by the guide's shared CreateClient, without the dialog, and
        ' set as the recent one before Load.
        Dim clientFile As String = NewClientGuide.CreateClient("Senaste " & DateTime.Now.ToString("HHmmssfff"))
        My.Computer.Registry.SetValue(Globals.RegistryKeyName, "RecentDatabase", clientFile)
        Using form = NewMainForm()
            Load(form)
            Assert.Equal(New SqlDatabase().GetConnectionStringFromClientFile(clientFile), Globals.ConnectionString)
        End Using

        ' Second start: ConnectionString is emptied and the recent company points at a file that
        ' is not there, so Load opens nothing and the file tab stays selected.
        ClearStart()
        My.Computer.Registry.SetValue(Globals.RegistryKeyName, "RecentDatabase", IO.Path.Combine(IO.Path.GetTempPath(), "borta.belvodex"))
        Using form = NewMainForm()
            Load(form)
            Assert.Equal("", Globals.ConnectionString)
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
            Assert.Equal("fileTab", ribbon.SelectedTab.Key, ignoreCase:=True)
        End Using
    End Sub

    <Fact>
    Public Sub CheckLicense_NoLicenceStored_AsksForActivationThatTheServiceRefuses()
        Dim port As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system pick a free loopback port, and the listener is stopped at once so
        ' the service can bind that port.
        probe.Start() : port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
        Dim server As New MakerServices.Server($"http://127.0.0.1:{port}/", IO.Path.Combine(IO.Path.GetTempPath(), "makerservices-test"))
        server.Start()
        ' The settings class is reached by reflection inside MainForm's assembly, and its
        ' web-service address is pointed at the local service so activation calls go there.
        Dim settings = GetType(MainForm).Assembly.GetType("BelvoDex.My.MySettings")
        Dim defaults = CType(settings.GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        defaults("BelvoDex_wsBackOffice_Service2011") = $"http://127.0.0.1:{port}/Service2011.asmx"
        Try
            ClearStart()
            ' No stored key and no licence in the process make CheckLicense ask for activation.
            Tools.SetRegistryValue("LicenseKey", "", "", "BelvoDex")
            Globals.LicenseInfo = Nothing
            Dim refusal As String = ""
            Using form = NewMainForm()
                Load(form)
                Using answerer As New DialogAnswerer(
                    Sub(dialog)
                        Dim activation = TryCast(dialog, ActivationGuideDialog)
                        If activation IsNot Nothing Then
                            CType(Member(activation, "CodeTextBox"), TextBox).Text = "ABCD-1234"
                            CType(Member(activation, "EmailTextBox"), TextBox).Text = "kassa@example.com"
                            CType(Member(activation, "ActivateButton"), Button).PerformClick()
                            refusal = CType(Member(activation, "StatusLabel"), Label).Text
                        End If
                        dialog.Close()
                    End Sub)
                    form.CheckLicense()
                    Assert.Equal({"Aktivera licens"}, answerer.Titles)
                End Using
            End Using
            ' After the refusal nothing is kept: no licence in the process and no key in the
            ' registry.
            Assert.StartsWith("Licensen kunde inte aktiveras", refusal)
            Assert.Null(Globals.LicenseInfo)
            Assert.True(String.IsNullOrEmpty(License.GetLicenseKeyInRegistry()))
        Finally
            ' Stops the service even when an assert fails, freeing the port.
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LicenceStates_ClosedOutOfDateOrAnotherComputersKey_AreRefused()
        Tools.SetRegistryValue("LicenseKey", "", "", "BelvoDex")
        ' GetUninitializedObject builds the licence without running its constructor, so only the
        ' fields set by hand count.
        Dim licence = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(License.LicenseInfo)), License.LicenseInfo)
        licence.LicenseKey = "" : licence.EndDate = Date.Today : licence.Closed = True
        ' Its key equals the stored empty key, so only Closed fails here.
        Assert.Throws(Of License.LicenseClosedException)(Sub() licence.IsValid())
        licence.Closed = False : licence.EndDate = Date.Today.AddDays(-1)
        Assert.Throws(Of License.LicenseOutOfDateException)(Sub() licence.IsValid())
        licence.LicenseKey = "ANNAN-DATOR"
        ' The end date is still yesterday, yet the key mismatch is the exception thrown, so the
        ' key is checked before the date.
        Assert.Throws(Of License.LicenseKeyNotSameOnComputerException)(Sub() licence.IsValid())
    End Sub

    ''' <summary>A company with Anna (no pin code) and Bo (pin 1234), open in a loaded MainForm.</summary>
    Private Shared Function OpenCompanyWithUsers() As MainForm
        ClearStart()
        SetSqlServer()
        Dim clientFile As String = NewClientGuide.CreateClient("Användarna " & DateTime.Now.ToString("HHmmssfff"))
        Using connection As New SqlConnection(New SqlDatabase().GetConnectionStringFromClientFile(clientFile))
            connection.Open()
            ' One batch adds two users in group 1, one with an empty password and one with pin
            ' 1234.
            Using command As New SqlCommand("INSERT INTO UserTable (Name, Password, UserGroupID) VALUES (@a, '', 1); INSERT INTO UserTable (Name, Password, UserGroupID) VALUES (@b, @pin, 1)", connection)
                command.Parameters.AddWithValue("@a", "Anna")
                command.Parameters.AddWithValue("@b", "Bo")
                command.Parameters.AddWithValue("@pin", "1234")
                command.ExecuteNonQuery()
            End Using
        End Using
        Dim form = NewMainForm()
        Load(form)
        ' True means the company opened, which also fills the form's user table; the caller must
        ' dispose the returned form.
        Assert.True(CBool(Run(form, "ChangeClientDatabase", clientFile)))
        Return form
    End Function

    <Fact>
    Public Sub ChangingUser_LogsInAUserWithoutPin_AndAPinUserOnlyWithThePin()
        Using form = OpenCompanyWithUsers()
            Dim users = CType(Member(form, "myUsersTable"), DataTable)
            ' The IDs come from the form's own user table, loaded when the company opened, so they
            ' are the ones SetUser and the toolbar expect.
            Dim anna As Integer = CInt(users.Select("Name='Anna'")(0)("ID")), bo As Integer = CInt(users.Select("Name='Bo'")(0)("ID"))
            Run(form, "SetUser", anna)
            Assert.Equal("Anna", CType(Member(form, "myUserNameStatusPanel"), Infragistics.Win.UltraWinStatusBar.UltraStatusPanel).Text)

            Dim wrongPinMessage As String = ""
            Using answerer As New DialogAnswerer(
                Sub(dialog)
                    ' Wrong pin first, with the status text kept, then the right one in the same
                    ' dialog; a count of one title shows a single dialog served both tries.
                    Dim pinBox = CType(Member(dialog, "PinTextBox"), TextBox), ok = CType(Member(dialog, "OKDialogButton"), Button)
                    pinBox.Text = "4321" : ok.PerformClick()
                    wrongPinMessage = CType(Member(dialog, "StatusLabel"), Label).Text
                    pinBox.Text = "1234" : ok.PerformClick()
                End Sub)
                ' Returns True only once the pin is accepted, leaving the pin user as the shared
                ' current user and the till logged in.
                Assert.True(CBool(Run(form, "ClickOnUserToolbar", bo, True)))
                Assert.Equal(1, answerer.Titles.Count)
            End Using
            Assert.Equal("Fel pinkod.", wrongPinMessage)
            Assert.Equal(bo, MainForm.myUserID)
            Assert.False(form.LoggedOut)
        End Using
    End Sub

    <Fact>
    Public Sub PinLock_KeepsTheTillLockedUntilTheUsersPin()
        Using form = OpenCompanyWithUsers()
            ' Past the licence check: a licence of no apps (none can be had here).
            NoApps()
            Try
                ' A user with a pin, so logging out locks the till until that pin is given.
                Dim bo As Integer = CInt(CType(Member(form, "myUsersTable"), DataTable).Select("Name='Bo'")(0)("ID"))
                Run(form, "SetUser", bo)
                Dim toolbars = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
                Dim lockedWhileAsked As Boolean, stillOpenAfterWrongPin As Boolean
                Using answerer As New DialogAnswerer(
                    Sub(dialog)
                        ' Read while the pin dialog is up: the till counts as logged out and the
                        ' ribbon is disabled.
                        lockedWhileAsked = form.LoggedOut AndAlso Not toolbars.Enabled
                        ' A close request and then a wrong pin must both leave the dialog visible;
                        ' only the right pin ends it.
                        dialog.Close()
                        CType(Member(dialog, "PinTextBox"), TextBox).Text = "4321"
                        CType(Member(dialog, "OKDialogButton"), Button).PerformClick()
                        stillOpenAfterWrongPin = dialog.Visible
                        CType(Member(dialog, "PinTextBox"), TextBox).Text = "1234"
                        CType(Member(dialog, "OKDialogButton"), Button).PerformClick()
                    End Sub)
                    Run(form, "UserLogOut", True)
                    Assert.Equal(1, answerer.Titles.Count)
                End Using
                Assert.True(lockedWhileAsked)
                Assert.True(stillOpenAfterWrongPin)
                ' After unlocking, the logout tool's caption is back to Lås and the ribbon is
                ' usable again.
                Assert.Equal("Lås", toolbars.Tools("tabHome.Logout").SharedProps.Caption)
                Assert.True(toolbars.Enabled)
            Finally
                ' Removes the no-apps licence so later tests run their own licence check.
                Globals.LicenseInfo = Nothing
                ' The unlock starts the logout timer again, which would tick on into later tests' logs after the window is gone.
                CType(Member(form, "myLogoutTimer"), Windows.Forms.Timer).Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Closing_SavesTheWindowsPlaceAndUser_WhichTheNextStartRestores()
        Dim userID As Integer
        ' Zeroing the saved place first means the bounds restored at the end can only come from
        ' this close.
        For Each value In {"Top", "Left", "Width", "Height"}
            Tools.SetRegistryValue(value, 0, "Settings\Mainform", "BelvoDex")
        Next
        Tools.SetRegistryValue("RecentUser", 0, "Cash", "BelvoDex")
        Using form = OpenCompanyWithUsers()
            userID = CInt(CType(Member(form, "myUsersTable"), DataTable).Rows(0)("ID"))
            Run(form, "SetUser", userID)
            ' The normal state makes the set bounds the ones closing saves.
            form.WindowState = FormWindowState.Normal
            form.Bounds = New Drawing.Rectangle(40, 50, 1100, 800)
            Using New DialogAnswerer
                ' The closing handler is called directly as a user close that is not cancelled;
                ' the answerer closes any dialog it shows.
                Run(form, "MainForm_FormClosing", form, New FormClosingEventArgs(CloseReason.UserClosing, False))
            End Using
        End Using
        ' Read after the form is disposed: closing stored the current user as the recent one.
        Assert.Equal(userID, CInt(Tools.GetRegistryValue("RecentUser", 0, "Cash", "BelvoDex")))

        ' A new start reads the saved place back and restores the exact rectangle.
        Using form = NewMainForm()
            Load(form)
            Assert.Equal(New Drawing.Rectangle(40, 50, 1100, 800), form.Bounds)
        End Using
    End Sub

End Class
