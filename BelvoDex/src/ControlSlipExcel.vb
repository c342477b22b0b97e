''' <summary>
''' Holds one receipt line as flat values: receipt number and date as text, the article, quantity,
''' price and discount, the amounts per VAT rate (0, 6, 12, 25), the total, the payment split by
''' method, tip, a cancelled flag and control codes. Every numeric member starts at 0, so an unset
''' amount reads as zero instead of needing a null check, while string members start as Nothing.
''' </summary>
Public Class ControlSlipExcel
    Public Property ReceiptNo As String
    Public Property CreatedDate As String
    Public Property ArticleNo As String
    Public Property Description As String
    Public Property Quantity As Decimal = 0
    Public Property Price As Decimal = 0
    Public Property DiscountProcent As Decimal = 0
    Public Property VatZero As Decimal = 0
    Public Property Vat6 As Decimal = 0
    Public Property Vat12 As Decimal = 0
    Public Property Vat25 As Decimal = 0
    Public Property Total As Decimal = 0
    Public Property PaidCash As Decimal = 0
    Public Property PaidCard As Decimal = 0
    Public Property PaidCardInApp As Decimal = 0
    Public Property PaidInvoiceInApp As Decimal = 0
    Public Property PaidGiftcard As Decimal = 0
    Public Property PaidOther As Decimal = 0
    Public Property TipInApp As Decimal = 0
    Public Property Cancelled As Integer = 0
    Public Property ControlUnit As String
    Public Property ControlCode As String
    Public Property ControlCopyCode As String

End Class
