Imports System.IO
Imports BelvoDex.Core

''' <summary>
''' Backs the company database up to a zip file in the chosen folder (registry Sql\BackupPath),
''' the same way the kiosk's closing does. Built with autoStart True, the backup starts as the
''' dialog shows and the dialog closes when it is done.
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
