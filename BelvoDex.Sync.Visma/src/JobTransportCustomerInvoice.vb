''' <summary>
''' Keeps one invoice in Shared fields, so only one can be held at a time, with its rows as separate
''' JobTransportCustomerInvoiceRow instances.
''' </summary>
Public Class JobTransportCustomerInvoice

  ''' <summary>
  ''' Unlike the other fields it has no initializer, so it is Nothing until a list is assigned.
  ''' </summary>
  Public Shared Rows As List(Of JobTransportCustomerInvoiceRow)
  Public Shared Number As Double = 0
  Public Shared InvoiceDate As String = ""
  Public Shared DueDate As String = ""
  Public Shared DeliverDate As String = ""
  Public Shared Total As Double = 0.0
  Public Shared Balance As Double = 0.0
  Public Shared LocalRemark As String = ""
  Public Shared IsPrinted As Boolean = False
  Public Shared Cancelled As Boolean = False
  Public Shared CustomerChangedNameOnInvoice As String = ""
  Public Shared ContractNumber As String = ""
End Class

Public Class JobTransportCustomerInvoiceRow
  Public ArticleNumber As String = ""
  Public Type As String = ""
  Public Text As String = ""
  Public Quantity As Double = 0.0
  Public Discount As Double = 0.0
  Public Amount As Double = 0.0
  Public Account As String = ""
  Public VatCode As String = ""
End Class
