Imports System.ComponentModel
Imports System.Net

''' <summary>
''' Downloads one file in the background; FileDownloadComplete is raised (on the download's thread) when the whole
''' file is written. A failed download leaves no file behind and is logged.
''' </summary>
Public Class WebFileDownloader

    Public Event FileDownloadComplete()

    Private myLocalFileName As String

    Public Sub DownloadFile(url As String, localFileName As String)
        myLocalFileName = localFileName
        Dim client As New WebClient()
        AddHandler client.DownloadFileCompleted, AddressOf Client_DownloadFileCompleted
        client.DownloadFileAsync(New Uri(url), localFileName)
    End Sub

    Private Sub Client_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs)
        CType(sender, WebClient).Dispose()
        If e.Error Is Nothing AndAlso Not e.Cancelled Then
            RaiseEvent FileDownloadComplete()
        Else
            Try
                If IO.File.Exists(myLocalFileName) Then IO.File.Delete(myLocalFileName)
            Catch
            End Try
            If e.Error IsNot Nothing Then Globals.DebugLogg(String.Format("Download {0}: {1}", myLocalFileName, e.Error.Message))
        End If
    End Sub

End Class
