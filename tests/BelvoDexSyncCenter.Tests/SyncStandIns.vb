Imports System.Net
Imports BelvoDex.Core

''' <summary>
''' What the sync tests share: a company database on the SQL Server stand-in and a small HTTP service on 127.0.0.1 that
''' answers each path with a fixed body and keeps what is sent to it, standing in for the remote system's REST API.
''' </summary>
Friend Module SyncStandIns

    Friend Function Serve(responses As Dictionary(Of String, String), Optional posted As Dictionary(Of String, String) = Nothing) As HttpListener
        Dim port As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim listener As New HttpListener
        listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
        listener.Start()
        Dim loopThread As New Threading.Thread(Sub()
                                                    While listener.IsListening
                                                        Try
                                                            Dim context = listener.GetContext()
                                                            Dim body As String = Nothing
                                                            Dim path As String = context.Request.Url.AbsolutePath.Trim("/"c)
                                                            If posted IsNot Nothing AndAlso context.Request.HttpMethod <> "GET" Then
                                                                posted(path) = New StreamReader(context.Request.InputStream).ReadToEnd()
                                                            End If
                                                            Dim bytes = If(responses.TryGetValue(path, body), Text.Encoding.UTF8.GetBytes(body), New Byte() {})
                                                            context.Response.StatusCode = If(body Is Nothing, 404, 200)
                                                            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                                            context.Response.Close()
                                                        Catch
                                                        End Try
                                                    End While
                                                End Sub) With {.IsBackground = True}
        loopThread.Start()
        Return listener
    End Function

    Friend Function NewCompany(ByRef db As SqlDatabase) As String
        If Environment.GetEnvironmentVariable("NTLM_USER_FILE") Is Nothing Then
            Dim userFile As String = Path.Combine(Path.GetTempPath(), "BelvoDexSyncCenterTests", "ntlm_user")
            Directory.CreateDirectory(Path.GetDirectoryName(userFile))
            File.WriteAllText(userFile, "KASSA:kassa:kassa" & vbLf)
            Environment.SetEnvironmentVariable("NTLM_USER_FILE", userFile)
        End If
        db = New SqlDatabase
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexSyncCenterTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return db.Create("(local)", folder, "Sync " & Guid.NewGuid.ToString("N").Substring(0, 8), "sa", "BelvoDex1")
    End Function

    Friend Sub RemoveCompany(db As SqlDatabase, name As String)
        db.Remove("(local)", name, "sa", "BelvoDex1")
    End Sub
End Module
