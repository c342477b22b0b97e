' Stands in for a CleanCash control unit (the Swedish tax agency's sealed unit that signs each receipt), a device not
' to be had here. Usage: CleanCash.exe [port|device] [folder]
'   a number: the unit's server on http://127.0.0.1:<port>/ (default 8081, or the CLEANCASH_PORT variable);
'   a path (a socat pty): the unit on a serial line, one request line in and one answer line out, CR LF.
'   folder (default CLEANCASH_DIR or %TEMP%\CleanCash): the unit's key, journal and the file "status".
Public Module Program

    Public Sub Main(args As String())
        Dim target As String = If(args.Length > 0, args(0), Environment.GetEnvironmentVariable("CLEANCASH_PORT"))
        If String.IsNullOrEmpty(target) Then target = "8081"
        Dim folder As String = If(args.Length > 1, args(1), Environment.GetEnvironmentVariable("CLEANCASH_DIR"))
        If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(IO.Path.GetTempPath(), "CleanCash")
        Dim unit As New ControlUnit(folder)
        Dim port As Integer
        If Integer.TryParse(target, port) Then
            Dim listener As New Net.HttpListener()
            listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
            listener.Start()
            Console.WriteLine("CleanCash stand-in {0} ({1}) on http://127.0.0.1:{2}/, journal in {3}", unit.UnitID, unit.UnitType, port, folder)
            Do
                Dim context As Net.HttpListenerContext = listener.GetContext()
                Dim request As String
                Using reader As New IO.StreamReader(context.Request.InputStream, Text.Encoding.UTF8)
                    request = reader.ReadToEnd()
                End Using
                Dim body As Byte() = Text.Encoding.UTF8.GetBytes(unit.Answer(request))
                context.Response.ContentType = "text/plain; charset=utf-8"
                context.Response.ContentLength64 = body.Length
                context.Response.OutputStream.Write(body, 0, body.Length)
                context.Response.Close()
            Loop
        Else
            Console.WriteLine("CleanCash stand-in {0} ({1}) on {2}, journal in {3}", unit.UnitID, unit.UnitType, target, folder)
            Using line As New IO.FileStream(target, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                Dim reader As New IO.StreamReader(line, Text.Encoding.ASCII)
                Dim writer As New IO.StreamWriter(line, Text.Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                Do
                    Dim request As String = reader.ReadLine()
                    If request Is Nothing Then Exit Do
                    If request.Trim.Length > 0 Then writer.WriteLine(unit.Answer(request))
                Loop
            End Using
        End If
    End Sub

End Module
