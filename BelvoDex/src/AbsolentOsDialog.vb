''' <summary>
''' Tells the user that the operating system is too old for the till; MainForm ends the program after it.
''' </summary>
Public Class AbsolentOsDialog

End Class
