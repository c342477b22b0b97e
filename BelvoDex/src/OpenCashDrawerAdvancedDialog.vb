Imports BelvoDex.Core

''' <summary>
''' The cash drawer's port and whether it opens on every receipt (CashDrawer\ComPort,
''' CashDrawer\AlwaysOpenCashDrawer).
''' </summary>
Public Class OpenCashDrawerAdvancedDialog

    ''' <summary>
    ''' Lists the serial ports present now. The stored port is put into the combo's text, so a saved
    ''' port that is not attached still shows. The defaults are an empty port and False.
    ''' </summary>
    Private Sub OpenCashDrawerAdvancedDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        ComPortComboBox.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames)
        ComPortComboBox.Text = Tools.GetRegistryValue("ComPort", "", "CashDrawer", "BelvoDex")
        AlwaysOpenCheckBox.Checked = CBool(Tools.GetRegistryValue("AlwaysOpenCashDrawer", False, "CashDrawer", "BelvoDex"))
    End Sub

    ''' <summary>
    ''' The port name is saved trimmed of spaces, and the check box is saved as a Boolean.
    ''' </summary>
    Private Sub OKUltraButton_Click(sender As Object, e As EventArgs) Handles OKUltraButton.Click
        Tools.SetRegistryValue("ComPort", ComPortComboBox.Text.Trim, "CashDrawer", "BelvoDex")
        Tools.SetRegistryValue("AlwaysOpenCashDrawer", AlwaysOpenCheckBox.Checked, "CashDrawer", "BelvoDex")
    End Sub

End Class
