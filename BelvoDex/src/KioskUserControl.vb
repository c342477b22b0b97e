''' <summary>
''' The kiosk screen: an information line on top (Label1) and, below it (SplitContainer1.Panel2),
''' the kiosk's cash buttons, which MainForm places there.
''' </summary>
Public Class KioskUserControl

End Class
