''' <summary>
''' One user log record whose strings start empty, while assigning Nothing leaves CreatedDateTime at
''' the default Date value and CashID at zero.
''' </summary>
Public Class UserLogInfo

    Public Property CreatedDateTime As Date = Nothing
    Public Property CorporateNumber As String = ""
    Public Property UserName As String = ""
    Public Property Message As String = ""
    Public Property CompanyName As String = ""
    Public Property Address As String = ""
    Public Property City As String = ""
    Public Property CashID As Int64 = Nothing
End Class
