' Event handlers for the MainForm settings page that save device and company settings as the user
' edits controls. Card terminal settings go to the XentaTable row for the current cashier and to
' the Babs Paylink registry key. Printer, logout, barcode reader and customer display choices go
' to the registry, and company details go to the first ClientTable row. Several handlers
' reinitialize the barcode reader or the customer display port after saving. Handlers that run
' during startup check IsInitialized, which controls whether they log and whether some dependent
' controls are enabled.
Imports System.IO
Imports BBS.BAXI
Imports BelvoDex.Common

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Xenta/Babs"
    ''' <summary>
    ''' Loads the XentaTable rows filtered on the cashier ID. If none exist, a new row is added,
    ''' saved and then reloaded, so myXentaTable ends up holding the stored row. Otherwise row 0 is
    ''' overwritten. The registry receives the log path only after the "C:\" replacement below, but
    ''' the table row is saved with the label text as it stood before that replacement.
    ''' </summary>
    Private Sub XentaSaveTable()
        Dim row As DataRow
        Try
            StatusbarDataPanel(True)
            myXentaTable = New Core.SqlTable(ConnectionString, "XentaTable", True, "*", String.Format("CashierID={0}", CashierIDUltraNumericEditor.Value), "", False)
            If myXentaTable.Rows.Count = 0 Then
                row = myXentaTable.NewRow
                row.Item("Active") = BabsCheckBox.Checked
                row.Item("CashierID") = CashierIDUltraNumericEditor.Value
                row.Item("IP") = TerminalIpNumberUltraMaskedEdit.Text
                row.Item("SetEnglish") = XentaSetEnglishAtNewRecieptCheckBox.Checked
                row.Item("ExtraSlip") = XentaPrintSlip2CheckBox.Checked
                row.Item("LogPath") = BabsLogFileLabel.Text
                myXentaTable.Rows.Add(row)
                myXentaTable.Save(True)
                myXentaTable = New Core.SqlTable(ConnectionString, "XentaTable", True, "*", String.Format("CashierID={0}", CashierIDUltraNumericEditor.Value), "", False)
            Else
                myXentaTable.Rows(0).Item("Active") = BabsCheckBox.Checked
                myXentaTable.Rows(0).Item("CashierID") = CashierIDUltraNumericEditor.Value
                myXentaTable.Rows(0).Item("IP") = TerminalIpNumberUltraMaskedEdit.Text
                myXentaTable.Rows(0).Item("SetEnglish") = XentaSetEnglishAtNewRecieptCheckBox.Checked
                myXentaTable.Rows(0).Item("ExtraSlip") = XentaPrintSlip2CheckBox.Checked
                myXentaTable.Rows(0).Item("LogPath") = BabsLogFileLabel.Text
                myXentaTable.Save(True)
            End If
            ' A bare drive root as the log path is replaced by a dedicated folder, which is
            ' created if it does not yet exist.
            If BabsLogFileLabel.Text = "C:\" Then
                BabsLogFileLabel.Text = "C:\Kortloggar"
                If Not System.IO.Directory.Exists("C:\Kortloggar") Then
                    System.IO.Directory.CreateDirectory("C:\Kortloggar")
                End If
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Tracefile path", BabsLogFileLabel.Text)
            ' The registry value is inverted: a checked "allow customer to set in card" box writes
            ' 0, and an unchecked box writes 1.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Babs Paylink", "Disable pre-amount PIN", IIf(XentaAllowCustomerToSetIncard.Checked, 0, 1))
        Catch ex As Exception
            ErrorHandler(ex, "XentaSaveTable")
        Finally
            ' The status bar data indicator is turned off even when loading or saving fails.
            StatusbarDataPanel(False)
        End Try
    End Sub
    Private Sub XentaOtherSettings_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles XentaPrintSlip2CheckBox.CheckedChanged, XentaSetEnglishAtNewRecieptCheckBox.CheckedChanged, XentaAllowCustomerToSetIncard.CheckedChanged, TerminalIpNumberUltraMaskedEdit.Leave
        Try
            ' Saves only when both the File ribbon tab and the Settings tab are selected. Checkbox
            ' changes made while the form fills these controls from elsewhere therefore do not
            ' write to the table.
            If UltraToolbarsManager1.Ribbon.SelectedTab.Key = "FileTab" _
            And FileUltraTabControl.SelectedTab.Key = "Settings" Then
                XentaSaveTable()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "XentaOtherSettings_Changed")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Hämta COM-ports
    ''' </summary>
    ''' <param name="comboBox"></param>
    ''' <param name="comboBox2"></param>
    Private Sub GetComPorts(ByRef comboBox As ComboBox, Optional ByRef comboBox2 As ComboBox = Nothing, Optional ByRef comboBox3 As ComboBox = Nothing)
        ' Appends port names to the given combo boxes and to the optional second and third ones
        ' without clearing them first, so callers that rebuild the list must clear it beforehand.
        Core.Tools.WriteConsole("")
        Try
            ' On a terminal server outside the debugger, a fixed list COM1 to COM20 is offered (n
            ' = 1 gives "COM1") instead of enumerating the ports on the machine.
            If (IsTermailServer() And Not System.Diagnostics.Debugger.IsAttached) Then
                For n = 1 To 20
                    comboBox.Items.Add("COM" & n.ToString)
                    If Not comboBox2 Is Nothing Then comboBox2.Items.Add("COM" & n.ToString)
                    If Not comboBox3 Is Nothing Then comboBox3.Items.Add("COM" & n.ToString)
                Next
            Else
                ' Otherwise the ports come from Globals.GetComPorts, and each one is also written
                ' to the debug log.
                Dim myPorts As List(Of String) = Globals.GetComPorts()
                For Each myPort In myPorts
                    comboBox.Items.Add(myPort)
                    If Not comboBox2 Is Nothing Then comboBox2.Items.Add(myPort)
                    If Not comboBox3 Is Nothing Then comboBox3.Items.Add(myPort)
                    DebugLogg(String.Format("GetComPorts: {0}", myPort))
                Next
            End If


        Catch ex As Exception
            ErrorHandler(ex, "GetComPorts")
        End Try
    End Sub

    Private Sub PrinterCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PrinterCheckBox.CheckedChanged
        Try
            ' The printer selection is only editable while laser printing is activated.
            PrintersComboBox.Enabled = PrinterCheckBox.Checked
            My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "LaserPrinterActivate", PrinterCheckBox.Checked)
            Logg("Inställningar ändrade för blankettskrivare", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub UseLogoCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles UseLogoCheckBox.CheckedChanged
        Try
            ' The "DontPrintNameOnReceipt" value mirrors the logo checkbox, and any failure is
            ' ignored without reporting.
            Core.Tools.SetRegistryValue("DontPrintNameOnReceipt", UseLogoCheckBox.Checked, "Cash", "BelvoDex")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Leaving any of these six client fields saves every client field, including the organisation
    ''' number box, which has no Leave handler of its own here.
    ''' </summary>
    Private Sub ClientNameTextBox_Leave(sender As Object, e As EventArgs) Handles ClientNameTextBox.Leave, ClientPhoneTextBox.Leave, ClientPostalCityTextBox.Leave, ClientPostalZipCodeTextBox.Leave, ClientPostalAddress1TextBox.Leave, ClientCorpNameTextBox.Leave
        Core.Tools.WriteConsole("")
        ClientSave()
    End Sub
    Private Sub ClientSave()
        Core.Tools.WriteConsole("")
        Dim ModuleName As String = "ControlUnit"
        Try
            Logg("Inställningar ändrade för företagsuppgifter", "BelvoDex")
            StatusbarDataPanel(True)
            ' Reloads ClientTable without a filter and edits row 0, so the table must already
            ' contain at least one row. Otherwise the failure goes to ErrorHandler.
            ClientTable = New Core.SqlTable(ConnectionString, "ClientTable", True, "*", "", "", False)
            With ClientTable.Rows(0)
                ' The postal fields are compared before they are overwritten. Any change to
                ' address, zip code or city resets "HasReported" to 0 under the ControlUnit module
                ' key.
                If (.Item("PostalAddress1") <> ClientPostalAddress1TextBox.Text _
                Or .Item("PostalZipCode") <> ClientPostalZipCodeTextBox.Text _
                Or .Item("PostalCity") <> ClientPostalCityTextBox.Text) Then
                    Core.Tools.SetRegistryValue("HasReported", 0, ModuleName, "BelvoDex")
                End If

                .Item("Name") = ClientNameTextBox.Text
                .Item("OrgName") = ClientCorpNameTextBox.Text
                .Item("PostalAddress1") = ClientPostalAddress1TextBox.Text
                .Item("PostalZipCode") = ClientPostalZipCodeTextBox.Text
                .Item("PostalCity") = ClientPostalCityTextBox.Text
                .Item("Phone") = ClientPhoneTextBox.Text
                .Item("OrgNumber") = ClientOrgNumberTextBox.Text
                .Item("ModifiedBy") = Environment.MachineName.ToString & "\" & Environment.UserName
                .Item("ModifiedDateTime") = Now
            End With
            ClientTable.Save(False)
            ' After saving, the cached ClientName, the window title and the receipt header are
            ' refreshed to show the new name.
            ClientName = ClientNameTextBox.Text
            Text = GetMyTitle()
            ReceiptControl.HeaderLabel.Text = ClientNameTextBox.Text
            If Not myExternalDisplayReceiptControl Is Nothing Then
                If Not Me.myExternalDisplayReceiptControl Is Nothing Then
                    With Me.myExternalDisplayReceiptControl
                        .HeaderLabel.Text = ClientName
                        ' The external display header takes its font name, size and style from row
                        ' 0 of SettingsTable. The style column is cast to the FontStyle
                        ' enumeration.
                        Dim MyFont As New Font(SettingsTable.Rows(0).Item("ReceiptLogoFontName").ToString, CSng(SettingsTable.Rows(0).Item("ReceiptLogoFontSize")), CType(SettingsTable.Rows(0).Item("ReceiptLogoFontStyle"), FontStyle))
                        .HeaderLabel.Font = MyFont
                    End With
                End If
            End If
            FontSampleLabel.Text = ClientNameTextBox.Text
            ' Builds a three-line sample. For example, address "Main St 1", zip "11122", city
            ' "Town", phone "555" and org number "123" produce "Main St 1, 11122 Town", then "Tel
            ' 555", then "Org.nr 123".
            SampleAddressLabel.Text = String.Format("{0}, {1} {2}", ClientTable.Rows(0).Item("PostalAddress1"), ClientTable.Rows(0).Item("PostalZipCode"), ClientTable.Rows(0).Item("PostalCity")) _
                & vbCrLf & String.Format("Tel {0}", ClientTable.Rows(0).Item("Phone")) _
                & vbCrLf & String.Format("Org.nr {0}", ClientTable.Rows(0).Item("OrgNumber"))
        Catch ex As Exception
            ErrorHandler(ex, "ClientSave")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Sub

    Private Sub PrintersComboBox_DropDown(sender As Object, e As EventArgs) Handles PrintersComboBox.DropDown
        Core.Tools.WriteConsole("")
        Try
            Dim myName As String = PrintersComboBox.Text
            ' With no text in the combo box, the previously saved laser printer name is used as
            ' the preferred match.
            If myName.Length = 0 Then myName = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "LaserPrinterName", "")
            With Me.PrintersComboBox
                .Items.Clear()
                ' The list is rebuilt from the installed printers each time it drops down, so
                ' newly added printers appear without restarting.
                For Each item In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                    .Items.Add(item)
                Next
                .Sorted = True
                For Each item In .Items
                    ' Selects the first sorted entry whose name contains the preferred name as a
                    ' substring. The length check stops an empty name from matching the first
                    ' entry, since every string contains "".
                    If item.ToString.Contains(myName) And myName.Length > 0 Then
                        .SelectedItem = item
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReceiptPrinterComboBox_DropDown(sender As Object, e As EventArgs) Handles ReceiptPrinterComboBox.DropDown
        Core.Tools.WriteConsole("")
        Try
            Dim myName As String = ReceiptPrinterComboBox.Text
            If myName.Length = 0 Then myName = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "ReceiptPrinterName", "")
            With Me.ReceiptPrinterComboBox
                .Items.Clear()
                ' A fixed "always use my default printer" entry is added next to the installed
                ' printers and is sorted together with them.
                .Items.Add("(Använd alltid min standardskrivare)")
                For Each item In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                    .Items.Add(item)
                Next
                .Sorted = True
                For Each item In .Items
                    ' Uses the same substring matching as the laser printer list, with the saved
                    ' receipt printer name as the fallback.
                    If item.ToString.Contains(myName) And myName.Length > 0 Then
                        .SelectedItem = item
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub OpenCashDrawerAdvancedLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles OpenCashDrawerAdvancedLinkLabel.LinkClicked
        Try
            ' The cash drawer advanced settings dialog is shown modally, owned by this form.
            Dim myOpenCashDrawerAdvancedDialog As New OpenCashDrawerAdvancedDialog
            myOpenCashDrawerAdvancedDialog.ShowDialog(Me)
        Catch ex As Exception
            ErrorHandler(ex, "OpenCashDrawerAdvancedLinkLabel")
        End Try
    End Sub

    Private Sub BarCodeCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles BarCodeActivateCheckBox.CheckedChanged
        Try
            ' While the reader is activated, the COM port and advanced settings are locked. They
            ' can be changed only after deactivating, and the reader is then reinitialized with
            ' the new state.
            Core.Tools.SetRegistryValue("Activate", BarCodeActivateCheckBox.Checked, "BarCodeReader", "BelvoDex")
            BarCodeReaderCOMPortComboBox.Enabled = Not BarCodeActivateCheckBox.Checked
            BarCodeAdvanceSettingsLinkLabel.Enabled = Not BarCodeActivateCheckBox.Checked
            InitializeBarCodeReader(False)
            Logg("Inställningar ändrade för streckkodsläsare", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Handles all three radio buttons, so one mode switch raises it twice: once for the button
    ''' being unchecked and once for the button being checked.
    ''' </summary>
    Private Sub BarCodeSerielRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles BarCodeSerielRadioButton.CheckedChanged, BarCodeNoneRadioButton.CheckedChanged, BarCodeKeyWedgeRadioButton.CheckedChanged
        Try
            ' Activation, port choice and advanced settings apply only to a serial reader.
            BarCodeActivateCheckBox.Enabled = BarCodeSerielRadioButton.Checked
            BarCodeReaderCOMPortComboBox.Enabled = BarCodeSerielRadioButton.Checked
            BarCodeAdvanceSettingsLinkLabel.Enabled = BarCodeSerielRadioButton.Checked
            If BarCodeKeyWedgeRadioButton.Checked Or BarCodeNoneRadioButton.Checked Then
                ' Switching to key wedge or none clears activation. This raises
                ' BarCodeCheckBox_CheckedChanged, which writes Activate = False and reinitializes
                ' the reader.
                BarCodeActivateCheckBox.Checked = False
            End If
            ' Registry writes are skipped before initialization, so loading saved values into the
            ' radio buttons does not write them back.
            If IsInitialized Then
                Core.Tools.SetRegistryValue("None", BarCodeNoneRadioButton.Checked, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("KeyWedge", BarCodeKeyWedgeRadioButton.Checked, "BarCodeReader", "BelvoDex")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BarCodeReaderCOMPortComboBox_Leave(sender As Object, e As EventArgs) Handles BarCodeReaderCOMPortComboBox.Leave
        Try
            ' The combo box text is converted by Globals.GetComPortName before storing, then the
            ' reader is reinitialized on that port.
            Core.Tools.SetRegistryValue("ComPort", Globals.GetComPortName(BarCodeReaderCOMPortComboBox.Text), "BarCodeReader", "BelvoDex")
            InitializeBarCodeReader(False)
            Logg("Inställningar ändrade för streckkodsläsare", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    Private Sub BarCodeAdvanceSettingsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles BarCodeAdvanceSettingsLinkLabel.LinkClicked
        Core.Tools.WriteConsole("")
        Try
            ' The dialog receives myBarCodeScannerSerialPort. After OK, that same object's
            ' settings are read back and saved.
            Dim myBarCodeReaderAdvanceDialog As New BarCodeReaderAdvancedDialog(myBarCodeScannerSerialPort)
            Dim myResult As DialogResult = myBarCodeReaderAdvanceDialog.ShowDialog(Me)
            ' Cancelling leaves the registry and the running reader unchanged.
            If myResult = Windows.Forms.DialogResult.OK Then
                Core.Tools.SetRegistryValue("BaudRate", myBarCodeScannerSerialPort.BaudRate, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("DataBits", myBarCodeScannerSerialPort.DataBits, "BarCodeReader", "BelvoDex")
                ' Handshake, parity and stop bits are stored as their enumeration names, while the
                ' numeric values are stored as numbers.
                Core.Tools.SetRegistryValue("Handshake", myBarCodeScannerSerialPort.Handshake.ToString, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("Parity", myBarCodeScannerSerialPort.Parity.ToString, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("StopBits", myBarCodeScannerSerialPort.StopBits.ToString, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("SuffixCrLf", myBarCodeScannerSerialPort.SuffixCrLf, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("LS7708", myBarCodeScannerSerialPort.Ls7708, "BarCodeReader", "BelvoDex")
                Core.Tools.SetRegistryValue("WaitInMilliseconds", myBarCodeScannerSerialPort.WaitInMilliseconds, "BarCodeReader", "BelvoDex")
                InitializeBarCodeReader(False)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "BarCodeReaderLinkLabel_LinkClicked")
        End Try
    End Sub
    Private Sub BarCodeReaderCOMPortComboBox_DropDown(sender As Object, e As EventArgs) Handles BarCodeReaderCOMPortComboBox.DropDown
        Try
            ' The port list is refreshed every time it drops down, so devices plugged in after
            ' startup can be selected.
            RedrawComPortComboBox(BarCodeReaderCOMPortComboBox)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DisplayCOMPortComboBox_DropDown(sender As Object, e As EventArgs) Handles DisplayComPortComboBox.DropDown
        Try
            RedrawComPortComboBox(DisplayComPortComboBox)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears and refills the list, then restores the previous selection by position rather than by
    ''' name. The same port is reselected only if the list order has not changed.
    ''' </summary>
    Private Sub RedrawComPortComboBox(ByRef comboBox As ComboBox)
        Core.Tools.WriteConsole(comboBox.Name)
        Try
            Dim previousState As Boolean = comboBox.Enabled
            ' The index is held as a String and converted back to a number for the comparison and
            ' the assignment below.
            Dim previousIndex As String = comboBox.SelectedIndex
            comboBox.Items.Clear()
            GetComPorts(comboBox)
            If previousIndex > -1 Then
                comboBox.SelectedIndex = previousIndex
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReceiptPrinterCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ReceiptPrinterCheckBox.CheckedChanged
        Try
            ' The printer choice, the check-before-print option and the cash box option all depend
            ' on the receipt printer being active.
            ReceiptPrinterComboBox.Enabled = ReceiptPrinterCheckBox.Checked
            ReceiptPrinterCheckBeforePrintCheckBox.Enabled = ReceiptPrinterCheckBox.Checked
            ReceiptPrinterCashBoxIsConnectedCheckBox.Enabled = ReceiptPrinterCheckBox.Checked
            My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ReceiptPrinterActivate", ReceiptPrinterCheckBox.Checked)
            ' During startup only the control states and the registry are updated. Logging and the
            ' cash drawer option are handled once the form is initialized.
            If Not IsInitialized Then Exit Sub
            Logg("Inställningar ändrade för kvittoskrivare", "BelvoDex")

            ' "Open cash drawer always" is available only when a receipt printer is active and a
            ' cash box is connected to it.
            OpenCashDrawerAlwaysCheckBox.Enabled = ReceiptPrinterCheckBox.Checked AndAlso ReceiptPrinterCashBoxIsConnectedCheckBox.Checked
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub LogoutCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles LogoutCheckBox.CheckedChanged
        Try
            LogoutAfterSecondsUltraNumericEditor.Enabled = LogoutCheckBox.Checked
            My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "Logout", LogoutCheckBox.Checked)
            With myLogoutTimer
                ' The editor holds seconds and the timer interval is in milliseconds, so 300
                ' seconds gives 300000.
                .Interval = LogoutAfterSecondsUltraNumericEditor.Value * 1000
                .Enabled = LogoutCheckBox.Checked
            End With
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub DisplayCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DisplayCheckBox.CheckedChanged
        Try
            ' Both the activation flag and the chosen port are saved on every toggle.
            Core.Tools.SetRegistryValue("DisplayActivate", DisplayCheckBox.Checked, "Cash", "BelvoDex")
            Core.Tools.SetRegistryValue("DisplayComPort", Globals.GetComPortName(DisplayComPortComboBox.Text), "Cash", "BelvoDex")
            ' Any open display port is closed first, so a later send starts from the newly saved
            ' settings.
            If myCustomerDisplaySerialPort.IsOpen Then
                myCustomerDisplaySerialPort.Close()
            End If
            If DisplayCheckBox.Checked Then
                ' On activation the welcome text is sent to the display right away.
                SendToDisplay(DisplayWelcomeTextBox.Text)
            End If
            ' The port, port link and welcome text are locked while the display is active, so they
            ' can be changed only after deactivating.
            DisplayComPortComboBox.Enabled = Not DisplayCheckBox.Checked
            DisplayPortLinkLabel.Enabled = Not DisplayCheckBox.Checked
            DisplayWelcomeTextBox.Enabled = Not DisplayCheckBox.Checked
            If Not IsInitialized Then Exit Sub
            Logg("Inställningar ändrade för kunddisplay", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub DisplayCOMPortComboBox_Leave(sender As Object, e As EventArgs) Handles DisplayComPortComboBox.Leave

    End Sub
End Class
