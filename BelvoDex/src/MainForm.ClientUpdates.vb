' Runs start-up database maintenance and background jobs for the cash register form, and manages
' the card-terminal connection. UpdateClientInDatabase applies corrections that depend on the
' license, passing most single statements to RunSqlQuery, which runs each command on its own
' background thread through SqlRunQueryInNewThread. UpdateClientOnServerThread collects client,
' machine and version details and posts them to a client-info web service. Toggling BabsCheckBox
' closes any existing terminal client, writes the payment-link registry settings and calls
' Bpti_Connect either inline or on bptiThread. Bpti_Connect reports the result back to the UI
' thread through Bpti_UI, and the notify-icon handlers and ShowTip show balloon tips through
' NotifyIconHelper.
Imports System.Threading
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

    ''' <summary>
    ''' Applies a sequence of data corrections, several only when a given license app is present.
    ''' Steps sent through RunSqlQuery return at once, so their statements may still be running, in
    ''' any order, while later steps execute.
    ''' </summary>
    Private Sub UpdateClientInDatabase()
        Try
            ' Buttons whose command is NotAssigned() have their text, description and image
            ' cleared so that they appear blank.
            RunSqlQuery("UPDATE CashButtonsTable SET Text='', Description='', Photo=NULL, ImageFileName='' WHERE Command='NotAssigned()'")
            RunSqlQuery("UPDATE CashButtonsTable SET LayerParentID=-1 WHERE LayerID=0")
            RunSqlQuery("UPDATE CashButtonsTable SET Enabled=1")
            RunSqlQuery("UPDATE CashButtonsTable SET PhotoScaling=0 WHERE PhotoScaling IS NULL")

            If Globals.LicenseInfo.IsAppPresent("COMBIDISCOUNT") Then ' Upddate article number
                Dim SQLData = New SQLData(Globals.ConnectionString)
                Dim j As Integer
                ' Counts combi rows that have no article number, so the whole CombiArticlesTable
                ' is loaded only when at least one needs repair.
                j = SQLData.RunQuery("select COUNT(ID) from CombiArticlesTable where ArticleNumber is null", True, True, 0)
                If j > 0 Then
                    Dim CombiArticlesTable = New SqlTable(Globals.ConnectionString, "CombiArticlesTable", True, "*", "", "", False)
                    If CombiArticlesTable.Rows.Count > 0 Then
                        ' The article table is loaded lazily into Globals the first time this
                        ' repair needs it.
                        If Globals.ArticlesTable Is Nothing Then Globals.GetArticlesTable()
                        For Each r As DataRow In CombiArticlesTable.Rows
                            ' Looks up the article by the combi row's ArticleID. For example,
                            ' ArticleID 42 matches the article row with ID=42, and that row's
                            ' Number is copied in as text.
                            Dim rr() As DataRow = Globals.ArticlesTable.Select($"ID={r("ArticleID")}")
                            If rr.Length > 0 Then
                                r("ArticleNumber") = rr(0)("Number").ToString()
                                ' The table is saved after each row that gets a number, so rows
                                ' updated before an exception keep their numbers.
                                CombiArticlesTable.Save(False)
                            End If
                        Next
                    End If
                    ' Rows whose ArticleID matched no article still have a null ArticleNumber, and
                    ' they are deleted here.
                    RunSqlQuery("DELETE FROM CombiArticlesTable WHERE ArticleNumber IS NULL")
                End If
            End If


            ' Runs once per machine. The registry flag reads False until it is set after both
            ' deletes, so if a delete throws, the flag stays unset and the correction is tried
            ' again on the next start.
            If Tools.GetRegistryValue("20160211_11_30_14", False, "Correction", "BelvoDex") = False Then
                Dim CorrectionSQLData = New SQLData(Globals.ConnectionString)
                CorrectionSQLData.RunQuery("DELETE FROM CashRowsTable WHERE Description='Automatisk korrigering'", False, True, 0)
                CorrectionSQLData.RunQuery("DELETE FROM CashPayTable WHERE PayWay='Kontant (korr)'", False, True, 0)
                Tools.SetRegistryValue("20160211_11_30_14", True, "Correction", "BelvoDex")
            End If

            If Globals.LicenseInfo.IsAppPresent("JCAH") Then
                ' VB's And binds tighter than Or, so this is four alternatives that share the same
                ' major and minor numbers and differ only in build.
                If My.Application.Info.Version.Major = 11 And My.Application.Info.Version.Minor = 56 And My.Application.Info.Version.Build = 13 Or
                    My.Application.Info.Version.Major = 11 And My.Application.Info.Version.Minor = 56 And My.Application.Info.Version.Build = 14 Or
                    My.Application.Info.Version.Major = 11 And My.Application.Info.Version.Minor = 56 And My.Application.Info.Version.Build = 15 Or
                    My.Application.Info.Version.Major = 11 And My.Application.Info.Version.Minor = 56 And My.Application.Info.Version.Build = 16 Then
                    ' First pass over receipts in a fixed created-date window whose card amount
                    ' exceeds the total. Each one gets its card amount replaced by the amount of
                    ' its first card payment row (PayType=2).
                    Dim CashTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*", "CardAmount>Total AND CreatedDate>='2019-06-04' AND CreatedDate<='2019-06-20'", "", False)
                    For Each row As DataRow In CashTable.Rows
                        Dim CashPayTable = New SqlTable(Globals.ConnectionString, "CashPayTable", True, "*", $"CashID={row("ID")} AND PayType=2", "", False)
                        If CashPayTable.Rows.Count > 0 Then
                            Dim CardSQLData = New SQLData(Globals.ConnectionString)
                            ' The amount is formatted with the current culture, so a comma decimal
                            ' separator is replaced for the SQL literal. For example, 150,50
                            ' becomes 150.50.
                            CardSQLData.RunQuery($"UPDATE CashTable SET CardAmount={CashPayTable.Rows(0)("Amount").ToString().Replace(",", ".")} WHERE ID={row("ID")}", False, True, 0)
                        End If
                    Next

                    ' Second pass over refunds in the same window: a negative total combined with
                    ' a positive card amount.
                    CashTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*", "Total<0 AND CardAmount>0 AND CreatedDate>='2019-06-04' AND CreatedDate<='2019-06-20'", "", False)
                    Dim dErrorNumbers As String = ""
                    For Each row As DataRow In CashTable.Rows
                        ' Equal magnitudes mean the card amount carries the wrong sign. For
                        ' example, Total -150 and CardAmount 150 match, and CardAmount is set to
                        ' -150.
                        If Math.Abs(row("Total")) = Math.Abs(row("CardAmount")) Then
                            ' Receipt numbers are collected for the support email only under the
                            ' NAV2015 license. The correction itself runs either way.
                            If Globals.LicenseInfo.IsAppPresent("NAV2015") Then dErrorNumbers &= row("Number") & vbNewLine
                            RunSqlQuery($"UPDATE CashTable SET CardAmount={row("Total").ToString().Replace(",", ".")} WHERE ID={row("ID")}")
                        End If
                    Next
                    ' The email is sent only when at least one receipt number was collected. Its
                    ' body starts with the first ClientTable row's name, city, phone and
                    ' organisation number.
                    If dErrorNumbers.Length > 0 Then
                        Try
                            Dim ClientTable = New SqlTable(Globals.ConnectionString, "ClientTable", True, "*", "", "", False)
                            Dim myBodyText As String = ClientTable.Rows(0)("Name") & vbNewLine & ClientTable.Rows(0)("PostalCity") & vbNewLine & ClientTable.Rows(0)("Phone") & vbNewLine & ClientTable.Rows(0)("OrgNumber") & vbNewLine & "Kvitton: " & vbNewLine & dErrorNumbers
                            Dim EmailService As New wsEmailGateway.EmailGateway
                            Const LicenseNumber As String = "YOUR-LICENSE-KEY"
                            EmailService.Send(LicenseNumber,
                                              "support@vendor.example",
                                              "Fakturor behöver krediteras i NAV",
                                              myBodyText,
                                              Nothing,
                                              "")
                        Catch ex As Exception
                            ' A mail failure is logged here and does not stop the remaining steps
                            ' of the outer method.
                            Globals.ErrorHandler(ex, "UpdateClientInDatabase - NAV")
                        End Try
                    End If
                End If
            End If

            If Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                ' Gives every row created on or before a fixed cutoff that has no SyncDateTime
                ' that same cutoff as its SyncDateTime.
                RunSqlQuery("UPDATE CashTable SET SyncDateTime='2019-12-31' WHERE SyncDateTime IS NULL AND CreatedDate<='2019-12-31'")
            End If


        Catch ex As Exception
            ' Any failure skips all later steps in this method and is logged. It breaks
            ' only when a debugger is attached.
            ErrorHandler(ex, "UpdateClientInDatabase")
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a ClientInfo record from the first ClientTable row, the license, this machine and the
    ''' form's controls, then saves it through the web service. Any failure is swallowed silently.
    ''' </summary>
    Private Sub UpdateClientOnServerThread()
        Try
            Try
                Dim FrameworkVersion As String = ""
                Try
                    ' If the framework key or its Version value cannot be read, the exception is
                    ' ignored and FrameworkVersion is sent as an empty string.
                    Using ndpKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Client", False)
                        FrameworkVersion = DirectCast(ndpKey.GetValue("Version"), String)
                    End Using
                Catch ex As Exception
                End Try
                ' The client table is cached in Globals, so it is loaded only on the first call.
                If Globals.ClientTable Is Nothing Then Globals.ClientTable = New SqlTable(Globals.ConnectionString, "ClientTable", True, "*", "", "", False)
                Dim myClientInfo As New wsClientInfo.ClientInfo
                With myClientInfo
                    .Name = Globals.ClientTable.Rows(0)("Name").ToString()
                    .Address = Globals.ClientTable.Rows(0)("PostalAddress1").ToString()
                    .Zipcode = Globals.ClientTable.Rows(0)("PostalZipCode").ToString()
                    .City = Globals.ClientTable.Rows(0)("PostalCity").ToString()
                    .Country = Globals.ClientTable.Rows(0)("PostalCountry").ToString()
                    .Phone = Globals.ClientTable.Rows(0)("Phone").ToString()
                    .CorporateNumber = Globals.ClientTable.Rows(0)("OrgNumber").ToString()
                    .LicenseKey = Globals.LicenseInfo.LicenseKey
                    .ComputerName = My.Computer.Name
                    .ControlUnitID = myControlUnitUserControl.ControlUnitIDLinkLabel.Text
                    .CashierID = CashierIDUltraNumericEditor.Value
                    ' The text 20 is placed directly in front of the major number. For example,
                    ' major 7, minor 2, build 3 gives 207.2.3.
                    .SoftwareVersion = String.Format("20{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
                    .Email = Tools.GetRegistryValue("Email", "", "License", "BelvoDex")
                    .FrameworkVersion = FrameworkVersion
                    .OSVersion = OSVersionInfo.VersionString
                End With

                Dim myClientInfoService As New wsClientInfo.Info
                myClientInfoService.Save("YOUR-LICENSE-KEY", myClientInfo)

            Catch ex As Exception

            End Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fire-and-forget: starts one background thread per command and returns without waiting. The
    ''' caller never sees the query's result or errors. Query errors are logged by
    ''' SqlRunQueryInNewThread, and only a failure to start the thread is logged here.
    ''' </summary>
    Private Sub RunSqlQuery(command As String)
        Try
            Dim myQueryThread As New Thread(AddressOf SqlRunQueryInNewThread)
            With myQueryThread
                Dim myParam As New SqlRunQueryInSeprarateThreadParameters
                myParam.Commmand = command
                ' As a background thread, it does not keep the process alive if the application
                ' exits while the query is still running.
                .IsBackground = True
                .Start(myParam)
            End With
        Catch ex As Exception
            ErrorHandler(ex, "RunSqlQuery")
        End Try
    End Sub

    ''' <summary>
    ''' Thread entry point for RunSqlQuery. The parameter must be a
    ''' SqlRunQueryInSeprarateThreadParameters, otherwise the cast fails and is logged.
    ''' </summary>
    Private Sub SqlRunQueryInNewThread(param As Object)
        Try
            Dim myparam As SqlRunQueryInSeprarateThreadParameters = CType(param, SqlRunQueryInSeprarateThreadParameters)
            Dim mySQLData As New SQLData(Globals.ConnectionString)
            mySQLData.RunQuery(myparam.Commmand, False, True, 0)
        Catch ex As Exception
            ErrorHandler(ex, "SqlRunQueryInNewThread")
        End Try
    End Sub

    Private Sub GetSystemDirectoryServicesInfo()
        Try
            ' If the current principal cannot be resolved, the error is logged with the Windows
            ' user name and Globals.UserPrincipalName keeps its previous value.
            Globals.UserPrincipalName = System.DirectoryServices.AccountManagement.UserPrincipal.Current.UserPrincipalName
        Catch ex As Exception
            ErrorHandler(ex, "GetSystemDirectoryServicesInfo for " & Environment.UserName)
        End Try
    End Sub

    Private Sub NotifyIcon1_Click(sender As Object, e As System.EventArgs) Handles NotifyIcon1.Click
        Try
            ' Shows the balloon for 60000 ms (one minute). Errors are ignored.
            NotifyIconHelper.ShowBalloonPop(60000, NotifyIcon1)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub NotifyIcon1_BalloonTipClicked(sender As System.Object, e As System.EventArgs) Handles NotifyIcon1.BalloonTipClicked
        ' Handle the BalloonTipClicked event.
        Try
            ' Opens the upgrade page with the system's default handler for the address. Failures
            ' are ignored.
            System.Diagnostics.Process.Start("http://vendor.example/upgradeto2016")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the balloon's icon, text and title on the given notify icon, then hands the display and
    ''' timeout to NotifyIconHelper.
    ''' </summary>
    Private Sub ShowTip(tipNotifyIcon As NotifyIcon, message As String, Optional title As String = "BelvoDex Kassa", Optional timeout As Integer = 60000, Optional force As Boolean = False, Optional tipIcon As ToolTipIcon = ToolTipIcon.Info, Optional showBalloon As Boolean = True)
        Try
            With tipNotifyIcon
                .BalloonTipIcon = tipIcon
                .BalloonTipText = message
                .BalloonTipTitle = title
                ' The icon is hidden and made visible again before its image and hover text are
                ' set, then the balloon is raised.
                .Visible = False
                .Visible = True
                .Icon = Me.Icon
                .Text = "BelvoDex Kassa"
            End With

            NotifyIconHelper.ShowBalloonPop(timeout, tipNotifyIcon)
        Catch ex As Exception
            ErrorHandler(ex, "Mainform.ShowTip")
        End Try
    End Sub

    ''' <summary>
    ''' Reconnects or disconnects the payment terminal whenever the checkbox changes. Any existing
    ''' connection is always torn down first.
    ''' </summary>
    Private Sub BabsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles BabsCheckBox.CheckedChanged
        Try
            Cursor = Cursors.WaitCursor
            ' On the settings page the terminal settings are saved first. Anywhere else, the saved
            ' row for the current cashier is loaded once and then reused.
            If (UltraToolbarsManager1.Ribbon.SelectedTab.Key = "FileTab" And
            FileUltraTabControl.SelectedTab.Key = "Settings") Then
                XentaSaveTable()
            ElseIf myXentaTable Is Nothing Then
                ' Elsewhere (Betala > Kort, the ribbon) the terminal is the one the settings page saved for this cashier.
                myXentaTable = New Core.SqlTable(ConnectionString, "XentaTable", True, "*", String.Format("CashierID={0}", CashierIDUltraNumericEditor.Value), "", False)
            End If

            ' Closes and drops the current terminal client, aborts a connect thread still running,
            ' and shows the not-connected text.
            If bptiTerminal IsNot Nothing Then
                bptiTerminal.close()
                bptiTerminal.disconnect()
                bptiTerminal = Nothing
                If bptiThread IsNot Nothing Then If bptiThread.IsAlive Then bptiThread.Abort()
                Bpti_UI(
                    New Bpti_EventParameters() With {
                        .Command = Bpti_EventParameters.Commands.Display,
                        .DisplayMessage = "EJ ANSLUTEN"
                    }
                )
            End If


            If BabsCheckBox.Checked Then
                If BabsLogFileLabel.Text.Length = 0 Then
                    BabsLogFileLabel.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Tracefile path", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
                End If
                ' The payment-link settings are written under the current user before connecting,
                ' including a 15-second keep-alive and automatic reconnect.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Keep alive timer in seconds.", 15)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Check Terminal app.ver. on start.", 1)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Reconnect terminal if connection lost", 1)
                ' This replaces the trace path written just above whenever that branch ran, so the
                ' value from LoggTextFilenameLabel is the one that stays.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Tracefile path", LoggTextFilenameLabel.Text)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Hold amount until card", 0)
                BabsLogFileLabel.Text = LoggTextFilenameLabel.Text

                ' Under CLOCKKIOSK the field is switched off for the rest of the session, so this
                ' and every later connect runs inline on the UI thread.
                If Globals.LicenseInfo.IsAppPresent("CLOCKKIOSK") Then
                    bptiInSeparateThread = False
                End If
                If bptiInSeparateThread Then
                    If bptiThread IsNot Nothing Then If bptiThread.IsAlive Then bptiThread.Abort()
                    bptiThread = New Thread(New ParameterizedThreadStart(AddressOf Bpti_Connect))
                    bptiThread.Start(
                        New Bpti_FunctionParamenters() With {
                            .IP = myXentaTable.Rows(0)("IP")
                        }
                    )
                Else
                    Bpti_Connect(
                        New Bpti_FunctionParamenters() With {
                            .IP = myXentaTable.Rows(0)("IP")
                        })
                End If
                XentaSetEnglishAtNewRecieptCheckBox.Checked = False
                XentaSetEnglishAtNewRecieptCheckBox.Visible = False
            Else
                Bpti_UI(
                    New Bpti_EventParameters() With {
                        .Command = Bpti_EventParameters.Commands.Display,
                        .DisplayMessage = ""
                        })
            End If
        Catch ex As Exception
            ErrorHandler(ex, "BabsCheckBox_CheckedChanged")
        Finally
            ' Runs on success or failure: card use is reset, credit-card payment buttons are
            ' re-enabled, and the IP field is locked while the terminal is enabled.
            myUseCardTerminal = False ' -> False should be set in here

            EnableButtonsForCreditcardPayment(True, False)
            TerminalIpNumberUltraMaskedEdit.Enabled = Not BabsCheckBox.Checked
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Creates the terminal client for the given IP, starts its LAN connection and reports
    ''' Connected or ConnectError to Bpti_UI. Invoke makes the report run on the UI thread whether
    ''' this runs inline or on bptiThread.
    ''' </summary>
    Private Sub Bpti_Connect(param As Object)
        Try
            Dim myParam As Bpti_FunctionParamenters = CType(param, Bpti_FunctionParamenters)
            Logg(String.Format("Bpti_Connect {0}", myParam.IP), "BelvoDex")
            bptiTerminal = New Xenta.Emv.Client(myParam.IP, 2000)
            ' Testkommando i linux: iptables -A OUTPUT -p tcp --tcp-flags SYN,RST,ACK SYN -j REJECT --reject-with tcp-reset

            bptiTerminal.initLan()

            ' The client was assigned just above, so this branch reports ConnectError only if
            ' bptiTerminal has been cleared in the meantime, for example by the checkbox handler.
            If bptiTerminal Is Nothing Then

                Me.Invoke(
                    Sub()
                        Bpti_UI(
                            New Bpti_EventParameters() With {
                                .Command = Bpti_EventParameters.Commands.ConnectError
                            }
                        )
                    End Sub
                )

            Else
                Me.Invoke(
                    Sub()
                        Bpti_UI(
                            New Bpti_EventParameters() With {
                                .Command = Bpti_EventParameters.Commands.Connected
                            }
                        )
                    End Sub
                )
            End If

        Catch ex As Exception
            ' An exception here is logged and reported as ConnectError.
            ErrorHandler(ex, "")
            ' A ThreadAbortException comes from the checkbox handler aborting bptiThread, so no
            ' connect error is shown in that case. A failure of the Invoke itself is ignored.
            If Not TypeOf ex Is ThreadAbortException Then
                Try
                    Me.Invoke(
                        Sub()
                            Bpti_UI(
                                New Bpti_EventParameters() With {
                                    .Command = Bpti_EventParameters.Commands.ConnectError
                                }
                            )
                        End Sub
                    )
                Catch
                End Try
            End If
        Finally
        End Try
    End Sub

End Class
