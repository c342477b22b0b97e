Imports System.Globalization
Imports System.Threading
Imports BelvoDex.Xenta.Emv
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each test drives Client against the terminal stand-in, whose events arrive on the terminal's thread.</summary>
Public Class ClientTests
    Implements IDisposable

    Private ReadOnly myClient As Client
    ''' <summary>
    ''' Handlers on the terminal's thread fill these lists through SyncLockAdd while the test thread
    ''' waits.
    ''' </summary>
    Private ReadOnly myStatuses As New List(Of Integer)
    Private ReadOnly myMessages As New List(Of String)
    Private ReadOnly myReceipt As New List(Of String)

    Public Sub New()
        ' The terminal thread reads amounts and report rows in the till's culture.
        CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("sv-SE")
        ' The test thread uses the same culture, so amounts such as "125,50" are written the way
        ' the terminal thread reads them.
        Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture
        ' The presented card's settings persist across tests, so each test resets them to 1000
        ' available and no stop press.
        BPTI.PresentedCard.AvailableAmount = 1000D
        BPTI.PresentedCard.PressesStop = False
        myClient = New Client("127.0.0.1")
        AddHandler myClient.statusChangeEvent, Sub(s) SyncLockAdd(myStatuses, s)
        AddHandler myClient.Message, Sub(t) SyncLockAdd(myMessages, t)
        ' Only customer-receipt rows are kept, each as its two texts joined, so a test can look
        ' for a whole line such as "BELOPP: 125,50".
        AddHandler myClient.ReceiptEvent, Sub(rt, item, d, v) If rt = Client.ResultTypes.rtCustomerReceipt Then SyncLockAdd(myReceipt, d & v)
        myClient.initLan()
        ' Each test starts only once the connection is Opened.
        WaitFor(Function() myClient.Status = Client.StatusValues.Opened)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        myClient.Dispose()
    End Sub

    ''' <summary>
    ''' The list itself is the lock, so adds from the terminal thread do not interleave.
    ''' </summary>
    Private Shared Sub SyncLockAdd(Of T)(list As List(Of T), value As T)
        SyncLock list
            list.Add(value)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Polls every 10 ms. After 10 seconds a TimeoutException fails the test instead of letting it
    ''' hang.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(10)
        While Not condition()
            If Date.Now > until Then Throw New TimeoutException()
            Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub PurchaseApprovedRaisesItsReceipt()
        Dim saved As Boolean = False
        AddHandler myClient.SaveReceipt, Sub() saved = True
        myClient.sendAmounts(Client.TransactionTypes.Purchase, "125,50", "25,10")
        ' The checks below run only after SaveReceipt has fired for the approved purchase.
        WaitFor(Function() saved)
        Assert.True(myClient.AmountSent)
        Assert.Contains("BELOPP: 125,50", myReceipt)
        Assert.Contains("KÖP", myReceipt)
        Assert.Equal("VISA", myClient.CardType)
        Assert.Contains("PIN OK", myClient.PaymentInfo)
        Assert.Equal(12345678L, myClient.TerminalId)
        Assert.Equal(Client.StatusValues.stPaid, myClient.Status)
    End Sub

    <Fact>
    Public Sub AWholeAmountIsSentInKronor()
        Dim saved As Boolean = False
        AddHandler myClient.SaveReceipt, Sub() saved = True
        ' A whole amount sent without decimals appears on the receipt with ",00".
        myClient.sendAmounts(Client.TransactionTypes.Purchase, "125")
        WaitFor(Function() saved)
        Assert.Contains("BELOPP: 125,00", myReceipt)
    End Sub

    <Fact>
    Public Sub DeclinedPurchaseClearsTheCardWithTheTerminalsText()
        Dim cleared As Boolean = False, saved As Boolean = False
        AddHandler myClient.ClearCard, Sub() cleared = True
        AddHandler myClient.SaveReceipt, Sub() saved = True
        ' 1500,00 is above the 1000 the card holds, so the terminal declines. ClearCard fires, and
        ' SaveReceipt is expected not to.
        myClient.sendAmounts(Client.TransactionTypes.Purchase, "1500,00")
        WaitFor(Function() cleared)
        Assert.Contains("KÖP NEKAT", myMessages)
        Assert.False(saved)
    End Sub

    <Fact>
    Public Sub PurchaseStoppedByTheCardholderIsCancelled()
        ' With a stop press, the purchase is cancelled, Decliced turns true and AmountSent later
        ' drops back to false.
        BPTI.PresentedCard.PressesStop = True
        Dim cancelled As Boolean = False
        AddHandler myClient.TransactionCancelled, Sub() cancelled = True
        myClient.sendAmounts(Client.TransactionTypes.Purchase, "10,00")
        WaitFor(Function() cancelled)
        Assert.True(myClient.Decliced)
        WaitFor(Function() Not myClient.AmountSent)
    End Sub

    <Fact>
    Public Sub RefundAndReversalAreAnsweredAndReceipted()
        Dim saved As Integer = 0, reversedId As Long = 0
        ' Interlocked is used because the handler runs on the terminal's thread while the count is
        ' compared from the test thread.
        AddHandler myClient.SaveReceipt, Sub() Interlocked.Increment(saved)
        AddHandler myClient.ReverseLastReceipt, Sub(id) reversedId = id
        myClient.sendAmounts(Client.TransactionTypes.Refund, "40,00")
        WaitFor(Function() saved = 1)
        Assert.Contains("RETUR", myReceipt)
        ' The reversal of receipt 77 gets a receipt of its own, and the same ID comes back through
        ' ReverseLastReceipt.
        myClient.Reversal(77)
        WaitFor(Function() saved = 2)
        Assert.Equal(77L, reversedId)
        Assert.Contains("ANNULLERING GODKÄND", myMessages)
    End Sub

    <Fact>
    Public Sub CloseBatchReportsTheDaysPurchasesAndThenAnEmptyBatch()
        Dim saved As Boolean = False, printed As Integer = 0
        Dim shown As New List(Of String)
        AddHandler myClient.SaveReceipt, Sub() saved = True
        AddHandler myClient.TerminalCloseBatchPrint, Sub() Interlocked.Increment(printed)
        AddHandler myClient.Display, Sub(t) SyncLockAdd(shown, t)
        myClient.sendAmounts(Client.TransactionTypes.Purchase, "100,00")
        WaitFor(Function() saved)
        ' The batch report is sent only after the purchase has reached TransEnded.
        WaitFor(Function() myClient.Status = Client.StatusValues.TransEnded)

        myClient.sendAmounts(Client.TransactionTypes.BatchReport, 0, 0, 0)
        WaitFor(Function() printed = 1)
        ' Report rows read "name;count;amount": here one purchase of 100,00 and no refunds.
        Assert.Contains("Köp;1;100,00", myClient.BatchReportRows.Cast(Of String))
        Assert.Contains("Returer;0;0,00", myClient.BatchReportRows.Cast(Of String))

        ' Cleared so that the checks below see the second report's rows.
        myClient.BatchReportRows = Nothing
        WaitFor(Function() myClient.Status = Client.StatusValues.TransEnded)
        myClient.sendAmounts(Client.TransactionTypes.BatchReport, 0, 0, 0)
        WaitFor(Function() printed = 2)
        ' After the first report, the terminal shows the text for no transactions, and purchases
        ' count zero.
        Assert.Contains("Inga transaktioner i kortterminal", shown)
        Assert.Contains("Köp;0;0,00", myClient.BatchReportRows.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ClosingLeavesTheTerminalIdleAndACommandThenFails()
        Dim failed As Integer = 0
        ' The handler stores the code reported for the failed command, and any nonzero value ends
        ' the wait below.
        AddHandler myClient.lppCmdFailedEvent, Sub(cmd As Integer, code As Integer, ByRef text As String) failed = code
        myClient.close()
        WaitFor(Function() myClient.Status = Client.StatusValues.Idle)
        Assert.Equal(Client.StatusValues.stClosed, myClient.Status)
        myClient.currentBatch()
        WaitFor(Function() failed <> 0)
        ' Opening again makes the terminal ready for a new purchase.
        myClient.open()
        WaitFor(Function() myClient.Status = Client.StatusValues.Opened)
    End Sub

    <Fact>
    Public Sub TerminalDisplayTellsWhetherACardIsIn()
        Dim shown As New List(Of String)
        AddHandler myClient.Display, Sub(t) SyncLockAdd(shown, t)
        ' A card with nothing available declines even 5,00. The wait ends on NEKAT, by which time
        ' the card prompt and AVVAKTA have been shown.
        BPTI.PresentedCard.AvailableAmount = 0D
        myClient.sendAmounts(Client.TransactionTypes.Purchase, "5,00")
        WaitFor(Function() shown.Contains("NEKAT"))
        Assert.False(myClient.CardIsInserted)
        Assert.Contains("KÖP 5,00 KR KONTAKTLÖS ELLER SÄTT IN KORT", shown)
        Assert.Contains("AVVAKTA", shown)
    End Sub

End Class
