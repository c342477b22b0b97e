''' <summary>
''' A message with one OK button. The caller sets Text, TextLabel.Text and often Height before
''' ShowDialog.
''' </summary>
Public Class InformationDialog

End Class
