Imports BelvoDex.Core

''' <summary>
''' The Stathmos scale's settings page: turning the scale on, its serial port, and the last
''' weight read. The port and the choice are stored in the registry under Stathmos; turning the
''' scale on or off is raised as Activate (MainForm opens or closes the port).
''' </summary>
Public Class StathmosUserControl

    Public Event Activate(ByVal openSerialPort As Boolean)

    Private Sub StathmosComPortComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StathmosComPortComboBox.SelectedIndexChanged
        Try
            If StathmosComPortComboBox.Text.Length > 0 Then Tools.SetRegistryValue("PortName", StathmosComPortComboBox.Text, "Stathmos", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "StathmosUserControl.StathmosComPortComboBox")
        End Try
    End Sub

    Private Sub StathmosActivateCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles StathmosActivateCheckBox.CheckedChanged
        Try
            Tools.SetRegistryValue("Activate", StathmosActivateCheckBox.Checked, "Stathmos", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "StathmosUserControl.StathmosActivateCheckBox")
        End Try
        RaiseEvent Activate(StathmosActivateCheckBox.Checked)
    End Sub

End Class
