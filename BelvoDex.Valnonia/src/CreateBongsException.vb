''' <summary>
''' Raised by Bongs.Create when a sale has no rows waiting for a bong.
''' </summary>
Public Class CreateBongsException
    Inherits System.Exception

    Public Sub New(message As String, InnerException As Exception)
        MyBase.New(message, InnerException)
    End Sub

End Class
