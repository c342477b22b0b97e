Imports System.IO
Imports BelvoDex.Core

''' <summary>
''' Backs the company database up to a zip file in the chosen folder (registry Sql\BackupPath),
''' the same way the kiosk's closing does, or restores the database from such a file. Built with
''' autoStart True, the backup starts as the dialog shows and the dialog closes when it is done.
''' </summary>
Public Class BackupGuideDialog

    Private myAutoStart As Boolean = False

    Public Sub New(autoStart As Boolean)
        InitializeComponent()
        myAutoStart = autoStart
    End Sub

    Private Sub BackupGuideDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        FolderTextBox.Text = Tools.GetRegistryValue("BackupPath", MyDocumentsBackupPath, "Sql", "BelvoDex")
    End Sub

    Private Sub BackupGuideDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If myAutoStart Then
            Application.DoEvents()
            If Backup() Then Close()
        End If
    End Sub

    Private Sub BrowseUltraButton_Click(sender As Object, e As EventArgs) Handles BrowseUltraButton.Click
        Using dialog As New FolderBrowserDialog
            dialog.SelectedPath = FolderTextBox.Text
            If dialog.ShowDialog(Me) = DialogResult.OK Then FolderTextBox.Text = dialog.SelectedPath
        End Using
    End Sub

    Private Sub BackupUltraButton_Click(sender As Object, e As EventArgs) Handles BackupUltraButton.Click
        Backup()
    End Sub

    Private Sub RestoreUltraButton_Click(sender As Object, e As EventArgs) Handles RestoreUltraButton.Click
        Using dialog As New OpenFileDialog With {.Filter = "Säkerhetskopior (*.zip)|*.zip", .InitialDirectory = FolderTextBox.Text}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            If MsgBox("Företagets databas ersätts med säkerhetskopian. Vill du fortsätta?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text) <> MsgBoxResult.Yes Then Return
            Restore(dialog.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Restores the company database from the backup zip file on the company's server (this machine's
    ''' server as "(local)"), with the company's sign-in. Returns True when it was restored.
    ''' </summary>
    Private Function Restore(zipFile As String) As Boolean
        Try
            Cursor = Cursors.WaitCursor
            RestoreUltraButton.Enabled = False
            StatusLabel.Text = "Återställer..."
            Application.DoEvents()

            Dim builder As New SqlClient.SqlConnectionStringBuilder(ConnectionString)
            Dim server As String = If({"127.0.0.1", "localhost", "."}.Contains(builder.DataSource.ToLower), "(local)", builder.DataSource)
            Dim dataPath As String = CStr(Tools.GetRegistryValue("Path", "", "Sql", "BelvoDex"))
            Dim database As New SqlDatabase
            database.RestoreZipFile(server, If(dataPath.Length > 0, dataPath, Path.GetDirectoryName(zipFile)), zipFile, If(builder.IntegratedSecurity, "", builder.UserID), If(builder.IntegratedSecurity, "", builder.Password))
            ' The restore ends the database's other sessions, so pooled connections are not used again.
            SqlClient.SqlConnection.ClearAllPools()
            StatusLabel.Text = String.Format("Klart: {0} är återställt från {1}", database.ClientName, Path.GetFileName(zipFile))
            Logg(String.Format("Återställd från {0}", zipFile), "BelvoDex")
            Return True
        Catch ex As Exception
            StatusLabel.Text = "Återställningen misslyckades!"
            ErrorHandler(ex, "BackupGuideDialog.Restore")
        Finally
            RestoreUltraButton.Enabled = True
            Cursor = Cursors.Default
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the backup file was written.
    ''' </summary>
    Private Function Backup() As Boolean
        Try
            Cursor = Cursors.WaitCursor
            BackupUltraButton.Enabled = False
            StatusLabel.Text = "Säkerhetskopierar..."
            Application.DoEvents()

            Dim backupFolder As String = FolderTextBox.Text.Trim
            If Not Directory.Exists(backupFolder) Then Directory.CreateDirectory(backupFolder)
            Tools.SetRegistryValue("BackupPath", backupFolder, "Sql", "BelvoDex")

            Dim database As New SqlDatabase
            Dim server As String = GetDataFromConnectionString(ConnectionString, "Data Source").Replace("\SQLEXPRESS", "").Replace("\BELVODEX", "")
            Dim backupFile As String = GetBackupFileName(backupFolder, SafeFileName(ClientTable.Rows(0)("Name")), 0)
            If database.BackupToZipFile(ConnectionString, ClientTable.Rows(0)("Name"), backupFile, LicenseInfo.LicenseKey, LicenseInfo.Email, server, "") Then
                Tools.SetRegistryValue("LastBackup", backupFile, "Backup", "BelvoDex")
                SendLastBackup()
                StatusLabel.Text = String.Format("Klart: {0}", Path.GetFileName(backupFile))
                Logg(String.Format("Säkerhetskopia {0}", backupFile), "BelvoDex")
                Return True
            End If
            StatusLabel.Text = "Säkerhetskopieringen misslyckades!"
        Catch ex As Exception
            StatusLabel.Text = "Säkerhetskopieringen misslyckades!"
            ErrorHandler(ex, "BackupGuideDialog.Backup")
        Finally
            BackupUltraButton.Enabled = True
            Cursor = Cursors.Default
        End Try
        Return False
    End Function

End Class
