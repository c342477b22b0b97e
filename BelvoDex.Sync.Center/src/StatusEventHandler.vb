''' <summary>
''' Sync's progress: the text to show and whether the run is still busy.
''' </summary>
Public Delegate Sub StatusEventHandler(message As String, busy As Boolean)
