''' <summary>
''' Keeps a single customer record in Shared fields, shared process-wide rather than per instance;
''' PriceList starts as "1", the rest empty.
''' </summary>
Public Class JobTransportCustomer

  Public Shared Number As String = ""

  Public Shared Name As String = ""

  Public Shared Address As String = ""

  Public Shared ZipCode As String = ""

  Public Shared City As String = ""

  Public Shared Country As String = ""

  Public Shared CorporateNumber As String = ""

  Public Shared PriceList As String = "1"

  Public Shared Reference As String = ""

  Public Shared Phone As String = ""

  Public Shared Notes As String = ""
End Class
