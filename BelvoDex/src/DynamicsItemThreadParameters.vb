''' <summary>
''' Carries the article number to the Dynamics stock lookup thread.
''' </summary>
Public Class DynamicsItemThreadParameters
    Public No As String = ""
End Class
