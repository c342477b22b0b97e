''' <summary>
''' The File page: the licence (its state, number and e-mail, links to activate or renew it),
''' the control unit, the apps of the licence and the program's version. The links are handed to
''' MainForm as events; MainForm fills in the texts.
''' </summary>
Public Class FileInfoPageUserControl

    Public Event ActivateLicense()
    Public Event RenewLicense()
    Public Event ChangeLicenseEmail()
    Public Event SearchCleanCash()
    ''' <summary>An app of the licence was turned on (isInstalled True) or off in the app list.</summary>
    Public Event LicenseHasChanged(ByVal appKey As String, ByVal isInstalled As Boolean)

    ''' <summary>A heading in its normal colour.</summary>
    Public Shared ReadOnly CaptionGrayAppearance As New Infragistics.Win.Appearance With {.ForeColor = Color.DimGray}
    ''' <summary>A heading that tells of a fault.</summary>
    Public Shared ReadOnly CaptionRedAppearance As New Infragistics.Win.Appearance With {.ForeColor = Color.Firebrick}

    Public Sub New()
        InitializeComponent()
        AboutLabel.Text = String.Format("Version {0}", Application.ProductVersion)
    End Sub

    Private Sub ActivateNewLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ActivateNewLinkLabel.LinkClicked
        RaiseEvent ActivateLicense()
    End Sub

    Private Sub InvoicePaymentLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles InvoicePaymentLinkLabel.LinkClicked
        RaiseEvent RenewLicense()
    End Sub

    Private Sub CustomerEmailLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles CustomerEmailLinkLabel.LinkClicked
        RaiseEvent ChangeLicenseEmail()
    End Sub

    Private Sub SearchCleanCashLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SearchCleanCashLinkLabel.LinkClicked
        RaiseEvent SearchCleanCash()
    End Sub

    Private Sub AppStoreUserControl_AppChanged(appKey As String, isInstalled As Boolean) Handles AppStoreUserControl.AppChanged
        RaiseEvent LicenseHasChanged(appKey, isInstalled)
    End Sub

End Class
