' Drives a CashGuard cash unit from the main form. CashGuardLogin toggles the session: when no
' integration object exists it registers callbacks, initialises over an RS232 port read from the
' registry and logs in; otherwise it logs out and tears everything down. Most other routines wrap
' one integration call, showing yellow while busy and then green or red with a status text. Device
' callbacks come in through the four delegate fields and are moved to the UI thread with Me.Invoke
' before touching controls. Inserted amounts are kept in CashGuardAmount in hundredths of a krona,
' and CashGuardInPaymentProgress freezes that value while a payout runs.
Imports BelvoDex.XentaUserControl
Imports System.IO
Imports BelvoDex.CashGuard.CashGuardIntegration
Imports BelvoDex.Core.Tools
Imports System.Security.Cryptography

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements BelvoDex.Plugins.IPluginHost
#Region "Private Members"

#End Region

#Region " Public Members"

#End Region

#Region " CashGuard "

    ''' <summary>
    ''' Saves the invoice caption to the registry each time focus leaves the editor, so the value is
    ''' kept without a separate save step.
    ''' </summary>
    Private Sub InvoicePaymentUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles InvoicePaymentUltraTextEditor.Leave
        Try
            SetRegistryValue("InvoiceCaption", InvoicePaymentUltraTextEditor.Text, "Settings", "BelvoDex")
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' These fields hold the callback delegates handed to RegisterEventListenersCG in
    ''' CashGuardLogin. They are set before the integration object is created.
    ''' </summary>
    Public CashGuardStatusEventDelegate As CgIntegrationStatusCallDelegate
    Public CashGuardErrorEventDelegate As CgIntegrationErrorCallDelegate
    Public CashGuardLevelWarningEventDelegate As CgIntegrationLevelWarningCallDelegate
    Public CashGuardCashSessionEventDelegate As CgIntegrationCashSessionCallDelegate
#End Region

    ''' <summary>
    ''' Forwards the API object's debug text to the shared debug log. ToString is called on the
    ''' argument, so a Nothing argument raises an exception here.
    ''' </summary>
    Private Sub VismaNetAPI_DebugLogg(text As Object) Handles VismaNetAPI.DebugLogg
        Globals.DebugLogg(text.ToString)
    End Sub

    ''' <summary>
    ''' Forwards logged JSON together with the name of the function that produced it.
    ''' </summary>
    Private Sub VismaNetAPI_JsonLogg(text As Object, [function] As Object) Handles VismaNetAPI.JsonLogg
        Globals.JsonLogg(text.ToString, [function].ToString)
    End Sub


#Region " CashGuard "

    ''' <summary>
    ''' Works as a toggle keyed on whether CashGuard is Nothing. The connect path runs three steps
    ''' in order: register listeners, InitCG, then LoginCG. Each step runs only if the one before
    ''' left Status at 0. On a failed init or login the object stays assigned, so the next call
    ''' takes the logout branch.
    ''' </summary>
    Private Sub CashGuardLogin()

        Dim Status As Short
        Try
            Dim msg As String = ""

            If CashGuard Is Nothing Then

                CashGuardUserControl.StatusLabel.Text = "Ansluter..."
                CashGuardUserControl.Theeme = ColorTheeme.Yellow
                ' DoEvents lets the yellow "connecting" label repaint before the blocking device
                ' calls that follow.
                Application.DoEvents()
                Globals.Logg("Ansluter till CashGuard ", "BelvoDex")

                CashGuardStatusEventDelegate = AddressOf CachGuardIntegrationStatusEvent
                CashGuardErrorEventDelegate = AddressOf CachGuardIntegrationErrorEvent
                CashGuardLevelWarningEventDelegate = AddressOf CachGuardIntegrationLevelWarningEvent
                CashGuardCashSessionEventDelegate = AddressOf CachGuardIntegrationCashSessionEvent

                CashGuard = New BelvoDex.CashGuard.CashGuardIntegration
                CashGuard.SetVerboseLogging(True)
                ' Listeners are registered before InitCG, so callbacks raised during
                ' initialisation already have a target.
                CashGuard.RegisterEventListenersCG(CashGuardStatusEventDelegate, CashGuardErrorEventDelegate, CashGuardLevelWarningEventDelegate, CashGuardCashSessionEventDelegate, Status, msg)
                If Status = 0 Then
                    Globals.Logg("Initierar CashGuard ", "BelvoDex")
                    ' The port name comes from the registry and defaults to COM1. It is stored in
                    ' CashGuardComPort and embedded in the connection string, for example
                    ' "Type:RS232;Name:COM1".
                    CashGuardComPort = CStr(GetRegistryValue("ComPort", "COM1", "CashGuard", "BelvoDex"))
                    CashGuard.InitCG("Type:RS232;Name:" & CashGuardComPort, "PayOutAmountPerTimeLimitAmount:0;PayOutAmountPerTimeLimitSeconds:60;AskPayOutAmountLimit:4900;PayOutOkCheck:0;ChangeOkCheck:0;RegretOkCheck:0;ForwardCallbackChangeOnly:0;AutoDisable:1;LoggEveryCallback:0;LoggSendEvents:1;LogCRToCAPI:1;LogCAPIToCR:1;LogComToCAPI:1;LogCAPIToCom:1;LogDebug:1", Status, msg)
                    If Status = 0 Then
                        Application.DoEvents()
                        Globals.Logg("Loggar in i CashGuard ", "BelvoDex")
                        ' Active is written as True before the login attempt, so it is recorded
                        ' even when LoginCG fails.
                        SetRegistryValue("Active", True, "CashGuard", "BelvoDex")
                        CashGuard.LoginCG("1", "1", Status, msg)
                        If Status = 0 Then
                            CashGuardOnlineStateButton.SharedProps.Visible = True
                            CashGuardOnlineStateButton.Checked = True
                            ' Only the denomination tools are enabled here. Change and the two
                            ' regret tools stay off until CashGuardSetInsertedAmount sees a
                            ' non-zero amount.
                            UltraToolbarsManager1.Tools("CashGuard.1000").SharedProps.Enabled = True
                            UltraToolbarsManager1.Tools("CashGuard.500").SharedProps.Enabled = True
                            UltraToolbarsManager1.Tools("CashGuard.200").SharedProps.Enabled = True
                            UltraToolbarsManager1.Tools("CashGuard.100").SharedProps.Enabled = True
                            UltraToolbarsManager1.Tools("CashGuard.50").SharedProps.Enabled = True
                            UltraToolbarsManager1.Tools("CashGuard.20").SharedProps.Enabled = True
                        Else
                            Globals.Logg("Det gick inte att logga in i CashGuard", "BelvoDex")
                            CashGuardUserControl.StatusLabel.Text = "Det gick inte att logga in!"
                            CashGuardUserControl.Theeme = ColorTheeme.Red
                            CashGuardOnlineStateButton.Checked = False
                        End If
                    Else
                        Globals.Logg("Det gick inte att initiera CashGuard", "BelvoDex")
                        CashGuardUserControl.StatusLabel.Text = "Det gick inte att initiera!"
                        CashGuardUserControl.Theeme = ColorTheeme.Red
                    End If
                Else
                    Globals.Logg("Det gick inte att ansluta till CashGuard", "BelvoDex")
                    CashGuardUserControl.StatusLabel.Text = "Det gick inte att ansluta!"
                    CashGuardUserControl.Theeme = ColorTheeme.Red
                End If

            Else
                Globals.Logg("Loggar ut från CashGuard", "BelvoDex")
                CashGuardUserControl.StatusLabel.Text = "Loggar ut..."
                CashGuardUserControl.Theeme = ColorTheeme.Yellow
                Application.DoEvents()

                ' Logout, exit and stop-logging run in sequence without checking Status. The
                ' object is then released, so the next call reconnects from scratch.
                CashGuard.LogoutCG(Status, msg)
                CashGuard.ExitCG(Status, msg)
                CashGuard.StopLogging()
                CashGuard = Nothing

                ' Every CashGuard toolbar tool is disabled, including the three that only
                ' CashGuardSetInsertedAmount turns on.
                UltraToolbarsManager1.Tools("CashGuard.Change").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.RegretLastNote").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.RegretAll").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.1000").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.500").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.200").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.100").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.50").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("CashGuard.20").SharedProps.Enabled = False
                CashGuardOnlineStateButton.SharedProps.Visible = False

                Globals.Logg("Frånkopplad CashGuard", "BelvoDex")
                CashGuardUserControl.StatusLabel.Text = "Frånkopplad"
                CashGuardUserControl.Theeme = ColorTheeme.Red
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the Status from EnablePayinCG, or -1 if an exception is caught.
    ''' </summary>
    Private Function CashGuardEnable() As Single
        Try

            CashGuardUserControl.StatusLabel.Text = "Går online"
            CashGuardUserControl.Theeme = ColorTheeme.Yellow
            Application.DoEvents()
            Globals.Logg("Sätter CashGuard i online läge", "BelvoDex")

            Dim msg As String = ""
            Dim Status As Single

            CashGuard.EnablePayinCG(Status, msg)
            If Status <> 0 Then
                CashGuardUserControl.Theeme = ColorTheeme.Red
            Else
                ' The label is cleared only if it still shows the text set above. Any message
                ' written there in the meantime is left visible.
                If CashGuardUserControl.StatusLabel.Text = "Går online" Then
                    CashGuardUserControl.StatusLabel.Text = ""
                    CashGuardUserControl.Theeme = ColorTheeme.Green
                End If
            End If

            Return Status

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the Status from DisablePayinCG unchanged, or -1 when an exception is caught. The
    ''' label is reset to empty and green only when that status is non-zero.
    ''' </summary>
    Private Function CashGuardDisable() As Single
        Try

            CashGuardUserControl.StatusLabel.Text = "Offline"
            CashGuardUserControl.Theeme = ColorTheeme.Red
            Application.DoEvents()
            Globals.Logg("Sätter CashGuard i offline läge", "BelvoDex")

            Dim msg As String = ""
            Dim Status As Single

            CashGuard.DisablePayinCG(Status, msg)
            If Status <> 0 Then
                CashGuardUserControl.StatusLabel.Text = ""
                CashGuardUserControl.Theeme = ColorTheeme.Green
            End If

            Return Status

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Calls RegretCG with argument 1. A non-zero status shows an error asking the user to contact
    ''' support and logs the status and message. Zero returns the control to an empty green state.
    ''' </summary>
    Private Sub CashGuardRegretAll()
        Try

            CashGuardUserControl.StatusLabel.Text = "Matar ut"
            CashGuardUserControl.Theeme = ColorTheeme.Yellow
            Application.DoEvents()
            Globals.Logg("Ångrar senaste sedeln i CashGuard", "BelvoDex")

            Dim msg As String = ""
            Dim Status As Single
            CashGuard.RegretCG(1, Status, msg)
            If Status <> 0 Then
                CashGuardUserControl.StatusLabel.Text = "FEL!" & vbCrLf & "Kontakta supporten"
                CashGuardUserControl.Theeme = ColorTheeme.Red
                Globals.Logg(String.Format("Regret CashGuard, value={0} message={1}", Status, msg), "BelvoDex")
            Else
                CashGuardUserControl.StatusLabel.Text = ""
                CashGuardUserControl.Theeme = ColorTheeme.Green
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as CashGuardRegretAll, but passes 0 to RegretCG.
    ''' </summary>
    Private Sub CashGuardRegretLastNote()
        Try

            CashGuardUserControl.StatusLabel.Text = "Matar ut"
            CashGuardUserControl.Theeme = ColorTheeme.Yellow
            Application.DoEvents()
            Globals.Logg("Ångrar alla mynt och sedlar i CashGuard", "BelvoDex")

            Dim msg As String = ""
            Dim Status As Single
            CashGuard.RegretCG(0, Status, msg)
            If Status <> 0 Then
                CashGuardUserControl.StatusLabel.Text = "FEL!" & vbCrLf & "Kontakta supporten"
                CashGuardUserControl.Theeme = ColorTheeme.Red
                Globals.Logg(String.Format("RegretLast CashGuard, value={0} message={1}", Status, msg), "BelvoDex")
            Else
                CashGuardUserControl.StatusLabel.Text = ""
                CashGuardUserControl.Theeme = ColorTheeme.Green
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Asks the unit to make change. The outcome is reported with the same error or green pattern
    ''' as the regret routines.
    ''' </summary>
    Private Sub CashGuardChange()
        Try

            CashGuardUserControl.StatusLabel.Text = "Växlar"
            CashGuardUserControl.Theeme = ColorTheeme.Yellow
            Application.DoEvents()
            Globals.Logg("Växlar CashGuard", "BelvoDex")

            Dim Status As Single
            Dim msg As String = ""
            CashGuard.ChangeCG(Status, msg)
            If Status <> 0 Then
                CashGuardUserControl.StatusLabel.Text = "FEL!" & vbCrLf & "Kontakta supporten"
                CashGuardUserControl.Theeme = ColorTheeme.Red
                Globals.Logg(String.Format("Change CashGuard, value={0} message={1}", Status, msg), "BelvoDex")
            Else
                CashGuardUserControl.StatusLabel.Text = ""
                CashGuardUserControl.Theeme = ColorTheeme.Green
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Settles the sale with the unit and returns True only when AmountDueCG reports status 0.
    ''' CashGuardAmount is cleared only on that success path.
    ''' </summary>
    Private Function CashGuardAmountDue() As Boolean
        Try
            CashGuardUserControl.StatusLabel.Text = "Upptagen..."
            CashGuardUserControl.Theeme = ColorTheeme.Yellow
            Application.DoEvents()

            Dim Status As Single
            Dim msg As String = ""
            ' The transaction id is taken from the current CashID. The rest amount is zeroed
            ' before the call, which may fill it in through its reference argument.
            CashGuardTransactionId = CashID.ToString
            CashGuardRestAmount = 0
            ' While this flag is set, CashGuardSetInsertedAmount ignores status callbacks, so
            ' device updates during the payout cannot overwrite CashGuardAmount. The Finally block
            ' clears it on every exit path.
            CashGuardInPaymentProgress = True

            ' Works in hundredths. The rounded refund is made positive, multiplied by 100 and
            ' subtracted from the inserted amount. For example, 50000 inserted and a rounded
            ' refund of -120 gives 50000 - 12000 = 38000.
            Dim amount As Integer = CashGuardAmount - CInt(Math.Abs(Globals.RoundOffAmount(myPayedCashRefundAmount)) * 100) 'take back what not should be paid back

            Globals.Logg(String.Format("Betalar ut {0} kr med CashGuard", myPayedCashRefundAmount), "BelvoDex")
            CashGuard.AmountDueCG(amount, CashGuardTransactionId, CashGuardRestAmount, Status, msg)
            If Status <> 0 Then
                ' On failure the unit is reset first. The error text is then prepended to whatever
                ' status text the reset left.
                CashGuardReset()
                CashGuardUIError("Det gick inte att slutföra köpet i CashGuard!")
                Globals.Logg(String.Format("AmountDue CashGuard, value={0} message={1}", Status, msg), "BelvoDex")
                Return False
            Else
                CashGuardUserControl.StatusLabel.Text = ""
                CashGuardUserControl.Theeme = ColorTheeme.Green
                CashGuardAmount = 0
            End If
            Return True
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
            Return False
        Finally
            CashGuardInPaymentProgress = False
        End Try
    End Function

    ''' <summary>
    ''' Calls ResetCG. If that fails, it falls back to CashGuardRegretAll after showing the error.
    ''' </summary>
    Private Sub CashGuardReset()
        Try

            CashGuardUserControl.StatusLabel.Text = "Upptagen..."
            CashGuardUserControl.Theeme = ColorTheeme.Yellow
            Application.DoEvents()
            Globals.Logg("Nollställer CashGuard", "BelvoDex")

            Dim Status As Single
            Dim msg As String = ""
            CashGuard.ResetCG(Status, msg)
            If Status <> 0 Then
                CashGuardUserControl.StatusLabel.Text = "FEL!" & vbCrLf & "Kontakta supporten"
                CashGuardUserControl.Theeme = ColorTheeme.Red
                Globals.Logg(String.Format("Reset CashGuard, value={0} message={1}", Status, msg), "BelvoDex")
                CashGuardRegretAll()
            Else
                CashGuardUserControl.StatusLabel.Text = ""
                CashGuardUserControl.Theeme = ColorTheeme.Green
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the value changed and no payout is in progress. The value is in hundredths,
    ''' so 2500 records 25 kr as a cash payment.
    ''' </summary>
    Private Sub CashGuardSetInsertedAmount(value As Integer)
        Try
            ' The And operator evaluates both sides. Equal values are skipped, so repeated status
            ' callbacks with the same amount add no duplicate payment entries or log lines.
            If (value <> CashGuardAmount) And (Not CashGuardInPaymentProgress) Then
                CashGuardAmount = value
                SetPayedAmount(PayType.Cash, "CashGuard", value / 100, "SEK", "")
                Globals.Logg(String.Format("CashGuard {0}kr", value / 100), "BelvoDex")
                ' Change and both regret tools are enabled only while a non-zero amount is
                ' inserted. An amount of 0 disables them again.
                UltraToolbarsManager1.Tools("CashGuard.Change").SharedProps.Enabled = (value <> 0)
                UltraToolbarsManager1.Tools("CashGuard.RegretLastNote").SharedProps.Enabled = (value <> 0)
                UltraToolbarsManager1.Tools("CashGuard.RegretAll").SharedProps.Enabled = (value <> 0)
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The UI-thread step for status callbacks. CInt converts the boxed amount before it is passed
    ''' on, and a failed conversion goes to the error handler.
    ''' </summary>
    Private Sub CashGuardUISetInsertedAmount(amount As Object)
        Try
            Dim value As Integer = CInt(amount)
            CashGuardSetInsertedAmount(value)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Status callback from the integration. Only the amount is used; status and mode are ignored.
    ''' Invoke runs the update on the form's thread and waits for it to finish.
    ''' </summary>
    Private Sub CachGuardIntegrationStatusEvent(ByVal amount As Integer, ByVal status As Short, ByVal mode As Short)
        Try
            Me.Invoke(Sub() CashGuardUISetInsertedAmount(amount))
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Prepends the new message to the current label text, so the newest message shows first. The
    ''' result is then cut to 100 characters.
    ''' </summary>
    Private Sub CashGuardUIError(value As Object)
        Try
            Dim message As String = CStr(value)
            CashGuardUserControl.StatusLabel.Text = message & CashGuardUserControl.StatusLabel.Text
            CashGuardUserControl.Theeme = ColorTheeme.Red
            If CashGuardUserControl.StatusLabel.Text.Length > 100 Then CashGuardUserControl.StatusLabel.Text = CashGuardUserControl.StatusLabel.Text.Substring(0, 100)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Error callback. Only errorText reaches the UI; the code and extra info are not used.
    ''' </summary>
    Private Sub CachGuardIntegrationErrorEvent(ByVal errorCode As Integer, ByVal errorText As String, ByVal extInfo As String)
        Try
            Me.Invoke(Sub() CashGuardUIError(errorText))
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a line from the warning. Type 2 shows how many of a denomination remain, type 1 says
    ''' it is empty, and any other type says it is full. Empty and full also uncheck the online
    ''' button and turn the control red.
    ''' </summary>
    Private Sub CachGuardUIWarningEvent(value As Object)
        Try
            Dim w As CashGuardWarningClass = CType(value, CashGuardWarningClass)
            ' A label that still contains "Online" is cleared first, so the warning replaces it
            ' instead of being stacked on it.
            If CashGuardUserControl.StatusLabel.Text.Contains("Online") Then CashGuardUserControl.StatusLabel.Text = ""
            Dim message As String = ""
            If (w.warningType = 2) Then
                message = String.Format("{0}kr har {1} kvar{2}", w.denominationString, w.numberOf, vbCrLf)
            ElseIf (w.warningType = 1) Then
                message = String.Format("{0}kr är tom{1}", w.denominationString, vbCrLf)
                CashGuardOnlineStateButton.Checked = False
                CashGuardUserControl.Theeme = ColorTheeme.Red
            Else
                message = String.Format("{0}kr är full{1}", w.denominationString, vbCrLf)
                CashGuardOnlineStateButton.Checked = False
                CashGuardUserControl.Theeme = ColorTheeme.Red
            End If
            Dim TXTText As String = ""
            ' One warning file per day in the log folder, named with the date as yyyy-MM-dd.
            Dim FilePath As String = System.String.Format("{0}\CashGuard varningar {1:yyyy-MM-dd}.txt", Globals.MyDocumentsLoggPath, DateTime.Now.Date)
            Try
                If Not File.Exists(FilePath) Then
                    File.Create(FilePath).Dispose()
                Else
                    Dim oFileInfo As New IO.FileInfo(FilePath)
                    Dim lBytes As Long = oFileInfo.Length
                    ' Once the file grows past 1024 bytes it is deleted and recreated. It
                    ' therefore holds only recent warnings, at most about one kilobyte plus the
                    ' new line.
                    If lBytes > 1024 Then
                        File.Delete(FilePath)
                        File.Create(FilePath).Dispose()
                    End If
                End If
                ' Appends the message; the True argument means append. Any file error is swallowed
                ' by the inner Try, so the label update below still runs.
                My.Computer.FileSystem.WriteAllText(FilePath, message, True)

            Catch Ex As Exception
            End Try
            CashGuardUserControl.StatusLabel.Text = message & CashGuardUserControl.StatusLabel.Text
            If CashGuardUserControl.StatusLabel.Text.Length > 100 Then CashGuardUserControl.StatusLabel.Text = CashGuardUserControl.StatusLabel.Text.Substring(0, 100)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Level warning callback. The arguments are packed into a CashGuardWarningClass so one object
    ''' crosses to the UI thread through Invoke.
    ''' </summary>
    Private Sub CachGuardIntegrationLevelWarningEvent(ByVal warningType As Short, ByVal denomination As Integer, ByVal numberOf As Short, ByVal typeString As String, ByVal denominationString As String, ByVal warningMessage As String, ByVal extInfo As String)
        Try
            Me.Invoke(Sub() CachGuardUIWarningEvent(New CashGuardWarningClass(warningType, denomination, numberOf, typeString, denominationString, warningMessage, extInfo)))
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Cash session callback. It is registered so the integration has a target, but its body is
    ''' empty, so these events are dropped.
    ''' </summary>
    Private Sub CachGuardIntegrationCashSessionEvent(ByVal infoType As Short, ByVal amount As Integer, ByVal extInfo As String)
    End Sub


#End Region

    ''' <summary>
    ''' Adds up the paid totals of every payment type, including tip. If an exception is caught, the
    ''' implicit return value is the Decimal default, 0.
    ''' </summary>
    Private Function CalcAllPayTypes() As Decimal
        Try
            CalcAllPayTypes = myPayedCashAmount + myPayedCardAmount + myPayedGiftCardAmount + myPayedInvoiceAmount + myPayedAutoGiroAmount + myPayedCouponAmount + myPayedSveaEkonomiAmount + myPayedKlarnaAmount + myPayedSwishAmount + myPayedTip
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' Downloads two support files into the common application data folder under BelvoDex, each
    ''' only if it is missing. The URL base comes from the BelvoDex_Download setting.
    ''' </summary>
    Private Sub DownloadProgramDataFiles()
        Try
            Dim FilePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BelvoDex\BelvoDex Support.exe"
            If Not (File.Exists(FilePath)) Then
                Dim WebFileDownloader As New WebFileDownloader
                ' %20 is the URL-encoded space in the remote file name, while the local path keeps
                ' a real space.
                WebFileDownloader.DownloadFile(My.MySettings.Default.BelvoDex_Download & "BelvoDex%20Support.exe", FilePath)
            End If

            FilePath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\BelvoDex\Demobutiken.zip"
            If Not (File.Exists(FilePath)) Then
                Dim WebFileDownloader As New WebFileDownloader
                WebFileDownloader.DownloadFile(My.MySettings.Default.BelvoDex_Download & "Demobutiken.zip", FilePath)
            End If
        Catch ex As Exception
            ' A failure in either download goes to the handler with this routine's name. If the
            ' first download throws, the second is not attempted.
            Globals.ErrorHandler(ex, "DownloadProgramDataFiles")
        End Try
    End Sub

End Class
