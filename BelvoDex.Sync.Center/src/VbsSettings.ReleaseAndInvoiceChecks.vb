' Chains three settings checkboxes so that a later step can only be chosen when the step before it
' is checked: order release, then invoicing, then accounting. Unchecking release clears and
' disables invoicing, whose own handler then clears and disables accounting.
Imports System.Environment
Imports System.Web
Imports System.IO.File
Imports System.Security.Cryptography
Imports System.Threading.Thread
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports BelvoDex.Integration.System
Imports System.Web.Script.Serialization

Partial Public Class VbsSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checking release again only re-enables invoicing; it stays unchecked until the user checks
    ''' it.
    ''' </summary>
    Private Sub OrderReleaseUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles OrderReleaseUltraCheckEditor.CheckedChanged
        If Not OrderReleaseUltraCheckEditor.Checked Then
            OrderInvoiceUltraCheckEditor.Checked = False
            OrderInvoiceUltraCheckEditor.Enabled = False
        Else
            OrderInvoiceUltraCheckEditor.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reached both from user clicks and from the release handler clearing this box, which is how
    ''' accounting is cleared too.
    ''' </summary>
    Private Sub OrderInvoiceUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles OrderInvoiceUltraCheckEditor.CheckedChanged
        If Not OrderInvoiceUltraCheckEditor.Checked Then
            OrderAccountingUltraCheckEditor.Checked = False
            OrderAccountingUltraCheckEditor.Enabled = False
        Else
            OrderAccountingUltraCheckEditor.Enabled = True
        End If
    End Sub

    Private Sub OrderAccountingUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles OrderAccountingUltraCheckEditor.CheckedChanged
    End Sub
End Class
