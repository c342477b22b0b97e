Imports BelvoDex.Core

''' <summary>
''' The Nets (BAXI) card terminal's settings page: turning the terminal on, its port, the extra
''' copy of the card slip, and the terminal's other properties in a property grid. Turning it on
''' or off is raised as Activate; MainForm opens or closes the terminal and stores the choice.
''' </summary>
Public Class BaxiSettingsUserControl

    Public Event Activate(ByVal enabled As Boolean)

    Private ReadOnly myProperties As BaxiProperties

    Public Sub New(properties As BaxiProperties)
        InitializeComponent()
        myProperties = properties
        PropertyGrid1.SelectedObject = properties
    End Sub

    Public ReadOnly Property Properties As BaxiProperties
        Get
            Return myProperties
        End Get
    End Property

    Private Sub ActivateCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ActivateCheckBox.CheckedChanged
        RaiseEvent Activate(ActivateCheckBox.Checked)
    End Sub

    ' The port is stored as its number: "COM3" is stored as 3, which MainForm opens the terminal on.
    Private Sub ComPortComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComPortComboBox.SelectedIndexChanged
        Try
            Dim m = System.Text.RegularExpressions.Regex.Match(ComPortComboBox.Text, "COM(\d+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If m.Success Then Tools.SetRegistryValue("ComPort", CInt(m.Groups(1).Value), "Baxi", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "BaxiSettingsUserControl.ComPortComboBox")
        End Try
    End Sub

    Private Sub PrintSlip2CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PrintSlip2CheckBox.CheckedChanged
        Try
            Tools.SetRegistryValue("ExtraPrintSlip", PrintSlip2CheckBox.Checked, "Baxi", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "BaxiSettingsUserControl.PrintSlip2CheckBox")
        End Try
    End Sub

End Class
