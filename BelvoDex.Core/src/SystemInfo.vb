' Builds a plain-text hardware and operating-system report by querying WMI classes one after
' another through System.Management and appending their properties to one StringBuilder. Each
' query section sits in its own Try whose Catch swallows the exception, so a failing query or a
' property read that throws ends only that section and the report continues with the next heading.
' The method takes no input and keeps no state between calls.
Imports System.Management
Imports System.Text

Public Class SystemInfo

    Public Shared Function GetSystemInfo() As String
        Dim sb = New StringBuilder()
        ' AppendLine writes the "{0}" markers verbatim and nothing here formats them, so they
        ' remain in the returned text.
        sb.AppendLine("CPUs{0}")
        Try
            ' GetInstances enumerates every instance of the WMI class. The nested Using blocks
            ' dispose the collection and then the class object, even when the loop throws.
            Using classVM = New ManagementClass("Win32_Processor")
            Using instances = classVM.GetInstances()
            For Each o As ManagementObject In instances
                ' MaxClockSpeed and CurrentClockSpeed are in MHz, and the late-bound division
                ' yields a Double, so 3400 becomes 3.4 and is labelled GHz. Calling ToString on a
                ' property whose Value is Nothing throws and ends the CPU section at that
                ' processor.
                sb.AppendLine(o.Properties("DeviceID").Value.ToString() & ": " &
                              o.Properties("Description").Value.ToString() & ", cores: " &
                              o.Properties("NumberOfCores").Value.ToString() & ", logical processors: " &
                              o.Properties("NumberOfLogicalProcessors").Value.ToString() & ", max clock: " &
                              (o.Properties("MaxClockSpeed").Value / 1000).ToString() & "GHz, current: " &
                              (o.Properties("CurrentClockSpeed").Value / 1000).ToString() & "Ghz{0}")
            Next
            End Using
            End Using
        Catch ex As Exception
        End Try

        sb.AppendLine("{0}")
        sb.AppendLine("Logical drives{0}")
        Try
            Using classVM = New ManagementClass("Win32_LogicalDisk")
            Using instances = classVM.GetInstances()
            For Each o As ManagementObject In instances
                ' FreeSpace is in bytes and is divided by 1048576 to give megabytes, so 2147483648
                ' shows as 2048. FileSystem goes through Convert.ToString, which returns an empty
                ' string instead of throwing when the value is Nothing.
                sb.AppendLine("HDD " & o.Properties("DeviceID").Value.ToString() & " " &
                              o.Properties("Caption").Value.ToString() & " " &
                              Convert.ToString(o.Properties("FileSystem").Value) & ", Free: " &
                              (o.Properties("FreeSpace").Value / 1048576).ToString() & "Mb{0}")
            Next
            End Using
            End Using
        Catch ex As Exception
        End Try

        sb.AppendLine("{0}")
        sb.AppendLine("Logical drive mappings{0}")
        Try
            Using classVM = New ManagementClass("Win32_LogicalDiskToPartition")
            Using instances = classVM.GetInstances()
            For Each o As ManagementObject In instances
                ' Each association instance links a logical disk (Dependent) to a disk partition
                ' (Antecedent). Both values are WMI object paths, printed on two separate lines.
                sb.AppendLine(o.Properties("Dependent").Value.ToString() & vbCrLf &
                              o.Properties("Antecedent").Value.ToString() & "{0}")
            Next
            End Using
            End Using
        Catch ex As Exception
        End Try

        sb.AppendLine("{0}")
        sb.AppendLine("Physical drives{0}")
        Try
            Using classVM = New ManagementClass("Win32_DiskDrive")
            Using instances = classVM.GetInstances()
            For Each o As ManagementObject In instances
                sb.AppendLine("HDD " & o.Properties("Caption").Value.ToString() & " " &
                              o.Properties("Name").Value.ToString() & " " &
                              o.Properties("Description").Value.ToString() & "{0}")
            Next
            End Using
            End Using
        Catch ex As Exception
        End Try

        sb.AppendLine("{0}")
        sb.AppendLine("OS{0}")
        Try
            Using classVM = New ManagementClass("Win32_OperatingSystem")
            Using instances = classVM.GetInstances()
            For Each o As ManagementObject In instances
                ' WMI reports the virtual and physical memory sizes in kilobytes, and they are
                ' printed without conversion.
                sb.AppendLine("OS " & o.Properties("Caption").Value.ToString() &
                              vbCrLf & "Type: " & o.Properties("BuildType").Value.ToString() &
                              "{0}" & vbCrLf & "Version: " & o.Properties("Version").Value.ToString() &
                              "{0}" & vbCrLf & "SP: " & o.Properties("ServicePackMajorVersion").Value.ToString() &
                              "{0}." & o.Properties("ServicePackMinorVersion").Value.ToString() &
                              vbCrLf & "Serial: " & o.Properties("SerialNumber").Value.ToString() &
                              "{0}" & vbCrLf & "System Device: " & o.Properties("SystemDevice").Value.ToString() &
                              "{0}" & vbCrLf & "Boot Device: " & o.Properties("BootDevice").Value.ToString() &
                              "{0}" & vbCrLf & "System Directory: " & o.Properties("SystemDirectory").Value.ToString() &
                              "{0}" & vbCrLf & "Total VM: " & o.Properties("TotalVirtualMemorySize").Value.ToString() &
                              "{0}" & vbCrLf & "Free VM: " & o.Properties("FreeVirtualMemory").Value.ToString() &
                              "{0}" & vbCrLf & "Total Visible: " & o.Properties("TotalVisibleMemorySize").Value.ToString() &
                              "{0}" & vbCrLf & "Free physical: " & o.Properties("FreePhysicalMemory").Value.ToString() & "{0}")
            Next
            End Using
            End Using
        Catch ex As Exception
        End Try

        ' Unlike the other section separators, this blank line carries no marker.
        sb.AppendLine()
        sb.AppendLine(".NET FX{0}")
        ' The CLR version and working set come from the running process, not WMI. This part is
        ' outside any Try, so an exception here reaches the caller. WorkingSet is given in bytes.
        sb.AppendLine("CLR Version: " & Environment.Version.ToString() & "{0}")
        sb.AppendLine("Current working set: " & Environment.WorkingSet.ToString() & "{0}")

        Return sb.ToString()
    End Function
End Class
