Imports System.Threading

''' <summary>
''' The program's main form, never shown: it owns the tray icon and its right-click menu ("Öppna inställningar" for each
''' sync target's settings dialog, "Synkronisera" for each target, and "Avsluta"), and one timer per target that runs the
''' target's sync inside its schedule (Schedule.IsDue). Sync's status events are shown in the tray icon's text and, when a
''' run ends, in a balloon.
''' </summary>
Public Class HiddenForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TrayIcon As NotifyIcon
    Friend ReadOnly TrayMenu As New ContextMenuStrip
    Friend ReadOnly SettingsMenuItem As New ToolStripMenuItem("Öppna inställningar")
    Friend ReadOnly SyncMenuItem As New ToolStripMenuItem("Synkronisera")
    Friend ReadOnly ExitMenuItem As New ToolStripMenuItem("Avsluta")
    Friend ReadOnly ScheduleTimers As New Dictionary(Of String, System.Windows.Forms.Timer)
    Friend ReadOnly LastRun As New Dictionary(Of String, DateTime?)
    Private ReadOnly Running As New Dictionary(Of String, Sync)

    ''' <summary>
    ''' The settings dialog of each target that has one.
    ''' </summary>
    Public Shared ReadOnly SettingsDialogs As New Dictionary(Of String, Func(Of Form)) From {
        {"Visma eEkonomi", Function() New Visma_eAccounting_SettingsDialog},
        {"Visma Administration", Function() New VismaSettingsDialog},
        {"Visma Business", Function() New VbsSettings},
        {"Dynamics NAV", Function() New Nav2015Settings}}

    Public Sub New()
        Text = "BelvoDex Sync Center"
        ShowInTaskbar = False
        FormBorderStyle = FormBorderStyle.None
        Opacity = 0

        ' As the till does: the stored licence, when there is one.
        Dim licenseBytes As Byte() = Core.License.GetLicenseByteInRegistry()
        If licenseBytes IsNot Nothing And Core.License.GetLicenseKeyInRegistry() IsNot Nothing Then
            Try
                Globals.LicenseInfo = New Core.License.LicenseInfo(licenseBytes)
            Catch ex As Exception
                Globals.ErrorHandler(ex, "HiddenForm.LicenseInfo")
            End Try
        End If

        For Each target In SettingsDialogs.Keys
            Dim name As String = target
            SettingsMenuItem.DropDownItems.Add(name, Nothing, Sub() OpenSettings(name))
        Next
        For Each target In Sync.Targets
            Dim name As String = target
            SyncMenuItem.DropDownItems.Add(name, Nothing, Sub() StartSync(name))
            Dim timer As New System.Windows.Forms.Timer With {.Interval = 60 * 1000}
            AddHandler timer.Tick, Sub() ScheduleTick(name)
            ScheduleTimers.Add(name, timer)
            LastRun.Add(name, Nothing)
        Next
        AddHandler ExitMenuItem.Click, Sub() ExitProgram()
        TrayMenu.Items.AddRange(New ToolStripItem() {SettingsMenuItem, SyncMenuItem, New ToolStripSeparator, ExitMenuItem})

        TrayIcon = New NotifyIcon With {.Text = "BelvoDex Sync Center", .Icon = SystemIcons.Application, .ContextMenuStrip = TrayMenu}
    End Sub

    Private Sub HiddenForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        TrayIcon.Visible = True
        For Each timer In ScheduleTimers.Values
            timer.Start()
        Next
        Globals.Logg("BelvoDex Sync Center startad")
    End Sub

    Private Sub HiddenForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Hide()
    End Sub

    Private Sub HiddenForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TrayIcon.Visible = False
        TrayIcon.Dispose()
        ' The timers go with the window too: one left ticking would start its target's sync beside a later window's.
        For Each timer In ScheduleTimers.Values
            timer.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Shows the target's settings dialog; the schedule it saves is read again at the next timer tick.
    ''' </summary>
    Public Function OpenSettings(target As String) As DialogResult
        Try
            Using dialog As Form = SettingsDialogs(target)()
                Return dialog.ShowDialog()
            End Using
        Catch ex As Exception
            Globals.ErrorHandler(ex, "HiddenForm.OpenSettings " & target)
            Return DialogResult.Abort
        End Try
    End Function

    Private Sub ScheduleTick(target As String)
        If Schedule.Load(target).IsDue(Now, LastRun(target)) Then StartSync(target)
    End Sub

    ''' <summary>
    ''' Runs the target's sync on a thread of its own, one run per target at a time. Returns the thread, or Nothing when a
    ''' run of the target is already going.
    ''' </summary>
    Public Function StartSync(target As String) As Thread
        SyncLock Running
            If Running.ContainsKey(target) Then Return Nothing
            Running.Add(target, New Sync)
        End SyncLock
        LastRun(target) = Now
        Dim sync As Sync = Running(target)
        AddHandler sync.StatusEvent, Sub(message, busy) ShowStatus(target, message, busy)
        Dim worker As New Thread(Sub()
                                     Try
                                         sync.Run(target)
                                     Finally
                                         SyncLock Running
                                             Running.Remove(target)
                                         End SyncLock
                                     End Try
                                 End Sub) With {.IsBackground = True}
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        Return worker
    End Function

    Private Sub ShowStatus(target As String, message As String, busy As Boolean)
        If InvokeRequired Then
            Try
                BeginInvoke(Sub() ShowStatus(target, message, busy))
            Catch ex As InvalidOperationException
                ' The window closed while a sync still ran: there is no tray icon left to tell.
            End Try
            Return
        End If
        Dim text As String = target & ": " & message
        TrayIcon.Text = If(text.Length > 63, text.Substring(0, 63), text)
        If Not busy Then TrayIcon.ShowBalloonTip(5000, "BelvoDex Sync Center", text, ToolTipIcon.Info)
    End Sub

    Private Sub ExitProgram()
        SyncLock Running
            For Each sync In Running.Values
                sync.Quiting = True
            Next
        End SyncLock
        Close()
    End Sub
End Class
