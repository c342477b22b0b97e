Imports BelvoDex.Core

''' <summary>
''' Asks whether to back the database up now (Yes or No). AskCheckBox is stored as Cash\AskIfBackup,
''' the setting that decides whether the question comes back.
''' </summary>
Public Class BackupQuestionDialog

    Private Sub BackupQuestionDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Tools.SetRegistryValue("AskIfBackup", AskCheckBox.Checked, "Cash", "BelvoDex")
    End Sub

End Class
