''' <summary>
''' What the stand-in printer, the CUPS printer PDF of cups-pdf (README), printed: each job lands as a PDF in PDF under
''' the home that /etc/passwd gives the process's user, and pdftotext reads it back in the order it was drawn.
''' </summary>
Friend Module Printed

    ''' <summary>
    ''' The text of each PDF printed since the time given whose text holds the mark, oldest job first; waits until there
    ''' are count of them or 20 seconds have passed.
    ''' </summary>
    Public Function PrintedTexts(since As Date, mark As String, count As Integer) As List(Of String)
        Dim uid As String = IO.File.ReadAllLines("/proc/self/status").First(Function(l) l.StartsWith("Uid:")).Split(ControlChars.Tab)(1)
        Dim home As String = IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(2) = uid)(5)
        Dim folder As New IO.DirectoryInfo(IO.Path.Combine(home, "PDF"))
        Dim texts As New List(Of String)
        Dim until As Date = Date.Now.AddSeconds(20)
        Do
            Threading.Thread.Sleep(1000)
            texts.Clear()
            folder.Refresh()
            If Not folder.Exists Then Continue Do
            ' A file is read once cups-pdf has left it for a second; its job number orders the jobs.
            For Each file In folder.GetFiles("*.pdf").Where(Function(f) f.LastWriteTime >= since.AddSeconds(-1) AndAlso f.LastWriteTime < Date.Now.AddSeconds(-1)).
                                                   OrderBy(Function(f) CInt(System.Text.RegularExpressions.Regex.Match(f.Name, "job_(\d+)").Groups(1).Value))
                Using pdftotext = Process.Start(New ProcessStartInfo("pdftotext", $"-raw ""{file.FullName}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Dim printedText As String = pdftotext.StandardOutput.ReadToEnd.Normalize(System.Text.NormalizationForm.FormKC)
                    pdftotext.WaitForExit()
                    If printedText.Contains(mark) Then texts.Add(printedText)
                End Using
            Next
        Loop Until texts.Count >= count OrElse Date.Now > until
        Return texts
    End Function

End Module
