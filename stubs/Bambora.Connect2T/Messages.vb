' Stands in for the messages of Bambora.Connect2T, the library that talks to a Bambora card terminal:
' the requests the POS sends, and the Response objects in which the terminal answers (results, dialogs
' to show and receipts to keep). Only the members the POS code uses.

Public Class StringMap
    Public Property key As String
    Public Property value As String
End Class

''' <summary>Any message between the POS and the terminal.</summary>
Public MustInherit Class Transaction
End Class

Public Class InitializeRequest : Inherits Transaction
    Public Property EnableExternalNetworking As Boolean
End Class

Public Class SoftwareUpdateRequest : Inherits Transaction
    Public Property EnableExternalNetworking As Boolean
End Class

Public Class GetInformationRequest : Inherits Transaction
End Class

Public Class SettleRequest : Inherits Transaction
    Public Property SendReceipt As Boolean
End Class

Public Class CancelRequest : Inherits Transaction
End Class

Public Class SaleRequest : Inherits Transaction
    Public Property EnableDialog As String
    Public Property SendReceipt As Boolean
    ''' <summary>"T" lets the terminal key in the card number by hand.</summary>
    Public Property EntryOption As Char
    ''' <summary>In hundredths of the currency.</summary>
    Public Property BaseAmount As Integer
    ''' <summary>ISO 4217 numeric, four digits.</summary>
    Public Property CurrencyCode As String
    Public Property ReceiptData As String
    Public Property CustomData As List(Of StringMap)
End Class

Public Class RefundRequest : Inherits SaleRequest
End Class

Public Class ReversalRequest : Inherits Transaction
    Public Property EnableDialog As String
    Public Property SendReceipt As Boolean
    Public Property OriginalInternalReference As String
End Class

''' <summary>A message from the terminal. TransactionType 1 is a purchase, 2 a refund and 4 a settlement.</summary>
Public Class Response : Inherits Transaction

    Private ReadOnly myMessageType As String

    Public Sub New(messageType As String)
        myMessageType = messageType
    End Sub

    Public ReadOnly Property GetMessageType As String
        Get
            Return myMessageType
        End Get
    End Property

    Public Property Result As Integer?
    Public Property TransactionType As Integer?
    ''' <summary>0 approved, 1 declined, 2 cancelled.</summary>
    Public Property TransactionResult As Integer?
    Public Property DialogTitle As String
    Public Property DialogText As String
    ''' <summary>1 is the customer's receipt, 2 the merchant's.</summary>
    Public Property ReceiptType As Integer?
    Public Property ReceiptData As String
    Public Property MerchantId As String
    Public Property TerminalId As String
    Public Property AcquirerId As String
    Public Property MerchantInformation As List(Of StringMap)
    Public Property TerminalInfo As List(Of StringMap)
    Public Property ApprovalCode As String
    Public Property AuthorizationMethod As Char?
    Public Property AuthorizationResponder As Char?
    Public Property AccountType As Char?
    Public Property BatchReference As String
    Public Property BaseAmount As Integer?
    Public Property CardData As List(Of StringMap)
    Public Property CardholderLanguage As String
    Public Property CardholderName As String
    Public Property CashbackAmount As Integer?
    Public Property CashierId As String
    Public Property ClosingReference As String
    Public Property CurrencyCode As String
    Public Property CurrencySymbol As String
    Public Property CustomData As List(Of StringMap)
    Public Property ExternalReference As String
    Public Property EMVData As List(Of StringMap)
    Public Property EntryMode As Char?
    Public Property FinancialInstitution As String
    Public Property InternalReference As String
    Public Property InternalReferenceList As List(Of String)
    Public Property ISOResponseCode As String
    Public Property Key As String
    Public Property MaskedPAN As String
    Public Property ProductName As String
    Public Property ProtocolVersion As String
    Public Property PreferredProtocolVersion As String
    Public Property TransactionReference As String
    Public Property RetrievalReference As String
    Public Property SettleReference As String
    Public Property SoftwareCompatibility As List(Of String)
    Public Property SoftwareVersion As String
    Public Property SPDHResponseCode As String
    Public Property Status As Integer?
    Public Property SurchargeAmount As Integer?
    Public Property TotalAmount As Integer?
    Public Property Timestamp As String
    Public Property UnmaskedPAN As String
    Public Property VATAmount As Integer?
    ''' <summary>"a" offline PIN, "A" online PIN, " ", "@", "B" or "b" no PIN.</summary>
    Public Property VerificationMethod As Char
End Class

Public Class MessageReceivedArgs
    Inherits EventArgs

    Private ReadOnly myData As Response
    Private ReadOnly myInfo As String

    Public Sub New(data As Response, info As String)
        myData = data
        myInfo = info
    End Sub

    Public Function GetData() As Response
        Return myData
    End Function

    Public Function GetMessageInfo() As String
        Return myInfo
    End Function
End Class
