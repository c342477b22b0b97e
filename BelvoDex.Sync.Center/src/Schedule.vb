Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' A sync target's schedule as the settings dialogs store it under Integration\&lt;target&gt;\Schedule: Active, Interval in
''' minutes and the Start and Stop times as "HH:mm" (defaults as the eEkonomi dialog has them: 09:00-19:00 every 60
''' minutes, off).
''' </summary>
Public Class Schedule
    Public Property Target As String = ""
    Public Property Active As Boolean = False
    Public Property Interval As Integer = 60
    Public Property Start As TimeSpan = New TimeSpan(9, 0, 0)
    Public Property [Stop] As TimeSpan = New TimeSpan(19, 0, 0)

    Public Shared Function Load(target As String) As Schedule
        Dim location As String = "Integration\" & target & "\Schedule"
        Dim schedule As New Schedule With {.Target = target}
        schedule.Active = CBool(Tools.GetRegistryValue("Active", False, location, "BelvoDex"))
        schedule.Interval = CInt(If(Tools.GetRegistryValue("Interval", 60, location, "BelvoDex"), 60))
        schedule.Start = ParseTime(Tools.GetRegistryValue("Start", "09:00", location, "BelvoDex"), schedule.Start)
        schedule.Stop = ParseTime(Tools.GetRegistryValue("Stop", "19:00", location, "BelvoDex"), schedule.Stop)
        Return schedule
    End Function

    Private Shared Function ParseTime(value As Object, fallback As TimeSpan) As TimeSpan
        Dim time As DateTime
        If DateTime.TryParseExact(CStr(value), "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, time) Then Return time.TimeOfDay
        Return fallback
    End Function

    ''' <summary>
    ''' True when the schedule is active, the time of day lies inside Start..Stop and at least Interval minutes have passed
    ''' since the last run (Nothing: never run).
    ''' </summary>
    Public Function IsDue(now As DateTime, lastRun As DateTime?) As Boolean
        If Not Active Then Return False
        If now.TimeOfDay < Start OrElse now.TimeOfDay > [Stop] Then Return False
        Return Not lastRun.HasValue OrElse (now - lastRun.Value).TotalMinutes >= Interval
    End Function

    ''' <summary>
    ''' Fills a settings dialog's three schedule combos the way the eEkonomi dialog does (whole hours, intervals of 5 to 180
    ''' minutes) and shows the target's stored schedule in them.
    ''' </summary>
    Public Shared Function FillCombos(fromCombo As UltraCombo, toCombo As UltraCombo, intervalCombo As UltraCombo, target As String) As Schedule
        Dim schedule As Schedule = Load(target)
        Dim hours As New DataTable("Hours")
        hours.Columns.Add("Hour", GetType(String))
        For Each hour As Integer In Enumerable.Range(1, 23)
            hours.Rows.Add(String.Format("{0:00}:00", hour))
        Next
        For Each combo As UltraCombo In {fromCombo, toCombo}
            combo.DataSource = hours.Copy()
            combo.ValueMember = "Hour"
            combo.DisplayMember = "Hour"
        Next
        fromCombo.Value = If(Tools.GetRegistryValue("Start", "09:00", "Integration\" & target & "\Schedule", "BelvoDex"), "09:00")
        toCombo.Value = If(Tools.GetRegistryValue("Stop", "19:00", "Integration\" & target & "\Schedule", "BelvoDex"), "19:00")
        Dim minutes As New DataTable("Minutes")
        minutes.Columns.Add("Minutes", GetType(Int16))
        minutes.Columns.Add("HourMinute", GetType(String))
        For Each m As Integer In {5, 15, 30, 45, 60, 120, 180}
            minutes.Rows.Add(m, String.Format("{0:00}:{1:00}", m \ 60, m Mod 60))
        Next
        intervalCombo.DataSource = minutes
        intervalCombo.ValueMember = "Minutes"
        intervalCombo.DisplayMember = "HourMinute"
        intervalCombo.Value = CShort(schedule.Interval)
        Return schedule
    End Function
End Class
