Imports System.IO
Imports System.Threading
Imports BelvoDex.Bambora
Imports Xunit
Imports Card = Bambora.Connect2T.PresentedCard

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Core against the terminal stand-in. Core posts its events to the SynchronizationContext it was made
''' on; the plain context runs them on pool threads, as a form's would on its own thread.
''' </summary>
Public Class CoreTests
    Implements IDisposable

    ''' <summary>
    ''' Shared so that the port keeps counting across tests, since xUnit makes a new instance of the
    ''' class for each test; the first Connect uses 1338, the next 1339, and so on.
    ''' </summary>
    Private Shared myPort As Integer = 1337
    ''' <summary>
    ''' Each instance gets its own temporary folder, named with a new GUID, for Core's logs; Dispose
    ''' deletes it again.
    ''' </summary>
    Private ReadOnly myFolder As String = Path.Combine(Path.GetTempPath(), "bambora-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly myCore As Core
    Private ReadOnly myDialogs As New List(Of String)

    Public Sub New()
        ' The card settings are shared by every test, so each constructor puts them back: 1000
        ' available, no stop pressed, and the card shown after 50 ms.
        Card.AvailableAmount = 1000D
        Card.PressesStop = False
        Card.ShowsAfterMs = 50
        ' This must come before New Core, because Core takes the context current on the calling
        ' thread and throws without one (see CoreNeedsASynchronizationContext).
        SynchronizationContext.SetSynchronizationContext(New SynchronizationContext())
        myCore = New Core() With {.LogPath = Path.Combine(myFolder, "logs")}
        ' Dialog messages come in on pool threads, so additions to the list are locked.
        AddHandler myCore.DialogMessage, Sub(t)
                                             SyncLock myDialogs
                                                 myDialogs.Add(t)
                                             End SyncLock
                                         End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disconnect runs before the folder is deleted, so Core is no longer connected while its
        ' log folder is removed; the delete is recursive.
        myCore.Disconnect()
        If Directory.Exists(myFolder) Then Directory.Delete(myFolder, True)
    End Sub

    ''' <summary>
    ''' Polls every 10 ms for at most 10 seconds and then throws TimeoutException, so an event that
    ''' never comes fails the test instead of hanging it.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(10)
        While Not condition()
            If Date.Now > until Then Throw New TimeoutException()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Each test has its own terminal, at its own port.</summary>
    Private Sub Connect()
        Dim connected As Boolean = False
        AddHandler myCore.ConnectionSuccess, Sub(s, e) connected = True
        myPort += 1
        myCore.Connect("127.0.0.1", myPort)
        WaitFor(Function() connected)
        Assert.Equal("80001234", myCore.TerminalID)
    End Sub

    <Fact>
    Public Sub PurchaseApprovedCarriesItsReceiptsAndEmvData()
        Connect()
        Dim approved As Core.PurchaseTransaction = Nothing
        AddHandler myCore.Authorized, Sub(s, e) approved = e.PurchaseTransaction
        myCore.AuthorizeTransaction(New Core.PurchaseTransaction With {.Amount = 125.5D, .CurrencyCode = "SEK", .MerchantReference = "Kvitto 17"})
        WaitFor(Function() approved IsNot Nothing)
        Assert.True(approved.SuccessFlag)
        Assert.Equal(Core.TransactionType.Purcashed, approved.TransactionType)
        ' The base amount is in hundredths: 125.50 SEK gives 12550.
        Assert.Equal(12550, approved.BaseAmount)
        ' Receipts and dialogs write the amount with a decimal comma.
        Assert.Contains("BELOPP 125,50 SEK", approved.ReceiptCustomer)
        Assert.Contains("Kvitto 17", approved.ReceiptCustomer)
        Assert.Contains("KUNDENS EXEMPLAR", approved.ReceiptCustomer)
        Assert.Contains("BUTIKENS EXEMPLAR", approved.ReceiptMerchant)
        Assert.Equal("************0010", approved.MaskedPAN)
        Assert.Equal(Core.VerificationMethodEnum.OfflinePIN, approved.VerificationMethodText)
        Assert.Equal("A0000000031010", approved.EMVData(0).Item2)
        Assert.Equal("000001 / R000001", approved.RetrievalReference)
        Assert.Equal("Ca1 2 00 7 001 300001 0", approved.HandlingString)
        ' The test waits for the status to return to Connected, so the dialog check runs only
        ' after the whole purchase has ended.
        WaitFor(Function() myCore.Status = Core.TerminalStatusEnum.Connected)
        Assert.Contains(myDialogs, Function(d) d.Contains("Belopp 125,50 SEK"))
    End Sub

    <Fact>
    Public Sub PurchaseAboveTheCardsFundsIsDeclined()
        Connect()
        Dim declined As Core.PurchaseTransaction = Nothing, approved As Boolean = False
        AddHandler myCore.Declined, Sub(s, e) declined = e.PurchaseTransaction
        AddHandler myCore.Authorized, Sub(s, e) approved = True
        ' 1500 is more than the card's 1000, so the terminal declines and Authorized must not be
        ' raised.
        myCore.AuthorizeTransaction(New Core.PurchaseTransaction With {.Amount = 1500D, .CurrencyCode = "SEK"})
        WaitFor(Function() declined IsNot Nothing)
        Assert.False(declined.SuccessFlag)
        Assert.Equal(Core.TransactionType.Declined, declined.TransactionType)
        Assert.Contains("NEKAD", declined.ReceiptCustomer)
        Assert.False(approved)
    End Sub

    <Fact>
    Public Sub CancelWhileTheTerminalWaitsForTheCardCancelsThePurchase()
        ' Set before Connect: with the card appearing after 5 seconds, the purchase stays in
        ' CardActive long enough for the cancel to reach it.
        Card.ShowsAfterMs = 5000
        Connect()
        Dim cancelled As Core.PurchaseTransaction = Nothing
        AddHandler myCore.Cancelled, Sub(s, e) cancelled = e.PurchaseTransaction
        myCore.AuthorizeTransaction(New Core.PurchaseTransaction With {.Amount = 10D})
        WaitFor(Function() myCore.Status = Core.TerminalStatusEnum.CardActive)
        myCore.CancelTransaction()
        WaitFor(Function() cancelled IsNot Nothing)
        WaitFor(Function() cancelled.TransactionType = Core.TransactionType.Cancelled)
        ' Nothing was drawn from the card, so it still holds the 1000 set in the constructor.
        Assert.Equal(1000D, Card.AvailableAmount)
    End Sub

    <Fact>
    Public Sub ASecondPurchaseWhileOneRunsFindsTheTerminalBusy()
        ' The first purchase waits one second for the card, so the second call reaches a busy
        ' terminal; that call ends as Cancelled with the "Terminal upptagen" dialog, while the
        ' first is still approved.
        Card.ShowsAfterMs = 1000
        Connect()
        Dim approved As Integer = 0, cancelled As Integer = 0
        AddHandler myCore.Authorized, Sub(s, e) Interlocked.Increment(approved)
        AddHandler myCore.Cancelled, Sub(s, e) Interlocked.Increment(cancelled)
        myCore.AuthorizeTransaction(New Core.PurchaseTransaction With {.Amount = 10D})
        myCore.AuthorizeTransaction(New Core.PurchaseTransaction With {.Amount = 20D})
        WaitFor(Function() approved = 1 AndAlso cancelled = 1)
        Assert.Contains("Terminal upptagen", myDialogs)
    End Sub

    <Fact>
    Public Sub RefundThenSettlementPrintsTheBatchTotals()
        Connect()
        Dim refunded As Core.PurchaseTransaction = Nothing, settled As Core.SettlementSuccessEventArgs = Nothing
        AddHandler myCore.Authorized, Sub(s, e) refunded = e.PurchaseTransaction
        AddHandler myCore.Settled, Sub(s, e) settled = e
        myCore.RefundTransaction(New Core.PurchaseTransaction With {.Amount = 40D, .CurrencyCode = "SEK"})
        WaitFor(Function() refunded IsNot Nothing)
        Assert.Contains("ÅTERKÖP", refunded.ReceiptCustomer)
        ' A refund of 40 adds to the card: 1000 + 40 = 1040.
        Assert.Equal(1040D, Card.AvailableAmount)

        myCore.SettleTransactions()
        WaitFor(Function() settled IsNot Nothing)
        Assert.Equal("001", settled.BatchReference)
        Assert.Contains("DAGSAVSLUT", settled.PrintString)
        ' The day's total shows the refund as a negative amount.
        Assert.Contains("-40,00", settled.PrintString)
    End Sub

    <Fact>
    Public Sub ARefundIsRecordedAsARefund()
        Connect()
        Dim refunded As Core.PurchaseTransaction = Nothing
        AddHandler myCore.Authorized, Sub(s, e) refunded = e.PurchaseTransaction
        myCore.RefundTransaction(New Core.PurchaseTransaction With {.Amount = 40D, .CurrencyCode = "SEK"})
        WaitFor(Function() refunded IsNot Nothing)
        Assert.Equal(Core.TransactionType.Refounded, refunded.TransactionType)
    End Sub

    <Fact>
    Public Sub SettlementWithNoTransactionBeforePrintsTheBatchReport()
        Connect()
        Dim settled As Core.SettlementSuccessEventArgs = Nothing
        AddHandler myCore.Settled, Sub(s, e) settled = e
        myCore.SettleTransactions()
        WaitFor(Function() settled IsNot Nothing)
        Assert.Contains("DAGSAVSLUT", settled.PrintString)
    End Sub

    <Fact>
    Public Sub ReversalOfAnApprovedPurchaseGivesTheMoneyBack()
        Connect()
        Dim approved As Core.PurchaseTransaction = Nothing
        AddHandler myCore.Authorized, Sub(s, e) approved = e.PurchaseTransaction
        myCore.AuthorizeTransaction(New Core.PurchaseTransaction With {.Amount = 100D})
        WaitFor(Function() approved IsNot Nothing)
        ' The purchase drew 100 from 1000.
        Assert.Equal(900D, Card.AvailableAmount)
        Dim purchase = approved
        ' Cleared so that the next wait is satisfied only by the Authorized event of the reversal,
        ' not by the purchase's own event.
        approved = Nothing
        myCore.ReversalTransaction(purchase)
        WaitFor(Function() approved IsNot Nothing)
        ' The test expects the reversal to write its receipt into the same transaction object that
        ' was passed in.
        Assert.Contains("MAKULERAD", purchase.ReceiptCustomer)
        Assert.Equal(1000D, Card.AvailableAmount)
    End Sub

    <Fact>
    Public Sub AnAddressThatNoTerminalHasFailsTheConnection()
        Dim failed As Core.ConnectionFailureEventArgs = Nothing
        AddHandler myCore.ConnectionFailure, Sub(s, e) failed = e
        ' Connect is not called here, so myPort is left as it is; the host name "terminal" is used
        ' instead of an address.
        myCore.Connect("terminal", 1337)
        WaitFor(Function() failed IsNot Nothing)
        Assert.Equal(Core.ErrorTypeEnum.Communication, failed.ErrorType)
        Assert.Equal(Core.TerminalStatusEnum.Error, myCore.Status)
    End Sub

    <Fact>
    Public Sub CoreNeedsASynchronizationContext()
        SynchronizationContext.SetSynchronizationContext(Nothing)
        ' Assert.Throws passes only when the exception's type is exactly Exception, not a
        ' subclass.
        Assert.Throws(Of Exception)(Function() New Core())
    End Sub

End Class
