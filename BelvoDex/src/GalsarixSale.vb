''' <summary>
''' Sale payload of seller, office and time strings plus issue and product lists, which start as
''' Nothing.
''' </summary>
<Serializable()>
Public Class GalsarixSale

    Public Property sellerId As String = ""
    Public Property dateTime As String = ""
    Public Property officeId As String = ""
    Public Property issues As List(Of GalsarixSaleIssue)
    Public Property products As List(Of GalsarixSaleProduct)

End Class
