''' <summary>
''' Plain data holders for an invoice: Invoice carries customer, reference and total fields and owns
''' lists of InvoiceLine rows and InvoicePayment entries, and PayWay describes a payment method by
''' code and account. Every property has a default, so new objects start with empty strings, zero
''' amounts and today's date.
''' </summary>
Public Class Invoice

  Public Property Number As Double = 0

  Public Property OcrNumber As Double = 0

  ''' <summary>
  ''' Date.Now.Date drops the time, so both dates default to midnight of the creation day.
  ''' </summary>
  Public Property [Date] As Date = Date.Now.Date

  Public Property DueDate As Date = Date.Now.Date

  Public Property CustomerNumber As String = ""

  Public Property CustomerName As String = ""

  Public Property CustomerAddress As String = ""

  Public Property CustomerPostalCode As String = ""

  Public Property CustomerPostalCity As String = ""

  Public Property CustomerPhone As String = ""
  Public Property CustomerMobile As String = ""
  Public Property CustomerEmail As String = ""

#Region "Our/Your information - Invoice"
  Public Property ContactName As String = ""
  Public Property OurReference As String = ""

  Public Property YourReference As String = ""
  Public Property YourOrderNumber As String = ""
#End Region

  ''' <summary>
  ''' Both lists start empty, so rows can be added right away.
  ''' </summary>
  Public Property Lines As New List(Of InvoiceLine)

  Public Property Payments As New List(Of InvoicePayment)

  Public Property LocalRemark As String = ""

  Public Property RoundOffCode As String = ""

  Public Property Balance As Double = 0
  Public Property ReceiptNumber As Int64 = 0

  Public Property Total As Double = 0

  Public Property Vat As Double = 0
  Public Property Rounding As Double = 0

  Public Property CorporateNumber As String = ""
End Class

Public Class InvoiceLine

  Public Property ArticleNumber As String = ""

  Public Property Description As String = ""

  Public Property Quantity As Decimal = 1
  Public Property Price As Decimal = 0

  Public Property Discount As Decimal = 0
  Public Property Account As String = ""

  Public Property NoVat As Boolean = False

  Public Property ProfitCentre As String = ""
End Class

Public Class InvoicePayment
  Public Property Amount As Double = 0

  Public Property PaywayCode As String = ""

  ''' <summary>
  ''' Unnumbered members take 0 through 6 in order; KLA is 18, so 7 to 17 name no member.
  ''' </summary>
  Public Enum Types
    AVR
    K
    T
    P
    C
    A
    S
    KLA = 18
  End Enum
End Class

Public Class PayWay
  Public Property Code As String = ""

  Public Property Description As String = ""

  Public Property Account As String = ""

End Class
