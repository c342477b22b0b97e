Imports BelvoDex.Core

''' <summary>
''' The Bambora (Samport) card terminal's settings page: turning the terminal on, and reaching it
''' over the network (IP number) or a serial port. Each choice is stored in the registry under
''' Bambora at once; turning the terminal on or off is raised as Activate.
''' </summary>
Public Class SamportSettingsUserControl

    Public Event Activate(ByVal enabled As Boolean)

    Private Sub ActivateCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ActivateCheckBox.CheckedChanged
        Try
            Tools.SetRegistryValue("Active", ActivateCheckBox.Checked, "Bambora", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "SamportSettingsUserControl.ActivateCheckBox")
        End Try
        RaiseEvent Activate(ActivateCheckBox.Checked)
    End Sub

    Private Sub rbByCom_CheckedChanged(sender As Object, e As EventArgs) Handles rbByCom.CheckedChanged
        Try
            Tools.SetRegistryValue("ByCOM", rbByCom.Checked, "Bambora", "BelvoDex")
            numComPort.Enabled = rbByCom.Checked
            TerminalIpNumberUltraMaskedEdit.Enabled = Not rbByCom.Checked
        Catch ex As Exception
            ErrorHandler(ex, "SamportSettingsUserControl.rbByCom")
        End Try
    End Sub

    Private Sub numComPort_ValueChanged(sender As Object, e As EventArgs) Handles numComPort.ValueChanged
        Try
            Tools.SetRegistryValue("COM", CInt(numComPort.Value), "Bambora", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "SamportSettingsUserControl.numComPort")
        End Try
    End Sub

    Private Sub TerminalIpNumberUltraMaskedEdit_Leave(sender As Object, e As EventArgs) Handles TerminalIpNumberUltraMaskedEdit.Leave
        Try
            Dim ip As String = If(TerminalIpNumberUltraMaskedEdit.Value, "").ToString.Trim
            If ip.Length > 0 Then Tools.SetRegistryValue("IP", ip, "Bambora", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "SamportSettingsUserControl.TerminalIpNumber")
        End Try
    End Sub

End Class
