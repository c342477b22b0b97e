' Wraps a COM terminal object, BPTI, in one Client class: the constructor creates it and
' subscribes a BPTIEventSink through the COM connection point. Most public methods forward a
' single call to BPTI. Results come back as sink events, which the private handlers turn into this
' class's own events and into state that callers read afterwards: Status, DisplayText, the receipt
' fields, PaymentInfo and BatchReportRows. A typical order is New, then initLan, then a Connected
' status that opens the terminal by itself, then sendAmounts, then a txnResultEvent that requests
' receipts, and then resultDataEvent calls that fill the receipt fields. ActiveTransaction, Amount
' and Decliced are shared between the command methods and the handlers, and they decide which path
' later calls take.
Imports System.Runtime.InteropServices.ComTypes

Public Class Client

    Public Class BABSException
        Inherits Exception
        Public Sub New(ByVal message As String, ByVal InnerException As Exception)
            MyBase.New(message, InnerException)
        End Sub
    End Class

    ''' <summary>
    ''' Values are passed straight to BPTI.start and compared with the txnType of txnResultEvent.
    ''' The unprefixed names are aliases with the same numbers, so Purchase and ttPurchase can be
    ''' used in place of each other.
    ''' </summary>
    Public Enum TransactionTypes
        ttNone = 0
        ttPurchase = &H1100
        ttRefund = &H1101
        ttReversal = &H1102
        ttCloseBatch = &H1106
        Purchase = ttPurchase
        Refund = ttRefund
        BatchReport = ttCloseBatch
    End Enum


    ''' <summary>
    ''' Matched against the resultType of resultDataEvent: 1 and 2 take the receipt path, 3 and 5
    ''' the batch row path, and 4, 6, 7 and 8 the terminal data path.
    ''' </summary>
    Public Enum ResultTypes
        rtCustomerReceipt = 1
        rtMerchantReceipt = 2
        rtCloseBatchResult = 3
        rtTrmConfig = 4
        rtCurrentBatch = 5
        rtTranslogDetailed = 6
        rtTranslogTotals = 7
        rtUnsentTrans = 8
        rtUndefinedResult = -1
    End Enum

    ''' <summary>
    ''' Implicit members count on from the member before them, so riAcceptanceText is 21,
    ''' riCashierSignatureText is 25 and riContactLess is 31. Inserting a member shifts every
    ''' implicit value after it, and these values must equal the item numbers that resultDataEvent
    ''' receives.
    ''' </summary>
    Public Enum ReceiptItems
        riName = 1
        riAddress
        riPostAddress
        riPhone
        riOrgNbr
        riBank
        riMerchantNbr
        riTrmId
        riTime
        riAmount
        riTotal
        riVAT
        riCashBack
        riCardNo
        riCardNoMasked
        riExpDate
        riCardProduct
        riAccountType
        riAuthInfo
        riReferenceNo
        riAcceptanceText
        riIdLine = 23
        riSignatureLine = 22
        riReversalAcceptanceText = 24
        riCashierSignatureText
        riCashierNameText
        riTxnType
        riSaveReceipt
        riCustomerEx
        riPinUsed
        riContactLess
        riPaymentCode = 36
        riAvailableOffline = 43
        rdEnd = -1
    End Enum

    ''' <summary>
    ''' Only the end marker -1 is defined; the report paths compare item with it to tell when the
    ''' last row has arrived.
    ''' </summary>
    Public Enum CloseBatchItems
        rdEnd = -1
    End Enum

    Public Enum ResultDataValues
        rdEnd = -1
    End Enum

    ''' <summary>
    ''' The first ten values equal the integers that statusChangeEvent receives and stores in Status
    ''' by a plain cast. The later names are aliases, so a Select on them matches the same numbers.
    ''' </summary>
    Public Enum StatusValues
        None = -1
        Disconnected = 0
        Connected = 1
        Opened = 2
        Closed = 3
        TransStarted = 4
        TransEnded = 5
        SocketConnected = 6
        CommThreadTerminated = 7
        CardFailure = 8
        AmountOrTransactionFailure = 9
        ' The names the till reads: a closed terminal is idle until opened again.
        Idle = Closed
        [Error] = AmountOrTransactionFailure
        Transaction = TransStarted
        AmountSent = TransStarted
        stPaid = TransEnded
        stClosed = Closed
        ' An ended transaction waits until the customer has taken out the card.
        WaitForCustomerToRemoveCard = TransEnded
    End Enum

    ''' <summary>
    ''' Released both by Dispose and by the CommThreadTerminated status handler. disconnect is the
    ''' one caller that tolerates it being Nothing, because it swallows every exception.
    ''' </summary>
    Private BPTI As BPTI.CoBpTiX2
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to the sink, and the constructor registers
    ''' the same sink with BPTI so that its callbacks reach those handlers.
    ''' </summary>
    WithEvents BPTIEvents As BPTIEventSink

    Private TerminalIP As String
    Private TerminalPort As Integer
    Private ApiCreated As Boolean = False
    ''' <summary>
    ''' Holds the type last started through BPTI.start. sendAmounts compares against it to decide
    ''' whether to restart, and statusChangeEvent resets it to ttNone on Closed, TransEnded and
    ''' CommThreadTerminated.
    ''' </summary>
    Private ActiveTransaction As TransactionTypes = TransactionTypes.ttNone
    ''' <summary>
    ''' Running sum and count of the purchase and return rows of a batch report. The declined path
    ''' emits them as a Summa row when the cash row arrives, and both paths zero them at that row.
    ''' </summary>
    Private CloseBatchSum As Decimal = 0
    Private CloseBatchCount As Integer = 0

    ''' <summary>
    ''' Set True by a 4002 result for a purchase or refund. While it is True, resultDataEvent sends
    ''' every result, receipt lines included, through the batch row path.
    ''' </summary>
    Public Decliced As Boolean = False
    ''' <summary>
    ''' Holds the last status from statusChangeEvent, cast without checking, so a value outside
    ''' StatusValues is kept as it is.
    ''' </summary>
    Public Status As StatusValues = StatusValues.None

    ''' <summary>
    ''' Inside this class Stop, NoCode and Refund are only set to True: Stop by a 4002 result,
    ''' NoCode by a signature line item and Refund by a cashier signature item.
    ''' </summary>
    Public Property [Stop] As Boolean = False

    Public Property NoCode As Boolean = False
    Public Property Refund As Boolean = False


    'no result events, but direct states. 

    Public Property DisplayText As String = ""
    ''' <summary>
    ''' Derived from the terminal display text, not from a card event; terminalDspEvent sets it.
    ''' </summary>
    Public Property CardIsInserted As Boolean = False


    'dataEvents
    Public Property Acquirer As String = ""
    Public Property StoreNumber As String = ""
    Public Property TermiId As String = ""
    ''' <summary>
    ''' Filled from the terminal id receipt item by implicit conversion, so that item must be
    ''' numeric.
    ''' </summary>
    Public Property TerminalId As Long = 0

    Public Property CreatedDateTime As Date = Nothing
    Public Property PurchaseType As String = ""
    ''' <summary>
    ''' Written by sendAmounts from the caller's text and again by the amount receipt item.
    ''' sendAmounts treats a value above zero as an amount already sent, which forces a restart.
    ''' </summary>
    Public Property Amount As Decimal = 0
    Public Property Vat As Decimal = 0
    Public Property MaskedNumber As String = ""
    Public Property CardType As String = ""
    Public Property PaymentInfo As String = ""
    Public Property RRN As String = ""
    Public Property AID As String = ""
    Public Property TVR As String = ""
    Public Property TSI As String = ""
    Public Property VerificationMethod As Integer = 1

    Public Property Company As String = ""
    Public Property Address As String = ""
    Public Property ZipcodeCity As String = ""
    Public Property Phone As String = ""
    Public Property CorporateNumber As String = ""
    Public Property PaymentCode As String = ""

    ''' <summary>
    ''' Holds the track2 text passed in by cardDataEvent.
    ''' </summary>
    Public Property CardNumberAlias As String = ""
    Public Property MaskedPAN As String = ""

    Public Const DefaultMessage As String = "EJ ANSLUTEN"

    ''' <summary>
    ''' True after sendAmounts passes a positive amount to BPTI. It is set back to False by end, by
    ''' a 4002 result and by a restart in sendAmounts.
    ''' </summary>
    Public Property AmountSent As Boolean = False

    ''' <summary>
    ''' Created when the first report row arrives and shared by every report kind, so rows from
    ''' different reports build up in it until a caller resets it.
    ''' </summary>
    Public BatchReportRows As ArrayList = Nothing

    Public Event ClearCard()
    Public Event Display(ByVal text As String)
    Public Event Disconnected()
    Public Event NewReceipt()
    Public Event SaveReceipt()
    Public Event TerminalCloseBatchPrint()
    Public Event Message(ByVal text As String)
    Public Event TransactionCancelled()
    Public Event ToHighWidrawl()
    Public Event ExceptionEvent(ByVal text As String, ByVal code As Integer)
    Public Event ReverseLastReceipt(ByVal receiptId As Long)
    Public Property ReverseReceiptId As Long

    Public Event infoEvent(ByVal text As String)
    Public Event ReferralNeededEvent(ByVal message As String)
    ''' <summary>
    ''' With ByRef parameters in these events, handlers can change the strings. terminalDspEvent
    ''' builds its display text from the rows after raising, so such changes reach Display.
    ''' </summary>
    Public Event terminalDspEvent(ByRef row1 As String, ByRef row2 As String, ByRef row3 As String, ByRef row4 As String)
    Public Event lppCmdFailedEvent(ByVal cmd As Integer, ByVal code As Integer, ByRef text As String)
    Public Event txnResultEvent(ByVal txnType As Integer, ByVal resultCode As Integer, ByRef text As String, ByRef clearingCompany As String)
    Public Event statusChangeEvent(ByVal newStatus As Integer)
    Public Event resultDataEvent(ByVal resultType As Integer, ByVal item As Integer, ByVal description As String, ByVal value As String)
    Public Event BatchDataEvent(ByVal item As Integer, ByVal text As String, ByVal data As String)

    Public Event TerminalDataEvent(ByVal resultType As Integer, ByVal item As Integer, ByVal text As String, ByVal data As String)
    Public Event ReceiptEvent(ByVal resultType As Integer, ByVal item As ReceiptItems, ByVal text As String, ByVal data As String)


    ''' <summary>
    ''' Subscribing the sink through IConnectionPointContainer and IConnectionPoint.Advise is what
    ''' routes BPTI's callbacks to the Handles methods. No connection to the terminal is made until
    ''' initLan.
    ''' </summary>
    Public Sub New(terminalIP As String, Optional ByVal terminalPort As Integer = 2000)

        Me.TerminalIP = terminalIP
        Me.TerminalPort = terminalPort

        BPTI = New BPTI.CoBpTiX2
        BPTIEvents = New BPTIEventSink

        Dim connectionPointContainer As IConnectionPointContainer = BPTI
        Dim connectionPoint As IConnectionPoint
        connectionPointContainer.FindConnectionPoint(GetType(BPTI.ICoBpTiX2Events).GUID, connectionPoint)

        Dim cookie As Integer
        connectionPoint.Advise(BPTIEvents, cookie)
        ApiCreated = True

    End Sub

    ''' <summary>
    ''' Connects to the address and port given to New. The Connected status that follows makes
    ''' statusChangeEvent call open without any further call.
    ''' </summary>
    Public Sub initLan()
        RaiseEvent infoEvent(String.Format("Initilizing terminal at IP {0}", TerminalIP))
        BPTI.initLan(TerminalIP, TerminalPort)
    End Sub


    Public Sub Dispose()
        ' Closes unless the last reported status was Closed or the terminal object is already
        ' released. Afterwards BPTI is Nothing and every member that uses it throws.
        If Not (Status = StatusValues.Closed) AndAlso BPTI IsNot Nothing Then close()
        BPTI = Nothing
    End Sub


    ''' <summary>
    ''' Every exception is swallowed, so calling this after BPTI has been released has no visible
    ''' effect.
    ''' </summary>
    Public Sub disconnect()
        Try
            BPTI.disconnect()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub open()
        BPTI.open()
    End Sub


    ''' <summary>
    ''' An empty code sends the fixed code "9999", and the code "0" ends the transaction instead of
    ''' sending a code. A code of Nothing throws on Length.
    ''' </summary>
    Public Sub sendApprovalCode(ByVal code As String)

        If code.Length = 0 Then
            BPTI.sendApprovalCode("9999")
        ElseIf code = "0" Then
            BPTI.endTransaction()
        Else
            BPTI.sendApprovalCode(code)
        End If

    End Sub

    Public Sub close()
        BPTI.close()
    End Sub

    ''' <summary>
    ''' Runs the start step for a purchase with a zero amount. Because the amount is not above zero,
    ''' no amount is sent.
    ''' </summary>
    Public Sub sendAmounts()
        sendAmounts(TransactionTypes.ttPurchase, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' First decides whether to call BPTI.start. With no active transaction it starts one, and with
    ''' a different type it starts that type. With the same type it restarts only if an amount above
    ''' zero is already recorded, and it first ends a started transaction and waits two seconds. It
    ''' then reads the amount in the current culture and, only if it is above zero, sends amount,
    ''' VAT and cash back in hundredths. Example: a first purchase of "125" starts ttPurchase, sets
    ''' Amount to 125 and sends 12500, 0 and 0; a second purchase call then restarts before sending.
    ''' </summary>
    Public Sub sendAmounts(ByVal transactionType As TransactionTypes,
                           ByVal stringAmount As String,
                           Optional ByVal vat As String = "",
                           Optional ByVal cashBack As String = "")

        If Me.ActiveTransaction = TransactionTypes.ttNone Then
            BPTI.start(transactionType)
            Me.ActiveTransaction = transactionType
        ElseIf Not (Me.ActiveTransaction = transactionType) Then
            If Debugger.IsAttached Then RaiseEvent Display(".end() - .start()")

            BPTI.start(transactionType)
            Me.ActiveTransaction = transactionType
        ElseIf Me.Amount > 0 Then
            If Debugger.IsAttached Then RaiseEvent Display(".end() - .start()")

            ' end is sent only when the last reported status is a started transaction; otherwise
            ' the restart goes straight to start.
            If Me.Status = StatusValues.TransStarted Then
                BPTI.end()
                System.Threading.Thread.Sleep(2000)
            End If

            Me.AmountSent = False

            BPTI.start(transactionType)
            Me.ActiveTransaction = transactionType
            Me.Amount = 0
        End If

        ' Empty texts become "0" so that the Decimal conversions below do not fail on them;
        ' Nothing still throws on Length.
        If stringAmount.Length = 0 Then stringAmount = "0"
        If vat.Length = 0 Then vat = "0"
        If cashBack.Length = 0 Then cashBack = "0"

        Me.Amount = CType(stringAmount, Decimal)

        ' A zero or negative amount sends nothing and leaves AmountSent as it was, which is how
        ' the parameterless overload only starts a transaction.
        If Me.Amount > 0 Then
            If Debugger.IsAttached Then RaiseEvent Display(".sendAmounts()")

            BPTI.sendAmounts(FormatTerminalAmount(stringAmount),
                             FormatTerminalAmount(vat),
                             FormatTerminalAmount(cashBack))
            Me.AmountSent = True


        End If
    End Sub


    ''' <summary>
    ''' The amount is read as a Decimal in the current culture, as sendAmounts reads Amount, and
    ''' sent in hundredths: "125,50" gives 12550 and "125" gives 12500 under a Swedish culture.
    ''' Non-numeric text, or hundredths above 2147483647, throws.
    ''' </summary>
    Private Function FormatTerminalAmount(amount As String) As Integer
        Return CType(CType(amount, Decimal) * 100, Integer)
    End Function


    Public Sub sendCardData()
        BPTI.sendCardData(String.Empty, String.Empty, String.Empty)
    End Sub

    Public Sub merchantReceipt()
        BPTI.merchantReceipt()
    End Sub

    ''' <summary>
    ''' The receipt id is kept until txnResultEvent reports a ttReversal result and raises
    ''' ReverseLastReceipt with it. A second Reversal before that result overwrites the id.
    ''' </summary>
    Public Sub Reversal(ByVal receiptId As Long)
        ReverseReceiptId = receiptId
        BPTI.cancel()
    End Sub

    ''' <summary>
    ''' ActiveTransaction is left for the TransEnded or Closed status to reset, so a sendAmounts
    ''' before that status still sees the old type and Amount.
    ''' </summary>
    Public Sub [end]()
        BPTI.end()
        Me.AmountSent = False
    End Sub

    Public Sub customerReceipt()
        BPTI.customerReceipt()
    End Sub

    Public Sub terminalConfig()
        BPTI.terminalConfig()
    End Sub

    Public Sub currentBatch()
        BPTI.currentBatch()
    End Sub

    Public Sub DetailsByNumber(ByVal number As Integer)
        BPTI.transLogByNbr(11, number) '11=details, 12=totals
    End Sub

    Public Sub TotalByNumber(ByVal number As Integer)
        BPTI.transLogByNbr(12, number) '11=details, 12=totals
    End Sub

    Public Sub DetailsByDate(ByVal fromDate As String, toDate As String)
        BPTI.transLogByPeriod(21, fromDate, toDate) '21=details, 22=totals
    End Sub

    Public Sub TotalsByDate(ByVal fromDate As String, ByVal toDate As String)
        BPTI.transLogByPeriod(22, fromDate, toDate) '21=details, 22=totals
    End Sub

    Public Sub testHostConnection()
        BPTI.testHostConnection()
    End Sub

    Public Sub changeLanguage()
        BPTI.changeLanguage()
    End Sub

    Public Sub unsentTransactions()
        BPTI.unsentTransactions()
    End Sub

    ''' <summary>
    ''' Handles a finished command by its type first and then by its result code. A reversal, or a
    ''' successful purchase or refund, asks BPTI for both receipts, and their lines then arrive
    ''' through resultDataEvent. A close batch always asks for the batch report. Listeners then get
    ''' the result with resultCode as it may have been changed below.
    ''' </summary>
    Public Sub apiSink2_txnResultEvent(ByVal txnType As Integer, ByVal resultCode As Integer, ByRef text As String, ByRef clearingCompany As String) Handles BPTIEvents.txnResultEvent

        RaiseEvent infoEvent(String.Format("BPTIEvents.txnResultEvent txtType:{0} resultCode:{1} text:{2} clearingCompany:{3}", txnType, resultCode, text, clearingCompany))

        If txnType = TransactionTypes.ttReversal Then
            RaiseEvent ReverseLastReceipt(ReverseReceiptId)
            RaiseEvent Message(text)

            BPTI.merchantReceipt()
            BPTI.customerReceipt()

        ElseIf txnType = TransactionTypes.ttPurchase Or _
              txnType = &HFA0 And resultCode = 0 And text.ToUpper = "KÖP GODKÄNT" Then
            If resultCode = 0 Then
                BPTI.merchantReceipt()
                BPTI.customerReceipt()

            ElseIf resultCode = 4002 Then
                [Stop] = True
                Decliced = True
                BPTI.customerReceipt()
                RaiseEvent TransactionCancelled()

            Else
                RaiseEvent ClearCard()
                RaiseEvent Message(text)
            End If

        ElseIf txnType = TransactionTypes.ttRefund Then
            If resultCode = 0 Then
                BPTI.merchantReceipt()
                BPTI.customerReceipt()

            ElseIf resultCode = 4002 Then
                [Stop] = True
                Decliced = True
                BPTI.customerReceipt()
                RaiseEvent TransactionCancelled()

            Else
                RaiseEvent ClearCard()
                RaiseEvent Message(text)
            End If

        ElseIf txnType = TransactionTypes.ttCloseBatch Then

            ' The batch report is requested before the code is checked, so its rows arrive even
            ' when the close batch failed.
            BPTI.batchReport()

            If resultCode = 0 Then
            ElseIf resultCode = 4002 Then
                RaiseEvent Display("Inga transaktioner i kortterminal")
                ' Resetting to 0 keeps the shared 4002 handling below from ending a transaction,
                ' and listeners of txnResultEvent see success for an empty batch.
                resultCode = 0
            ElseIf resultCode = 4003 Then
                RaiseEvent Message("Felavstämning mellan bank och terminal. Kontakta Verifone/Babs PayLink.")
            End If

        ElseIf txnType = &H0 Then
            RaiseEvent Message(text)
        End If


        ' Runs for every type. A 4002 that reaches this point clears the card and ends the
        ' transaction; a close batch 4002 never gets here because of the reset above. Any 4003
        ' raises its message whatever the type.
        Select Case resultCode
            Case 4002
                RaiseEvent ClearCard()
                BPTI.end()
                Me.AmountSent = False

            Case 4003 '"Felavstämning mellan bank och terminal. Kontakta Verifone/Babs PayLink."
                RaiseEvent Message("Felavstämning mellan bank och terminal. Kontakta Verifone/Babs PayLink.")

        End Select


        RaiseEvent txnResultEvent(txnType, resultCode, text, clearingCompany)
    End Sub

    ''' <summary>
    ''' Stores track2 when the terminal supplies it. If the current user's registry value "bonus
    ''' usage" is 1, it also asks BPTI for a bonus validation. A missing value reads as the default
    ''' 0, which skips the validation. The log line replaces the card number and track2 with
    ''' asterisks.
    ''' </summary>
    Private Sub BPTIEvents_cardDataEvent(ByRef text As String, ByRef cardNo As String, ByRef expDate As String, ByRef track2 As String) Handles BPTIEvents.cardDataEvent
        If track2.Length > 0 Then
            Me.CardNumberAlias = track2
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "bonus usage", 0) = 1 Then
                BPTI.bonusValidation(0, "")
            End If
        End If

        RaiseEvent infoEvent(String.Format("BPTIEvents.cardDataEvent text:{0} cardNo:{1} expDate:{2} track2:{3}", text, "****", expDate, "****"))
    End Sub


    Private Sub BPTIEvents_exceptionEvent(ByRef text As String, ByVal code As Integer) Handles BPTIEvents.exceptionEvent
        RaiseEvent ExceptionEvent(text, code)
    End Sub


    Private Sub BPTIEvents_infoEvent(ByRef text As String) Handles BPTIEvents.infoEvent
        RaiseEvent infoEvent(String.Format("BPTIEvents.infoEvent text:{0}", text))
    End Sub


    Private Sub BPTIEvents_lppCmdFailedEvent(ByVal cmd As Integer, ByVal code As Integer, ByRef text As String) Handles BPTIEvents.lppCmdFailedEvent

        RaiseEvent infoEvent(String.Format("BPTIEvents.lppCmdFailedEvent cmd:{0} code:{1} text:{2}", cmd, code, text))


        Dim codeGroup As Integer

        If code = 3003 Then
            RaiseEvent ToHighWidrawl()
        End If

        ' Codes strictly between 2000 and 3000 group to 2000, and codes strictly between 3000 and
        ' 4000 group to 3000; other codes keep their own value. Examples: 2105 gives the card
        ' error message, 3003 raises ToHighWidrawl above and then ClearCard, and 1011 asks on the
        ' display for a day close. The raw code always reaches lppCmdFailedEvent.
        If code > 2000 And code < 3000 Then
            codeGroup = 2000
        ElseIf code > 3000 And code < 4000 Then
            codeGroup = 3000
        Else
            codeGroup = code
        End If


        Select Case codeGroup
            Case 1011
                RaiseEvent Display("Du måste göra dagsavslut i kortterminalen innan ny försäljning påbörjas!")
            Case 2000
                RaiseEvent Message("Fel på kortet! Be kunden prova ett annat kort.")
            Case 3000
                RaiseEvent ClearCard()
        End Select

        RaiseEvent lppCmdFailedEvent(cmd, code, text)
    End Sub

    Private Sub BPTIEvents_referralEvent(ByRef text As String) Handles BPTIEvents.referralEvent
        RaiseEvent infoEvent(String.Format("BPTIEvents.referralEvent text:{0}", text))
        RaiseEvent ReferralNeededEvent(text)
    End Sub

    ''' <summary>
    ''' While Decliced is True, every row goes through the batch row path; otherwise resultType
    ''' picks receipt parsing, batch rows or terminal data rows. Each row saved to BatchReportRows
    ''' holds three semicolon-separated fields, because ";" is appended when value contains none.
    ''' For example, description "Kort" with value "123" gives "Kort;123;", value "a;b" alone gives
    ''' "a;b;" and value "x" alone gives "x;;". Each path raises its own event, and outside the
    ''' declined path resultDataEvent is raised as well.
    ''' </summary>
    Public Sub apiSink_resultDataEvent(ByVal resultType As Integer, ByVal item As Integer, ByRef description As String, ByRef value As String) Handles BPTIEvents.resultDataEvent
        RaiseEvent infoEvent(String.Format("BPTIEvents.resultDataEvent resultType:{0} item:{1} description:{2} value:{3}", resultType, item, description, value))

        If Decliced Then
            Dim line As String = String.Empty
            If description IsNot Nothing Then
                ' The cash row closes the running totals: it is stored as a Summa row with count
                ' then sum in the current culture, and both totals are zeroed. Returns subtract
                ' from the sum but add to the count. Example: Köp "3;450,00" then Returer
                ' "1;50,00" under a Swedish culture give a Summa row with count 4 and sum 400.
                If description.Contains("Varav kontant") Then
                    line = String.Format("Summa;{1:#0.};{0:#00.00}",
                                         Me.CloseBatchSum,
                                         Me.CloseBatchCount)
                    Me.CloseBatchSum = 0
                    Me.CloseBatchCount = 0
                ElseIf description.Contains("Köp") Then
                    line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                    Me.CloseBatchSum += CDbl(value.Substring(value.IndexOf(";") + 1))
                    Me.CloseBatchCount += CDbl(value.Substring(0, value.IndexOf(";")))
                ElseIf description.Contains("Returer") Then
                    line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                    Me.CloseBatchSum -= CDbl(value.Substring(value.IndexOf(";") + 1))
                    Me.CloseBatchCount += CDbl(value.Substring(0, value.IndexOf(";")))
                Else
                    line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                End If
            Else
                If value IsNot Nothing Then
                    line = value & ";" & IIf(value.IndexOf(";") > -1, "", ";")
                End If
            End If

            If Me.BatchReportRows Is Nothing Then Me.BatchReportRows = New ArrayList()
            If value IsNot Nothing Then Me.BatchReportRows.Add(line)

            ' rdEnd marks the last row, so listeners can print BatchReportRows once it is
            ' complete.
            Select Case item
                Case CloseBatchItems.rdEnd
                    RaiseEvent TerminalCloseBatchPrint()
            End Select

            RaiseEvent BatchDataEvent(item, description, value)

        Else
            Select Case resultType

                Case ResultTypes.rtCustomerReceipt, ResultTypes.rtMerchantReceipt
                    Dim text As String
                    If description = "" Then
                        text = value
                    Else
                        text = description & value
                    End If

                    If System.Diagnostics.Debugger.IsAttached And item.ToString.Contains("****") Then Stop

                    ' Each item number updates at most one field. Items not listed fall to Case
                    ' Else, which recognises the TVR, TSI and AID lines only by their trimmed
                    ' description.
                    Select Case item
                        Case ReceiptItems.riBank
                            Me.Acquirer = value
                        Case ReceiptItems.riMerchantNbr
                            text = Nothing
                            Me.StoreNumber = value
                        Case ReceiptItems.riTrmId
                            text = Nothing
                            Me.TermiId = value
                            ' Implicit conversion from the text, so a non-numeric terminal id
                            ' throws out of the handler. A riTime value that is not a date in the
                            ' current culture does the same.
                            Me.TerminalId = value
                        Case ReceiptItems.riTime
                            Me.CreatedDateTime = value
                        Case ReceiptItems.riTxnType
                            Me.PurchaseType = value
                        Case ReceiptItems.riAmount
                            text = Nothing
                            Try
                                ' Commas become dots and the text is parsed with the invariant
                                ' culture, so "125,50" gives 125.50. "1.250,50" becomes "1.250.50"
                                ' and fails, and because the error is swallowed, Amount stays
                                ' unchanged.
                                Me.Amount = Decimal.Parse(value.Replace(",", "."), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture)
                            Catch ex As Exception
                            End Try
                        Case ReceiptItems.riVAT
                            text = Nothing
                            Try
                                Me.Vat = Decimal.Parse(value.Replace(",", "."), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture)
                            Catch ex As Exception
                            End Try
                        Case ReceiptItems.riTotal
                            text = Nothing
                        Case ReceiptItems.riCardNoMasked
                            text = Nothing
                        Case ReceiptItems.riCardProduct
                            text = Nothing
                            Me.CardType = value
                        Case ReceiptItems.riAuthInfo
                            ' PaymentInfo gathers several items into one multi-line text without
                            ' repeats. Authorisation lines, the payment code and the offline line
                            ' are appended, while account type, PIN and contactless lines are put
                            ' in front. A value already contained anywhere in the text is skipped.
                            If Me.PaymentInfo.Length = 0 Then
                                Me.PaymentInfo = value
                            ElseIf Me.PaymentInfo.Contains(value) Then
                            Else
                                Me.PaymentInfo = Me.PaymentInfo & vbCrLf & value
                            End If
                            text = Nothing
                        Case ReceiptItems.riReferenceNo
                            Me.RRN = value
                        Case ReceiptItems.riAccountType
                            If Me.PaymentInfo.Length = 0 Then
                                Me.PaymentInfo = value
                            ElseIf Me.PaymentInfo.Contains(value) Then
                            Else
                                Me.PaymentInfo = value & vbCrLf & Me.PaymentInfo
                            End If
                            text = Nothing
                        Case ReceiptItems.riPinUsed
                            If Me.PaymentInfo.Length = 0 Then
                                Me.PaymentInfo = value
                            ElseIf Me.PaymentInfo.Contains(value) Then
                            Else
                                Me.PaymentInfo = value & vbCrLf & Me.PaymentInfo
                            End If
                            text = Nothing
                        Case ReceiptItems.riCashBack
                            text = Nothing
                        Case ReceiptItems.riAcceptanceText
                            text = "Godkännes för debitering av mitt konto"
                        Case ReceiptItems.riReversalAcceptanceText
                            text = Nothing
                        Case ReceiptItems.riCashierNameText
                            text = Nothing
                        Case ReceiptItems.riCashierSignatureText
                            text = Nothing
                            Me.Refund = True
                        Case ReceiptItems.riIdLine
                            text = Nothing
                        Case ReceiptItems.riSignatureLine
                            text = Nothing
                            Me.NoCode = True
                        Case ReceiptItems.riName
                            Me.Company = value
                            text = Nothing
                        Case ReceiptItems.riOrgNbr
                            Me.CorporateNumber = value
                            text = Nothing
                        Case ReceiptItems.riPhone
                            Me.Phone = value
                            text = Nothing
                        Case ReceiptItems.riPostAddress
                            Me.ZipcodeCity = value
                            text = Nothing
                        Case ReceiptItems.riAddress
                            Me.Address = value
                            text = Nothing
                        Case ReceiptItems.riCardNo
                            Me.MaskedNumber = value
                            text = Nothing
                        Case ReceiptItems.riCustomerEx
                            text = Nothing
                        Case ReceiptItems.riSaveReceipt
                            text = Nothing
                        Case ReceiptItems.riExpDate
                            text = Nothing
                        Case ReceiptItems.riContactLess
                            If Me.PaymentInfo.Length = 0 Then
                                Me.PaymentInfo = value
                            ElseIf Me.PaymentInfo.Contains(value) Then
                            Else
                                Me.PaymentInfo = value & vbCrLf & Me.PaymentInfo
                            End If
                        Case ReceiptItems.riPaymentCode
                            Me.PaymentCode = value
                            ' Only one payment code line is kept: once any "Betalkod: " text is
                            ' present, later codes update PaymentCode but not PaymentInfo.
                            If Me.PaymentInfo.Length = 0 Then
                                Me.PaymentInfo = "Betalkod: " & value
                            ElseIf Me.PaymentInfo.Contains("Betalkod: ") Then
                            Else
                                Me.PaymentInfo = Me.PaymentInfo & vbCrLf & "Betalkod: " & value
                            End If
                            text = Nothing
                        Case ReceiptItems.riAvailableOffline
                            ' Shortened before the duplicate check, so the check compares the
                            ' shortened form.
                            value = value.Replace("Tillgängligt offline:", "Tillg. offline:")
                            If Me.PaymentInfo.Length = 0 Then
                                Me.PaymentInfo = value
                            ElseIf Me.PaymentInfo.Contains(value) Then
                            Else
                                Me.PaymentInfo = Me.PaymentInfo & vbCrLf & value
                            End If

                        Case Else
                            If description IsNot Nothing Then
                                Select Case description.Trim
                                    Case "TVR:"
                                        Me.TVR = value
                                    Case "TSI:"
                                        Me.TSI = value
                                    Case "AID:"
                                        Me.AID = value
                                End Select
                            End If

                    End Select

                    ' Only the end of a customer receipt raises SaveReceipt; the end of a merchant
                    ' receipt raises only the events below.
                    If resultType = ResultTypes.rtCustomerReceipt Then
                        If item = ReceiptItems.rdEnd Then
                            RaiseEvent SaveReceipt()
                        End If
                    End If

                    RaiseEvent ReceiptEvent(resultType, item, description, value)


                ' Totals are counted as in the declined path, but this path does not emit them as
                ' a Summa row.
                Case ResultTypes.rtCloseBatchResult, ResultTypes.rtCurrentBatch
                    Dim line As String = String.Empty
                    If description IsNot Nothing Then
                        ' The cash line adds an empty row here and restarts the totals.
                        If description.Contains("Varav kontant") Then
                            Me.CloseBatchSum = 0
                            Me.CloseBatchCount = 0
                        ElseIf description.Contains("Köp") Then
                            line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                            Me.CloseBatchSum += CDbl(value.Substring(value.IndexOf(";") + 1))
                            Me.CloseBatchCount += CDbl(value.Substring(0, value.IndexOf(";")))
                        ElseIf description.Contains("Returer") Then
                            line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                            Me.CloseBatchSum -= CDbl(value.Substring(value.IndexOf(";") + 1))
                            Me.CloseBatchCount += CDbl(value.Substring(0, value.IndexOf(";")))
                        Else
                            line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                        End If
                    Else
                        line = value & ";" & IIf(value.IndexOf(";") > -1, "", ";")
                    End If

                    If Me.BatchReportRows Is Nothing Then Me.BatchReportRows = New ArrayList()
                    If value IsNot Nothing Then Me.BatchReportRows.Add(line)

                    Select Case item
                        Case CloseBatchItems.rdEnd
                            RaiseEvent TerminalCloseBatchPrint()
                    End Select

                    RaiseEvent BatchDataEvent(item, description, value)

                ' Config and transaction log rows are stored like batch rows and also raise
                ' TerminalCloseBatchPrint at rdEnd, but they go out through TerminalDataEvent
                ' instead of BatchDataEvent.
                Case ResultTypes.rtTrmConfig, ResultTypes.rtTranslogDetailed, ResultTypes.rtTranslogTotals, ResultTypes.rtUnsentTrans
                    Dim text As String
                    If description = "" Then
                        text = value
                    Else
                        text = description & value
                    End If

                    Dim line As String = String.Empty
                    If description IsNot Nothing Then
                        line = description & ";" & value & IIf(value.IndexOf(";") > -1, "", ";")
                    Else
                        If value IsNot Nothing Then
                            line = value & ";" & IIf(value.IndexOf(";") > -1, "", ";")
                        End If
                    End If

                    If Me.BatchReportRows Is Nothing Then Me.BatchReportRows = New ArrayList()
                    If value IsNot Nothing Then Me.BatchReportRows.Add(line)

                    Select Case item
                        Case CloseBatchItems.rdEnd
                            RaiseEvent TerminalCloseBatchPrint()
                    End Select

                    RaiseEvent TerminalDataEvent(resultType, item, description, value)

            End Select

            RaiseEvent resultDataEvent(resultType, item, description, value)
        End If

    End Sub

    ''' <summary>
    ''' Acts before storing the status. A terminated comm thread releases BPTI through a late-bound
    ''' Dispose and raises Disconnected; if Dispose throws, BPTI is kept and only an info line is
    ''' raised. A Connected status opens the terminal at once.
    ''' </summary>
    Private Sub BPTIEvents_statusChangeEvent(ByVal newStatus As Integer) Handles BPTIEvents.statusChangeEvent
        RaiseEvent infoEvent(String.Format("BPTIEvents.statusChangeEvent newStatus:{0}", newStatus))

        Select Case newStatus
            Case StatusValues.CommThreadTerminated
                Try
                    CObj(BPTI).Dispose()
                    BPTI = Nothing
                    RaiseEvent Disconnected()
                Catch ex As Exception
                    RaiseEvent infoEvent("BPTIEvents.statusChangeEvent: CommThreadTerminated")
                End Try
            Case StatusValues.Connected
                BPTI.open()
        End Select


        Me.Status = CType(newStatus, StatusValues)

        RaiseEvent statusChangeEvent(newStatus)

        Dim text As String = ""

        ' Picks a log text and resets ActiveTransaction on Closed, TransEnded and
        ' CommThreadTerminated, so the next sendAmounts starts a fresh transaction.
        Select Case newStatus
            Case StatusValues.Connected
                text = "ansluten och klar"

            Case StatusValues.Closed
                text = "Stängd"
                Me.ActiveTransaction = TransactionTypes.ttNone

            Case StatusValues.Opened
                text = "Öppnad"

            Case StatusValues.SocketConnected
                text = "Ansluten"

            Case StatusValues.TransStarted
                text = "Transaktion startad"

            Case StatusValues.TransEnded
                text = "Transaktion avslutad"
                Me.ActiveTransaction = TransactionTypes.ttNone

            Case StatusValues.CommThreadTerminated
                text = "Kommunikations service stoppad"
                Me.ActiveTransaction = TransactionTypes.ttNone

            Case StatusValues.Disconnected
                ' Disconnected is raised here and also after a successful release on
                ' CommThreadTerminated, so listeners get it for both statuses.
                RaiseEvent Disconnected()

            Case StatusValues.CardFailure
                text = "Fel på kortet!"

        End Select

        RaiseEvent infoEvent(String.Format("BPTIEvents.statusChangeEvent newStatus:{0} text:{1}", newStatus.ToString, text))
    End Sub


    ''' <summary>
    ''' Row four is logged and forwarded but left out of DisplayText. CardIsInserted follows from
    ''' keywords in the upper-cased text of rows one to three. If those three rows are blank,
    ''' DisplayText and CardIsInserted stay as they were and no Display is raised.
    ''' </summary>
    Public Sub BPTIEvents_terminalDspEvent(ByRef row1 As String, ByRef row2 As String, ByRef row3 As String, ByRef row4 As String) Handles BPTIEvents.terminalDspEvent
        RaiseEvent infoEvent(String.Format("BPTIEvents.terminalDspEvent row1:{0} row2:{1} row3:{2} row4:{3}", _
                                           row1.Trim, row2.Trim, row3.Trim, row4.Trim))
        RaiseEvent terminalDspEvent(row1, row2, row3, row4)

        Dim text As String = String.Format("{0} {1} {2}", row1, row2, row3).Trim
        If text.Length = 0 Then
            'skip
        Else
            Me.DisplayText = text
            If Me.DisplayText.ToUpper.Contains("GODKÄNT") Or Me.DisplayText.ToUpper.Contains("KOD") _
                Or Me.DisplayText.ToUpper.Contains("AVVAKTA") Or Me.DisplayText.ToUpper.Contains("VÄNLIGEN") _
                Or Me.DisplayText.ToUpper.Contains("KONTAKTLÖS") Then
                Me.CardIsInserted = True
            Else
                Me.CardIsInserted = False
            End If

            RaiseEvent Display(text)
        End If
    End Sub


End Class
