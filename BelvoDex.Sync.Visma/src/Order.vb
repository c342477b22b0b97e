''' <summary>
''' Holds an order's number, date, totals with and without VAT, and references; OrderDate defaults
''' to today without time.
''' </summary>
Public Class Order

  Public Property OrderNumber As String = ""

  Public Property OrderDate As Date = Date.Now.Date

  Public Property TotalExclVat As Double = 0
  Public Property TotalInclVat As Double = 0
  Public Property InclVat As Boolean = False

  Public Property Reference As String = ""

  Public Property YourOrderNumber As String = ""
End Class
