' Handlers on the main form that store till settings as soon as the user edits them. Serial port,
' printer, drawer and logout options go to the registry. Receipt texts, font and payment flags go
' to the first SettingsTable row through SettingsSave. Payment account numbers go to the account
' table and to a SettingsTable column. Several handlers store the value before returning early
' when IsInitialized is false, so values set while the form loads are still written but not
' logged. SettingsSave does nothing until the form is initialized, or while myInitializeSettings
' is set.
Imports System.IO.ports
Imports System.Xml.Serialization
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Math

Imports System.Data.SqlClient
Imports System.Web

Imports System.Xml.XPath
Imports Infragistics.Documents.Excel

Imports BelvoDex.Design
Imports BelvoDex.Sync.Visma
Imports BelvoDex.Sync.VismaNET
Imports BelvoDex.CashGuard
Imports BelvoDex.Sync.Dynamics.NAV
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.Misc


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Felsökning: Update kunddisplayserial port
    ''' Vid ändring av portinställningar
    ''' </summary>
    Private Sub DisplayPortLinkLabel_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles DisplayPortLinkLabel.LinkClicked
        WriteConsole("")
        Try
            ' The registry writes below read every setting back from myCustomerDisplaySerialPort
            ' itself, so they only capture what the dialog changed on the object passed to it.
            Dim d As New SerialPortAdvancedDialog(myCustomerDisplaySerialPort)
            If d.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayBaudRate", myCustomerDisplaySerialPort.BaudRate)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayDataBits", myCustomerDisplaySerialPort.DataBits)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayDiscardNull", myCustomerDisplaySerialPort.DiscardNull)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayDtrEnable", myCustomerDisplaySerialPort.DtrEnable)
                ' Handshake, Parity and StopBits are enums and are stored by name through
                ' ToString, so they must be parsed back by name; the other settings are stored as
                ' plain values.
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayHandshake", myCustomerDisplaySerialPort.Handshake.ToString())
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayParity", myCustomerDisplaySerialPort.Parity.ToString)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayParityReplace", myCustomerDisplaySerialPort.ParityReplace)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayReceivedBytesThreshold", myCustomerDisplaySerialPort.ReceivedBytesThreshold)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayReadBufferSize", myCustomerDisplaySerialPort.ReadBufferSize)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayReadTimeout", myCustomerDisplaySerialPort.ReadTimeout)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayRtsEnable", myCustomerDisplaySerialPort.RtsEnable)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayStopBits", myCustomerDisplaySerialPort.StopBits.ToString)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayWriteBufferSize", myCustomerDisplaySerialPort.WriteBufferSize)
                My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "DisplayWriteTimeout", myCustomerDisplaySerialPort.WriteTimeout)

                ' StarMode and Swedish are not standard SerialPort properties; they go through
                ' SetRegistryValue under the CustomerDisplay section instead of the Cash key used
                ' above.
                SetRegistryValue("StarMode", myCustomerDisplaySerialPort.StarMode, "CustomerDisplay", "BelvoDex")
                SetRegistryValue("Swedish", myCustomerDisplaySerialPort.Swedish, "CustomerDisplay", "BelvoDex")

                ' The port is closed before the welcome text is sent, so a connection opened under
                ' the old settings is not kept after the change.
                If myCustomerDisplaySerialPort.IsOpen Then
                    myCustomerDisplaySerialPort.Close()

                End If
                SendToDisplay(DisplayWelcomeTextBox.Text)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "DisplayPortLinkLabel_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Saved on Leave rather than on every keystroke, so typing a printer name writes the registry
    ''' once, when focus moves away.
    ''' </summary>
    Private Sub ReceiptPrinterComboBox_Leave(sender As Object, e As EventArgs) Handles ReceiptPrinterComboBox.Leave
        Try
            ' Written before the IsInitialized check, so a name filled in during form load is
            ' stored too; only the log line is skipped.
            My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "ReceiptPrinterName", ReceiptPrinterComboBox.Text)
            If Not IsInitialized Then Return
            Logg("Inställningar ändrade för kvittoskrivare", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    Private Sub ReceiptPrinterCheckBeforePrintCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ReceiptPrinterCheckBeforePrintCheckBox.CheckedChanged
        Try
            SetRegistryValue("ReceiptPrinterCheckStatus", ReceiptPrinterCheckBeforePrintCheckBox.Checked, "Cash", "BelvoDex")
            If Not IsInitialized Then Return
            Logg("Inställningar ändrade för status på kvittoskrivare", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    Private Sub CashBoxIsConnectedCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ReceiptPrinterCashBoxIsConnectedCheckBox.CheckedChanged
        Try
            SetRegistryValue("ReceiptPrinterHasDrawerConnected", ReceiptPrinterCashBoxIsConnectedCheckBox.Checked, "Cash", "BelvoDex")
            If Not IsInitialized Then Return
            Logg("Inställningar ändrade för kassalåda", "BelvoDex")
            ' The always-open option is enabled only when both the receipt printer and the drawer
            ' boxes are ticked. It sits after the early return, so it is not updated here during
            ' form load.
            OpenCashDrawerAlwaysCheckBox.Enabled = ReceiptPrinterCheckBox.Checked AndAlso ReceiptPrinterCashBoxIsConnectedCheckBox.Checked
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub PrintersComboBox_Leave(sender As Object, e As EventArgs) Handles PrintersComboBox.Leave
        Try
            ' Unlike the receipt printer handler, this one logs even before the form is
            ' initialized.
            My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "LaserPrinterName", PrintersComboBox.Text)
            Logg("Inställningar ändrade för blankettskrivare", "BelvoDex")

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub SettingsFontDialogButton_Click(sender As Object, e As EventArgs) Handles SettingsFontDialogButton.Click

        Try

            Dim dialog As New FontDialog
            With dialog
                ' The dialog gets its own Font copy of the receipt header font as the starting
                ' choice.
                .Font = New Font(ReceiptControl.HeaderLabel.Font.Name, ReceiptControl.HeaderLabel.Font.Size, ReceiptControl.HeaderLabel.Font.Style)
                .FontMustExist = True
                ' Sizes outside 8 to 48 points cannot be chosen.
                .MaxSize = 48
                .MinSize = 8
                .ShowEffects = False
                If .ShowDialog(Me) = DialogResult.OK Then
                    ' One new Font instance is shared by the header label, the sample label and
                    ' the external display header.
                    Dim f As New Font(.Font.Name, .Font.Size, .Font.Style)
                    With ReceiptControl.HeaderLabel
                        .Font = f
                    End With
                    FontSampleLabel.Font = f

                    ' SettingsSave reads name, size and style from ReceiptControl.HeaderLabel, so
                    ' the label must hold the new font before this call.
                    SettingsSave()
                    ' The external receipt control may not exist; it is updated only when it does.
                    If Not myExternalDisplayReceiptControl Is Nothing Then
                        With myExternalDisplayReceiptControl : .HeaderLabel.Font = f : End With
                    End If
                End If
            End With

        Catch ex As ArgumentException
            ' Only an ArgumentException whose message mentions TrueType is shown to the user; any
            ' other ArgumentException ends the handler without a message or ErrorHandler call.
            If ex.Message.Contains("TrueType") Then MsgBox("Endast typsnitt av typen TrueType kan användas på äldre Windows versioner." & vbNewLine & "Från och med Windows 7 går även vissa otf teckensnitt att använda.", MsgBoxStyle.Information, "Teckensnitt")
        Catch ex As Exception
            ErrorHandler(ex, "SettingsFontDialogButton.Click")
        End Try
    End Sub



    Private Sub LogoutAfterSecondsUltraNumericEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogoutAfterSecondsUltraNumericEditor.Leave

        Try
            ' Stored on Leave; any failure writing the value is ignored.
            My.Computer.Registry.SetValue(RegistryKeyName & "\Cash", "LogoutAfterSeconds", LogoutAfterSecondsUltraNumericEditor.Value)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Removes the account shown in whichever of the nine account combo editors has focus, after
    ''' the user confirms.
    ''' </summary>
    Private Sub RemoveAccountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAccountToolStripMenuItem.Click
        WriteConsole("")
        Try
            Dim dropdown As New UltraComboEditor
            If CashPaymentAccountNumberUltraComboEditor.Focused Then
                dropdown = CashPaymentAccountNumberUltraComboEditor
            ElseIf CardPaymentAccountNumberUltraComboEditor.Focused Then
                dropdown = CardPaymentAccountNumberUltraComboEditor
            ElseIf GiftCertificateAccountNumberUltraComboEditor.Focused Then
                dropdown = GiftCertificateAccountNumberUltraComboEditor
            ElseIf GiftcardPurchaseUltraComboEditor.Focused Then
                dropdown = GiftcardPurchaseUltraComboEditor
            ElseIf AbstractionAccountNumberUltraComboEditor.Focused Then
                dropdown = AbstractionAccountNumberUltraComboEditor
            ElseIf RoundOffAccountNumberUltraComboEditor.Focused Then
                dropdown = RoundOffAccountNumberUltraComboEditor
            ElseIf Vat1AccountNumerUltraComboEditor.Focused Then
                dropdown = Vat1AccountNumerUltraComboEditor
            ElseIf Vat2AccountNumerUltraComboEditor.Focused Then
                dropdown = Vat2AccountNumerUltraComboEditor
            ElseIf Vat3AccountNumerUltraComboEditor.Focused Then
                dropdown = Vat3AccountNumerUltraComboEditor
            End If

            If MsgBox("Vill du ta bort konto " & dropdown.Text & " ?", MsgBoxStyle.YesNo, "Ta bort") = MsgBoxResult.Yes Then
                ' The index is kept before deleting so the selection moves to the previous entry,
                ' e.g. removing index 3 selects index 2; removing index 0 sets -1 and clears the
                ' selection.
                Dim i As Integer = dropdown.SelectedIndex
                ' The editor's Value is converted to Short for RemoveAccount, the same range the
                ' Leave handlers enforce with their 32767 check.
                RemoveAccount(dropdown.DataSource, dropdown.Value)
                dropdown.SelectedIndex = i - 1
            End If
        Catch ex As Exception
            ErrorHandler(ex, "RemoveAccountToolStripMenuItem_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the first row of the account table whose Number matches and saves the table; when no
    ''' row matches, nothing is deleted or saved.
    ''' </summary>
    Private Sub RemoveAccount(ByRef table As SqlTable, ByVal number As Short)
        Try
            ' Builds a DataTable filter such as Number=1910 for account 1910.
            Dim rows As DataRow() = table.Select("Number=" & number.ToString)
            If rows.Length > 0 Then
                rows(0).Delete()
                table.Save(False)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current receipt, display and payment controls into the single settings row, saves
    ''' it, and reloads SettingsTable so later readers see the stored state.
    ''' </summary>
    Private Sub SettingsSave()
        WriteConsole("")
        Try
            If Not IsInitialized Then Return
            If myInitializeSettings Then Return
            ' Reloading before editing means columns this method does not set start from their
            ' freshly loaded values rather than from an older copy, such as the account numbers
            ' written directly by RunSqlQuery.
            SettingsTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
            ' Settings live in the first row only; an empty table makes this throw, which
            ' ErrorHandler receives.
            With SettingsTable.Rows(0)
                .BeginEdit()
                .Item("CashWelcomeMessage") = DisplayWelcomeTextBox.Text
                .Item("CashReceiptAdvertisingTextOnTop") = ReceiptAdvertisingTextOnTopTextBox.Text
                .Item("CashReceiptAdvertisingTextOnBottom") = ReceiptAdvertisingTextOnBottomTextBox.Text
                ' Always stored as True, whatever the controls show.
                .Item("CashSalesInclVAT") = True
                .Item("UseGiftCards") = UseGiftCardsCheckBox.Checked
                .Item("CashShowAmount") = CashShowAmountDialogCheckBox.Checked
                .Item("ReceiptLogoFontName") = ReceiptControl.HeaderLabel.Font.Name
                .Item("ReceiptLogoFontSize") = ReceiptControl.HeaderLabel.Font.Size
                ' The FontStyle flags are stored as an integer, e.g. Bold plus Italic gives 1 + 2
                ' = 3.
                .Item("ReceiptLogoFontStyle") = CInt(ReceiptControl.HeaderLabel.Font.Style)
                ' Each of these columns is set in its own Try, so a failure on one is ignored and
                ' the remaining assignments and the save still run.
                Try : .Item("WeDontUseCashMoney") = WeDontUseCashMoneyCheckBox.Checked : Catch ex As Exception : End Try
                Try : .Item("WeDontUseGiftCard") = WeDontUseGiftCardCheckBox.Checked : Catch ex As Exception : End Try
                Try : .Item("RoundCardPayments") = RoundCardPaymentsCheckBox.Checked : Catch ex As Exception : End Try

                Try : .Item("PrintArticleGroupStatisticsOnReport") = PrintArticleGroupStatisticsOnReportCheckBox.Checked : Catch ex As Exception : End Try
                Try : .Item("PrintUserStatisticsOnReport") = PrintUserSalesOnReportCheckBox.Checked : Catch ex As Exception : End Try
                .EndEdit()
                SettingsTable.Save(True)
                ' Reloaded after saving so SettingsTable matches what was written.
                SettingsTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
                ' The header text is reset to the client name from the first ClientTable row; the
                ' font set above stays.
                ReceiptControl.HeaderLabel.Text = ClientTable.Rows(0).Item("Name")
            End With
        Catch ex As Exception
            ErrorHandler(ex, "SettingsSave")
        End Try
    End Sub
    ''' <summary>
    ''' Saves first, then DisplayWelcome, so the display is refreshed after the new welcome text is
    ''' stored; errors here are ignored.
    ''' </summary>
    Private Sub SettingsCashWelcomeMessageTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayWelcomeTextBox.Leave
        Try
            SettingsSave()
            DisplayWelcome()
            Logg("Inställningar ändrade för kunddisplay", "BelvoDex")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the receipt footer text on Leave; errors are ignored.
    ''' </summary>
    Private Sub SettingsCashReceiptAdvertisingTextOnBottomTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReceiptAdvertisingTextOnBottomTextBox.Leave
        Try
            SettingsSave()
            Logg("Inställningar ändrade för kvittodesign", "BelvoDex")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the receipt header advertising text on Leave; errors are ignored.
    ''' </summary>
    Private Sub SettingsCashReceiptAdvertisingTextOnTopTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReceiptAdvertisingTextOnTopTextBox.Leave
        Try
            SettingsSave()
            Logg("Inställningar ändrade för kvittodesign", "BelvoDex")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With cash switched off, the cash account editors are disabled. During form load SettingsSave
    ''' returns early, but the Enabled states are still applied.
    ''' </summary>
    Private Sub WeDontUseCashMoneyCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles WeDontUseCashMoneyCheckBox.CheckedChanged
        Try
            CashPaymentAccountNumberUltraComboEditor.Enabled = Not WeDontUseCashMoneyCheckBox.Checked
            CashPaymentAccountNameUltraTextEditor.Enabled = Not WeDontUseCashMoneyCheckBox.Checked
            SettingsSave()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' All four gift card and gift certificate editors follow the checkbox, then the flag is saved.
    ''' </summary>
    Private Sub WeDontUseGiftCardCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles WeDontUseGiftCardCheckBox.CheckedChanged
        Try
            GiftCertificateAccountNumberUltraComboEditor.Enabled = Not WeDontUseGiftCardCheckBox.Checked
            GiftCertificateAccountNameUltraTextEditor.Enabled = Not WeDontUseGiftCardCheckBox.Checked
            GiftcardPurchaseUltraComboEditor.Enabled = Not WeDontUseGiftCardCheckBox.Checked
            GiftcardPurchaseUltraTextEditor.Enabled = Not WeDontUseGiftCardCheckBox.Checked
            SettingsSave()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' The flag itself is written inside SettingsSave along with all other settings columns.
    ''' </summary>
    Private Sub RoundCardPaymentsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RoundCardPaymentsCheckBox.CheckedChanged
        Try
            SettingsSave()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so setting Checked from code does not write the
    ''' registry; only a user click does. Errors are ignored.
    ''' </summary>
    Private Sub OpenCashDrawerAlwaysCheckBox_Click(sender As Object, e As EventArgs) Handles OpenCashDrawerAlwaysCheckBox.Click
        Try
            SetRegistryValue("AlwaysOpenCashDrawer", OpenCashDrawerAlwaysCheckBox.Checked, "CashDrawer", "BelvoDex")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the name field for the chosen account number before the IsInitialized check, so names
    ''' appear during form load as well; only the log line waits for initialization.
    ''' </summary>
    Private Sub CashPaymentAccountNumberUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles CashPaymentAccountNumberUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(CashPaymentAccountNumberUltraComboEditor, CashPaymentAccountNameUltraTextEditor)
            If Not IsInitialized Then Return
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende kontant", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub CashPaymentAccountNumberUltraComboEditor_Leave(sender As Object, e As EventArgs) Handles CashPaymentAccountNumberUltraComboEditor.Leave
        Try
            ' Account numbers are stored as Short, so anything above 32767 is reset to 0 and
            ' nothing is saved, e.g. typing 40000 leaves 0.
            If CashPaymentAccountNumberUltraComboEditor.Value > 32767 Then
                CashPaymentAccountNumberUltraComboEditor.Value = 0
                Return
            End If
            ' The account row is updated first, then the settings column; e.g. 1910 sends UPDATE
            ' SettingsTable SET CashAccountNumber=1910.
            UpdateAccountTable(CashPaymentAccountNumberUltraComboEditor.Value, CashPaymentAccountNameUltraTextEditor.Text)
            Dim sql As New SQLData(ConnectionString)
            RunSqlQuery("UPDATE SettingsTable SET CashAccountNumber=" & CashPaymentAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub CashPaymentAccountNameUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles CashPaymentAccountNameUltraTextEditor.Leave
        Try
            ' Renaming writes the account table for the current number only; SettingsTable holds
            ' the number, so it is not touched here.
            UpdateAccountTable(CashPaymentAccountNumberUltraComboEditor.Value, CashPaymentAccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub CardPaymentAccountNumberUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles CardPaymentAccountNumberUltraComboEditor.ValueChanged
        Try
            ' Same pattern as the cash account: name filled first, log written only after
            ' initialization.
            SetAccountNameUltraTextEditor(CardPaymentAccountNumberUltraComboEditor, CardPaymentAccountNameUltraTextEditor)
            If Not IsInitialized Then Return
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende kort", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub CardPaymentAccountNumberUltraComboEditor_Leave(sender As Object, e As EventArgs) Handles CardPaymentAccountNumberUltraComboEditor.Leave
        Try
            ' Same Short range check as the cash account; values above 32767 become 0 and are not
            ' saved.
            If CardPaymentAccountNumberUltraComboEditor.Value > 32767 Then
                CardPaymentAccountNumberUltraComboEditor.Value = 0
                Return
            End If
            UpdateAccountTable(CardPaymentAccountNumberUltraComboEditor.Value, CardPaymentAccountNameUltraTextEditor.Text)
            ' Writes the chosen number to CardAccountNumber after the account row is updated.
            RunSqlQuery("UPDATE SettingsTable SET CardAccountNumber=" & CardPaymentAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub CardPaymentAccountNameUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles CardPaymentAccountNameUltraTextEditor.Leave
        Try
            ' Updates the card account's name in the account table only.
            UpdateAccountTable(CardPaymentAccountNumberUltraComboEditor.Value, CardPaymentAccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub GiftCertificateAccountNumberUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles GiftCertificateAccountNumberUltraComboEditor.ValueChanged
        Try
            ' Fills the gift certificate account name; logging waits for initialization.
            SetAccountNameUltraTextEditor(GiftCertificateAccountNumberUltraComboEditor, GiftCertificateAccountNameUltraTextEditor)
            If Not IsInitialized Then Return
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende presentkort", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub GiftCertificateAccountNumberUltraComboEditor_Leave(sender As Object, e As EventArgs) Handles GiftCertificateAccountNumberUltraComboEditor.Leave
        Try
            ' Same Short range check; values above 32767 become 0 and are not saved.
            If GiftCertificateAccountNumberUltraComboEditor.Value > 32767 Then
                GiftCertificateAccountNumberUltraComboEditor.Value = 0
                Return
            End If
            UpdateAccountTable(GiftCertificateAccountNumberUltraComboEditor.Value, GiftCertificateAccountNameUltraTextEditor.Text)
            ' Writes the chosen number to GiftCertificateAccountNumber after the account row is
            ' updated.
            RunSqlQuery("UPDATE SettingsTable SET GiftCertificateAccountNumber=" & GiftCertificateAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub GiftCertificateAccountNameUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles GiftCertificateAccountNameUltraTextEditor.Leave
        Try
            ' Updates the gift certificate account's name in the account table only.
            UpdateAccountTable(GiftCertificateAccountNumberUltraComboEditor.Value, GiftCertificateAccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


End Class
