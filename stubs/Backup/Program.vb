' Stands in for "BelvoDex Backup.exe", the maker's upload program (outside code, not to be had here), which the till
' starts from its own folder after a backup and at its start (Globals.SendLastBackup) to send the last backup to the
' maker's cloud. As its caller sets it up, it reads HKCU\Software\BelvoDex\Backup LastBackup (the backup file) and
' License\Email (the maker's account of the licence) and copies the file to <cloud folder>/<email>/, the cloud folder
' being its first argument, else BELVODEX_BACKUP_CLOUD, else $TMPDIR/BelvoDexCloud. Exit code 0 when the file is handed
' on, 1 when there is none.
Public Module Program

    Public Function Main(args As String()) As Integer
        ' Mono writes the till's registry change to its file about three seconds after the change, so that is waited out.
        Threading.Thread.Sleep(4000)
        Dim lastBackup As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Backup", "LastBackup", ""))
        Dim email As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\License", "Email", ""))
        If String.IsNullOrEmpty(lastBackup) OrElse Not IO.File.Exists(lastBackup) Then
            Console.Error.WriteLine("No last backup to send: {0}", lastBackup)
            Return 1
        End If
        Dim cloud As String = If(args.Length > 0, args(0), If(Environment.GetEnvironmentVariable("BELVODEX_BACKUP_CLOUD"), IO.Path.Combine(IO.Path.GetTempPath(), "BelvoDexCloud")))
        Dim folder As String = IO.Path.Combine(cloud, If(email, ""))
        IO.Directory.CreateDirectory(folder)
        IO.File.Copy(lastBackup, IO.Path.Combine(folder, IO.Path.GetFileName(lastBackup)), True)
        Console.WriteLine("Sent {0} to {1}", lastBackup, folder)
        Return 0
    End Function

End Module
