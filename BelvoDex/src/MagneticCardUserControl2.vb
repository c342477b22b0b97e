''' <summary>The gift card page that MainForm places in the settings (the list of MagneticCardUserControl).</summary>
Public Class MagneticCardUserControl2
    Inherits MagneticCardUserControl

End Class
