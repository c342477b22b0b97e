Imports System.IO
Imports BBS.BAXI
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Core.Tools
Imports BelvoDex.Framework.Bambora
Imports BelvoDex.Framework.BamboraNoApi
Imports BelvoDex.Framework.Bpti
Imports BelvoDex.Framework.Klarna.Checkout
Imports BelvoDex.Framework.Seqr
Imports BelvoDex.Framework.UI
Imports BelvoDex.Framework.WEB
Imports BelvoDex.Sync.Dynamics
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Folkbokforing
Imports BelvoDex.Sync.VismaNET

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements BelvoDex.Plugins.IPluginHost

    ''' <summary>
    ''' Asks the version web service which versions are available and, unless the running version
    ''' appears in the answer, downloads the installer from the first returned row to the temp
    ''' folder. isInThread is True for background checks: the cursor and the "no update" message box
    ''' are used only when it is False, so a check the user started shows feedback and a background
    ''' check stays silent.
    ''' </summary>
    Private Sub UpdateCheck(ByVal isInThread As Boolean)
        Try
            ' The wait cursor is set only for a check the user started, and the Finally block
            ' restores it under the same condition.
            If Not isInThread Then Me.Cursor = Cursors.WaitCursor

            ' Not binds tighter than Or, so the check runs when Globals.IsTermailServer is False,
            ' and always runs while a debugger is attached.
            If Not Globals.IsTermailServer Or Debugger.IsAttached Then
                Try
                    Globals.DebugLogg("Check for updates")

                    Dim newVersion As Boolean = False
                    Dim dt As DataTable = Nothing
                    Dim wsVersion As New wsVersion.Version()
                    With wsVersion
                        ' The timeout is in milliseconds, so the service call is given 60 seconds.
                        .Timeout = 60000

                        Dim licenseInfo As New wsVersion.LicenseInfo()
                        With licenseInfo
                            ' The license key and email are read from the registry. The running
                            ' version plus the user, machine and OS names are sent along with
                            ' them.
                            .Key = GetRegistryValue("LicenseKey", "", "", "BelvoDex")
                            .Email = GetRegistryValue("Email", "", "License", "BelvoDex")
                            .Major = My.Application.Info.Version.Major
                            .Minor = My.Application.Info.Version.Minor
                            .Build = My.Application.Info.Version.Build
                            .ProfileName = Environment.UserName
                            .ComputerName = Environment.MachineName
                            .OsVersion = Environment.OSVersion.VersionString
                        End With
                        Dim js As New System.Web.Script.Serialization.JavaScriptSerializer()
                        ' The key is masked while the request is written to the JSON log, then put
                        ' back before the call, so the service still receives the real key.
                        Dim licenseKey As String = licenseInfo.Key
                        licenseInfo.Key = "***"
                        JsonLogg(js.Serialize(licenseInfo), "CheckForUpdates")
                        licenseInfo.Key = licenseKey

                        ' While debugging, the request goes to a local service instead of the
                        ' configured URL.
                        If Debugger.IsAttached Then .Url = "http://localhost:32816/client/version.asmx"

                        ' The Beta registry flag, which defaults to False, is passed through so
                        ' the service can include beta builds in the returned table.
                        dt = .Get2(WebServiceAuthGuid, licenseInfo, GetRegistryValue("Beta", False, "", "BelvoDex"))
                    End With

                    ' A Nothing result skips all update handling without any message.
                    If Not dt Is Nothing Then
                        DebugLogg(String.Format("Updates {0}", dt.Rows.Count))
                        ' Any non-Nothing answer stores the current time, encrypted, as the Token
                        ' registry value, even when the table is empty.
                        SetRegistryValue("Token", EncryptString128Bit(DateTime.Now.ToString, "ENCRYPTION_KEY_PLACEHOLDER"), "", "BelvoDex")

                        ' Only row 0 is compared first. The loop below runs only when that row
                        ' neither has a higher major nor matches the running minor and build.
                        If dt.Rows.Count > 0 Then
                            Dim newestVersion As Boolean = False
                            Dim r As DataRow = dt.Rows(0)
                            If r("Major") > My.Application.Info.Version.Major Then
                                newVersion = True
                            Else
                                ' Minor and build are compared here but major is not; a match
                                ' marks the client as up to date.
                                If r("Minor") = My.Application.Info.Version.Minor And r("Build") = My.Application.Info.Version.Build Then
                                    newestVersion = True
                                Else
                                    ' Worked example with running version 3.2.10 and rows 3.2.12
                                    ' (not required) then 3.3.0. Row 0 fails both tests above, so
                                    ' the loop runs. For 3.2.12 the build is higher but the row is
                                    ' not required, so nothing changes. For 3.3.0 the minor 3 is
                                    ' above 2, so newVersion is set and the loop ends.
                                    ' newestVersion stays False, so row 0, 3.2.12, is downloaded.
                                    For Each row As DataRow In dt.Rows
                                        DebugLogg(String.Format("Update={0}.{1}.{2} Requried={3}", row("Major"), row("Minor"), row("Build"), row("Required")))
                                        r = row
                                        ' A higher build of the same major and minor counts only
                                        ' when its Required column is true.
                                        If row("Major") = My.Application.Info.Version.Major And row("Minor") = My.Application.Info.Version.Minor And row("Build") > My.Application.Info.Version.Build Then
                                            If CBool(row("Required")) Then
                                                newVersion = True
                                                Exit For
                                            End If
                                        ElseIf row("Major") = My.Application.Info.Version.Major And row("Minor") = My.Application.Info.Version.Minor And row("Build") = My.Application.Info.Version.Build And Not newestVersion Then
                                            newestVersion = True
                                        Else
                                            If row("Minor") > My.Application.Info.Version.Minor Then
                                                newVersion = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                            End If
                            ' The download starts whenever newestVersion is still False. It always
                            ' uses row 0's URL and argument, while the published date comes from
                            ' the last row.
                            If Not newestVersion Then
                                ' The date is saved as yyyy-MM-dd under the Update key. The
                                ' completion handler reads it to decide between a button and a
                                ' forced install.
                                SetRegistryValue("PublishedDate", String.Format("{0:yyyy-MM-dd}", dt.Rows(dt.Rows.Count - 1)("publisheddatetime")), "Update", "BelvoDex")

                                ' Path.GetTempPath ends with a directory separator, so plain
                                ' concatenation yields a BelvoDex folder inside the temp folder.
                                Dim tempFolder = String.Format("{0}BelvoDex", Path.GetTempPath)
                                If Not Directory.Exists(tempFolder) Then
                                    Directory.CreateDirectory(tempFolder)
                                End If
                                ' These form fields are read later by UpdateUltraButton_Click to
                                ' start the installer with its command argument.
                                _UpdateDownloadFile = dt.Rows(0)("DownloadUrl")
                                _UpdateCommandArgument = dt.Rows(0)("commandargument")
                                ' The file name is the text after the last slash of the URL, so
                                ' ".../files/setup.exe" becomes "setup.exe" inside the temp
                                ' folder.
                                _UpdateLocalFileName = _UpdateDownloadFile.Substring(_UpdateDownloadFile.LastIndexOf("/") + 1)
                                _UpdateLocalFileName = String.Format("{0}\{1}", tempFolder, _UpdateLocalFileName)
                                ' Any earlier copy is deleted so the downloader writes a fresh
                                ' file.
                                If File.Exists(_UpdateLocalFileName) Then File.Delete(_UpdateLocalFileName)

                                ' A new downloader is created for each check. Its
                                ' FileDownloadComplete event is handled by
                                ' Update_Downloader_FileDownloadComplete.
                                _UpdateDownloader = New WebFileDownloader()
                                _UpdateDownloader.DownloadFile(_UpdateDownloadFile, _UpdateLocalFileName)
                            End If
                        Else
                            ' The empty-result message appears only for a check the user started.
                            If Not isInThread Then MsgBox("Ingen uppdatering tillgänglig nu.", vbInformation, "Uppdatering")
                        End If
                    End If
                Catch ex As System.Net.WebException
                    ' A WebException is treated as missing connectivity and only logged. No dialog
                    ' is shown.
                    DebugLogg("No internet availible")
                Catch ex As Exception
                    DebugLogg(String.Format("Exception {0}", ex.Message))
                End Try
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            If Not isInThread Then Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the update banner once the installer file has arrived. Me.Invoke runs the body on the
    ''' UI thread, since the event may be raised from another thread.
    ''' </summary>
    Private Sub Update_Downloader_FileDownloadComplete() Handles _UpdateDownloader.FileDownloadComplete
        Try
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                                                                 ' Expanding Panel1 shows the info strip. Collapsing
                                                                 ' it again, through the close picture, is how the
                                                                 ' user dismisses it.
                                                                 SplitContainerMainInfoTop.Panel1Collapsed = False
                                                                 ' A missing PublishedDate value falls back to today,
                                                                 ' so the seven-day test below fails and the update
                                                                 ' button is shown instead of the countdown.
                                                                 Dim publishedDate As Date = GetRegistryValue("PublishedDate", Date.Now.Date, "Update", "BelvoDex")
                                                                 ' An update published seven or more days ago is
                                                                 ' installed after a countdown instead of waiting for
                                                                 ' the button.
                                                                 If publishedDate.AddDays(7) <= Date.Now.Date Then
                                                                     With UpdateUltraButton
                                                                         .Visible = False
                                                                     End With
                                                                     With TopInfoLabel
                                                                         ' The countdown runs 15 one-second steps on the UI
                                                                         ' thread. DoEvents lets a click on the close picture
                                                                         ' collapse the panel during the wait.
                                                                         Dim i As Integer = 15
                                                                         Do
                                                                             TopInfoLabel.Text = String.Format("En ny uppdatering har funnits tillgänglig i en vecka och installeras om {0} sekunder.", i)
                                                                             Application.DoEvents()
                                                                             Threading.Thread.Sleep(1000)
                                                                             ' Closing the banner ends the countdown early. The
                                                                             ' install call below still runs, but
                                                                             ' UpdateUltraButton_Click returns at once because
                                                                             ' the panel is collapsed.
                                                                             If SplitContainerMainInfoTop.Panel1Collapsed Then Exit Do
                                                                             i -= 1
                                                                         Loop Until i < 1
                                                                         ' Called directly with no sender, which is the same
                                                                         ' path the update button's click takes.
                                                                         UpdateUltraButton_Click(Nothing, Nothing)
                                                                     End With

                                                                 Else
                                                                     TopInfoLabel.Text = "En ny uppdatering finns tillgänglig."
                                                                     With UpdateUltraButton
                                                                         ' The button is placed 20 pixels to the right of the
                                                                         ' label's current width.
                                                                         .Left = TopInfoLabel.Left + TopInfoLabel.Width + 20
                                                                         .Visible = True
                                                                     End With
                                                                 End If
                                                             End Sub))
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub UpdateUltraButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateUltraButton.Click
        Try
            ' This guard is also what lets closing the banner cancel the forced install started by
            ' the countdown.
            If SplitContainerMainInfoTop.Panel1Collapsed Then Return 'För att InvokeRequired slukade felet annars

            ' The installer starts only after UpdateCheckRunningProcesses confirms that no sync
            ' center process is left.
            If UpdateCheckRunningProcesses() Then
                ' Beta users must confirm. Any answer other than Yes aborts without starting
                ' anything.
                If GetRegistryValue("Beta", False, "", "BelvoDex") Then
                    If MsgBox("Vill du starta uppdateringen?", vbYesNo + MsgBoxStyle.Question, "BETA TEST") <> MsgBoxResult.Yes Then Return
                End If

                Dim p As New Process()
                With p
                    ' The shared Process.Start launches the downloaded file with the stored
                    ' command argument. The application exits right after.
                    Process.Start(_UpdateLocalFileName, _UpdateCommandArgument)
                End With

                Application.Exit()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Fel har uppstått!")
        End Try
    End Sub


    ''' <summary>
    ''' Closes the sync center before an upgrade. It first tries to end it through WMI, then keeps
    ''' prompting until no process by that name remains. It returns True only when none is found. It
    ''' returns False when the user cancels, which also closes the form, or on an unexpected error.
    ''' </summary>
    Private Function UpdateCheckRunningProcesses() As Boolean
        Try
            'Avslutar process automatiskt
            Try
                ' The query selects every process, and matching is done by name in the loop below.
                Dim query1 As New System.Management.SelectQuery("Win32_Process")
                Using search1 As New System.Management.ManagementObjectSearcher(query1)

                Dim info1 As System.Management.ManagementObject
                Using results1 As System.Management.ManagementObjectCollection = search1.Get()
                For Each info1 In results1
                    Try
                    ' Matching is case-insensitive because the name is lower-cased before the
                    ' comparison.
                    If info1("Name").ToString.ToLower = "belvodex sync center.exe" Then
                        info1.InvokeMethod("Terminate", Nothing)
                        ' The StartupAfterUpgrade flag under the Sync key records that a running
                        ' sync center was ended by the upgrade.
                        SetRegistryValue("StartupAfterUpgrade", True, "Sync", "BelvoDex")
                    End If
                    Finally
                        ' Each management object is disposed in Finally, so a failing name read or
                        ' Terminate call still releases it.
                        info1.Dispose()
                    End Try
                Next
                End Using
                End Using
                ' The one-second pause gives a terminated process time to vanish before the name
                ' check below.
                Threading.Thread.Sleep(1000)
            Catch ex As Exception
                ' A WMI failure is only logged. The manual prompt loop below still guards the
                ' upgrade.
                ErrorHandler(ex, "SplashDialog.CheckRunningProcesses")
            End Try

            Dim ok As Boolean = False
            Do
                ' GetProcessesByName takes the name without the .exe extension.
                If Process.GetProcessesByName("BelvoDex Sync Center").Length > 0 Then
                    ' Pressing OK repeats the check, so the loop continues until the process is
                    ' gone or the user cancels.
                    If MsgBox("Du måste stänga BelvoDex Sync Center innan du kan fortsätta med uppdateringen. BelvoDex Sync Center finner du nere vid klockan som en orange rund ikon, högerklicka och välj Avsluta." + vbCrLf + vbCrLf + "Om du inte hittar programmet, öppna Aktivitetshanteraren (Ctrl+Alt+Delete), markera BelvoDex Sync Center och välj avsluta aktivitet.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "BelvoDex Sync Center") = MsgBoxResult.Cancel Then
                        ' Cancelling marks the remoting status as "Cancelling" and closes this
                        ' form. ok stays False.
                        Core.RemotingServerData.Status = "Cancelling"
                        Me.Close()
                        Exit Do
                    End If
                Else
                    ok = True
                    Exit Do
                End If
            Loop

            Return ok
        Catch ex As Exception
            ErrorHandler(ex, "SplashDialog.CheckRunningProcesses")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collapsing the panel hides the banner. The countdown loop and the update button's guard both
    ''' read this state.
    ''' </summary>
    Private Sub Update_TopInfoClosePictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopInfoClosePictureBox.Click
        Try
            SplitContainerMainInfoTop.Panel1Collapsed = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The hover and leave handlers swap between the highlighted and normal close images.
    ''' </summary>
    Private Sub TopInfoClosePictureBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopInfoClosePictureBox.MouseHover
        Try
            TopInfoClosePictureBox.Image = Framework.UI.Images.Image.GetImageByName("close_cross_hover_16px")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TopInfoClosePictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopInfoClosePictureBox.MouseLeave
        Try
            TopInfoClosePictureBox.Image = Framework.UI.Images.Image.GetImageByName("close_cross_16px")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TopInfoClosePictureBox_MouseClick(sender As Object, e As MouseEventArgs) Handles TopInfoClosePictureBox.MouseClick

    End Sub


    ''' <summary>
    ''' Starts showing a tray balloon without blocking the caller.
    ''' </summary>
    Public Class NotifyIconHelper
        Public Delegate Sub delBalloon(ByVal TimeoutReference As Integer, ByRef NotifyIconReference As NotifyIcon)

        Public Shared Sub ShowBalloonPop(ByVal timeout As Integer, ByRef Notify_Icon As NotifyIcon)
            Dim MyDel As New delBalloon(AddressOf NotifyIconThreading.showBalloonThread)
            ' BeginInvoke on the delegate runs showBalloonThread on a thread-pool thread. No
            ' callback or state is passed.
            MyDel.BeginInvoke(timeout, Notify_Icon, Nothing, Nothing)
        End Sub
    End Class
    Public Class NotifyIconThreading
        ''' <summary>
        ''' Shows the balloon for the given number of milliseconds, waits that long, then hides and
        ''' reshows the icon.
        ''' </summary>
        Public Shared Sub showBalloonThread(ByVal TimeoutReference As Integer, ByRef NotifyIconReference As NotifyIcon)
            ' A zero or negative timeout does nothing at all.
            If TimeoutReference > 0 Then
                Dim CyclesCounter As Integer = 0

                NotifyIconReference.ShowBalloonTip(TimeoutReference)

                ' Each pass sleeps the full timeout and adds it to the counter, so any positive
                ' value loops once. For example, 5000 sleeps 5000 ms and then exits.
                While CyclesCounter < TimeoutReference
                    System.Threading.Thread.Sleep(TimeoutReference)
                    CyclesCounter += TimeoutReference
                End While

                'After timeout is expired allow user to interact with Notification and show correct icon
                NotifyIconReference.Visible = False
                NotifyIconReference.Visible = True
            End If
        End Sub
    End Class
    Public Class NotifyIncoWithUrl

    End Class
    ''' <summary>
    ''' Bundles a command with a count and an IP address. An object created without setting these
    ''' requests batchReport with 0 and an empty string.
    ''' </summary>
    Public Class Bpti_FunctionParamenters
        Public Enum Commands
            batchReport
            currentBatch
            transLogByNbr
            terminalConfig
            unsentTransactions
            testHostConnection
            changeLanguage
            disconnect
            close
            sendCardData
            cashBack
            newCustomer
            setInCard
            sendAmounts
            abort
            cancel
        End Enum
        Public Property Command As Commands = Commands.batchReport
        Public Property Count As Integer = 0
        Public Property IP As String = ""
    End Class
    ''' <summary>
    ''' Carries an event's kind plus display text, theme, text and value. The kind defaults to None,
    ''' and the theme defaults to Green.
    ''' </summary>
    Public Class Bpti_EventParameters
        Public Enum Commands
            None
            Connected
            ConnectError
            Display
            SaveReceipt
            ClearCard
            Message
            NewReceipt
            TransactionCancelled
            TerminalCloseBatchPrint
            ToHighWidrawl
            StatusChange
            ReferralCode
            [Error]
        End Enum
        Public Property Command As Commands = Commands.None
        Public Property DisplayMessage As String = ""
        Public Property DisplayTheeme As XentaUserControl.ColorTheeme = XentaUserControl.ColorTheeme.Green
        Public Property Text As String = ""
        Public Property Value As String = ""
        ''' <summary>
        ''' ReportRows has no initializer, so it is Nothing until a caller assigns it.
        ''' </summary>
        Public Property ReportRows As ArrayList
    End Class
    ''' <summary>
    ''' A terminal ID with company name and corporate number, defaulting to 0 and empty strings.
    ''' </summary>
    Public Class Bpti_LogInfo
        Public Property TerminalId As Long = 0
        Public Property CompanyName As String = ""
        Public Property CorporateNumber As String = ""
    End Class
    Partial Public Class ServiceProcess
        ''' <summary>
        ''' Maps a Windows service's state to a short text. ContinuePending, PausePending and any
        ''' other state give "Status Changing".
        ''' </summary>
        Public Shared Function Status(ByVal serviceName As String) As String
            Try
                Dim sc As New System.ServiceProcess.ServiceController(serviceName)
                Select Case sc.Status
                    Case System.ServiceProcess.ServiceControllerStatus.Running
                        Return "Running"
                    Case System.ServiceProcess.ServiceControllerStatus.Stopped
                        Return "Stopped"
                    Case System.ServiceProcess.ServiceControllerStatus.Paused
                        Return "Paused"
                    Case System.ServiceProcess.ServiceControllerStatus.StopPending
                        Return "Stopping"
                    Case System.ServiceProcess.ServiceControllerStatus.StartPending
                        Return "Starting"
                    Case Else
                        Return "Status Changing"
                End Select
            Catch ex As Exception
                ' Any exception, such as reading the status of a service name that does not exist,
                ' gives an empty string instead.
                Return ""
            End Try
        End Function
    End Class


    ''' <summary>
    ''' DoEvents lets the status label repaint before the handler returns.
    ''' </summary>
    Private Sub seqrEventWaitingOnPayment()
        Me.mySeqrSendInvoiceDialog.StatusLabel.Text = "Väntar på betalning"
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows the error state, zeroes this pay type's payment line and recalculates the paid total
    ''' in SEK. The Cancel button then reads "Stäng" so the user can close the dialog.
    ''' </summary>
    Private Sub seqrEventPaymentDenied()
        With mySeqrSendInvoiceDialog
            With .StatusLabel
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Text = "Fel har uppstått, se logg..."
            End With
            SetPayedAmount(PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
            ReCalcPayedAmount("SEK")
            Application.DoEvents()
            ' The one-second pause keeps the red status visible before the button caption changes.
            Threading.Thread.Sleep(1000)
            .CancelUltraButton.Text = "Stäng"
        End With
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Handled exactly like a denied payment: red status, zeroed payment line, and the button
    ''' caption changed to "Stäng".
    ''' </summary>
    Private Sub seqrEventAbortOrder()
        With mySeqrSendInvoiceDialog
            With .StatusLabel
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Text = "Fel har uppstått, se logg..."
            End With
            SetPayedAmount(PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
            ReCalcPayedAmount("SEK")
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
            .CancelUltraButton.Text = "Stäng"
        End With
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' On a finished payment, links the buyer to a customer and prints the receipt. The lookup is
    ''' by mobile phone number. When it finds no match, a customer is created from the order's
    ''' billing address and contact data; otherwise the first match is used. Either way the customer
    ''' number, name and reference are set.
    ''' </summary>
    Private Sub seqrEventPaymentSuccess()
        With mySeqrSendInvoiceDialog
            .StatusLabel.Text = sveaEkonomiOrderResponse.customerInformation.billingAddress.firstName & vbNewLine & "har slutfört köpet"
            ' Cancel is disabled so the dialog cannot be closed while the customer and receipt
            ' steps run.
            .CancelUltraButton.Enabled = False
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
            Try
                .StatusLabel.Text = "Kontrollerar om kunden finns sen tidigare..."
                Application.DoEvents()
                Dim lst As List(Of navCustomer_Card.Customer_Card) = Sync.Dynamics.NAV.Data.GetCustomerList(Nothing, Nothing, sveaEkonomiOrderResponse.customerInformation.mobilePhoneNumber)
                If lst.Count = 0 Then
                    .StatusLabel.Text = "Skapar kunden i Dynamics NAV..."
                    Application.DoEvents()
                    ' Initilize is called only on the create path, before CreateNavCustomer.
                    Sync.Dynamics.NAV.Data.Initilize()
                    Dim customer As New navCustomer_Card.Customer_Card
                    With customer
                        .Name = sveaEkonomiOrderResponse.customerInformation.billingAddress.fullName
                        .Address = sveaEkonomiOrderResponse.customerInformation.billingAddress.streetAddress
                        .Post_Code = sveaEkonomiOrderResponse.customerInformation.billingAddress.postalCode
                        .City = sveaEkonomiOrderResponse.customerInformation.billingAddress.city
                        .VAT_Registration_No = ""
                        .Contact = sveaEkonomiOrderResponse.customerInformation.billingAddress.fullName
                        .E_Mail = sveaEkonomiOrderResponse.customerInformation.emailAddress
                        .Phone_No = sveaEkonomiOrderResponse.customerInformation.mobilePhoneNumber
                    End With
                    ' The record returned by the create call supplies the customer number used on
                    ' the receipt.
                    customer = Sync.Dynamics.NAV.Data.CreateNavCustomer(customer)
                    NavCustomerNo = customer.No
                    NavCustomerName = customer.Name
                    CustomerReference = customer.Name
                    CustomerIdentification = ""
                Else
                    NavCustomerNo = lst(0).No
                    NavCustomerName = lst(0).Name
                    CustomerReference = lst(0).Name
                    CustomerIdentification = ""
                End If
            Catch ex As Exception
                ErrorHandler(ex, "seqrEventPaymentSuccess")
            End Try
            .StatusLabel.Text = "Skriver ut kvitto..."
            Application.DoEvents()
            Receipt()
            NewReceipt(True)
            ' Setting DialogResult to OK reports success to the caller, and for a form shown with
            ' ShowDialog it also closes the form.
            .DialogResult = DialogResult.OK
        End With
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Zeroes this pay type's payment line, recalculates the total and closes the dialog at once,
    ''' without showing an error state.
    ''' </summary>
    Private Sub seqrEventPaymentFailed()
        With mySeqrSendInvoiceDialog
            SetPayedAmount(PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
            ReCalcPayedAmount("SEK")
            .Close()
        End With
        Application.DoEvents()
    End Sub

End Class
