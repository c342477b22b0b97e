' Drives a BAXI card terminal from the point-of-sale form and handles the terminal's callbacks.
' Each administration request sets BaxiState before it is sent, and OnLocalMode later reads that
' state to decide how to handle the result. OnPrintText collects the terminal's receipt text in
' myBaxiPrintText, and BaxiPrintReport prints it and then clears it. Display texts go to the
' status label, and myBaxiDisplayTimer restores the standard message. OnLocalMode runs its
' follow-up work on the UI thread through Invoke, and a Z report continues into a reconciliation.
' The rest covers cashier access checks, a check of stored receipt totals, optional SQL Server
' cache clearing and a meeting dialog.
Imports BelvoDex.Core
Imports BelvoDex.Pos
Imports BelvoDex.Plugins
Imports BelvoDex.XentaUserControl
Imports BBS.BAXI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements BelvoDex.Plugins.IPluginHost

#Region "Members"

#Region "Table Delcarations"

#End Region

#End Region

#Region "Baxi Terminal"

    ''' <summary>
    ''' Clears the stacked display text and sets the state to XReport before the request is sent.
    ''' OnLocalMode chooses the printout title and the follow-up from BaxiState when the terminal
    ''' answers. The operator ID comes from BaxiSetCashierId.
    ''' </summary>
    Private Sub BaxiXReport()
        Try
            myBaxiLastMessage = ""
            BaxiState = BaxiStates.XReport
            Dim myArgs As New BBS.BAXI.AdministrationArgs
            With myArgs
                .AdmCode = 12598
                .OperID = myBaxiOperatorId
            End With
            myBaxiTerminal.Administration(myArgs)
        Catch ex As Exception
            ErrorHandler(ex, "BaxiXReport")
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the X report, but the ZReport state makes OnLocalMode print and then
    ''' start a reconciliation, with the cash drawer handled along the way.
    ''' </summary>
    Private Sub BaxiZReport()
        Try
            myBaxiLastMessage = ""
            BaxiState = BaxiStates.ZReport
            Dim myArgs As New BBS.BAXI.AdministrationArgs
            With myArgs
                .AdmCode = 12599
                .OperID = myBaxiOperatorId
            End With
            myBaxiTerminal.Administration(myArgs)
        Catch ex As Exception
            ErrorHandler(ex, "BaxiXReport")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the report methods, this does not clear myBaxiLastMessage, because it is called from
    ''' the Z report handling. The first display text during reconciliation is therefore shown under
    ''' the last text from the Z report.
    ''' </summary>
    Private Sub BaxiReconcilation()
        Try
            BaxiState = BaxiStates.Reconcilation
            Dim myArgs As New BBS.BAXI.AdministrationArgs
            With myArgs
                .AdmCode = 12592
                .OperID = myBaxiOperatorId
            End With
            myBaxiTerminal.Administration(myArgs)
        Catch ex As Exception
            ErrorHandler(ex, "BaxiXReport")
        End Try
    End Sub

    ''' <summary>
    ''' Formats the cashier's NetsCashierId as four digits, so a numeric 7 becomes "0007". It falls
    ''' back to "0000" when the NETS licence is missing, when myBaxiProperties is Nothing, or when
    ''' the column is DBNull.
    ''' </summary>
    Private Sub BaxiSetCashierId()
        Try
            If LicenseInfo.IsAppPresent("NETS") = True And Not myBaxiProperties Is Nothing Then
                If myUserRow("NetsCashierId") IsNot DBNull.Value Then
                    myBaxiOperatorId = String.Format("{0:0000}", myUserRow("NetsCashierId"))
                Else
                    myBaxiOperatorId = "0000"
                End If
            Else
                myBaxiOperatorId = "0000"
            End If
        Catch ex As Exception
            ErrorHandler(ex, "BaxiSetCashierId")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the terminal text collected by OnPrintText as a narrow receipt headed by the title.
    ''' If the text is blank, it returns early and leaves the buffer as it is. The buffer is cleared
    ''' only after Print succeeds, so after an exception the next terminal text is added to the old
    ''' text.
    ''' </summary>
    Private Sub BaxiPrintReport(title As String)
        WriteConsole("")
        Try
            If myBaxiPrintText.Trim.Length = 0 Then Return

            Dim ReportPrintDocument As New PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)
            Dim previewWindowXPosition As Integer = 0
            Dim RowSpace As Integer = 5

            With ReportPrintDocument
                .Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                .Document.DocumentName = title
                .Dialog.Text = "Förhandsgranskning - " & .Document.DocumentName
                .Dialog.UseAntiAlias = True
                .Dialog.ClientSize = New Size(900, 800)
                .Dialog.MinimumSize = New Size(400, 400)
                .Dialog.PrintPreviewControl.Zoom = 1.0
                .FontName = "Arial"
                .FontSize = 8
                .Color = "black"
                .FontAttributes = FontStyle.Regular
                .PenWidth = 0.2
                .RightAlign = False
                .CPI = 0
                .SetMargins(1, 0, 0, 0, True)
                .PageWidth = 68
                .PageHeight = 10000000

                ' The title is drawn in bold at size 14 at the current end position. Two row
                ' spaces are then reserved below it.
                .DrawText(title, 0, .LastEndPos, "", FontStyle.Bold, "", 14, False, False)
                .LastEndPos += RowSpace * 2

                ' Despite its name, this value is the vertical position of each line. It starts
                ' one row below LastEndPos and moves down by RowSpace for each line, so with
                ' LastEndPos at 30 the lines are drawn at 35, 40, 45 and so on.
                previewWindowXPosition = CInt(.LastEndPos + RowSpace)
                Dim s() As String
                ' Splits on the line-feed character only. Each line therefore keeps the carriage
                ' return from the vbCrLf that OnPrintText appends.
                s = myBaxiPrintText.Split(vbLf.ToCharArray(0, 1))
                For j As Integer = 0 To s.Length - 1
                    .DrawText(s(j), 0, previewWindowXPosition, "", FontStyle.Regular, "", 0, False, False)
                    previewWindowXPosition += RowSpace
                Next

                .LastEndPos += 15
                ' Footer in small type with the logged-in user's name and the current date and
                ' time, using the translated format string.
                .DrawText(String.Format(Translate("Print_PrintedByDateTime"), myUserRow("Name"), Date.Now), 0, .LastEndPos, "", FontStyle.Regular, "", 6, False, False)

                .Print(1)
            End With

            myBaxiPrintText = ""

        Catch ex As Exception
            ErrorHandler(ex, "TerminalCloseBatchPrint")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per activation: it puts the standard message back on the status label and disables
    ''' itself. It also clears myBaxiLastMessage, so the next display text is not stacked under an
    ''' old one.
    ''' </summary>
    Private Sub myBaxiDisplayTimer_Elapsed(sender As Object, e As System.EventArgs) Handles myBaxiDisplayTimer.Elapsed
        Try
            Console.WriteLine("myBaxiDisplayTimer.Tick")
            XentaUserControl.StatusLabel.Text = myBaxiStandardMessage
            myBaxiDisplayTimer.Enabled = False
            myBaxiLastMessage = ""
        Catch ex As Exception
            ErrorHandler(ex, "BaxiDisplayTimer")
        End Try
    End Sub


    ''' <summary>
    ''' Event triggas vid indikering av kort, samt vid olika inmatningssteg
    ''' </summary>
    ''' <param name="sender">Sändande proceduren</param>
    ''' <param name="args">Argumenten</param>
    Public Sub OnDisplayText(ByVal sender As Object, ByVal args As BBS.BAXI.DisplayTextEventArgs) Implements BBS.BAXI.IBaxiEvents.OnDisplayText
        Try
            Console.WriteLine(String.Format("BBS.BAXI.IBaxiEvents.OnDisplayText: {0} {1}", args.DisplaytextID, args.DisplayText))
            ' Blank texts are ignored, so the message already on screen stays.
            If args.DisplayText.Trim.Length = 0 Then Exit Sub
            With XentaUserControl
                ' When a previous message exists, the old and new texts are shown on two lines,
                ' for example A then B. Only the newest text is stored afterwards, so at most two
                ' messages are shown at once.
                .StatusLabel.Text = CStr(IIf(myBaxiLastMessage.Length > 0, String.Format("{1}{0}{2}", vbCrLf, myBaxiLastMessage, args.DisplayText), args.DisplayText))
                .Theeme = ColorTheeme.Green
            End With
            myBaxiLastMessage = args.DisplayText
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Aktivitation av ett fel. Ev. din applikation kan informeras om att terminalen är ur funktion via ErrorString 
    ''' </summary>
    ''' <param name="sender">Sändande proceduren</param>
    ''' <param name="args">Argumenten</param>
    Public Sub OnError(ByVal sender As Object, ByVal args As BBS.BAXI.BaxiErrorEventArgs) Implements BBS.BAXI.IBaxiEvents.OnError
        ' Shows the error text on a red panel. BaxiState is left unchanged, so a later OnLocalMode
        ' still goes to the branch for the pending operation.
        XentaUserControl.Theeme = ColorTheeme.Red
        XentaUserControl.StatusLabel.Text = args.ErrorString
        Console.WriteLine(String.Format("BBS.BAXI.IBaxiEvents.OnError: {0} {1}", args.ErrorCode, args.ErrorString))
    End Sub

    ''' <summary>
    ''' När terminalen kopplas ut via kommandot Lokal_drift indikeras detta via denna event-procedure. 
    ''' Vid lyckat kortbetalning kan samtliga korthållarens uppgifter omhändertas. 
    ''' </summary>
    ''' <param name="sender">Sändande proceduren</param>
    ''' <param name="args">Argumenten</param>
    Public Sub OnLocalMode(ByVal sender As Object, ByVal args As BBS.BAXI.LocalModeEventArgs) Implements BBS.BAXI.IBaxiEvents.OnLocalMode
        Try
            ' This full dump of the result fields is written only while a debugger is attached.
            ' The DebugLogg line below is always written.
            If System.Diagnostics.Debugger.IsAttached Then Console.WriteLine(String.Format("LocalModeResultData: {2}{0}{1}Result: {3}{0}{1}AccumulatorUpdate: {4}{0}{1}IssuerId: {5}{0}{1}Timestamp: {6}{0}{1}VerificationMethod: {7}{0}{1}SessionNumber: {8}{0}{1}StanAuth (RRN): {9}{0}{1}SequenceNumber: {10}{0}{1}TotalAmount: {11}{0}{1}RejectionSource: {12}{0}{1}RejectionReason: {13}{0}{1}TipAmount: {14}{0}{1}SurchargeAmount: {15}{0}{1}TerminalId: {16}{0}{1}AcquirerMerchantId: {17}{0}{1}CardIssuerName: {18}{0}{1}ResponseCode: {19}{0}{1}TCC: {20}{0}{1}AID: {21}{0}{1}TVR: {22}{0}{1}TSI: {23}{0}{1}ATC: {24}{0}{1}AED: {25}{0}{1}IAC: {26}", New Object() {vbCrLf, vbTab, args.Result, args.Result, args.AccumulatorUpdate, args.IssuerId, args.Timestamp, args.VerificationMethod, args.SessionNumber, args.StanAuth, args.SequenceNumber, args.TotalAmount, args.RejectionSource, args.RejectionReason, args.TipAmount, args.SurchargeAmount, args.TerminalID, args.AcquirerMerchantID, args.CardIssuerName, args.ResponseCode, args.TCC, args.AID, args.TVR, args.TSI, args.ATC, args.AED, args.IAC}))
            DebugLogg(String.Format("BBS.BAXI.IBaxiEvents.OnLocalMode: State: {1} Result: {0}", args.Result, BaxiState.ToString))
            ' Dispatches on the state set by whichever request was sent last. Each branch runs its
            ' work through Invoke, which executes it on the form's UI thread and waits for it to
            ' finish.
            If BaxiState = BaxiStates.Opening Then ' Terminalen öppnad
                Invoke(Sub() BaxiOpenedByIntelliPOS(args))

            ElseIf BaxiState = BaxiStates.Reversal Then ' Makulerat köp
                Invoke(Sub() BaxiPrintReport("Makuerat köp"))

            ElseIf BaxiState = BaxiStates.Purchase Then ' Köp vid korbetalning vid försäljning
                ' A purchase counts as completed only with Result 0 and a non-empty StanAuth. With
                ' Result 2, the card payment row is removed, the amounts are recalculated, the
                ' card buttons are re-enabled, the receipt is printed and the display timer is
                ' started. Any other result in this state does nothing.
                If args.Result = 0 Then 'Lyckad kortmarkering
                    If args.StanAuth.ToString.Length > 0 Then
                        Invoke(Sub() BaxiOnPurchased(args))
                    End If
                ElseIf args.Result = 2 Then 'Avbruten korbetalning
                    Invoke(Sub()
                               RemovePaymentRow(PayType.Card)
                               ReCalcPayedAmount("SEK")
                               myUseCardTerminal = False
                               EnableButtonsForCreditcardPayment(True, False)
                               BaxiPrintReport("Avbrutet kortköp")
                               myBaxiDisplayTimer.Enabled = True
                           End Sub)
                End If

            ElseIf BaxiState = BaxiStates.PurchaseCancel Then ' Avbruten korbetalning
                Invoke(Sub() BaxiOnPurchaseCancelled(args))

            ElseIf BaxiState = BaxiStates.Refund Then ' Returen vid korbetalning vid försäljning
                If args.Result = 0 Then 'Lyckad kortmarkering
                    If args.StanAuth.ToString.Length > 0 Then
                        Invoke(Sub() BaxiOnRefunded(args))
                    End If
                ElseIf args.Result = 2 Then 'Avbruten korbetalning
                    Invoke(Sub()
                               RemovePaymentRow(PayType.Card)
                               ReCalcPayedAmount("SEK")
                               myUseCardTerminal = False
                               EnableButtonsForCreditcardPayment(True, False)
                               BaxiPrintReport("Avbrutet kortköp")
                               myBaxiDisplayTimer.Enabled = True
                           End Sub)

                Else
                    Invoke(Sub() myBaxiDisplayTimer.Enabled = True)
                End If

            ElseIf BaxiState = BaxiStates.RefundCancel Then ' Avbruten Refund
                Invoke(Sub() BaxiOnRefundCancelled(args))

            ElseIf BaxiState = BaxiStates.XReport Then ' X Kortterminal
                Invoke(Sub()
                           Console.WriteLine(myBaxiPrintText)
                           BaxiPrintReport("X Kortterminal")
                           ' After an X report the state goes back to None and a new receipt is
                           ' started.
                           BaxiState = BaxiStates.None
                           NewReceipt(True)
                           myBaxiDisplayTimer.Enabled = True
                       End Sub)

            ElseIf BaxiState = BaxiStates.ZReport Then ' Z Kortterminal
                Invoke(Sub()
                           Console.WriteLine(myBaxiPrintText)
                           BaxiPrintReport("Z Kortterminal")
                           ' The state is set to Reconcilation before the request is sent, so the
                           ' terminal's next OnLocalMode falls into the Reconcilation branch. If a
                           ' cash box is connected, the drawer opens every time when that option
                           ' is checked. Otherwise it opens only if PayTable holds at least one
                           ' cash row.
                           BaxiState = BaxiStates.Reconcilation
                           BaxiReconcilation()
                           If ReceiptPrinterCashBoxIsConnectedCheckBox.Checked Then
                               If OpenCashDrawerAlwaysCheckBox.Checked Then
                                   OpenCashDrawer()
                               Else
                                   For Each myRow As DataRow In PayTable.Rows
                                       If myRow("PayType") = PayType.Cash Then
                                           OpenCashDrawer()
                                           Exit For
                                       End If
                                   Next
                               End If
                           End If
                           NewReceipt(True)
                       End Sub)

            ElseIf BaxiState = BaxiStates.Reconcilation Then ' Dagsavslut Kortterminal
                Invoke(Sub()
                           Console.WriteLine(myBaxiPrintText)
                           BaxiPrintReport("Dagsavslut Kortterminal")
                           ' Reconciliation ends the chain: the state goes back to None, the
                           ' display timer restarts and myBaxiLastCashID is reset to zero.
                           BaxiState = BaxiStates.None
                           myBaxiDisplayTimer.Enabled = True
                           myBaxiLastCashID = 0
                       End Sub)
            End If

        Catch ex As Exception
            ErrorHandler(ex, "Baxi.OnLocalMode")
        End Try
    End Sub

    ''' <summary>
    ''' Terminalen utskriver standardutskrifter via denna event-procedure
    ''' </summary>
    ''' <param name="sender">Sändande proceduren</param>
    ''' <param name="args">Argumenten</param>
    Public Sub OnPrintText(ByVal sender As Object, ByVal args As BBS.BAXI.PrintTextEventArgs) Implements BBS.BAXI.IBaxiEvents.OnPrintText
        ' Appends each chunk to myBaxiPrintText with a trailing CRLF, then scans it word by word
        ' for labels. The value next to a label fills BaxiPaymentCardInfo; for example, "Term:
        ' 1234" gives TermId "1234". Contains matches substrings without regard to case. The
        ' ElseIf order means a token fills only the first matching field.
        Dim s() As String
        Dim idx As Integer
        Try
            myBaxiPrintText += String.Format("{1}{0}", vbCrLf, args.PrintText)

            Console.WriteLine(String.Format("BBS.BAXI.IBaxiEvents.OnPrintText: args.PrintText: {0}", args.PrintText))
            ' Line breaks become spaces and the text is split on single spaces. Two spaces in a
            ' row produce an empty token, so a value separated from its label that way is stored
            ' as empty.
            s = args.PrintText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Split(CType(" ", Char))
            For idx = 0 To s.Length - 1
                If s(idx).ToLower.Contains("butiksnr") Then
                    If idx + 1 < s.Length Then BaxiPaymentCardInfo.StoreNumber = s(idx + 1).ToString
                ElseIf s(idx).ToLower.Contains("term:") Then
                    If idx + 1 < s.Length Then BaxiPaymentCardInfo.TermId = s(idx + 1).ToString
                ElseIf s(idx).ToLower.Contains("aid:") Then
                    If idx + 1 < s.Length Then BaxiPaymentCardInfo.AID = s(idx + 1).ToString
                ElseIf s(idx).ToLower.Contains("tvr:") Then
                    If idx + 1 < s.Length Then BaxiPaymentCardInfo.TVR = s(idx + 1).ToString
                ElseIf s(idx).ToLower.Contains("tsi:") Then
                    If idx + 1 < s.Length Then BaxiPaymentCardInfo.TSI = s(idx + 1).ToString
                ElseIf s(idx).ToLower.Contains("******") Then
                    ' For a masked card number, the card type is taken from the token two places
                    ' before it.
                    If idx >= 2 Then BaxiPaymentCardInfo.Type = s(idx - 2).ToString
                ElseIf s(idx).ToLower.Contains("ref:") Then
                    ' The payment info joins the three tokens after "ref:" with spaces. If fewer
                    ' than three tokens follow, the field is left unchanged.
                    If idx + 3 < s.Length Then BaxiPaymentCardInfo.PaymentInfo = s(idx + 1).ToString & " " & s(idx + 2).ToString & " " & s(idx + 3).ToString
                End If
            Next

        Catch ex As Exception

            ErrorHandler(ex, "Baxi.OnPrintText")
        End Try
    End Sub

    ''' <summary>
    ''' Only logs the standard response; it changes no state.
    ''' </summary>
    Public Sub OnStdRsp(ByVal sender As Object, ByVal args As BBS.BAXI.StdRspReceivedArgs) Implements BBS.BAXI.IBaxiEvents.OnStdRsp
        Try

            Console.WriteLine(String.Format("BBS.BAXI.IBaxiEvents.OnStdRsp: Response: {0}", args.Response))
        Catch ex As Exception
            ErrorHandler(ex, "Baxi.OnStdRsp")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the panel green when the terminal reports ready. Any exception here is swallowed.
    ''' </summary>
    Public Sub OnTerminalReady(ByVal sender As Object, ByVal args As BBS.BAXI.TerminalReadyEventArgs) Implements BBS.BAXI.IBaxiEvents.OnTerminalReady
        Try
            XentaUserControl.Theeme = ColorTheeme.Green
            Console.WriteLine(String.Format("BBS.BAXI.IBaxiEvents.OnTerminalReady: args: {0}", args.ToString))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Logs each TLD element as a character on its own line, then updates myBaxiCardInserted for
    ''' STATUS messages from element index 10. That lookup needs at least eleven elements; shorter
    ''' data throws, and ErrorHandler catches it.
    ''' </summary>
    Public Sub OnTLDReceived(ByVal sender As Object, ByVal args As BBS.BAXI.TLDReceivedArgs) Implements BBS.BAXI.IBaxiEvents.OnTLDReceived
        Try
            Dim myTldData As String = ""
            For Each myByte As String In args.TldData
                myTldData = myTldData + vbCrLf + Chr(myByte)
            Next
            Console.WriteLine(String.Format("BBS.BAXI.IBaxiEvents.OnTLDReceived: Type: {0} Data: {1}", args.TldType, myTldData))
            Select Case args.TldType

                Case "STATUS"
                    If args.TldData(10) = 49 Then 'card inserted
                        myBaxiCardInserted = True
                    Else
                        myBaxiCardInserted = False
                    End If

            End Select

            ' This guard protects only the diagnostic line below; the STATUS branch above reads
            ' index 10 without it.
            If args.TldData.Length > 10 Then
                Console.WriteLine("8:" & Chr(args.TldData(8)) & " 9:" & Chr(args.TldData(9)) & " 10:" & Chr(args.TldData(10)) & " :" & CStr(args.TldData(10)))
            End If

        Catch ex As Exception
            ErrorHandler(ex, "Baxi.OnTLDReceived")
        End Try
    End Sub

    ''' <summary>
    ''' Works as a toggle. If a card amount is already paid, it cancels the terminal operation and
    ''' removes the card payment. Otherwise it asks for a cash withdrawal amount and records it as a
    ''' Withdrawl payment before recalculating the totals.
    ''' </summary>
    Private Sub BaxiCashBack()
        Try
            If myPayedCardAmount <> 0 Then
                CancelBaxi()
                RemovePaymentRow(PayType.Card)
                myUseCardTerminal = False
                EnableButtonsForCreditcardPayment(True, False)
                ReCalcPayedAmount("SEK")
            Else
                With New CashBackAmountDialog
                    .ReceiptTotal = ReceiptTotal(False)
                    .Text = Translate("SetCashWithdrawalsAmount")
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        SetPayedAmount(PayType.Withdrawl, "Åter kund (kontantuttag)", CDec(.AmountUltraNumericEditor.Value), myCurrency, "")
                        SumTotalsAndRecalcPayedAmount(True)
                    End If
                End With
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reads method names from the call stack: the two frames above, skipping two, and then one
    ''' frame after skipping one. The names are joined with line breaks and tabs.
    ''' </summary>
    Private Sub SplitContainerMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerMain.SplitterMoved
        Dim st As New StackTrace(2)
        Dim s As String = st.GetFrame(1).GetMethod.Name.ToString & vbCrLf & vbTab & st.GetFrame(0).GetMethod.Name.ToString
        st = New StackTrace(1)
        s &= vbCrLf & vbTab & vbTab & st.GetFrame(0).GetMethod.Name.ToString
    End Sub

    ''' <summary>
    ''' Grants access when no user is loaded, when the USERACCESS licence is absent, or when the
    ''' user is in group 1. Otherwise it looks up the Access flag for the group and function. The
    ''' denial dialog and log entry appear only when access is refused and displayMessage is True.
    ''' After an exception, the function ends without a Return and yields False, the Boolean
    ''' default.
    ''' </summary>
    Private Function UserHasAccess(functionName As String, Optional displayMessage As Boolean = True) As Boolean
        Try
            If myUserRow Is Nothing Then Return True
            If LicenseInfo.IsAppPresent("USERACCESS") = False Then Return True
            If myUserRow("UserGroupID") = 1 Then Return True
            Dim access As Boolean = False

            ' functionName is placed inside single quotes in the DataTable filter expression, so
            ' it must not contain a quote character.
            Dim rows() As DataRow = myUserFunctionsTable.Select(String.Format("UserGroupID={0} AND FunctionName='{1}'", myUserRow("UserGroupID"), functionName))
            If rows.Length > 0 Then
                access = CBool(rows(0)("Access"))
            Else
                ' When no row exists, these three functions get a denied row through AddUserAccess
                ' and return False at once, with no dialog shown. Any other unknown function is
                ' allowed.
                If functionName = "priceAndQuantity" Or functionName = "articleEdit" Or functionName = "discount" Then
                    Return AddUserAccess(functionName)
                Else
                    access = True
                End If
            End If

            If Not access And displayMessage Then
                With New InformationDialog
                    .Text = "Behörighetskontroll för kassörer"
                    .TextLabel.Text = String.Format("Du har som kassör inte behörighet till den här funktionen.{0}{0}Be ansvarig person för kassan om hjälp.", vbCrLf)
                    .ShowDialog(Me)
                End With
                Logg(String.Format("User Access Denied ({0})", functionName), "BelvoDex")
            End If
            Return access

        Catch ex As Exception
            ErrorHandler(ex, "Globals.UserHasAccess")
        End Try

    End Function

    ''' <summary>
    ''' Inserts a denied row for group 2 at level 1 and saves it. It then reloads
    ''' myUserFunctionsTable so later lookups find the row and do not insert it again. It returns
    ''' False on success, and also by default after an exception. The status panel is switched off
    ''' in Finally on every path.
    ''' </summary>
    Private Function AddUserAccess(functionName As String) As Boolean
        Try
            StatusbarDataPanel(True)
            Dim t As New SqlTable(ConnectionString, "UserFunctionsTable", True, "*", "", "", True)
            Dim myRow As DataRow
            myRow = t.NewRow
            myRow("UserGroupID") = 2
            myRow("Level") = 1
            myRow("FunctionName") = functionName
            myRow("Access") = False
            t.Rows.Add(myRow)
            t.Save(True)
            myUserFunctionsTable = New SqlTable(ConnectionString, "UserFunctionsTable", True, "*", "", "", False)
            Return False
        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Function

    ''' <summary>
    ''' Checks every receipt with State zero or below, newest first. For each one it reloads the
    ''' header, rows and payments into the form-level tables and recalculates them. It logs when the
    ''' calculated total differs from the stored Total by more than 1: 100.50 against 99.00 is
    ''' logged, while a difference of 0.8 is not. The form's CashID and tables are left holding the
    ''' last receipt processed.
    ''' </summary>
    Private Sub CheckReceipts()
        Dim t As SqlTable
        Try
            StatusbarDataPanel(True)
            t = New SqlTable(ConnectionString, "CashTable", True, "*", "State<=0", "ID DESC", False)
            For Each myRow As DataRow In t.Rows
                CashID = myRow("ID")

                CashTable = New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("ID={0}", CashID), "", False)
                RowsTable = New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", CashID), "", False)
                PayTable = New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", CashID), "", False)

                SumTotalsAndRecalcPayedAmount(True)
                If ReceiptTotal(False) <> myRow("Total") And Math.Abs(ReceiptTotal(False) - myRow("Total")) > 1 Then
                    Logg(String.Format("ID={0} Calc={1} Total={2} Diff={3}", CashID, ReceiptTotal(False), myRow("Total"), (ReceiptTotal(False) - myRow("Total"))), "BelvoDex")
                End If
            Next
        Catch ex As Exception
            ' The first exception ends the whole loop. It breaks into the debugger only when one
            ' is attached; otherwise it is swallowed.
            If System.Diagnostics.Debugger.IsAttached Then
                System.Diagnostics.Debugger.Break()
            End If
        Finally
            StatusbarDataPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when a connection string exists and the FreeProc registry value is set. It logs
    ''' available memory, then runs the two DBCC commands that clear SQL Server's plan cache and its
    ''' clean buffer pool. Any failure is swallowed.
    ''' </summary>
    Private Sub SqlServerFreeProcesses()
        Try
            If ConnectionString.Length = 0 Then Exit Sub
            If Not GetRegistryValue("FreeProc", False, "Sql", "BelvoDex") Then Exit Sub
            If System.Diagnostics.Debugger.IsAttached Then Console.WriteLine("dbcc freeproccache")
            DebugLogg(String.Format("AvailablePhysicalMemory {0}", My.Computer.Info.AvailablePhysicalMemory.ToString))
            DebugLogg(String.Format("AvailableVirtualMemory {0}", My.Computer.Info.AvailableVirtualMemory.ToString))
            DebugLogg("dbcc freeproccache")
            RunSqlQuery("dbcc freeproccache")
            DebugLogg("dbcc dropcleanbuffers")
            RunSqlQuery("dbcc dropcleanbuffers")
        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Opens the meeting dialog seeded with the current wwMeetingID and copies the meeting values
    ''' back when OK is pressed. A positive ID shows the meeting number on the toolbar, enables
    ''' wwMemberCard and returns True. An ID of zero or less starts a new receipt, resets the
    ''' toolbar and returns False. Cancel starts a new receipt without changing the ww fields, and
    ''' an exception also yields False.
    ''' </summary>
    Private Function ZalneRiaOpenMeeting() As Boolean

        Try
            Dim myFrm As New frmMeeting2(wwMeetingID)
            If myFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                wwMeetingID = myFrm.MeetingID
                wwMeetingNumber = myFrm.MeetingNumber
                wwMeetingDate = myFrm.MeetingDate
                wwCoachNumber = myFrm.CoachNumber

                Me.Text = GetMyTitle()

                If wwMeetingID > 0 Then
                    UltraToolbarsManager1.Tools("wwMeeting").SharedProps.Caption = String.Format("Möte {0}", wwMeetingNumber)
                    UltraToolbarsManager1.Tools("wwMemberCard").SharedProps.Enabled = True
                    Return True
                Else
                    NewReceipt(True)
                    UltraToolbarsManager1.Tools("wwMeeting").SharedProps.Caption = "Öppna möte"
                    UltraToolbarsManager1.Tools("wwMemberCard").SharedProps.Enabled = False
                    Return False
                End If

            Else
                NewReceipt(True)
                Return False
            End If


        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Function

End Class
