Imports Infragistics.Win

Partial Class Nav2015Settings
    Inherits System.Windows.Forms.Form

End Class
