' Stands in for BPTI, the COM library (CoBpTiX2 with its ICoBpTiX2Events connection point) that drives a
' Babs/Verifone Xenta card terminal over the LAN. The terminal is a device, not to be had here: this class
' plays the terminal itself. Commands are queued and answered in order on the terminal's own thread, through
' the events a real terminal raises (status changes, display rows, transaction results, receipt and report
' rows). The card shown to it is PresentedCard: a purchase above its available amount is declined, and a
' cardholder who presses Stop cancels. Approved purchases and refunds go into the open batch, which a close
' batch settles and empties.
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Threading

<ComVisible(True), Guid("6C3B3C41-8E4B-4E0A-9D3B-3F1E5B7B2A01")>
Public Interface ICoBpTiX2Events
    Sub txnResultEvent(ByVal txnType As Integer, ByVal resultCode As Integer, ByRef text As String, ByRef clearingCompany As String)
    Sub cardDataEvent(ByRef text As String, ByRef cardNo As String, ByRef expDate As String, ByRef track2 As String)
    Sub exceptionEvent(ByRef text As String, ByVal code As Integer)
    Sub infoEvent(ByRef text As String)
    Sub lppCmdFailedEvent(ByVal cmd As Integer, ByVal code As Integer, ByRef text As String)
    Sub referralEvent(ByRef text As String)
    Sub resultDataEvent(ByVal resultType As Integer, ByVal item As Integer, ByRef description As String, ByRef value As String)
    Sub statusChangeEvent(ByVal newStatus As Integer)
    Sub terminalDspEvent(ByRef row1 As String, ByRef row2 As String, ByRef row3 As String, ByRef row4 As String)
End Interface

''' <summary>The card the cardholder shows the terminal.</summary>
Public Class PresentedCard
    Public Shared Property Pan As String = "4761739001010010"
    Public Shared Property Product As String = "VISA"
    Public Shared Property AvailableAmount As Decimal = 100000D
    Public Shared Property PressesStop As Boolean = False
End Class

Public Class CoBpTiX2
    Implements IConnectionPointContainer, IConnectionPoint

    ' The terminal's status, transaction, result and item codes.
    Private Const stDisconnected As Integer = 0, stConnected As Integer = 1, stOpened As Integer = 2, stClosed As Integer = 3
    Private Const stTransStarted As Integer = 4, stTransEnded As Integer = 5, stSocketConnected As Integer = 6
    Private Const ttPurchase As Integer = &H1100, ttRefund As Integer = &H1101, ttReversal As Integer = &H1102, ttCloseBatch As Integer = &H1106
    Private Const rcOk As Integer = 0, rcDeclined As Integer = 4001, rcCancelled As Integer = 4002, rcNotOpen As Integer = 1010
    Private Const rtCustomerReceipt As Integer = 1, rtMerchantReceipt As Integer = 2, rtCloseBatchResult As Integer = 3, rtTrmConfig As Integer = 4
    Private Const rtCurrentBatch As Integer = 5, rtTranslogDetailed As Integer = 6, rtTranslogTotals As Integer = 7, rtUnsentTrans As Integer = 8
    Private Const riName As Integer = 1, riAddress As Integer = 2, riPostAddress As Integer = 3, riOrgNbr As Integer = 5, riBank As Integer = 6
    Private Const riMerchantNbr As Integer = 7, riTrmId As Integer = 8, riTime As Integer = 9, riAmount As Integer = 10, riVAT As Integer = 12
    Private Const riCardNo As Integer = 14, riCardProduct As Integer = 17, riAuthInfo As Integer = 19, riReferenceNo As Integer = 20
    Private Const riTxnType As Integer = 27, riSaveReceipt As Integer = 28, riPinUsed As Integer = 30, rdEnd As Integer = -1

    Private Const MerchantName As String = "TESTBUTIKEN", MerchantNumber As String = "1234567", TerminalNumber As String = "12345678"
    Private Const Acquirer As String = "BABS"

    Private Class Transaction
        Public Number As Integer
        Public Type As Integer
        Public Amount As Decimal
        Public Vat As Decimal
        Public Time As Date
        Public MaskedPan As String
        Public Product As String
        Public AuthCode As String
        Public Reversed As Boolean
    End Class

    Private ReadOnly mySinks As New Dictionary(Of Integer, ICoBpTiX2Events)
    Private myNextCookie As Integer = 1
    Private ReadOnly myCommands As New BlockingCollection(Of Action)
    Private ReadOnly myWorker As Thread
    Private ReadOnly mySv As CultureInfo = CultureInfo.GetCultureInfo("sv-SE")

    Private myConnected As Boolean = False
    Private myOpened As Boolean = False
    Private myTransactionType As Integer = 0
    Private myVat As Decimal = 0
    Private myEnglish As Boolean = False
    Private myNextNumber As Integer = 1
    Private myLast As Transaction = Nothing
    Private ReadOnly myBatch As New List(Of Transaction)
    Private ReadOnly myLog As New List(Of Transaction)
    Private myClosedBatch As New List(Of Transaction)

    Public Sub New()
        myWorker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "Xenta terminal"}
        myWorker.Start()
    End Sub

    Private Sub Run()
        For Each command As Action In myCommands.GetConsumingEnumerable()
            ' A terminal on the LAN answers a moment after the call has returned.
            Thread.Sleep(50)
            Try
                command()
            Catch ex As Exception
                Raise(Sub(s) s.exceptionEvent(ex.Message, 1))
            End Try
        Next
    End Sub

    Private Sub Raise(handler As Action(Of ICoBpTiX2Events))
        Dim sinks As ICoBpTiX2Events()
        SyncLock mySinks
            sinks = mySinks.Values.ToArray()
        End SyncLock
        For Each sink In sinks
            handler(sink)
        Next
    End Sub

    Private Sub Queue(command As Action)
        If Not myCommands.IsAddingCompleted Then myCommands.Add(command)
    End Sub

    Private Sub Status(value As Integer)
        Raise(Sub(s) s.statusChangeEvent(value))
    End Sub

    Private Sub Show(row1 As String, Optional row2 As String = "", Optional row3 As String = "", Optional row4 As String = "")
        Raise(Sub(s) s.terminalDspEvent(row1, row2, row3, row4))
    End Sub

    Private Sub Result(type As Integer, code As Integer, text As String)
        Raise(Sub(s) s.txnResultEvent(type, code, text, Acquirer))
    End Sub

    Private Sub Row(resultType As Integer, item As Integer, description As String, value As String)
        Raise(Sub(s) s.resultDataEvent(resultType, item, description, value))
    End Sub

    Private Function Kr(amount As Decimal) As String
        Return amount.ToString("0.00", mySv)
    End Function

    ''' <summary>False, with the failure reported, when the terminal can't take a command now.</summary>
    Private Function Ready(cmd As Integer) As Boolean
        If Not myConnected Then
            Raise(Sub(s) s.exceptionEvent("Terminalen är inte ansluten", rcNotOpen))
            Return False
        End If
        If Not myOpened Then
            Raise(Sub(s) s.lppCmdFailedEvent(cmd, rcNotOpen, "TERMINALEN ÄR STÄNGD"))
            Return False
        End If
        Return True
    End Function

    ' ---- Connection ----

    Public Sub initLan(ByVal ip As String, ByVal port As Integer)
        Queue(Sub()
                  If String.IsNullOrEmpty(ip) OrElse port <= 0 Then
                      Raise(Sub(s) s.exceptionEvent("Ogiltig adress " & ip & ":" & port, 1))
                      Status(stDisconnected)
                      Return
                  End If
                  myConnected = True
                  Status(stSocketConnected)
                  Status(stConnected)
              End Sub)
    End Sub

    Public Sub open()
        Queue(Sub()
                  If Not myConnected Then
                      Raise(Sub(s) s.exceptionEvent("Terminalen är inte ansluten", rcNotOpen))
                      Return
                  End If
                  myOpened = True
                  Status(stOpened)
                  Show(If(myEnglish, "WELCOME", "VÄLKOMMEN"))
              End Sub)
    End Sub

    Public Sub close()
        Queue(Sub()
                  myOpened = False
                  myTransactionType = 0
                  Status(stClosed)
              End Sub)
    End Sub

    Public Sub disconnect()
        Queue(Sub()
                  myOpened = False
                  myConnected = False
                  Status(stDisconnected)
              End Sub)
    End Sub

    Public Sub Dispose()
        myCommands.CompleteAdding()
    End Sub

    ' ---- Transactions ----

    Public Sub start(ByVal transactionType As Integer)
        Queue(Sub()
                  If Not Ready(transactionType) Then Return
                  myTransactionType = transactionType
                  Status(stTransStarted)
                  If transactionType = ttCloseBatch Then CloseBatch()
              End Sub)
    End Sub

    Public Sub sendAmounts(ByVal amount As Integer, ByVal vat As Integer, ByVal cashBack As Integer)
        Queue(Sub()
                  If Not Ready(myTransactionType) Then Return
                  If myTransactionType <> ttPurchase AndAlso myTransactionType <> ttRefund Then
                      Raise(Sub(s) s.lppCmdFailedEvent(myTransactionType, rcNotOpen, "INGEN TRANSAKTION STARTAD"))
                      Return
                  End If
                  myVat = vat / 100D
                  Pay(myTransactionType, (amount + cashBack) / 100D)
              End Sub)
    End Sub

    Public Sub sendCardData(ByVal cardNo As String, ByVal expDate As String, ByVal cvc As String)
        Queue(Sub() If Ready(myTransactionType) Then Show(If(myEnglish, "KEY IN CARD NO", "KNAPPA IN KORTNR")))
    End Sub

    ''' <summary>The cardholder shows PresentedCard, and the terminal asks its host.</summary>
    Private Sub Pay(type As Integer, amount As Decimal)
        Dim isPurchase As Boolean = type = ttPurchase
        Show(If(isPurchase, "KÖP", "RETUR") & " " & Kr(amount) & " KR", "KONTAKTLÖS ELLER", "SÄTT IN KORT")
        Dim pan As String = PresentedCard.Pan
        Dim masked As String = New String("*"c, Math.Max(0, pan.Length - 4)) & pan.Substring(Math.Max(0, pan.Length - 4))
        Raise(Sub(s) s.cardDataEvent("", masked, "", ""))
        If PresentedCard.PressesStop Then
            Show("AVBRUTET")
            myLast = New Transaction With {.Type = type, .Amount = amount, .Vat = myVat, .Time = Date.Now, .MaskedPan = masked, .Product = PresentedCard.Product, .AuthCode = ""}
            Result(type, rcCancelled, If(isPurchase, "KÖP AVBRUTET", "RETUR AVBRUTEN"))
        ElseIf isPurchase AndAlso amount > PresentedCard.AvailableAmount Then
            Show("AVVAKTA")
            Show("NEKAT")
            Result(type, rcDeclined, "KÖP NEKAT")
        Else
            Show("AVVAKTA")
            If isPurchase Then PresentedCard.AvailableAmount -= amount Else PresentedCard.AvailableAmount += amount
            Dim done As New Transaction With {.Number = myNextNumber, .Type = type, .Amount = amount, .Vat = myVat, .Time = Date.Now,
                                              .MaskedPan = masked, .Product = PresentedCard.Product, .AuthCode = (100000 + myNextNumber).ToString()}
            myNextNumber += 1
            myBatch.Add(done)
            myLog.Add(done)
            myLast = done
            Show("GODKÄNT")
            Result(type, rcOk, If(isPurchase, "KÖP GODKÄNT", "RETUR GODKÄND"))
        End If
        myTransactionType = 0
        Status(stTransEnded)
    End Sub

    Public Sub [end]()
        Queue(AddressOf EndTransactionNow)
    End Sub

    Public Sub endTransaction()
        Queue(AddressOf EndTransactionNow)
    End Sub

    Private Sub EndTransactionNow()
        If myTransactionType = 0 Then Return
        myTransactionType = 0
        Status(stTransEnded)
    End Sub

    ''' <summary>Reverses the batch's last approved transaction.</summary>
    Public Sub cancel()
        Queue(Sub()
                  If Not Ready(ttReversal) Then Return
                  Dim last As Transaction = myBatch.FindLast(Function(t) Not t.Reversed AndAlso t.Type <> ttReversal)
                  If last Is Nothing Then
                      Result(ttReversal, rcCancelled, "INGEN TRANSAKTION ATT ANNULLERA")
                      Return
                  End If
                  last.Reversed = True
                  If last.Type = ttPurchase Then PresentedCard.AvailableAmount += last.Amount
                  Dim reversal As New Transaction With {.Number = myNextNumber, .Type = ttReversal, .Amount = last.Amount, .Vat = last.Vat, .Time = Date.Now,
                                                        .MaskedPan = last.MaskedPan, .Product = last.Product, .AuthCode = last.AuthCode}
                  myNextNumber += 1
                  myBatch.Add(reversal)
                  myLog.Add(reversal)
                  myLast = reversal
                  Result(ttReversal, rcOk, "ANNULLERING GODKÄND")
              End Sub)
    End Sub

    Public Sub sendApprovalCode(ByVal code As String)
        Queue(Sub() Raise(Sub(s) s.lppCmdFailedEvent(0, rcNotOpen, "INGEN REFERRAL VÄNTAR")))
    End Sub

    Public Sub bonusValidation(ByVal mode As Integer, ByVal data As String)
        Queue(Sub() Raise(Sub(s) s.infoEvent("Ingen bonus för kortet")))
    End Sub

    ' ---- Receipts and reports ----

    Public Sub merchantReceipt()
        Queue(Sub() Receipt(rtMerchantReceipt))
    End Sub

    Public Sub customerReceipt()
        Queue(Sub() Receipt(rtCustomerReceipt))
    End Sub

    Private Sub Receipt(resultType As Integer)
        Dim t As Transaction = myLast
        If t Is Nothing Then
            Row(resultType, rdEnd, "", "")
            Return
        End If
        Row(resultType, riName, "", MerchantName)
        Row(resultType, riAddress, "", "Storgatan 1")
        Row(resultType, riPostAddress, "", "111 22 STOCKHOLM")
        Row(resultType, riOrgNbr, "Org.nr: ", "556000-0000")
        Row(resultType, riBank, "", Acquirer)
        Row(resultType, riMerchantNbr, "Butiksnr: ", MerchantNumber)
        Row(resultType, riTrmId, "Term.id: ", TerminalNumber)
        Row(resultType, riTime, "", t.Time.ToString("yyyy-MM-dd HH:mm"))
        Row(resultType, riTxnType, "", If(t.Type = ttPurchase, "KÖP", If(t.Type = ttRefund, "RETUR", "ANNULLERING")))
        ' The terminal hands the till the card number already masked, as riCardNo.
        Row(resultType, riCardNo, "", t.MaskedPan)
        Row(resultType, riCardProduct, "", t.Product)
        Row(resultType, riAmount, "BELOPP: ", Kr(t.Amount))
        Row(resultType, riVAT, "Varav moms: ", Kr(t.Vat))
        If t.AuthCode.Length = 0 Then
            Row(resultType, riAuthInfo, "", "AVBRUTEN")
        Else
            Row(resultType, riPinUsed, "", "PIN OK")
            Row(resultType, riAuthInfo, "", "Godk.kod: " & t.AuthCode)
            Row(resultType, riReferenceNo, "Ref: ", t.Number.ToString("000000"))
        End If
        If resultType = rtCustomerReceipt Then Row(resultType, riSaveReceipt, "", "SPARA KVITTOT")
        Row(resultType, rdEnd, "", "")
    End Sub

    Private Sub Totals(resultType As Integer, transactions As List(Of Transaction))
        Dim purchases = transactions.FindAll(Function(t) t.Type = ttPurchase AndAlso Not t.Reversed)
        Dim refunds = transactions.FindAll(Function(t) t.Type = ttRefund AndAlso Not t.Reversed)
        Row(resultType, 1, "Term.id: ", TerminalNumber)
        Row(resultType, 2, "Köp", purchases.Count & ";" & Kr(purchases.Sum(Function(t) t.Amount)))
        Row(resultType, 3, "Returer", refunds.Count & ";" & Kr(refunds.Sum(Function(t) t.Amount)))
        Row(resultType, 4, "Varav kontant", "0;" & Kr(0))
        Row(resultType, rdEnd, "", "")
    End Sub

    Private Sub CloseBatch()
        Dim empty As Boolean = myBatch.Count = 0
        myClosedBatch = New List(Of Transaction)(myBatch)
        myBatch.Clear()
        Result(ttCloseBatch, If(empty, rcCancelled, rcOk), If(empty, "INGA TRANSAKTIONER", "DAGSAVSLUT KLART"))
        myTransactionType = 0
        Status(stTransEnded)
    End Sub

    Public Sub batchReport()
        Queue(Sub() Totals(rtCloseBatchResult, myClosedBatch))
    End Sub

    Public Sub currentBatch()
        Queue(Sub() If Ready(0) Then Totals(rtCurrentBatch, myBatch))
    End Sub

    Public Sub terminalConfig()
        Queue(Sub()
                  If Not Ready(0) Then Return
                  Row(rtTrmConfig, 1, "Butik: ", MerchantName)
                  Row(rtTrmConfig, 2, "Butiksnr: ", MerchantNumber)
                  Row(rtTrmConfig, 3, "Term.id: ", TerminalNumber)
                  Row(rtTrmConfig, 4, "Språk: ", If(myEnglish, "Engelska", "Svenska"))
                  Row(rtTrmConfig, rdEnd, "", "")
              End Sub)
    End Sub

    ''' <summary>11 = details, 12 = totals, of the last count transactions.</summary>
    Public Sub transLogByNbr(ByVal kind As Integer, ByVal count As Integer)
        Queue(Sub()
                  If Not Ready(0) Then Return
                  Log(kind = 11, myLog.Skip(Math.Max(0, myLog.Count - count)).ToList())
              End Sub)
    End Sub

    ''' <summary>21 = details, 22 = totals, of the transactions between two dates (yyyyMMdd or as the culture writes them).</summary>
    Public Sub transLogByPeriod(ByVal kind As Integer, ByVal fromDate As String, ByVal toDate As String)
        Queue(Sub()
                  If Not Ready(0) Then Return
                  Dim first As Date = ParseDay(fromDate), last As Date = ParseDay(toDate).AddDays(1)
                  Log(kind = 21, myLog.FindAll(Function(t) t.Time >= first AndAlso t.Time < last))
              End Sub)
    End Sub

    Private Shared Function ParseDay(text As String) As Date
        Dim day As Date
        If Date.TryParseExact(text, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, day) Then Return day
        Return Date.Parse(text).Date
    End Function

    Private Sub Log(details As Boolean, transactions As List(Of Transaction))
        If Not details Then
            Totals(rtTranslogTotals, transactions)
            Return
        End If
        For Each t In transactions
            Row(rtTranslogDetailed, t.Number, t.Time.ToString("yyyy-MM-dd HH:mm") & " " & If(t.Type = ttPurchase, "Köp", If(t.Type = ttRefund, "Retur", "Annullering")), t.MaskedPan & ";" & Kr(t.Amount))
        Next
        Row(rtTranslogDetailed, rdEnd, "", "")
    End Sub

    ''' <summary>Every transaction reaches the host at once, so none is ever left unsent.</summary>
    Public Sub unsentTransactions()
        Queue(Sub() If Ready(0) Then Row(rtUnsentTrans, rdEnd, "", ""))
    End Sub

    Public Sub testHostConnection()
        Queue(Sub() If Ready(0) Then Result(0, rcOk, If(myEnglish, "HOST CONNECTION OK", "KOMMUNIKATION MED VÄRD OK")))
    End Sub

    Public Sub changeLanguage()
        Queue(Sub()
                  If Not Ready(0) Then Return
                  myEnglish = Not myEnglish
                  Show(If(myEnglish, "ENGLISH", "SVENSKA"))
              End Sub)
    End Sub

    ' ---- Connection point ----

    Public Sub EnumConnectionPoints(ByRef ppEnum As IEnumConnectionPoints) Implements IConnectionPointContainer.EnumConnectionPoints
        Throw New NotSupportedException()
    End Sub

    Public Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As IConnectionPoint) Implements IConnectionPointContainer.FindConnectionPoint
        If riid <> GetType(ICoBpTiX2Events).GUID Then Throw New COMException("No such connection point", &H80040200)
        ppCP = Me
    End Sub

    Public Sub GetConnectionInterface(ByRef pIID As Guid) Implements IConnectionPoint.GetConnectionInterface
        pIID = GetType(ICoBpTiX2Events).GUID
    End Sub

    Public Sub GetConnectionPointContainer(ByRef ppCPC As IConnectionPointContainer) Implements IConnectionPoint.GetConnectionPointContainer
        ppCPC = Me
    End Sub

    Public Sub Advise(pUnkSink As Object, ByRef pdwCookie As Integer) Implements IConnectionPoint.Advise
        SyncLock mySinks
            pdwCookie = myNextCookie
            ' A sink that does not implement ICoBpTiX2Events makes this CType throw
            ' InvalidCastException in this stub, whereas a COM connection point fails Advise with
            ' the CONNECT_E_CANNOTCONNECT result.
            mySinks.Add(myNextCookie, CType(pUnkSink, ICoBpTiX2Events))
            myNextCookie += 1
        End SyncLock
    End Sub

    Public Sub Unadvise(dwCookie As Integer) Implements IConnectionPoint.Unadvise
        SyncLock mySinks
            ' A cookie that was never handed out, or was already removed, is silently ignored here
            ' because Dictionary.Remove just returns False, whereas a COM connection point fails
            ' Unadvise with CONNECT_E_NOCONNECTION.
            mySinks.Remove(dwCookie)
        End SyncLock
    End Sub

    Public Sub EnumConnections(ByRef ppEnum As IEnumConnections) Implements IConnectionPoint.EnumConnections
        Throw New NotSupportedException()
    End Sub

End Class
