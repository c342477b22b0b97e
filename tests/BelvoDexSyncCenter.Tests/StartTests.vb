''' <summary>
''' Starts the program itself (Sub Main) from copies of its folder, each with its own "BelvoDex Kassa.exe".
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Copies every .dll and .exe next to the test assembly into a named temp folder, overwriting
    ''' on reruns. It adds an empty BelvoDex Kassa.exe whose last write time is now minus kassaAge;
    ''' only that time differs between copies.
    ''' </summary>
    Private Shared Function CopyProgram(name As String, kassaAge As TimeSpan) As String
        Dim source As String = Path.GetDirectoryName(GetType(BelvoDex.Sync.Center.HiddenForm).Assembly.Location)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexSyncCenterTests", name)
        Directory.CreateDirectory(folder)
        For Each file In Directory.GetFiles(source, "*.dll").Concat(Directory.GetFiles(source, "*.exe"))
            System.IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)), True)
        Next
        Dim kassa As String = Path.Combine(folder, "BelvoDex Kassa.exe")
        System.IO.File.WriteAllBytes(kassa, New Byte() {})
        System.IO.File.SetLastWriteTime(kassa, DateTime.Now - kassaAge)
        Return folder
    End Function

    ''' <summary>
    ''' Starts the copied program under mono in its own folder; standard error is redirected so that
    ''' an early exit can show it in the assertion message.
    ''' </summary>
    Private Shared Function Start(folder As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(folder, "BelvoDex Sync Center.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = folder, .RedirectStandardError = True}
        ' MONO_IOMAP=all makes Mono resolve file paths case-insensitively and with backslashes, as
        ' Windows would.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    <Fact>
    Public Sub OutdatedTillStopsTheStartAndASecondStartFindsTheFirst()
        Dim current As String = CopyProgram("Current", TimeSpan.FromDays(1))
        ' 5 × 31 = 155 days is past four months, while the current copy is one day old.
        Dim outdated As String = CopyProgram("Outdated", TimeSpan.FromDays(5 * 31))
        Dim first As Process = Nothing, old As Process = Nothing
        Try
            ' Older than four months: Sub Main stops at its question before it takes the single-instance lock.
            old = Start(outdated)
            Threading.Thread.Sleep(5000)
            ' If the program is still running after 5 s, it is waiting at its question; if it has
            ' exited, its standard error becomes the failure message.
            Assert.False(old.HasExited, If(old.HasExited, old.StandardError.ReadToEnd(), ""))
            first = Start(current)
            Threading.Thread.Sleep(5000)
            Assert.False(first.HasExited, If(first.HasExited, first.StandardError.ReadToEnd(), ""))
            ' A second start of the current copy, with the first already running, must end with
            ' exit code 0 within 30 s.
            Using second As Process = Start(current)
                Assert.True(second.WaitForExit(30000))
                Assert.Equal(0, second.ExitCode)
            End Using
            Assert.False(first.HasExited)
        Finally
            ' second has already exited, so only first and old can still be running and need
            ' killing.
            For Each p In {first, old}
                If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            Next
        End Try
    End Sub
End Class
