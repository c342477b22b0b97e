''' <summary>
''' One shared copy per program; each error overwrites the last. Fields start as empty strings, not
''' Nothing.
''' </summary>
Public Class ExceptionLogInfo
     
    Public Shared Property Message As String = ""
    Public Shared Property InnerExcption As String = ""
    Public Shared Property StackTrace As String = ""
    Public Shared Property ExtraInfo As String = ""
    Public Shared Property CorporateNumber As String = ""
    Public Shared Property UserName As String = ""
    Public Shared Property CompanyName As String = ""
    Public Shared Property Address As String = ""
    Public Shared Property City As String = ""
    Public Shared Property LicenseKey As String = ""
End Class
