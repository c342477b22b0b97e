Imports System.Reflection
Imports BelvoDex.Core
Imports BelvoDex.Sync.Center

Public Class SyncCenterTests

    <Fact>
    Public Sub StartsToTrayIconWithMenuAndOneTimerPerTarget()
        ' The hidden form owns the tray icon; Show plus DoEvents lets its startup run.
        Using hidden As New HiddenForm
            hidden.Show()
            Application.DoEvents()
            ' TrayIcon is not public, so it is read through reflection.
            Dim tray = CType(GetType(HiddenForm).GetProperty("TrayIcon", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(hidden), NotifyIcon)
            Assert.True(tray.Visible)
            ' The top-level menu items are keyed by their text; ToDictionary throws if two items
            ' share a text.
            Dim menu = tray.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).ToDictionary(Function(i) i.Text)
            ' The settings submenu lists these four targets in this order and has no Fortnox
            ' entry.
            Assert.Equal({"Visma eEkonomi", "Visma Administration", "Visma Business", "Dynamics NAV"}, menu("Öppna inställningar").DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            ' The sync submenu must match Sync.Targets item for item, in order.
            Assert.Equal(Sync.Targets, menu("Synkronisera").DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.True(menu.ContainsKey("Avsluta"))
            ' The form stays hidden even after Show; only the tray icon appears.
            Assert.False(hidden.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Each dialog opened as the tray menu opens it shows a stored value, saves a changed one with OK, and a new dialog
    ''' (as after a restart) shows the saved value.
    ''' </summary>
    <Theory>
    <InlineData("Visma eEkonomi", "CustomerNumberUltraTextEditor", "CustomerNumber", "Integration\Visma eEkonomi")>
    <InlineData("Visma Administration", "ServerUltraTextEditor", "Server", "Integration\Visma Administration\Connection")>
    <InlineData("Visma Business", "ConnectionServerTextEditor", "Server", "Integration\Visma Business\Connection")>
    <InlineData("Dynamics NAV", "ServerUltraTextEditor", "Server", "Integration\Dynamics NAV\Connection")>
    Public Sub SettingsDialogShowsAndSavesStoredSettings(target As String, control As String, key As String, location As String)
        SetLogFolder()
        ' Visma Business' OK converts these fields to numbers.
        For Each numeric In {"Port", "Timeout", "SOAPVersion", "CompanyNo"}
            Tools.SetRegistryValue(numeric, 1, "Integration\Visma Business\Connection", "BelvoDex")
        Next
        ' The Other values of Visma Business are set to 1 as well, so its OK finds numbers there
        ' too.
        For Each numeric In {"CashReceiptCustomerNo", "Warehouse", "R1"}
            Tools.SetRegistryValue(numeric, 1, "Integration\Visma Business\Other", "BelvoDex")
        Next
        ' No company file chosen for Visma Administration: OK stays open when its save into the company fails (one that other tests stored is gone).
        Tools.SetRegistryValue("ConnectionString", "", "Integration\Visma Administration\Client", "BelvoDex")
        ' Each case stores a value tagged with its target, so a value left by another case cannot
        ' pass.
        Tools.SetRegistryValue(key, "stored-" & target, location, "BelvoDex")
        Dim messages As New List(Of String)
        Dim shown As String = Nothing
        Using hidden As New HiddenForm
            ' WhileOpen opens the dialog the way the tray menu does and runs the callback while it
            ' is shown; message texts shown meanwhile are gathered in messages, which the
            ' log-folder test relies on.
            Dim result = WhileOpen(Of Form, DialogResult)(Function() hidden.OpenSettings(target),
                                                         Sub(dialog)
                                                             Dim editor = Find(Of Control)(dialog, control)
                                                             shown = editor.Text
                                                             editor.Text = "changed-" & target
                                                             Find(Of Button)(dialog, "OkUltraButton").PerformClick()
                                                         End Sub, messages)
            Assert.Equal(DialogResult.OK, result)
        End Using
        ' The dialog showed the stored value, and the registry now holds the changed one.
        Assert.Equal("stored-" & target, shown)
        Assert.Equal("changed-" & target, Setting(key, location))
        ' A new dialog built by the same factory must read the saved value back.
        Using again As Form = HiddenForm.SettingsDialogs(target)()
            Dim reread As String = Nothing
            ' Shown fires once the dialog is up; the field is read and the dialog closed, which
            ' lets ShowDialog return.
            AddHandler again.Shown, Sub()
                                        reread = Find(Of Control)(again, control).Text
                                        again.Close()
                                    End Sub
            again.ShowDialog()
            Assert.Equal("changed-" & target, reread)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyRequiredLogFolderIsRefusedAndNothingIsSaved()
        SetLogFolder()
        ' CustomerNumber starts as kept, and the refused OK must leave it that way.
        Tools.SetRegistryValue("CustomerNumber", "kept", "Integration\Visma eEkonomi", "BelvoDex")
        Dim messages As New List(Of String)
        Dim marked As Boolean
        Dim stillOpen As Boolean
        Using dialog As New Visma_eAccounting_SettingsDialog
            WhileOpen(Of Visma_eAccounting_SettingsDialog, DialogResult)(Function() dialog.ShowDialog(),
                                                                         Sub(d)
                                                                             Find(Of Control)(d, "CustomerNumberUltraTextEditor").Text = "not saved"
                                                                             Dim logPath = Find(Of RequiredTextEditor)(d, "LogPathRequiredTextEditor")
                                                                             ' Emptying the log path must mark the editor with an
                                                                             ' image.
                                                                             logPath.Text = ""
                                                                             marked = logPath.Appearance.Image IsNot Nothing
                                                                             Find(Of Button)(d, "OkUltraButton").PerformClick()
                                                                             ' If the dialog is still visible right after OK, the
                                                                             ' dialog refused to close; it is then closed here so
                                                                             ' that ShowDialog returns.
                                                                             stillOpen = d.Visible
                                                                             d.Close()
                                                                         End Sub, messages)
        End Using
        Assert.True(marked)
        Assert.True(stillOpen)
        ' The refusal is reported by a message naming the folder for log files.
        Assert.Contains(messages, Function(m) m.Contains("Katalog för loggfiler är felaktig"))
        Assert.Equal("kept", Setting("CustomerNumber", "Integration\Visma eEkonomi"))
    End Sub

    <Fact>
    Public Sub ScheduleRunsInsideItsWindowOnceEveryInterval()
        ' The schedule is due every 60 minutes between 09:00 and 19:00.
        Dim schedule As New Schedule With {.Active = True, .Interval = 60, .Start = New TimeSpan(9, 0, 0), .Stop = New TimeSpan(19, 0, 0)}
        Dim day As New DateTime(2026, 12, 14)
        ' At 09:00 with no earlier run it is due, while 8.99 h (08:59:24) and 19.01 h (19:00:36)
        ' fall outside the window.
        Assert.True(schedule.IsDue(day.AddHours(9), Nothing))
        Assert.False(schedule.IsDue(day.AddHours(8.99), Nothing))
        Assert.False(schedule.IsDue(day.AddHours(19.01), Nothing))
        ' At 12:00 after a run at 11:30, only 30 of the 60 minutes have passed; after a run at
        ' 11:00 the full 60 have, so it is due.
        Assert.False(schedule.IsDue(day.AddHours(12), day.AddHours(11.5)))
        Assert.True(schedule.IsDue(day.AddHours(12), day.AddHours(11)))
        ' Once inactive, the schedule is not due even at noon inside the window.
        schedule.Active = False
        Assert.False(schedule.IsDue(day.AddHours(12), Nothing))
    End Sub

    <Fact>
    Public Sub ScheduleIsReadAsTheDialogsStoreIt()
        ' Stored the way the dialogs write it: Interval as a 16-bit Short, and Start and Stop as
        ' HH:mm text.
        Tools.SetRegistryValue("Active", True, "Integration\Clock\Schedule", "BelvoDex")
        Tools.SetRegistryValue("Interval", CShort(15), "Integration\Clock\Schedule", "BelvoDex")
        Tools.SetRegistryValue("Start", "07:00", "Integration\Clock\Schedule", "BelvoDex")
        Tools.SetRegistryValue("Stop", "22:00", "Integration\Clock\Schedule", "BelvoDex")
        ' Load reads the Schedule key of the Clock target into a Schedule whose Start and Stop are
        ' TimeSpans.
        Dim stored = Schedule.Load("Clock")
        Assert.True(stored.Active)
        Assert.Equal(15, stored.Interval)
        Assert.Equal(New TimeSpan(7, 0, 0), stored.Start)
        Assert.Equal(New TimeSpan(22, 0, 0), stored.Stop)
        ' Leaves the Clock schedule inactive again after the test.
        Tools.SetRegistryValue("Active", False, "Integration\Clock\Schedule", "BelvoDex")
    End Sub
End Class
