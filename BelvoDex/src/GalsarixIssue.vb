''' <summary>
''' One newspaper issue as the Galsarix service lists it; filled by JavaScriptSerializer, so the property names
''' are the JSON keys.
''' </summary>
<Serializable()>
Public Class GalsarixIssue

    Public Property id As String = ""
    Public Property displayName As String = ""

End Class
