' Declares helper types nested in the main form: a small data class, integer enums and delegate
' signatures. A separate top-level class holds three string fields for an XML payload.
Imports BelvoDex.Core.Tools

Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

  Public Class PersonalKollenProductGroup

    ''' <summary>
    ''' Both properties start as empty strings, so they read as Nothing only if Nothing is assigned.
    ''' </summary>
    Public Property uid As String = ""
    Public Property name As String = ""

    Public Sub New()

    End Sub

  End Class

  ''' <summary>
  ''' Numbering starts at 1, so this type's default value of 0 matches no named member.
  ''' </summary>
  Private Enum BaxiStates As Integer
    None = 1
    Opening = 2
    Purchase = 3
    PurchaseCancel = 4
    Refund = 5
    RefundCancel = 6
    XReport = 7
    ZReport = 8
    Reconcilation = 9
    Reversal = 10
  End Enum

  Private Delegate Sub CashGuardIntParameterDelegate(value As Integer)
  Private Delegate Sub CashTerminalStartedEventHandler()
  Private Delegate Sub CashTerminalStartedWithErrorEventHandler()
  Public Delegate Sub NewArticleFromBarCodeEventHandler(barCode As String)

  Private Enum TransferTypes As Integer
    ZReport = 1
    XReport = 2
    Receipt = 3
  End Enum

  ''' <summary>
  ''' Here None is 0, so a variable of this type starts as None.
  ''' </summary>
  Private Enum ZX_ReportType As Integer
    None = 0
    X = 1
    Z = 2
  End Enum

End Class

Public Class RezeetPostObject
  Property file_xml As String = ""
  Property xml_body As String = ""
  ''' <summary>
  ''' Unlike the other two fields, this one starts as "1" rather than empty.
  ''' </summary>
  Property validate_xml As String = "1"
End Class
