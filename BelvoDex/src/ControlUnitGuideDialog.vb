Imports BelvoDex.Core

''' <summary>
''' Chooses the control unit: its type (the index of TypeComboBox, as ControlUnit\Type reads it:
''' 0 none, 1 PosPlus on a port, 2 CleanCash USB, 3 Npair 1000, 4 CleanCash server, 5 PosPlus
''' server), its port and its server address. OK stores them in the registry.
''' </summary>
Public Class ControlUnitGuideDialog

    Private Sub ControlUnitGuideDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        ComPortComboBox.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames)
        Dim type As Integer = CInt(Tools.GetRegistryValue("Type", 0, "ControlUnit", "BelvoDex"))
        TypeComboBox.SelectedIndex = If(type >= 0 And type < TypeComboBox.Items.Count, type, 0)
        ComPortComboBox.Text = Tools.GetRegistryValue("ComPort", "", "ControlUnit", "BelvoDex")
        ServerTextBox.Text = Tools.GetRegistryValue("CleanCashServerAddress", "", "ControlUnit", "BelvoDex")
        EnableControls()
    End Sub

    Private Sub TypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TypeComboBox.SelectedIndexChanged
        EnableControls()
    End Sub

    Private Sub EnableControls()
        ComPortComboBox.Enabled = TypeComboBox.SelectedIndex = 1 Or TypeComboBox.SelectedIndex = 2
        ServerTextBox.Enabled = TypeComboBox.SelectedIndex = 4
    End Sub

    Private Sub OKUltraButton_Click(sender As Object, e As EventArgs) Handles OKUltraButton.Click
        Tools.SetRegistryValue("Type", TypeComboBox.SelectedIndex, "ControlUnit", "BelvoDex")
        Tools.SetRegistryValue("ComPort", ComPortComboBox.Text.Trim, "ControlUnit", "BelvoDex")
        Tools.SetRegistryValue("CleanCashServerAddress", ServerTextBox.Text.Trim, "ControlUnit", "BelvoDex")
    End Sub

End Class
