''' <summary>
''' Carries a success flag and a message, starting as failure with an empty message.
''' </summary>
Public Class PostSalesDocResponse

    Public Property Success As Boolean = False
    Public Property Message As String = ""

End Class
