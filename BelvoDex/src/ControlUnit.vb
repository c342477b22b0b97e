''' <summary>
''' Process-wide shared strings, each starting empty; every caller sees one single set.
''' </summary>
Public Class ControlUnit
    Public Shared ID As String = ""
    Public Shared Ver As String = ""
    Public Shared Port As String = ""
    Public Shared Type As String = ""

End Class
