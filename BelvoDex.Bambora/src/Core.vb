' Drives a payment terminal through the Connect2T library on a dedicated background thread and
' reports results to a UI through events posted to the SynchronizationContext captured at
' construction. Public methods such as Connect, AuthorizeTransaction and SettleTransactions only
' append a command to a locked queue. TerminalCommsWorker takes those commands one at a time in
' arrival order and sends the matching Connect2T request. Answers arrive asynchronously in
' TerminalResponseReceived, which copies response fields into the PurchaseTransaction last handed
' to a send method, returns Status to Connected for transaction replies and posts Authorized,
' Declined, Cancelled, Settled or an error event. Disconnect disposes the connection on the thread
' pool, and that also ends the worker loop.
Imports System.Threading
Imports Bambora.Connect2T
Imports Connect2T = Bambora.Connect2T

Public Class Core

    ''' <summary>
    ''' Runs TerminalCommsWorker for the life of this instance. It is started once in the
    ''' constructor as a background thread, so it does not keep the process alive on exit.
    ''' </summary>
    Private _workerThread As Threading.Thread = Nothing
    ''' <summary>
    ''' Captured from the creating thread. Every UI event except DialogMessage is posted through it,
    ''' so handlers run on that thread and asynchronously with respect to the worker.
    ''' </summary>
    Private _uiContext As SynchronizationContext = Nothing
    ''' <summary>
    ''' Set only by the DisconnectTerminal work item after a live connection has been disposed. The
    ''' worker loop exits on its next check, and this instance processes no later commands.
    ''' </summary>
    Private _stop As Boolean = False
    ''' <summary>
    ''' Backing field of Status. It starts as NotConnected, which shares its value with Idle.
    ''' </summary>
    Private _terminalStatus As TerminalStatusEnum = TerminalStatusEnum.NotConnected

    ''' <summary>
    ''' Folder used by Logg for the daily log files and handed to the connection as its log path.
    ''' </summary>
    Public LogPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Loggfiler"
    ''' <summary>
    ''' Passed unchanged to the connection's LogMode in ConnectTerminal and not read anywhere else
    ''' here.
    ''' </summary>
    Public LogMode As Integer = 1


#Region "Command queue definitions"

    ''' <summary>
    ''' Kinds of work the worker understands. Void is handled by SendReversalRequest, and Initialize
    ''' and SoftwareUpdate carry a CancelParameters instance only as a placeholder payload that
    ''' their handlers never read.
    ''' </summary>
    Friend Enum CommandTypeEnum
        Connect
        Disconnect
        Authorize
        Settle
        Cancel
        Void
        Refund
        Reversal
        Initialize
        SoftwareUpdate
    End Enum

    ''' <summary>
    ''' Empty base type, so one queue can hold every command's payload. The worker passes Item2 on,
    ''' and it is converted to the concrete type each handler declares.
    ''' </summary>
    Friend MustInherit Class CommandParameters

    End Class

    ''' <summary>
    ''' A ComPort greater than zero or a non-empty IPAddress selects the transport. ComPort wins
    ''' when both are set, and PortNumber is only used together with IPAddress.
    ''' </summary>
    Friend Class ConnectParameters : Inherits CommandParameters
        Friend Property ComPort As Integer
        Friend Property IPAddress As String
        Friend Property PortNumber As Integer
    End Class

    ''' <summary>
    ''' Carries the caller's own PurchaseTransaction reference, not a copy, so the response later
    ''' fills that same object.
    ''' </summary>
    Friend Class AuthorizeParameters : Inherits CommandParameters
        Friend Property PurchaseTransaction As PurchaseTransaction
    End Class

    Friend Class CancelParameters : Inherits CommandParameters

    End Class

    Friend Class ReversalParameters : Inherits CommandParameters
        Friend Property PurchaseTransaction As PurchaseTransaction
    End Class

    Friend Class RefundParameters : Inherits CommandParameters
        Friend Property PurchaseTransaction As PurchaseTransaction
    End Class

    ''' <summary>
    ''' Empty payload, because SendSettlementRequest takes no arguments.
    ''' </summary>
    Friend Class SettleParameters : Inherits CommandParameters

    End Class

    Friend Class DisconnectParameters : Inherits CommandParameters

    End Class

    Private _queuedCommandsLock As New Object
    ''' <summary>
    ''' Pending commands in arrival order. The list is always read and written under
    ''' _queuedCommandsLock, by AddCommand on caller threads and by the worker when it takes the
    ''' next command.
    ''' </summary>
    Private _queuedCommands As List(Of Tuple(Of CommandTypeEnum, CommandParameters)) = Nothing

#End Region


#Region "Events for the UI"

    ''' <summary>
    ''' Posted from ConnectTerminal's Catch with ErrorType Communication and only the exception's
    ''' Message, while the matching Error event gets the full exception text.
    ''' </summary>
    Public Class ConnectionFailureEventArgs : Inherits ErrorEventArgs

    End Class

    ''' <summary>
    ''' Posted when a GetInformationResponse arrives with Result 0. By then MerchantID, TerminalID,
    ''' AcquirerID and MerchantInformation on Core already hold any non-empty values from that
    ''' response.
    ''' </summary>
    Public Class ConnectionSuccessEventArgs : Inherits EventArgs

        Public Property Parameters As List(Of Tuple(Of String, String))

    End Class

    ''' <summary>
    ''' PurchaseTransaction is the same object the caller passed to AuthorizeTransaction or
    ''' RefundTransaction, now filled from the terminal's response.
    ''' </summary>
    Public Class AuthorizeSuccessEventArgs : Inherits EventArgs

        Public Property PurchaseTransaction As PurchaseTransaction

        Public Property Parameters As List(Of Tuple(Of String, String))

    End Class

    ''' <summary>
    ''' Used for the Declined and Cancelled events. Only PurchaseTransaction is set; the inherited
    ''' error fields stay at their defaults.
    ''' </summary>
    Public Class AuthorizeFailureEventArgs : Inherits ErrorEventArgs

    End Class

    ''' <summary>
    ''' BatchReference comes straight from the settlement response. PrintString is the merchant
    ''' receipt text stored on the current transaction object.
    ''' </summary>
    Public Class SettlementSuccessEventArgs : Inherits EventArgs

        Public Property BatchReference As String

        Public Property Parameters As List(Of Tuple(Of String, String))

        Public Property PrintString As String
    End Class

    Public Class SettlementFailureEventArgs : Inherits ErrorEventArgs

    End Class

    ''' <summary>
    ''' Base for every failure argument. ErrorType defaults to Unspecified and ErrorCode to 0;
    ''' ErrorCode carries the terminal Result only for failed purchase, refund and settlement
    ''' responses.
    ''' </summary>
    Public Class ErrorEventArgs : Inherits EventArgs

        Public Property ErrorMessage As String
        Public Property ErrorCode As Integer

        Public Property ErrorType As ErrorTypeEnum

        Public Property PurchaseTransaction As PurchaseTransaction

        Public Property Parameters As List(Of Tuple(Of String, String))

    End Class

#End Region


#Region "Data structures"

    ''' <summary>
    ''' Caller-owned record of one sale, refund or reversal, serializable with
    ''' DataContractSerializer through its DataMember properties. The send methods keep a reference
    ''' to the very object passed in, and TerminalResponseReceived writes the response into it, so
    ''' the caller sees every change on its own instance. Placeholder defaults such as "-" and "__"
    ''' show up in HandlingString wherever a response leaves them untouched.
    ''' </summary>
    <Runtime.Serialization.DataContract()>
    Public Class PurchaseTransaction

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Amount in major currency units. The sale and refund requests convert it to minor units
        ''' by multiplying by 100 and truncating, so 12.345 is sent as 1234.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property Amount As Decimal

        <Runtime.Serialization.DataMember()>
        Public Property AccountType As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property AcquirerId As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property AuthorizationMethod As String = "-"

        <Runtime.Serialization.DataMember()>
        Public Property AuthorizationResponder As String = "-"

        ''' <summary>
        ''' Both timestamps default to construction time. AuthorizeInitiated is reset when the
        ''' object is sent, and AuthorizeCompleted when a purchase or refund response with Result 0
        ''' arrives.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property AuthorizeCompleted As Date = Date.Now
        <Runtime.Serialization.DataMember()>
        Public Property AuthorizeInitiated As Date = Date.Now
        <Runtime.Serialization.DataMember()>
        Public Property ApprovalCode As String = "__"
        <Runtime.Serialization.DataMember()>
        Public Property BaseAmount As Integer = 0
        <Runtime.Serialization.DataMember()>
        Public Property BatchReference As String = "__"
        <Runtime.Serialization.DataMember()>
        Public Property Bonus As Integer = 0
        ''' <summary>
        ''' Key/value pairs converted from the response's StringMap list. They are replaced only
        ''' when that list has at least one entry, and the same holds for CustomData and EMVData.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property CardData As New List(Of Tuple(Of String, String))
        <Runtime.Serialization.DataMember()>
        Public Property CardholderLanguage As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property CardholderName As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property CashbackAmount As Integer = 0
        <Runtime.Serialization.DataMember()>
        Public Property CashierID As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property ClosingReference As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property CurrencyCode As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property CurrencySymbol As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property CustomData As New List(Of Tuple(Of String, String))

        <Runtime.Serialization.DataMember()>
        Public Property EnableDialog As Char = "C"

        <Runtime.Serialization.DataMember()>
        Public Property EMVData As New List(Of Tuple(Of String, String))

        <Runtime.Serialization.DataMember()>
        Public Property ErrorMessage As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property ExternalReference As String = ""

        ''' <summary>
        ''' Has no initializer, so it holds Chr(0) unless set. Only the value T makes the sale and
        ''' refund requests set EntryOption on the terminal request.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property EntryOption As Char

        <Runtime.Serialization.DataMember()>
        Public Property EntryMode As Char = "C"c

        <Runtime.Serialization.DataMember()>
        Public Property FinancialInstitution As String = "__"

        <Runtime.Serialization.DataMember()>
        Public Property GetMessageType As String = ""

        ''' <summary>
        ''' Filled from a successful purchase or refund response and later sent as
        ''' OriginalInternalReference by SendReversalRequest. A reversal therefore needs an object
        ''' that went through such a response or that the caller has set.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property InternalReference As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property InternalReferenceList As New List(Of String)
        <Runtime.Serialization.DataMember()>
        Public Property ISOResponseCode As String = ""

        ''' <summary>
        ''' Built in TerminalResponseReceived from nine other fields; the format and a worked value
        ''' are given there.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property HandlingString As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property Key As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property MaskedPAN As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property MerchantReference As String = ""
        <Runtime.Serialization.DataMember()>
        Public Property MerchantId As String = ""
        ''' <summary>
        ''' Keeps the library's StringMap items exactly as received, unlike
        ''' Core.MerchantInformation, which holds converted tuples.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property MerchantInformation As New List(Of Connect2T.StringMap)
        <Runtime.Serialization.DataMember()>
        Public Property ProductName As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property ProtocolVersion As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property PreferredProtocolVersion As String = ""

        ''' <summary>
        ''' Filled by ReceiptRequest messages: ReceiptType 1 is stored here and any other type goes
        ''' to ReceiptMerchant, overwriting the previous text each time.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property ReceiptCustomer As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property ReceiptMerchant As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property RetrievalReference As String = ""

        ''' <summary>
        ''' True only after a purchase or refund response with Result 0 and TransactionResult 0.
        ''' Declined and cancelled outcomes set it to False.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property SuccessFlag As Boolean

        <Runtime.Serialization.DataMember()>
        Public Property SamportReference As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property SPDHResponseCode As String = "__"

        <Runtime.Serialization.DataMember()>
        Public Property SettleReference As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property SoftwareCompatibility As New List(Of String)

        <Runtime.Serialization.DataMember()>
        Public Property SoftwareVersion As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property Status As Integer = 0

        <Runtime.Serialization.DataMember()>
        Public Property SurchargeAmount As Integer = 0

        <Runtime.Serialization.DataMember()>
        Public Property TerminalId As String = 0

        <Runtime.Serialization.DataMember()>
        Public Property TransactionResult As Integer = 0

        ''' <summary>
        ''' Written by responses: Purcashed or Refounded on success, Declined or Cancelled according
        ''' to TransactionResult, Settled by a settlement, and Unspecified by any other response
        ''' type.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property TransactionType As TransactionType = TransactionType.Unspecified

        <Runtime.Serialization.DataMember()>
        Public Property TotalAmount As Integer = 0

        <Runtime.Serialization.DataMember()>
        Public Property TimeStamp As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property TerminalInfo As New List(Of StringMap)

        <Runtime.Serialization.DataMember()>
        Public Property UnmaskedPAN As String = ""

        <Runtime.Serialization.DataMember()>
        Public Property VATAmount As Integer = 0

        ''' <summary>
        ''' Raw character from the response. VerificationMethodText is derived from it by the fixed
        ''' mapping in TerminalResponseReceived.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property VerificationMethod As Char = "C"

        <Runtime.Serialization.DataMember()>
        Public Property VerificationMethodText As VerificationMethodEnum = VerificationMethodEnum.Unknown

    End Class

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Must run on a thread that has a SynchronizationContext, such as a UI thread, or it throws
    ''' before the worker exists. The queue is created first because the worker starts polling it as
    ''' soon as Start returns.
    ''' </summary>
    Public Sub New()

        _queuedCommands = New List(Of Tuple(Of CommandTypeEnum, CommandParameters))
        _uiContext = SynchronizationContext.Current

        If (_uiContext Is Nothing) Then
            Throw New Exception("No thread synchronization context.")
        End If

        _workerThread = New Thread(AddressOf TerminalCommsWorker)
        _workerThread.IsBackground = True
        _workerThread.Start()
    End Sub

#End Region


#Region "_TerminalComms methods"

    ''' <summary>
    ''' Created by ConnectTerminal on the worker thread, then disposed and cleared by the
    ''' DisconnectTerminal work item on the thread pool. Every send method dereferences it, so a
    ''' command handled before any connection exists fails into its Catch and posts Error.
    ''' </summary>
    Private _terminalConnection As Connection = Nothing

    ''' <summary>
    ''' Holds the one-shot timer from ShutdownSamportThreads so it stays reachable until it fires.
    ''' Each call replaces the previous timer.
    ''' </summary>
    Private _shutdownTimer As Timer = Nothing


    ''' <summary>
    ''' Polls the queue until _stop is set and handles one command per pass. Each handler only sends
    ''' a request and returns, and the terminal's answer comes later through
    ''' TerminalResponseReceived, so a second queued command can be sent before the first is
    ''' answered. When the loop ends, DisconnectTerminal runs once more and does nothing if the
    ''' connection has already been cleared.
    ''' </summary>
    Private Sub TerminalCommsWorker()

        Do Until _stop

            Dim currentCommand As Tuple(Of CommandTypeEnum, CommandParameters) = Nothing

            ' Reading and removing happen under one lock, so AddCommand cannot interleave with
            ' them. Remove finds the tuple just read at the front, which gives first-in first-out
            ' order.
            SyncLock _queuedCommandsLock
                currentCommand = _queuedCommands.FirstOrDefault
                If (currentCommand IsNot Nothing) Then
                    _queuedCommands.Remove(currentCommand)
                End If
            End SyncLock

            ' With an empty queue the loop yields and sleeps for 1 ms, so the poll does not spin a
            ' full core.
            If (currentCommand Is Nothing) Then
                ' Give some time to other threads.
                Thread.Yield()
                ' Sleep some to let the UI create messages.
                Thread.Sleep(1)

            Else
                ' Item2 is converted to each handler's declared parameter type on the call.
                ' Connect receives the whole tuple, while Settle, Disconnect, Initialize and
                ' SoftwareUpdate ignore the payload.
                Select Case (currentCommand.Item1)
                    Case CommandTypeEnum.Connect : ConnectTerminal(currentCommand)
                    Case CommandTypeEnum.Disconnect : DisconnectTerminal()
                    Case CommandTypeEnum.Authorize : SendAuthorizeRequest(currentCommand.Item2)
                    Case CommandTypeEnum.Settle : SendSettlementRequest()
                    Case CommandTypeEnum.Cancel : SendCancelRequest(currentCommand.Item2)
                    Case CommandTypeEnum.Void : SendReversalRequest(currentCommand.Item2)
                    Case CommandTypeEnum.Refund : SendRefundRequest(currentCommand.Item2)
                    Case CommandTypeEnum.Initialize : SendInitializeParameters()
                    Case CommandTypeEnum.SoftwareUpdate : SendSoftwareUpdate()
                End Select

                currentCommand = Nothing

            End If

        Loop

        DisconnectTerminal()
    End Sub


    ''' <summary>
    ''' Sets Status to Initialize and sends an InitializeRequest with external networking enabled.
    ''' Status returns to Connected here only on a send failure; TerminalResponseReceived resets it
    ''' only for purchase, refund and settlement responses.
    ''' </summary>
    Private Sub SendInitializeParameters()
        Try
            Me.Status = TerminalStatusEnum.Initialize

            Dim initRequest As Connect2T.InitializeRequest = New Connect2T.InitializeRequest With {.EnableExternalNetworking = True}
            _terminalConnection.SendRequest(initRequest)

        Catch e As Exception
            ' On any send failure, including a missing connection, Status returns to Connected. If
            ' anyone listens, the full exception text is posted as an Error of type Unspecified;
            ' every other send method uses the same pattern.
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as SendInitializeParameters, using a SoftwareUpdateRequest and Status
    ''' SoftwareUpdate.
    ''' </summary>
    Private Sub SendSoftwareUpdate()
        Try
            Me.Status = TerminalStatusEnum.SoftwareUpdate

            Dim updateRequest As Connect2T.SoftwareUpdateRequest = New Connect2T.SoftwareUpdateRequest With {.EnableExternalNetworking = True}

            _terminalConnection.SendRequest(updateRequest)

        Catch e As Exception
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Asks the terminal to settle and to send a receipt. A blank PurchaseTransaction is created
    ''' only when no sale, refund or reversal has been sent yet, because settlement receipts and the
    ''' Settled type are written into _currentAuthorizeTransaction. Otherwise the last transaction
    ''' object is reused, and its TransactionType later becomes Settled.
    ''' </summary>
    Private Sub SendSettlementRequest()
        Try
            Me.Status = TerminalStatusEnum.Settling
            If (_currentAuthorizeTransaction Is Nothing) Then _currentAuthorizeTransaction = New PurchaseTransaction

            Dim request As New Connect2T.SettleRequest With {.SendReceipt = True}

            _terminalConnection.SendRequest(request)

        Catch e As Exception
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The object that incoming responses are written into. It is replaced by each authorize,
    ''' refund and reversal, and created blank by a settlement if still Nothing. It is shared by the
    ''' worker, the library callbacks and the lambdas posted to the UI.
    ''' </summary>
    Private _currentAuthorizeTransaction As PurchaseTransaction

    ''' <summary>
    ''' Records the caller's object as the current transaction, stamps AuthorizeInitiated and sends
    ''' a SaleRequest with dialogs and a receipt. Amount becomes minor units by multiplying by 100
    ''' and truncating toward zero, so 49.99 becomes 4999 and 10.005 becomes 1000. An amount too
    ''' large for Integer throws OverflowException, which the Catch reports as Error. CustomData
    ''' tuples go out as StringMap pairs, and MerchantReference goes out as ReceiptData.
    ''' </summary>
    Private Sub SendAuthorizeRequest(authParams As AuthorizeParameters)

        Try
            _currentAuthorizeTransaction = authParams.PurchaseTransaction
            _currentAuthorizeTransaction.AuthorizeInitiated = System.DateTime.Now
            Me.Status = TerminalStatusEnum.Authorizing

            Dim request As SaleRequest

            'Check Entry option = T  for terminal order 
            If _currentAuthorizeTransaction.EntryOption = "T"c Then
                ' Only EntryOption T is forwarded. For any other value, including the default
                ' Chr(0), the request leaves EntryOption unset; otherwise the two branches build
                ' identical requests.
                request = New SaleRequest With {.EnableDialog = "1",
                                                .SendReceipt = True,
                                                .EntryOption = _currentAuthorizeTransaction.EntryOption,
                                                .BaseAmount = CInt(Fix(_currentAuthorizeTransaction.Amount * 100D)),
                                                .CurrencyCode = GetNumericCurrencyCode(_currentAuthorizeTransaction.CurrencyCode),
                                                .ReceiptData = authParams.PurchaseTransaction.MerchantReference,
                                                .CustomData =
                  authParams.PurchaseTransaction.CustomData.Select(Function(CustomValue) New Connect2T.StringMap With {.key = CustomValue.Item1, .value = CustomValue.Item2}).ToList()}
            Else
                request = New SaleRequest With {.EnableDialog = "1",
                .SendReceipt = True,
                .BaseAmount = CInt(Fix(_currentAuthorizeTransaction.Amount * 100D)),
                .CurrencyCode = GetNumericCurrencyCode(_currentAuthorizeTransaction.CurrencyCode),
                .ReceiptData = authParams.PurchaseTransaction.MerchantReference,
                .CustomData =
                  authParams.PurchaseTransaction.CustomData.Select(Function(CustomValue) New Connect2T.StringMap With {.key = CustomValue.Item1, .value = CustomValue.Item2}).ToList()}

            End If

            _terminalConnection.SendRequest(request)

        Catch e As Exception
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sends a CancelRequest without reading cancelParams or touching the current transaction. Any
    ''' outcome is handled like every other message in TerminalResponseReceived.
    ''' </summary>
    Private Sub SendCancelRequest(cancelParams As CancelParameters)
        Try
            Me.Status = TerminalStatusEnum.Canceling

            Dim request As New CancelRequest


            _terminalConnection.SendRequest(request)

        Catch e As Exception
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reverses the transaction whose InternalReference was filled by an earlier successful
    ''' response, and the reversal's own responses are then written into that same object. Status
    ''' Reversaling is reset by TerminalResponseReceived only if a response carries TransactionType
    ''' 1, 2 or 4.
    ''' </summary>
    Private Sub SendReversalRequest(reverseParams As ReversalParameters)
        Try
            _currentAuthorizeTransaction = reverseParams.PurchaseTransaction
            _currentAuthorizeTransaction.AuthorizeInitiated = Date.Now
            Me.Status = TerminalStatusEnum.Reversaling

            Dim request As New Connect2T.ReversalRequest With {.EnableDialog = "1",
                                                               .SendReceipt = True,
                                                               .OriginalInternalReference = _currentAuthorizeTransaction.InternalReference}


            _terminalConnection.SendRequest(request)

        Catch e As Exception
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors SendAuthorizeRequest with a RefundRequest and Status Refunding, using the same
    ''' amount conversion, so 25.50 is sent as 2550. In the T branch, EntryOption is set to the
    ''' literal T, which equals the value just tested.
    ''' </summary>
    Private Sub SendRefundRequest(refundParams As RefundParameters)
        Try
            _currentAuthorizeTransaction = refundParams.PurchaseTransaction
            _currentAuthorizeTransaction.AuthorizeInitiated = Date.Now
            Me.Status = TerminalStatusEnum.Refunding

            Dim request As RefundRequest

            If _currentAuthorizeTransaction.EntryOption = "T"c Then
                request = New Connect2T.RefundRequest With {.EnableDialog = "1",
                                                            .SendReceipt = True,
                                                            .EntryOption = "T"c,
                                                            .BaseAmount = CInt(Fix(_currentAuthorizeTransaction.Amount * 100D)),
                                                            .CurrencyCode = GetNumericCurrencyCode(_currentAuthorizeTransaction.CurrencyCode),
                                                            .ReceiptData = refundParams.PurchaseTransaction.MerchantReference,
                                                            .CustomData =
                      refundParams.PurchaseTransaction.CustomData.Select(Function(CustomValue) New Connect2T.StringMap With {.key = CustomValue.Item1, .value = CustomValue.Item2}).ToList()}

            Else
                request = New Connect2T.RefundRequest With {.EnableDialog = "1",
                                                            .SendReceipt = True,
                                                            .BaseAmount = CInt(Fix(_currentAuthorizeTransaction.Amount * 100D)),
                                                            .CurrencyCode = GetNumericCurrencyCode(_currentAuthorizeTransaction.CurrencyCode),
                                                            .ReceiptData = refundParams.PurchaseTransaction.MerchantReference,
                                                            .CustomData =
                      refundParams.PurchaseTransaction.CustomData.Select(Function(CustomValue) New Connect2T.StringMap With {.key = CustomValue.Item1, .value = CustomValue.Item2}).ToList()}

            End If
            _terminalConnection.SendRequest(request)

        Catch e As Exception
            Me.Status = TerminalStatusEnum.Connected
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = e.ToString})
                                End Sub, Me)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Maps a three-letter currency code to the four-digit string the requests carry, which is the
    ''' ISO 4217 numeric code with a leading zero. Any value not listed, including Nothing or an
    ''' empty string, falls back to 0752, the same result as SEK.
    ''' </summary>
    Private Function GetNumericCurrencyCode(currencyCode As String) As String

        Select Case currencyCode
            Case "SEK"
                Return "0752"
            Case "NOK"
                Return "0578"
            Case "DKK"
                Return "0208"
            Case "EUR"
                Return "0978"
            Case Else
                Return "0752"
        End Select
    End Function

    ''' <summary>
    ''' Hands the teardown to the thread pool and returns at once, so the connection may still be
    ''' alive when the caller continues. Only an existing connection is disposed and cleared and
    ''' _stop set, which ends the worker loop; with no connection the call changes nothing. Status
    ''' is not touched in either case.
    ''' </summary>
    Private Sub DisconnectTerminal()

        ThreadPool.QueueUserWorkItem(Sub(state)
                                         If (_terminalConnection IsNot Nothing) Then
                                             _terminalConnection.Dispose()

                                             _terminalConnection = Nothing
                                             _stop = True
                                         End If
                                     End Sub)
    End Sub

    ''' <summary>
    ''' Starts a one-shot timer that fires after 2000 ms, with the connection current at this call
    ''' as its state; a period of 0 disables repeats. The callback then aborts two private threads
    ''' of that connection, located by reflection on its base type. If the state is Nothing, the
    ''' callback does nothing, and every failure is swallowed.
    ''' </summary>
    Private Sub ShutdownSamportThreads()
        ' Shutdown the worker threads after the link has been properly
        ' disconnected and disposed.
        _shutdownTimer = New Timer(Sub(state As Object)
                                       Try
                                           If (state IsNot Nothing) Then
                                               Dim conn As Connect2T.Connection = CType(state, Connect2T.Connection)
                                               Dim connType As Type = conn.GetType
                                               If (connType IsNot Nothing) Then
                                                   Dim baseType As Type = connType.BaseType
                                                   If (baseType IsNot Nothing) Then
                                                       ShutdownPrivateThread(conn, baseType, "LinkLayerState")
                                                       ShutdownPrivateThread(conn, baseType, "LogHandler")
                                                   End If
                                               End If
                                           End If
                                       Catch
                                           ' Ignore
                                       End Try
                                   End Sub, _terminalConnection, 2000, 0)
    End Sub

    ''' <summary>
    ''' Reads the non-public instance field fieldName declared on declaringType and calls Abort if
    ''' it holds a Thread. A missing field, a Nothing value or an exception from Abort are all
    ''' ignored, so a field the library no longer has makes this a silent no-op.
    ''' </summary>
    Private Shared Sub ShutdownPrivateThread(conn As Connect2T.Connection, declaringType As Type, fieldName As String)
        Try
            Dim threadField As Reflection.FieldInfo = declaringType.GetField(fieldName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If (threadField IsNot Nothing) Then
                Dim privateThread As Threading.Thread = CType(threadField.GetValue(conn), Threading.Thread)
                If (privateThread IsNot Nothing) Then
                    privateThread.Abort()
                End If
            End If
        Catch
            ' Ignore.
        End Try
    End Sub

    ''' <summary>
    ''' Opens a connection from the queued parameters and asks the terminal for its information. A
    ''' new serial or network target first disposes any existing connection and schedules shutdown
    ''' of its threads. Parameters with ComPort 0 and no IP keep the existing connection and just
    ''' resend GetInformationRequest, or leave Status at Connecting when no connection exists.
    ''' Serial connections always use 115200 baud, and ConnectionSuccess follows only when the
    ''' information reply arrives.
    ''' </summary>
    Private Sub ConnectTerminal(currentCommand As Tuple(Of CommandTypeEnum, CommandParameters))

        Try

            Me.Status = TerminalStatusEnum.Connecting

            Dim ConnectionInfo As ConnectParameters = currentCommand.Item2

            If (_terminalConnection IsNot Nothing AndAlso (ConnectionInfo.ComPort > 0 OrElse Not String.IsNullOrEmpty(ConnectionInfo.IPAddress))) Then
                _terminalConnection.Dispose()
                ' ShutdownSamportThreads reads _terminalConnection when it creates its timer, so
                ' it must run before the field is cleared in order to capture the old connection.
                ShutdownSamportThreads()
                _terminalConnection = Nothing
            End If

            If (ConnectionInfo.ComPort > 0) Then

                _terminalConnection = New Connect2T.Connection(ConnectionInfo.ComPort, 115200, AddressOf TerminalResponseReceived, AddressOf ErrorMessage, AddressOf NetworkMessageReceived)

            ElseIf Not String.IsNullOrEmpty(ConnectionInfo.IPAddress) Then

                _terminalConnection = New Connect2T.Connection(ConnectionInfo.IPAddress, ConnectionInfo.PortNumber, AddressOf TerminalResponseReceived, AddressOf ErrorMessage, AddressOf NetworkMessageReceived)

            End If

            If (_terminalConnection IsNot Nothing) Then
                ' Status becomes Connected as soon as the connection object is built, before the
                ' terminal has answered anything.
                Me.Status = TerminalStatusEnum.Connected

                ' Logging settings are copied at connect time, so later changes to LogMode or
                ' LogPath do not reach a connection that is already open.
                With _terminalConnection
                    .LogMode = LogMode
                    .LogPath = LogPath
                    .LogPrefix = "Bambora "
                End With

                Dim terminalInfo As Connect2T.GetInformationRequest = New Connect2T.GetInformationRequest
                _terminalConnection.SendRequest(terminalInfo)
            End If

        Catch ex As Exception
            ' A failed connect posts two events, each only when it has handlers: Error with the
            ' full exception text and ConnectionFailure with only its message.
            Me.Status = TerminalStatusEnum.ConnectionFailure
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Communication, .ErrorMessage = ex.ToString})
                                End Sub, Me)
            End If
            If (ConnectionFailureEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent ConnectionFailure(Me, New ConnectionFailureEventArgs() With {.ErrorType = ErrorTypeEnum.Communication, .ErrorMessage = ex.Message})
                                End Sub, Me)
            End If
        End Try
    End Sub

#End Region


#Region "Internal state for the UI"

    Public LastTransaction As New PurchaseTransaction

    Private _terminalParams As List(Of Tuple(Of String, String))
    ''' <summary>
    ''' Replaced, not merged, by the TerminalInfo of any response outside the purchase, refund and
    ''' settlement branches. This happens only once a current transaction object exists.
    ''' </summary>
    Public Property TerminalParameters As List(Of Tuple(Of String, String))
        Get
            Return _terminalParams
        End Get
        Set(value As List(Of Tuple(Of String, String)))
            _terminalParams = value
        End Set
    End Property

    Private _merchantId As String
    ''' <summary>
    ''' Updated from any response with Result 0 and a non-empty MerchantId; an empty value keeps the
    ''' previous one. TerminalID and AcquirerID below follow the same rule.
    ''' </summary>
    Public Property MerchantID As String
        Get
            Return _merchantId
        End Get
        Set(value As String)
            _merchantId = value
        End Set
    End Property

    Private _terminalId As String
    Public Property TerminalID As String
        Get
            Return _terminalId
        End Get
        Set(value As String)
            _terminalId = value
        End Set
    End Property

    Private _acquirerId As String
    Public Property AcquirerID As String
        Get
            Return _acquirerId
        End Get
        Set(value As String)
            _acquirerId = value
        End Set
    End Property

    Private _merchantInfo As List(Of Tuple(Of String, String))
    ''' <summary>
    ''' Replaced by any Result 0 response that has at least one MerchantInformation entry, with each
    ''' StringMap converted to a key/value tuple.
    ''' </summary>
    Public Property MerchantInformation As List(Of Tuple(Of String, String))
        Get
            Return _merchantInfo
        End Get
        Set(value As List(Of Tuple(Of String, String)))
            _merchantInfo = value
        End Set
    End Property

    ''' <summary>
    ''' The aliases after SoftwareUpdate reuse the numeric values of earlier members, so Idle equals
    ''' NotConnected, CardActive equals Authorizing and so on. Comparisons cannot tell an alias from
    ''' its original, and ToString on a shared value may return either name.
    ''' </summary>
    Public Enum TerminalStatusEnum
        NotConnected
        Connecting
        Connected
        ConnectionFailure
        Authorizing
        Settling
        Disconnected
        Reversaling
        Refunding
        Canceling
        Initialize
        SoftwareUpdate
        ' The names the till reads.
        Idle = NotConnected
        CardActive = Authorizing
        Settlement = Settling
        NotPresent = Disconnected
        [Error] = ConnectionFailure
        Refund = Refunding
    End Enum

    Public Enum VerificationMethodEnum
        Unknown
        OnlinePIN
        OfflinePIN
        SignatureRequired
    End Enum


    Public Enum TransactionType
        Unspecified
        Purcashed
        Refounded
        Reversal
        Settled
        Cancelled
        Declined
    End Enum

    ''' <summary>
    ''' Communication marks connect failures and failed purchase or refund responses, and Networking
    ''' marks the library's network-message callback. Everything else, including exceptions while
    ''' handling a response, stays Unspecified.
    ''' </summary>
    Public Enum ErrorTypeEnum
        Unspecified
        Communication
        Networking
        Acquirer
    End Enum

    ''' <summary>
    ''' Setting the value stores it immediately and posts StatusChanged, even when the value has not
    ''' changed. The event carries no value, so a handler reads Status when it runs and may see a
    ''' later state if the worker has changed it again in between.
    ''' </summary>
    Public Property Status As TerminalStatusEnum
        Get
            Return _terminalStatus
        End Get
        Set(ByVal State As TerminalStatusEnum)
            _terminalStatus = State

            ' StatusChangedEvent is the hidden delegate field behind the event. Checking it skips
            ' the post when nothing is subscribed, and the same check guards every other posted
            ' event.
            If (StatusChangedEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state_obj As Object)
                                    RaiseEvent StatusChanged(Me, New EventArgs())
                                End Sub, Me)
            End If

        End Set
    End Property

#End Region


#Region "Terminal callbacks"

    ''' <summary>
    ''' Library callback for every message the terminal sends. It logs the response, records
    ''' identifiers, dialogs and receipts, and then dispatches on TransactionType: 1 and 2 for
    ''' purchase and refund, 4 for settlement, and anything else as informational. Results are
    ''' written into _currentAuthorizeTransaction and reported through posted events. Any exception,
    ''' such as a receipt or purchase response arriving with no current transaction, is posted as
    ''' Error instead of reaching the library.
    ''' </summary>
    Private Sub TerminalResponseReceived(source As Object, e As MessageReceivedArgs)
        Try

            Dim terminalResponse As Connect2T.Response = e.GetData()

            Logg(terminalResponse)

            ' A Result of 218 posts Cancelled for the current transaction and shows a fixed dialog
            ' text. The message still goes through every step below.
            If (terminalResponse.Result = 218) Then

                ' Bambora - terminalupptagen

                _uiContext.Post(Sub(state)
                                    RaiseEvent Cancelled(state, New AuthorizeFailureEventArgs() With {.PurchaseTransaction = _currentAuthorizeTransaction})
                                End Sub, Me)

                ' DialogMessage is raised directly on the callback's thread rather than posted
                ' through _uiContext, so its handlers must marshal to the UI themselves; the same
                ' holds for the dialog text further down.
                RaiseEvent DialogMessage("Terminal upptagen")

            ElseIf (terminalResponse.Result = 0) Then

                ' Identifiers are overwritten only by non-empty values, so a later response that
                ' omits them keeps the ones learned at connect time.
                If Not String.IsNullOrEmpty(terminalResponse.MerchantId) Then
                    MerchantID = terminalResponse.MerchantId
                End If

                If Not String.IsNullOrEmpty(terminalResponse.TerminalId) Then
                    TerminalID = terminalResponse.TerminalId
                End If

                If Not String.IsNullOrEmpty(terminalResponse.AcquirerId) Then
                    AcquirerID = terminalResponse.AcquirerId
                End If

                If (terminalResponse.MerchantInformation IsNot Nothing AndAlso terminalResponse.MerchantInformation.Any) Then
                    MerchantInformation = terminalResponse.MerchantInformation.Select(Function(mi As StringMap) New Tuple(Of String, String)(mi.key, mi.value)).ToList
                End If

                ' Only a successful GetInformationResponse, the reply to the request
                ' ConnectTerminal sends, reports ConnectionSuccess.
                If (terminalResponse.GetMessageType = "GetInformationResponse") Then
                    _uiContext.Post(Sub(state)
                                        RaiseEvent ConnectionSuccess(state, New ConnectionSuccessEventArgs())
                                    End Sub, Me)
                End If

            End If

            Select Case terminalResponse.GetMessageType

                Case "DialogRequest"

                    ' Title and text are joined with CRLF, so title X and text Y give X, CRLF, Y.
                    ' A missing title yields a leading CRLF, a missing text leaves only the title,
                    ' and nothing is raised when both are missing.
                    Dim dialogText As String = ""
                    If (terminalResponse.DialogTitle IsNot Nothing) Then
                        dialogText = terminalResponse.DialogTitle
                    End If
                    If (terminalResponse.DialogText IsNot Nothing) Then
                        dialogText &= vbCrLf & terminalResponse.DialogText

                        ' A dialog text containing avbrutet in any letter case also posts
                        ' Cancelled, in addition to the dialog text being shown.
                        If (terminalResponse.DialogText.ToLower.Contains("avbrutet")) Then
                            ' Felaktig kod angavs.
                            _uiContext.Post(Sub(state)
                                                RaiseEvent Cancelled(state,
                                                                     New AuthorizeFailureEventArgs() With {.PurchaseTransaction = _currentAuthorizeTransaction})
                                            End Sub, Me)
                        End If
                    End If
                    If (dialogText.Length > 0) Then
                        RaiseEvent DialogMessage(dialogText)
                    End If

                Case "ReceiptRequest"

                    ' ReceiptType 1 is stored as the customer receipt and every other value as the
                    ' merchant receipt. _currentAuthorizeTransaction is Nothing until an
                    ' authorize, refund, reversal or settlement has been sent. A receipt arriving
                    ' before that ends in the Catch as an Error.
                    If (terminalResponse.ReceiptType = 1) Then
                        _currentAuthorizeTransaction.ReceiptCustomer = terminalResponse.ReceiptData
                    Else
                        _currentAuthorizeTransaction.ReceiptMerchant = terminalResponse.ReceiptData
                    End If

            End Select


            ' TransactionType 1 and 2 fill the current transaction the same way and differ only in
            ' the TransactionType recorded on success.
            If ((terminalResponse.TransactionType = 1) _
                OrElse (terminalResponse.TransactionType = 2)) Then

                ' Purchase or refound response.
                If (terminalResponse.Result = 0) Then
                    'OK
                    ' Purchase success.

                    _currentAuthorizeTransaction.TransactionResult = terminalResponse.TransactionResult
                    ' Vid godkänd transaction = Purchashed, vid återköp = Refounded
                    If (terminalResponse.TransactionType = 2) Then
                        _currentAuthorizeTransaction.TransactionType = TransactionType.Refounded
                    Else
                        _currentAuthorizeTransaction.TransactionType = TransactionType.Purcashed
                    End If
                    _currentAuthorizeTransaction.AuthorizeCompleted = Date.Now
                    If Not terminalResponse.ApprovalCode Is Nothing Then
                        _currentAuthorizeTransaction.ApprovalCode = terminalResponse.ApprovalCode
                    End If
                    ' Stored as acquirer and merchant joined by " / ", so A1 and M1 give "A1 /
                    ' M1". A missing part leaves just the separator beside the other, as in "A1 /
                    ' ".
                    _currentAuthorizeTransaction.AcquirerId = String.Concat(terminalResponse.AcquirerId, " / ", terminalResponse.MerchantId)

                    ' Nullable fields are copied only when present, so placeholder defaults such
                    ' as "-" survive when the terminal omits them. CStr turns each value into its
                    ' text.
                    If (terminalResponse.AuthorizationMethod.HasValue) Then
                        _currentAuthorizeTransaction.AuthorizationMethod = CStr(terminalResponse.AuthorizationMethod)
                    End If
                    If (terminalResponse.AuthorizationResponder.HasValue) Then
                        _currentAuthorizeTransaction.AuthorizationResponder = CStr(terminalResponse.AuthorizationResponder)
                    End If
                    If (terminalResponse.AccountType.HasValue) Then
                        _currentAuthorizeTransaction.AccountType = CStr(terminalResponse.AccountType)
                    End If
                    ' BatchReference is copied as received, so its "__" placeholder is replaced
                    ' even when the response has no value.
                    _currentAuthorizeTransaction.BatchReference = terminalResponse.BatchReference
                    _currentAuthorizeTransaction.BaseAmount = terminalResponse.BaseAmount
                    If (terminalResponse.CardData IsNot Nothing AndAlso terminalResponse.CardData.Any) Then
                        _currentAuthorizeTransaction.CardData = terminalResponse.CardData.Select(Function(mi As StringMap) _
                                                                                                     New Tuple(Of String, String)(mi.key, mi.value)).ToList
                    End If

                    ' Unlike the guarded fields around them, CardholderLanguage, CurrencyCode,
                    ' CurrencySymbol, InternalReference, MaskedPAN, MerchantId, ProductName,
                    ' TerminalId, TimeStamp and TerminalInfo are taken as received. A response
                    ' that lacks any of them clears it.
                    _currentAuthorizeTransaction.CardholderLanguage = terminalResponse.CardholderLanguage

                    If (Not String.IsNullOrEmpty(terminalResponse.CardholderName)) Then
                        _currentAuthorizeTransaction.CardholderName = terminalResponse.CardholderName
                    End If
                    If terminalResponse.CashbackAmount.HasValue Then
                        _currentAuthorizeTransaction.CashbackAmount = terminalResponse.CashbackAmount
                    End If
                    If Not String.IsNullOrEmpty(terminalResponse.CashierId) Then
                        _currentAuthorizeTransaction.CashierID = terminalResponse.CashierId
                    End If
                    If (Not String.IsNullOrEmpty(terminalResponse.ClosingReference)) Then
                        _currentAuthorizeTransaction.ClosingReference = terminalResponse.ClosingReference
                    End If

                    _currentAuthorizeTransaction.CurrencyCode = terminalResponse.CurrencyCode
                    _currentAuthorizeTransaction.CurrencySymbol = terminalResponse.CurrencySymbol
                    If (terminalResponse.CustomData IsNot Nothing AndAlso terminalResponse.CustomData.Any) Then
                        _currentAuthorizeTransaction.CustomData = terminalResponse.CustomData.Select(Function(mi As StringMap) _
                                                                                                         New Tuple(Of String, String)(mi.key, mi.value)).ToList
                    End If

                    If (Not String.IsNullOrEmpty(terminalResponse.ExternalReference)) Then
                        _currentAuthorizeTransaction.ExternalReference = terminalResponse.ExternalReference
                    End If
                    If (terminalResponse.EMVData IsNot Nothing AndAlso terminalResponse.EMVData.Any) Then
                        _currentAuthorizeTransaction.EMVData = terminalResponse.EMVData.Select(Function(mi As StringMap) _
                                                                                                   New Tuple(Of String, String)(mi.key, mi.value)).ToList
                    End If

                    If terminalResponse.EntryMode.HasValue Then
                        _currentAuthorizeTransaction.EntryMode = terminalResponse.EntryMode
                    End If

                    If Not String.IsNullOrEmpty(terminalResponse.FinancialInstitution) Then
                        _currentAuthorizeTransaction.FinancialInstitution = terminalResponse.FinancialInstitution
                    End If
                    If Not String.IsNullOrEmpty(terminalResponse.GetMessageType) Then
                        _currentAuthorizeTransaction.GetMessageType = terminalResponse.GetMessageType
                    End If
                    ' This is the value SendReversalRequest later sends as
                    ' OriginalInternalReference.
                    _currentAuthorizeTransaction.InternalReference = terminalResponse.InternalReference

                    If terminalResponse.InternalReferenceList IsNot Nothing Then
                        _currentAuthorizeTransaction.InternalReferenceList = terminalResponse.InternalReferenceList
                    End If

                    If (Not String.IsNullOrEmpty(terminalResponse.ISOResponseCode)) Then
                        _currentAuthorizeTransaction.ISOResponseCode = terminalResponse.ISOResponseCode
                    End If

                    If Not String.IsNullOrEmpty(terminalResponse.Key) Then
                        _currentAuthorizeTransaction.Key = terminalResponse.Key
                    End If
                    _currentAuthorizeTransaction.MaskedPAN = terminalResponse.MaskedPAN

                    _currentAuthorizeTransaction.MerchantId = terminalResponse.MerchantId

                    If terminalResponse.MerchantInformation IsNot Nothing Then
                        _currentAuthorizeTransaction.MerchantInformation = terminalResponse.MerchantInformation
                    End If
                    _currentAuthorizeTransaction.ProductName = terminalResponse.ProductName

                    If (Not String.IsNullOrEmpty(terminalResponse.ProtocolVersion)) Then
                        _currentAuthorizeTransaction.ProtocolVersion = terminalResponse.ProtocolVersion
                    End If

                    If (Not String.IsNullOrEmpty(terminalResponse.PreferredProtocolVersion)) Then
                        _currentAuthorizeTransaction.PreferredProtocolVersion = terminalResponse.PreferredProtocolVersion
                    End If

                    ' Combines the two references: when both are present the result is "T / R",
                    ' and when only one is present that one is used. With neither present, the
                    ' first ElseIf stores Nothing.
                    If (terminalResponse.TransactionReference IsNot Nothing And terminalResponse.RetrievalReference IsNot Nothing) Then
                        _currentAuthorizeTransaction.RetrievalReference = String.Concat(terminalResponse.TransactionReference, " / ", terminalResponse.RetrievalReference.ToString)
                    ElseIf (terminalResponse.TransactionReference Is Nothing) Then
                        _currentAuthorizeTransaction.RetrievalReference = terminalResponse.RetrievalReference
                    ElseIf (terminalResponse.RetrievalReference Is Nothing) Then
                        _currentAuthorizeTransaction.RetrievalReference = terminalResponse.TransactionReference
                    End If

                    If Not String.IsNullOrEmpty(terminalResponse.SettleReference) Then
                        _currentAuthorizeTransaction.SettleReference = terminalResponse.SettleReference
                    End If

                    If terminalResponse.SoftwareCompatibility IsNot Nothing Then
                        _currentAuthorizeTransaction.SoftwareCompatibility = terminalResponse.SoftwareCompatibility
                    End If
                    If Not String.IsNullOrEmpty(terminalResponse.SoftwareVersion) Then
                        _currentAuthorizeTransaction.SoftwareVersion = terminalResponse.SoftwareVersion
                    End If
                    If Not String.IsNullOrEmpty(terminalResponse.SPDHResponseCode) Then
                        _currentAuthorizeTransaction.SPDHResponseCode = terminalResponse.SPDHResponseCode
                    End If
                    If terminalResponse.Status.HasValue Then
                        _currentAuthorizeTransaction.Status = terminalResponse.Status
                    End If
                    If terminalResponse.SurchargeAmount.HasValue Then
                        _currentAuthorizeTransaction.SurchargeAmount = terminalResponse.SurchargeAmount
                    End If
                    If terminalResponse.TotalAmount.HasValue Then
                        _currentAuthorizeTransaction.TotalAmount = terminalResponse.TotalAmount
                    End If
                    _currentAuthorizeTransaction.TerminalId = terminalResponse.TerminalId
                    _currentAuthorizeTransaction.TimeStamp = terminalResponse.Timestamp
                    _currentAuthorizeTransaction.TerminalInfo = terminalResponse.TerminalInfo
                    If (Not String.IsNullOrEmpty(terminalResponse.UnmaskedPAN)) Then
                        _currentAuthorizeTransaction.UnmaskedPAN = terminalResponse.UnmaskedPAN
                    End If
                    If terminalResponse.VATAmount.HasValue Then
                        _currentAuthorizeTransaction.VATAmount = terminalResponse.VATAmount
                    End If

                    _currentAuthorizeTransaction.VerificationMethod = terminalResponse.VerificationMethod

                    ' Only the characters listed are mapped, and any other value gives Unknown.
                    ' The raw character stays in VerificationMethod either way.
                    Select Case terminalResponse.VerificationMethod

                        Case "a"c
                            ' Offline pin = code on card (one to one)
                            _currentAuthorizeTransaction.VerificationMethodText = VerificationMethodEnum.OfflinePIN

                        Case "A"c
                            ' Online pin = code on phone/pc 
                            _currentAuthorizeTransaction.VerificationMethodText = VerificationMethodEnum.OnlinePIN

                        Case " "c, "@"c, "B"c, "b"c
                            _currentAuthorizeTransaction.VerificationMethodText = VerificationMethodEnum.SignatureRequired
                            ' No Cvm Required, no verification needed
                            ' Can be a case where verification method was C, sign on device,
                            ' but terminal decides, due to risk evaluation, that no verification is needed

                        Case Else
                            _currentAuthorizeTransaction.VerificationMethodText = VerificationMethodEnum.Unknown

                    End Select


                    ' The first three fields run together, and the remaining six follow, each
                    ' after one space. Take EntryMode C, VerificationMethod A, AuthorizationMethod
                    ' -, responder -, SPDH code __, institution __, batch B1, approval __ and
                    ' result 0: these give "CA- - __ __ B1 __ 0".
                    _currentAuthorizeTransaction.HandlingString = String.Format("{0}{1}{2} {3} {4} {5} {6} {7} {8}",
                                                        _currentAuthorizeTransaction.EntryMode, _currentAuthorizeTransaction.VerificationMethod, _currentAuthorizeTransaction.AuthorizationMethod,
                                                        _currentAuthorizeTransaction.AuthorizationResponder, _currentAuthorizeTransaction.SPDHResponseCode,
                                                        _currentAuthorizeTransaction.FinancialInstitution,
                                                        _currentAuthorizeTransaction.BatchReference, _currentAuthorizeTransaction.ApprovalCode,
                                                        _currentAuthorizeTransaction.TransactionResult)

                    ' TransactionResult 0 means approved, 1 declined and 2 cancelled. Any other
                    ' value posts no event, though Status is still reset below. Each posted lambda
                    ' reads _currentAuthorizeTransaction when it runs on the UI thread, not when
                    ' it was posted.
                    If (terminalResponse.TransactionResult = 0) Then
                        _currentAuthorizeTransaction.SuccessFlag = True
                        If (AuthorizedEvent IsNot Nothing) Then
                            _uiContext.Post(Sub(state)
                                                RaiseEvent Authorized(state, New AuthorizeSuccessEventArgs() With {.PurchaseTransaction = _currentAuthorizeTransaction})
                                            End Sub, Me)
                        End If

                    ElseIf (terminalResponse.TransactionResult = 1) Then
                        ' Declined.
                        _currentAuthorizeTransaction.TransactionType = TransactionType.Declined
                        _currentAuthorizeTransaction.SuccessFlag = False
                        _currentAuthorizeTransaction.AuthorizeCompleted = Date.Now ' Show the time the transaction was declined
                        If (DeclinedEvent IsNot Nothing) Then
                            _uiContext.Post(Sub(state)
                                                RaiseEvent Declined(state, New AuthorizeFailureEventArgs() With {.PurchaseTransaction = _currentAuthorizeTransaction})
                                            End Sub, Me)
                        End If

                    ElseIf (terminalResponse.TransactionResult = 2) Then
                        ' Canceled (by operator).
                        _currentAuthorizeTransaction.TransactionType = TransactionType.Cancelled
                        _currentAuthorizeTransaction.SuccessFlag = False
                        _currentAuthorizeTransaction.AuthorizeCompleted = Date.Now ' Show the time the transaction was cancelled
                        If (CancelledEvent IsNot Nothing) Then
                            _uiContext.Post(Sub(state)
                                                RaiseEvent Cancelled(state,
                                                                     New AuthorizeFailureEventArgs() With {.PurchaseTransaction = _currentAuthorizeTransaction})
                                            End Sub, Me)
                        End If
                    End If

                Else
                    ' Fail.
                    If (ErrorEvent IsNot Nothing) Then
                        ' A Result other than 0, or no Result at all, leaves the transaction
                        ' untouched. It posts Error of type Communication with the Result as code,
                        ' or 0 when the Result is missing.
                        _uiContext.Post(Sub(state)
                                            RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorCode = If(terminalResponse.Result, 0), .ErrorMessage = "Authorize failed.", .ErrorType = ErrorTypeEnum.Communication})
                                        End Sub, Me)
                    End If
                End If

                ' Every purchase or refund response, whatever its outcome, returns Status to
                ' Connected for the next command.
                Me.Status = TerminalStatusEnum.Connected


            ElseIf (terminalResponse.TransactionType = 4) Then
                ' Settlement response.

                If (terminalResponse.Result = 0) Then
                    ' Settled.
                    _currentAuthorizeTransaction.TransactionType = TransactionType.Settled
                    ' The TransactionType change above lands on the last sent sale, refund or
                    ' reversal object, or on a blank one if the settlement came first. PrintString
                    ' is that object's ReceiptMerchant, the last merchant receipt stored from a
                    ' ReceiptRequest.
                    If (SettledEvent IsNot Nothing) Then
                        ' Posted only when Settled has handlers. The batch reference travels in
                        ' the event arguments and is not stored on the transaction.
                        _uiContext.Post(Sub(state)
                                            RaiseEvent Settled(state,
                                                           New SettlementSuccessEventArgs() With {.BatchReference = terminalResponse.BatchReference, .PrintString = _currentAuthorizeTransaction.ReceiptMerchant})
                                        End Sub, Me)
                    End If

                Else
                    ' Fail.
                    If (SettlementFailedEvent IsNot Nothing) Then
                        ' A failed settlement posts SettlementFailed, not Error, with the Result
                        ' as code, or 0 when the Result is missing.
                        _uiContext.Post(Sub(state)
                                            RaiseEvent SettlementFailed(state,
                                                                        New SettlementFailureEventArgs() With {.ErrorCode = If(terminalResponse.Result, 0), .ErrorMessage = "Settlement failed.", .ErrorType = ErrorTypeEnum.Unspecified})
                                        End Sub, Me)
                    End If
                End If

                ' Settlement responses also return Status to Connected regardless of outcome.
                Me.Status = TerminalStatusEnum.Connected

            Else 'Vid uppdatering av terminal
                ' Any other response type resets the current transaction's TransactionType to
                ' Unspecified and replaces TerminalParameters with a non-empty TerminalInfo. With
                ' no current transaction, nothing here changes.
                If (_currentAuthorizeTransaction IsNot Nothing) Then
                    _currentAuthorizeTransaction.TransactionType = TransactionType.Unspecified
                    If (terminalResponse.TerminalInfo IsNot Nothing AndAlso terminalResponse.TerminalInfo.Any) Then
                        TerminalParameters = terminalResponse.TerminalInfo.Select(Function(mi As StringMap) _
                                                                                      New Tuple(Of String, String)(mi.key, mi.value)).ToList

                    End If


                End If
            End If

        Catch ex As Exception

            ' Reported as Error of type Unspecified with the full exception text, instead of
            ' letting the exception escape into the library callback.
            If (ErrorEvent IsNot Nothing) Then
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorMessage = ex.ToString})
                                End Sub, Me)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Library error callback that posts the text from GetMessageInfo as an Error of type
    ''' Unspecified. The text is read on the callback's thread before posting, and exceptions are
    ''' rethrown to the library.
    ''' </summary>
    Private Sub ErrorMessage(source As Object, e As MessageReceivedArgs)


        Try

            If (ErrorEvent IsNot Nothing) Then
                Dim messageInfo As String = e.GetMessageInfo()
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Unspecified, .ErrorMessage = messageInfo})
                                End Sub, Me)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Works like ErrorMessage but tags the Error as Networking, for the library's network-message
    ''' callback.
    ''' </summary>
    Private Sub NetworkMessageReceived(source As Object, e As MessageReceivedArgs)

        Try

            If (ErrorEvent IsNot Nothing) Then
                Dim messageInfo As String = e.GetMessageInfo()
                _uiContext.Post(Sub(state)
                                    RaiseEvent [Error](state, New ErrorEventArgs() With {.ErrorType = ErrorTypeEnum.Networking, .ErrorMessage = messageInfo})
                                End Sub, Me)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


#Region "Command interface"

    ''' <summary>
    ''' Queues a serial connection. A port of 0 or less makes ConnectTerminal keep any existing
    ''' connection.
    ''' </summary>
    Public Sub Connect(comPort As Integer)
        AddCommand(CommandTypeEnum.Connect, New ConnectParameters() With {.ComPort = comPort})
    End Sub

    ''' <summary>
    ''' Queues a network connection. An empty or Nothing address makes ConnectTerminal keep any
    ''' existing connection, because ComPort stays 0.
    ''' </summary>
    Public Sub Connect(ipAddress As String, portNumber As Integer)
        AddCommand(CommandTypeEnum.Connect, New ConnectParameters() With {.IPAddress = ipAddress, .PortNumber = portNumber})
    End Sub

    ''' <summary>
    ''' Runs immediately instead of going through the queue. The teardown goes to the thread pool,
    ''' and the thread-shutdown timer starts right away with whatever connection the field holds at
    ''' that moment. A command still waiting in the queue may or may not run before the worker
    ''' stops.
    ''' </summary>
    Public Sub Disconnect()
        DisconnectTerminal()

        ShutdownSamportThreads()
    End Sub

    ''' <summary>
    ''' The object is not copied: the worker later stores this same reference, and the terminal's
    ''' response writes into it.
    ''' </summary>
    Public Sub AuthorizeTransaction(purchaseTransaction As PurchaseTransaction)
        AddCommand(CommandTypeEnum.Authorize, New AuthorizeParameters() With {.PurchaseTransaction = purchaseTransaction})
    End Sub

    ''' <summary>
    ''' Queued like every other command, so it is sent only after the commands queued before it have
    ''' been handed to the terminal.
    ''' </summary>
    Public Sub CancelTransaction()
        AddCommand(CommandTypeEnum.Cancel, New CancelParameters())
    End Sub

    Public Sub InitializeParameters()
        AddCommand(CommandTypeEnum.Initialize, New CancelParameters())
    End Sub
    Public Sub SoftwareUpdate()
        AddCommand(CommandTypeEnum.SoftwareUpdate, New CancelParameters())
    End Sub

    ''' <summary>
    ''' The caller's object becomes the current transaction when the worker sends it, and the refund
    ''' response fills it in place.
    ''' </summary>
    Public Sub RefundTransaction(purchaseTransaction As PurchaseTransaction)
        AddCommand(CommandTypeEnum.Refund, New RefundParameters() With {.PurchaseTransaction = purchaseTransaction})
    End Sub

    ''' <summary>
    ''' Queued as CommandTypeEnum.Void, which the worker handles with SendReversalRequest.
    ''' </summary>
    Public Sub ReversalTransaction(purchaseTransaction As PurchaseTransaction)
        AddCommand(CommandTypeEnum.Void, New ReversalParameters() With {.PurchaseTransaction = purchaseTransaction})
    End Sub

    Public Sub SettleTransactions()
        AddCommand(CommandTypeEnum.Settle, New SettleParameters())
    End Sub

    ''' <summary>
    ''' Appends under the same lock the worker uses to take commands, so the worker never reads the
    ''' list while it is being changed.
    ''' </summary>
    Private Sub AddCommand(commandType As CommandTypeEnum, commandParameters As CommandParameters)
        SyncLock _queuedCommandsLock
            _queuedCommands.Add(New Tuple(Of CommandTypeEnum, CommandParameters)(commandType, commandParameters))
        End SyncLock

    End Sub


#End Region


#Region "Events"
    ''' <summary>
    ''' All events except DialogMessage are posted to the captured SynchronizationContext and raised
    ''' with this instance as sender.
    ''' </summary>
    Public Event StatusChanged As EventHandler(Of EventArgs)
    Public Event ConnectionFailure As EventHandler(Of ConnectionFailureEventArgs)
    Public Event ConnectionSuccess As EventHandler(Of ConnectionSuccessEventArgs)
    Public Event Authorized As EventHandler(Of AuthorizeSuccessEventArgs)
    Public Event Declined As EventHandler(Of AuthorizeFailureEventArgs)
    Public Event Cancelled As EventHandler(Of AuthorizeFailureEventArgs)
    Public Event [Error] As EventHandler(Of ErrorEventArgs)
    Public Event Settled As EventHandler(Of SettlementSuccessEventArgs)
    Public Event SettlementFailed As EventHandler(Of SettlementFailureEventArgs)
    ''' <summary>
    ''' Carries only the text and is raised on the callback thread that produced it.
    ''' </summary>
    Public Event DialogMessage(text As String)

#End Region


#Region "Log"


    ''' <summary>
    ''' Logs a Connect2T object with no prefix line. TerminalResponseReceived uses it for every
    ''' response before handling it.
    ''' </summary>
    Private Sub Logg(data As Connect2T.Transaction)
        Logg(data, "")
    End Sub
    ''' <summary>
    ''' Writes an optional callback line, the runtime type name and the property dump from inspect
    ''' as one entry. A callback of "X" produces "X", the type name and then the properties, each on
    ''' its own line.
    ''' </summary>
    Private Sub Logg(data As Connect2T.Transaction, callback As String)
        Dim typeName As String = data.GetType().Name
        Dim prefix As String = If("".CompareTo(callback) = 0, "", callback + vbLf)
        Logg(prefix + typeName + vbLf + inspect(data))
    End Sub


    ''' <summary>
    ''' Appends to one file per day named "BelvoDex Bambora yyyy-MM-dd.log" under LogPath, creating
    ''' the folder if needed. Write failures are swallowed, and only an attached debugger stops
    ''' here.
    ''' </summary>
    Private Sub Logg(message As String)
        Try
            Dim time As String = Date.Now.ToString()
            ' Each entry starts with a dashed separator and the current time in brackets, in the
            ' current culture's format, followed by a blank line and the message.
            Dim log As String = "----------------------------------------------" + vbNewLine + "[" + time + "]" + vbNewLine + vbNewLine + message
            If (Not IO.Directory.Exists(LogPath)) Then
                IO.Directory.CreateDirectory(LogPath)
            End If
            ' Append mode keeps earlier entries from the same day, and the date in the file name
            ' starts a new file each local day.
            My.Computer.FileSystem.WriteAllText(String.Format("{0}\BelvoDex Bambora {1:yyyy-MM-dd}.log", LogPath, Date.Now), log, True)

        Catch e As Exception
            If (System.Diagnostics.Debugger.IsAttached) Then
                System.Diagnostics.Debugger.Break()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Dumps every public property by reflection as "Name: value", one per line, skipping
    ''' properties whose value is Nothing. Listed names holding string lists or StringMap lists
    ''' become a bracketed block with one indented item per line and are omitted when empty. For
    ''' example, CustomData with one pair k and v prints "CustomData: [", "  k: v" and "]".
    ''' </summary>
    Private Function inspect(transaction As Connect2T.Transaction) As String
        Dim result As New System.Text.StringBuilder
        Dim properties As System.Reflection.PropertyInfo() = transaction.GetType().GetProperties()

        For Each item As System.Reflection.PropertyInfo In properties
            ' The full card number is never written to the log.
            If item.Name = "UnmaskedPAN" Then Continue For

            Dim data As Object = item.GetValue(transaction, Nothing)

            If Not data Is Nothing Then

                If item.Name = "InternalReferenceList" OrElse item.Name = "EncryptedInformation" OrElse item.Name = "SoftwareCompatibility" _
                    OrElse item.Name = "CardDataRequest" OrElse item.Name = "TargetSoftwareCompatibility" _
                    OrElse item.Name = "CardTotals" OrElse item.Name = "CashierTotals" Then
                    Dim data_strings As List(Of String) = TryCast(data, List(Of String))
                    If data_strings.Count = 0 Then Continue For
                    result.Append(item.Name).Append(": [").AppendLine()
                    For Each data_string As String In data_strings
                        result.Append("  ").Append(data_string)
                        result.AppendLine()
                    Next
                    result.Append("]").AppendLine()
                ElseIf item.Name = "EMVData" OrElse item.Name = "CustomData" OrElse item.Name = "MerchantInformation" _
                    OrElse item.Name = "TerminalInfo" OrElse item.Name = "DialogOptions" OrElse item.Name = "CardData" Then
                    Dim data_pairs As List(Of Connect2T.StringMap) = TryCast(data, List(Of Connect2T.StringMap))
                    If data_pairs.Count = 0 Then Continue For
                    result.Append(item.Name).Append(": [").AppendLine()
                    For Each data_pair As Connect2T.StringMap In data_pairs
                        result.Append("  ").Append(data_pair.key).Append(": ").Append(data_pair.value)
                        result.AppendLine()
                    Next
                    result.Append("]").AppendLine()

                Else
                    ' Append(Object) writes the value's ToString, so enum values appear as their
                    ' names.
                    result.Append(item.Name).Append(": ").Append(data)
                    result.AppendLine()
                End If

            End If
        Next

        Return result.ToString()
    End Function


#End Region

End Class
