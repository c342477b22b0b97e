''' <summary>
''' Holds the ID of one bong that Bongs.Create saved and returns.
''' </summary>
Public Class BongList
#Region "Properties"
    Public Property ID As Long
#End Region

    Public Sub New()
        Me.ID = 0
    End Sub

End Class
