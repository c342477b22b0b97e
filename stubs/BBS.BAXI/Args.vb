' Stands in for the argument and event-argument classes of BBS.BAXI (Nets BAXI, the card terminal's .NET library;
' a device's SDK, not to be had here). Only the members the till sets and reads.

''' <summary>Arguments of BaxiCtrl.TransferAmount: a purchase (Type1 48), refund (49) or reversal (50), amounts in öre.</summary>
Public Class TransferAmountArgs
    Public Property OperID As String = ""
    Public Property Type1 As Integer
    Public Property Amount1 As Integer
    Public Property Type2 As Integer
    Public Property Amount2 As Integer
    Public Property Type3 As Integer
    Public Property Amount3 As Integer
    Public Property HostData As String = ""
    Public Property ArticleDetails As String = ""
    Public Property PaymentConditionCode As String = ""
    Public Property AuthCode As String = ""
End Class

''' <summary>Arguments of BaxiCtrl.Administration: AdmCode is the two command characters as one number ("10" = &amp;H3130).</summary>
Public Class AdministrationArgs
    Public Property OperID As String = ""
    Public Property AdmCode As Integer
End Class

Public Class DisplayTextEventArgs
    Inherits EventArgs
    Public Property DisplaytextID As Integer
    Public Property DisplayText As String = ""
End Class

Public Class BaxiErrorEventArgs
    Inherits EventArgs
    Public Property ErrorCode As Integer
    Public Property ErrorString As String = ""
End Class

Public Class PrintTextEventArgs
    Inherits EventArgs
    Public Property PrintText As String = ""
End Class

Public Class StdRspReceivedArgs
    Inherits EventArgs
    Public Property Response As String = ""
End Class

Public Class TerminalReadyEventArgs
    Inherits EventArgs
End Class

Public Class TLDReceivedArgs
    Inherits EventArgs
    Public Property TldType As String = ""
    Public Property TldData As Byte() = New Byte() {}
End Class

''' <summary>The result of a transaction or an administration command: Result 0 approved, 1 declined, 2 cancelled.</summary>
Public Class LocalModeEventArgs
    Inherits EventArgs
    Public Property Result As Integer
    Public Property AccumulatorUpdate As Integer
    Public Property IssuerId As Integer
    Public Property Timestamp As String = ""
    Public Property VerificationMethod As Integer
    Public Property SessionNumber As String = ""
    Public Property StanAuth As String = ""
    Public Property SequenceNumber As String = ""
    Public Property TotalAmount As Integer
    Public Property RejectionSource As Integer
    Public Property RejectionReason As String = ""
    Public Property TipAmount As Integer
    Public Property SurchargeAmount As Integer
    Public Property TerminalID As String = ""
    Public Property AcquirerMerchantID As String = ""
    Public Property CardIssuerName As String = ""
    Public Property ResponseCode As String = ""
    Public Property TCC As String = ""
    Public Property AID As String = ""
    Public Property TVR As String = ""
    Public Property TSI As String = ""
    Public Property ATC As String = ""
    Public Property AED As String = ""
    Public Property IAC As String = ""
End Class

Public Delegate Sub DisplayTextEventHandler(sender As Object, args As DisplayTextEventArgs)
Public Delegate Sub BaxiErrorEventHandler(sender As Object, args As BaxiErrorEventArgs)
Public Delegate Sub LocalModeEventHandler(sender As Object, args As LocalModeEventArgs)
Public Delegate Sub PrintTextEventHandler(sender As Object, args As PrintTextEventArgs)
Public Delegate Sub StdRspReceivedEventHandler(sender As Object, args As StdRspReceivedArgs)
Public Delegate Sub TerminalReadyEventHandler(sender As Object, args As TerminalReadyEventArgs)
Public Delegate Sub TLDReceivedEventHandler(sender As Object, args As TLDReceivedArgs)

''' <summary>The callbacks a host program implements for the terminal's events.</summary>
Public Interface IBaxiEvents
    Sub OnDisplayText(sender As Object, args As DisplayTextEventArgs)
    Sub OnError(sender As Object, args As BaxiErrorEventArgs)
    Sub OnLocalMode(sender As Object, args As LocalModeEventArgs)
    Sub OnPrintText(sender As Object, args As PrintTextEventArgs)
    Sub OnStdRsp(sender As Object, args As StdRspReceivedArgs)
    Sub OnTerminalReady(sender As Object, args As TerminalReadyEventArgs)
    Sub OnTLDReceived(sender As Object, args As TLDReceivedArgs)
End Interface
