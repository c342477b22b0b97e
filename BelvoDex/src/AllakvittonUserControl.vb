''' <summary>The "Allakvitton" settings page that MainForm places in the settings (the page of SaktaKvittoUserControl).</summary>
Public Class AllakvittonUserControl
    Inherits SaktaKvittoUserControl

End Class
