''' <summary>
''' One issue line of a GalsarixSale; quantity is Decimal and defaults to zero.
''' </summary>
<Serializable()>
Public Class GalsarixSaleIssue

    Public Property issueId As String = ""
    Public Property quantity As Decimal = 0

End Class
