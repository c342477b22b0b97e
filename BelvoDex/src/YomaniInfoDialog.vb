''' <summary>
''' Tells that support adds the Yomani card terminal's app to the licence.
''' </summary>
Public Class YomaniInfoDialog

End Class
