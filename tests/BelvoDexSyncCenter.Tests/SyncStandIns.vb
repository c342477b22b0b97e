Imports System.Net
Imports System.Reflection
Imports BelvoDex.Core
Imports BelvoDex.Sync.Center

''' <summary>
''' What the sync tests share: a company database on the SQL Server stand-in, a free port and a data folder for a
''' service's stand-in (stubs/), and a sync run as the tray program runs it.
''' </summary>
Friend Module SyncStandIns

    Friend Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    ''' <summary>A new folder holding the files given (name, content).</summary>
    Friend Function DataFolder(files As Dictionary(Of String, Byte())) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexSyncCenterTests", Guid.NewGuid.ToString("N"))
        For Each file In files
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, file.Key)))
            System.IO.File.WriteAllBytes(Path.Combine(folder, file.Key), file.Value)
        Next
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Friend Function Utf8(content As String) As Byte()
        Return System.Text.Encoding.UTF8.GetBytes(content)
    End Function

    ''' <summary>
    ''' Runs the target's sync as the tray program does: from its item in the "Synkronisera" menu, or (fromSchedule) from
    ''' its timer, with a schedule active all day. Returns the tray icon's text once the run is over.
    ''' </summary>
    Friend Function RunFromTray(target As String, Optional fromSchedule As Boolean = False) As String
        Dim location As String = "Integration\" & target & "\Schedule"
        Tools.SetRegistryValue("Active", fromSchedule, location, "BelvoDex")
        Tools.SetRegistryValue("Start", "00:00", location, "BelvoDex")
        Tools.SetRegistryValue("Stop", "23:59", location, "BelvoDex")
        Try
            Using hidden As New HiddenForm
                hidden.Show()
                Dim field = Function(name As String) GetType(HiddenForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(hidden)
                Dim tray = CType(GetType(HiddenForm).GetProperty("TrayIcon", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(hidden), NotifyIcon)
                If fromSchedule Then
                    CType(field("ScheduleTimers"), Dictionary(Of String, Timer))(target).Interval = 100
                Else
                    Dim menu = tray.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Synkronisera")
                    menu.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = target).PerformClick()
                End If
                Dim lastRun = CType(field("LastRun"), Dictionary(Of String, DateTime?))
                Dim running = CType(field("Running"), ICollection)
                Dim until As DateTime = Now.AddMinutes(3)
                Do While Now < until AndAlso (Not lastRun(target).HasValue OrElse running.Count > 0)
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
                For i As Integer = 1 To 10
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Next
                Dim text As String = tray.Text
                tray.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Avsluta").PerformClick()
                Return text
            End Using
        Finally
            Tools.SetRegistryValue("Active", False, location, "BelvoDex")
        End Try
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
        Return db.Create("(local)", folder, "Sync23 " & Guid.NewGuid.ToString("N").Substring(0, 8), "sa", "BelvoDex1")
    End Function

    Friend Sub RemoveCompany(db As SqlDatabase, name As String)
        db.Remove("(local)", name, "sa", "BelvoDex1")
    End Sub
End Module
