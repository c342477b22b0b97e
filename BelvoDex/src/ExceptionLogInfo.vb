''' <summary>
''' One error's report, handed to the thread that sends it. Fields start as empty strings, not Nothing.
''' </summary>
Public Class ExceptionLogInfo
     
    Public Property Message As String = ""
    Public Property InnerExcption As String = ""
    Public Property StackTrace As String = ""
    Public Property ExtraInfo As String = ""
    Public Property CorporateNumber As String = ""
    Public Property UserName As String = ""
    Public Property CompanyName As String = ""
    Public Property Address As String = ""
    Public Property City As String = ""
    Public Property LicenseKey As String = ""
End Class
