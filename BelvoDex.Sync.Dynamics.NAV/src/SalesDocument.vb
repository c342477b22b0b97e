''' <summary>
''' Holds a sales document header and its lines. The three dates default to the current date, taken
''' when the object is created, and Lines starts as an empty list ready for adding lines.
''' </summary>
Public Class SalesDocument

    Public Property No As String = ""
    Public Property SellToCustomerNo As String = ""                   'Required
    Public Property PricesIncludingVAT As Boolean = True
    Public Property ExternalDocumentNo As String = ""
    Public Property DocumentDate As DateTime = DateTime.Now.Date
    Public Property RequestedDeliveryDate As DateTime = DateTime.Now.Date
    Public Property PostingDate As DateTime = DateTime.Now.Date
    Public Property LocationCode As String = ""                       'Optional
    Public Property Lines As New List(Of SalesDocumentLine)           'Optional
    Public Property SalesPersonCode As String = ""
    Public Property YourRefrence As String = ""
End Class
