''' <summary>
''' Models an order ticket as a nested object graph: the ticket carries a date, an order code and
''' status flags, and owns a client and an order created with it. The order splits rows into food,
''' hot food and drinks lists. These lists start as Nothing and must be assigned before use. Each
''' row defaults to a count of one.
''' </summary>
Public Class EmberlinkBong
        Public Property [date] As Long
        Public Property orderCode As String = ""
        Public Property inProgress As Boolean = True
        Public Property isCompleated As Boolean = False
        Public Property client As EmberlinkBongClient = New EmberlinkBongClient()

        Public Property order As EmberlinkBongOrder = New EmberlinkBongOrder
    End Class

    Public Class EmberlinkBongClient
        Public Property routeName As String = "minero"
    End Class

    Public Class EmberlinkBongOrder
        Public Property food As List(Of EmberlinkBongOrderRow)
        Public Property foodHot As List(Of EmberlinkBongOrderRow)
        Public Property drinks As List(Of EmberlinkBongOrderRow)

    End Class

    Public Class EmberlinkBongOrderRow
        Public Property Name As String = ""
        Public Property NrOfItems As Integer = 1
    End Class
