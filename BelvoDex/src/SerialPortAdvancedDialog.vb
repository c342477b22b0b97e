Imports System.IO.Ports

''' <summary>
''' The customer display's port settings. The values are shown from the port given and written back
''' to it on OK only; the caller then stores them.
''' </summary>
Public Class SerialPortAdvancedDialog

    Private myPort As BelvoDex.Pos.CustomerDisplaySerialPort

    Public Sub New(port As BelvoDex.Pos.CustomerDisplaySerialPort)
        InitializeComponent()
        ' The dialog writes into this same port object, and the caller stores its values
        ' afterwards.
        myPort = port
    End Sub

    Private Sub SerialPortAdvancedDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The combo boxes list the enum names, so the text set from ToString on Load matches an
        ' item and Enum.Parse can read it back on closing. For example, Parity.None shows as
        ' "None".
        ParityComboBox.Items.AddRange([Enum].GetNames(GetType(Parity)))
        StopBitsComboBox.Items.AddRange([Enum].GetNames(GetType(StopBits)))
        HandshakeComboBox.Items.AddRange([Enum].GetNames(GetType(Handshake)))
        With myPort
            BaudRateComboBox.Text = .BaudRate.ToString
            DataBitsComboBox.Text = .DataBits.ToString
            ParityComboBox.Text = .Parity.ToString
            StopBitsComboBox.Text = .StopBits.ToString
            HandshakeComboBox.Text = .Handshake.ToString
            DtrEnableCheckBox.Checked = .DtrEnable
            RtsEnableCheckBox.Checked = .RtsEnable
        End With
    End Sub

    Private Sub SerialPortAdvancedDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        ' A baud rate that is not numeric shows the message and keeps the dialog open, and the
        ' port is left unchanged.
        If Not IsNumeric(BaudRateComboBox.Text) Then
            MsgBox("Ange hastigheten med siffror!", MsgBoxStyle.Exclamation, Text)
            e.Cancel = True
            Return
        End If
        ' The port is written only here, after an accepted OK. Cancel or any other close leaves
        ' every port setting as it was when the dialog opened.
        With myPort
            .BaudRate = CInt(BaudRateComboBox.Text)
            .DataBits = CInt(DataBitsComboBox.Text)
            .Parity = DirectCast([Enum].Parse(GetType(Parity), ParityComboBox.Text), Parity)
            .StopBits = DirectCast([Enum].Parse(GetType(StopBits), StopBitsComboBox.Text), StopBits)
            .Handshake = DirectCast([Enum].Parse(GetType(Handshake), HandshakeComboBox.Text), Handshake)
            .DtrEnable = DtrEnableCheckBox.Checked
            .RtsEnable = RtsEnableCheckBox.Checked
        End With
    End Sub

End Class
