''' <summary>The settings page of the digital receipt service ("Allakvitton"): what the service does for the shop.</summary>
Public Class SaktaKvittoUserControl

End Class
