''' <summary>
''' The pushes to send one after another (MainForm.ValnoniaHotBongsToPush takes it as its thread parameter).
''' </summary>
Public Class ValnoniaListOfPush
    Public Property List As New List(Of ValnoniaPushParameters)
End Class
