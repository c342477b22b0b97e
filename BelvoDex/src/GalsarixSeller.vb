''' <summary>
''' The seller a Galsarix sale is made by (kept as JSON in the receipt's ExtraInfo); the property names are the
''' JSON keys.
''' </summary>
<Serializable()>
Public Class GalsarixSeller

    Public Property id As String = ""
    Public Property officeId As String = ""

End Class
