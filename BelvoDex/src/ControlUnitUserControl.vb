''' <summary>
''' The control unit box on the File page: the unit's picture, its version text and its ID. The
''' link under it asks MainForm to connect another unit (Connect_ControlUnit).
''' </summary>
Public Class ControlUnitUserControl

    Public Event Connect_ControlUnit()

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        RaiseEvent Connect_ControlUnit()
    End Sub

    ' The ID is copied, so that it can be given to the tax agency or to support.
    Private Sub ControlUnitIDLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ControlUnitIDLinkLabel.LinkClicked
        Try
            If ControlUnitIDLinkLabel.Text.Length > 0 Then Clipboard.SetText(ControlUnitIDLinkLabel.Text)
        Catch ex As Exception
            ErrorHandler(ex, "ControlUnitUserControl.ControlUnitIDLinkLabel")
        End Try
    End Sub

End Class
