Public Class UserLogInfo

    ''' <summary>
    ''' Assigning Nothing stores Date.MinValue, not an empty value.
    ''' </summary>
    Public Shared Property CreatedDateTime As Date = Nothing
    Public Shared Property CorporateNumber As String = ""
    Public Shared Property UserName As String = ""
    Public Shared Property Message As String = ""
    Public Shared Property CompanyName As String = ""
    Public Shared Property Address As String = ""
    Public Shared Property City As String = ""
    ''' <summary>
    ''' Nothing here becomes 0.
    ''' </summary>
    Public Shared Property CashID As Int64 = Nothing
End Class
