''' <summary>
''' Token response shape; GalsarixGetNewToken uses only access_token, not the expiry fields.
''' </summary>
<Serializable()>
Public Class GalsarixToken

    Public Property access_token As String = ""
    Public Property token_type As String = ""
    Public Property expires As Int64 = 0

    Public Property m_tokenExpires() As Int64 = 0

End Class
