' Handlers for the Setting tab that pair each accounting-account combo (holding the account
' number) with a text box (holding the account's name) and save the user's choices. When a combo's
' value changes, the matching name is looked up in the in-memory AccountTable and shown, and the
' change is logged. When the combo loses focus, the number is range-checked and written to a
' SettingsTable column or a VatTable row. When the name box loses focus, UpdateAccountTable either
' renames the account in the database or adds a new AccountTable row. Globals.IsInitialized and
' myInitializeSettings keep load-time value changes from being logged or written to AccountTable,
' and the log-folder path is kept in the registry.
Option Explicit On
Option Strict Off
Imports BelvoDex.Core
Imports BelvoDex.Core.Tools
Imports BelvoDex.Framework.UI.Images

Imports System.Data.SqlClient
Imports BelvoDex.Common
Imports EDT.ftpNETPRO
Imports BBS.BAXI
Imports BelvoDex.Data
Imports System.Web.UI
Imports System.IO

Imports System.Environment

Imports BelvoDex.Entities
Imports BelvoDex.Jobs

Imports BelvoDex.CashGuard
Imports BelvoDex.Sparakvittot
Imports BelvoDex.Plugins
Imports Infragistics.Win

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	Implements IBaxiEvents
    Implements IPluginHost

#Region " Code to handle the Setting tab"

    ''' <summary>
    ''' Refreshes the gift-card account name as soon as the number changes. The name lookup runs
    ''' before the IsInitialized check so it also fills the name while settings are being loaded,
    ''' but only changes made after start-up are logged.
    ''' </summary>
    Private Sub GiftcardPurchaseUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GiftcardPurchaseUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(GiftcardPurchaseUltraComboEditor, GiftcardPurchaseUltraTextEditor)

            ' Values set while the form is still loading return here, so they do not produce a
            ' "settings changed" log entry.
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende presentkort", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the gift-card account number when the combo loses focus. It also stores the name shown
    ''' beside it, because typing a new number may create an account that is not yet in
    ''' AccountTable.
    ''' </summary>
    Private Sub GiftcardPurchaseUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GiftcardPurchaseUltraComboEditor.Leave
        Try
            ' Anything above 32767 (Short.MaxValue) would overflow the CType to Short below, so it
            ' is reset to 0 and nothing is saved. Setting Value raises ValueChanged again, which
            ' refreshes the name box for account 0. The comparison on an Object Value is
            ' late-bound and relies on Option Strict Off.
            If GiftcardPurchaseUltraComboEditor.Value > 32767 Then
                GiftcardPurchaseUltraComboEditor.Value = 0
                Exit Sub
            End If

            ' Adds or renames the account first, so the number written to SettingsTable next
            ' refers to an AccountTable row.
            UpdateAccountTable(CType(GiftcardPurchaseUltraComboEditor.Value, Short), GiftcardPurchaseUltraTextEditor.Text)

            ' The UPDATE has no WHERE clause, so the column is set on every SettingsTable row.
            RunSqlQuery("UPDATE SettingsTable SET GiftcardPurchaseAccountNumber=" & GiftcardPurchaseUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Editing only the name renames or creates the account under the combo's current number.
    ''' SettingsTable is not touched because the number has not changed.
    ''' </summary>
    Private Sub GiftcardPurchaseUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GiftcardPurchaseUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(GiftcardPurchaseUltraComboEditor.Value, Short), GiftcardPurchaseUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the gift-card combo, for the expense account. The name box is filled on
    ''' every change, and only changes made after initialization are logged.
    ''' </summary>
    Private Sub AbstractionAccountNumberUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbstractionAccountNumberUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(AbstractionAccountNumberUltraComboEditor, AbstractionAccountNameUltraTextEditor)

            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende utlägg", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number, adds or renames the account, then writes AbstractionAccountNumber,
    ''' in that order.
    ''' </summary>
    Private Sub AbstractionAccountNumberUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbstractionAccountNumberUltraComboEditor.Leave
        Try
            If AbstractionAccountNumberUltraComboEditor.Value > 32767 Then
                AbstractionAccountNumberUltraComboEditor.Value = 0
                Exit Sub
            End If

            ' A number that passed the 32767 guard still fails the Short cast if it is not
            ' numeric. The exception is then caught by ErrorHandler and nothing is written.
            UpdateAccountTable(CType(AbstractionAccountNumberUltraComboEditor.Value, Short), AbstractionAccountNameUltraTextEditor.Text)

            RunSqlQuery("UPDATE SettingsTable SET AbstractionAccountNumber=" & AbstractionAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Renames or creates the expense account under the current combo number. The SettingsTable
    ''' column is left unchanged.
    ''' </summary>
    Private Sub AbstractionAccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbstractionAccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(AbstractionAccountNumberUltraComboEditor.Value, Short), AbstractionAccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the rounding-account name box in step with the chosen number, and logs only once
    ''' Globals.IsInitialized is set.
    ''' </summary>
    Private Sub RoundOffAccountNumberUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoundOffAccountNumberUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(RoundOffAccountNumberUltraComboEditor, RoundOffAccountNameUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende öresutjämning", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same order as the other SettingsTable accounts: the Short range guard, then the AccountTable
    ''' update, then RoundOffAccountNumber.
    ''' </summary>
    Private Sub RoundOffAccountNumberUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoundOffAccountNumberUltraComboEditor.Leave
        Try
            If RoundOffAccountNumberUltraComboEditor.Value > 32767 Then
                RoundOffAccountNumberUltraComboEditor.Value = 0
                Exit Sub
            End If

            UpdateAccountTable(CType(RoundOffAccountNumberUltraComboEditor.Value, Short), RoundOffAccountNameUltraTextEditor.Text)

            RunSqlQuery("UPDATE SettingsTable SET RoundOffAccountNumber=" & RoundOffAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Renames or adds the rounding account under the number currently in the combo.
    ''' </summary>
    Private Sub RoundOffAccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoundOffAccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(RoundOffAccountNumberUltraComboEditor.Value, Short), RoundOffAccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the name box for the first VAT account in step with its number. The log text
    ''' identifies this as the 25% rate.
    ''' </summary>
    Private Sub Vat1AccountNumerUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat1AccountNumerUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(Vat1AccountNumerUltraComboEditor, Vat1AccountNameUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende moms 25%", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' VAT account numbers are stored per rate in VatTable instead of SettingsTable. Unlike the
    ''' handlers above, leaving this combo does not call UpdateAccountTable, so only the name box's
    ''' Leave creates or renames the account.
    ''' </summary>
    Private Sub Vat1AccountNumerUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat1AccountNumerUltraComboEditor.Leave
        Try
            If Vat1AccountNumerUltraComboEditor.Value > 32767 Then
                Vat1AccountNumerUltraComboEditor.Value = 0
                Exit Sub
            End If

            ' Row ID 1 is the VAT row that this combo controls. Vat2 and Vat3 write IDs 2 and 3
            ' the same way.
            RunSqlQuery("UPDATE VatTable SET AccountNumber=" & Vat1AccountNumerUltraComboEditor.Value.ToString & " WHERE ID=1")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or renames the account for VAT row 1 using the combo's current number.
    ''' </summary>
    Private Sub Vat1AccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat1AccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(Vat1AccountNumerUltraComboEditor.Value, Short), Vat1AccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the name box for VAT row 2 in step with its number. The log text identifies this as
    ''' the 12% rate.
    ''' </summary>
    Private Sub Vat2AccountNumerUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat2AccountNumerUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(Vat2AccountNumerUltraComboEditor, Vat2AccountNameUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende moms 12%", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number and writes it to VatTable row ID 2. The account name is not saved
    ''' here.
    ''' </summary>
    Private Sub Vat2AccountNumerUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat2AccountNumerUltraComboEditor.Leave
        Try
            If Vat2AccountNumerUltraComboEditor.Value > 32767 Then
                Vat2AccountNumerUltraComboEditor.Value = 0
                Exit Sub
            End If

            RunSqlQuery("UPDATE VatTable SET AccountNumber=" & Vat2AccountNumerUltraComboEditor.Value.ToString & " WHERE ID=2")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Adds or renames the account for VAT row 2.
    ''' </summary>
    Private Sub Vat2AccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat2AccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(Vat2AccountNumerUltraComboEditor.Value, Short), Vat2AccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the name box for VAT row 3 in step with its number. The log text identifies this as
    ''' the 6% rate.
    ''' </summary>
    Private Sub Vat3AccountNumerUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat3AccountNumerUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(Vat3AccountNumerUltraComboEditor, Vat3AccountNameUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende moms 6%", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number and writes it to VatTable row ID 3. For example, 2611 is saved
    ''' as-is, while 40000 resets the combo to 0 and skips the write.
    ''' </summary>
    Private Sub Vat3AccountNumerUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat3AccountNumerUltraComboEditor.Leave
        Try
            If Vat3AccountNumerUltraComboEditor.Value > 32767 Then
                Vat3AccountNumerUltraComboEditor.Value = 0
                Exit Sub
            End If
            RunSqlQuery("UPDATE VatTable SET AccountNumber=" & Vat3AccountNumerUltraComboEditor.Value.ToString & " WHERE ID=3")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or renames the account for VAT row 3.
    ''' </summary>
    Private Sub Vat3AccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vat3AccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(Vat3AccountNumerUltraComboEditor.Value, Short), Vat3AccountNameUltraTextEditor.Text)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by every ValueChanged handler to show the name of the account whose number is in the
    ''' given combo.
    ''' </summary>
    Private Sub SetAccountNameUltraTextEditor(ByVal ultraComboEditor As UltraWinEditors.UltraComboEditor, ByVal ultraTextEditor As UltraWinEditors.UltraTextEditor)
        WriteConsole("")
        Try
            ' Before AccountTable is loaded, or while the combo is empty, the text box is left
            ' exactly as it was rather than cleared.
            If AccountTable IsNot Nothing Then
                With ultraComboEditor
                    If .Value IsNot Nothing Then
                        ' The lookup is by the number's string form, so a combo value of 1930 is
                        ' looked up as "1930".
                        Dim dr As DataRow = GetAccountRow(.Value.ToString)
                        If dr IsNot Nothing Then
                            ultraTextEditor.Text = dr.Item("Name").ToString
                        Else
                            ' An unknown number clears the box, so a stale name from the previous
                            ' account is not left showing next to the new number.
                            ultraTextEditor.Text = ""
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            ErrorHandler(ex, "SetAccountNameUltraTextEditor")
        End Try
    End Sub

    ''' <summary>
    ''' Creates or renames the account with the given number. This is the only method in this part
    ''' of the form that writes to AccountTable, and it is called from every name box's Leave and
    ''' from some combos' Leave.
    ''' </summary>
    Private Sub UpdateAccountTable(ByVal number As Short, ByVal name As String)
        WriteConsole("")
        Try
            ' Both guards stop load-time events from writing back values that were only just read
            ' from the database.
            If Not Globals.IsInitialized Then
                Exit Sub
            End If

            If myInitializeSettings Then
                Exit Sub
            End If

            ' The existing row decides between renaming the account with SQL and adding a new row
            ' through the in-memory table.
            Dim dr As DataRow = GetAccountRow(number.ToString)
            If dr IsNot Nothing Then
                RunSqlQuery(String.Format("UPDATE AccountTable SET Name='{0}', ModifiedBy='{1}', ModifiedDate='{2}' WHERE Number='{3}'", If(name, "").Replace("'", "''"), Environment.MachineName.ToString & "\" & Environment.UserName, Now, number))
            Else
                ' A new account gets its type and group from its leading digit. In the
                ' UpdateAccountTable path, a number of 0 gives TypeID 0 and GroupID 0.
                dr = AccountTable.NewRow
                dr("Number") = number
                dr("Name") = name
                ' Example: number 3740 has the first character "3", so TypeID is 3 and GroupID is
                ' CInt("30"), which is 30. For a negative number the first character is "-", so
                ' CInt throws and ErrorHandler receives the exception before the row is added.
                dr("TypeID") = CInt(number.ToString.Substring(0, 1))
                dr("GroupID") = CInt(number.ToString.Substring(0, 1) & "0")
                dr("CreatedBy") = Environment.MachineName.ToString & "\" & Environment.UserName
                dr("CreatedDate") = Now
                AccountTable.Rows.Add(dr)
                ' The new row is only added to the in-memory table, and Save then pushes it to the
                ' database.
                AccountTable.Save(False)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MainForm_UpdateAccountTable")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the stock-account name box in step with the chosen number, and logs only after
    ''' initialization.
    ''' </summary>
    Private Sub StockAccountNumberUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockAccountNumberUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(StockAccountNumberUltraComboEditor, StockAccountNameUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende lager", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the stock combo only range-checks and saves the number. The account row itself is
    ''' created or renamed from the name box.
    ''' </summary>
    Private Sub StockAccountNumberUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockAccountNumberUltraComboEditor.Leave
        Try
            If StockAccountNumberUltraComboEditor.Value > 32767 Then
                StockAccountNumberUltraComboEditor.Value = 0
                Exit Sub
            End If

            RunSqlQuery("UPDATE SettingsTable SET StockAccountNumber=" & StockAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the name box saves both the account and the StockAccountNumber column. A number
    ''' typed in the combo is therefore also saved this way, even if the combo's own Leave has not
    ''' run.
    ''' </summary>
    Private Sub StockAccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockAccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(StockAccountNumberUltraComboEditor.Value, Short), StockAccountNameUltraTextEditor.Text)
            RunSqlQuery("UPDATE SettingsTable SET StockAccountNumber=" & StockAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The check box has no IsInitialized guard, so setting Checked while the form loads also runs
    ''' this UPDATE.
    ''' </summary>
    Private Sub PrintCostAccountsUltraCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintCostAccountsUltraCheckEditor.CheckedChanged
        Try
            ' Checked is stored as 1 and unchecked as 0 in PrintStockCostAtDayslip, on every
            ' SettingsTable row.
            RunSqlQuery(String.Format("UPDATE SettingsTable SET PrintStockCostAtDayslip={0}", IIf(PrintCostAccountsUltraCheckEditor.Checked, 1, 0)))
        Catch ex As Exception
            ErrorHandler(ex, "PrintCostAccountsUltraCheckEditor.CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the cash-difference account name box in step with its number, and logs only after
    ''' initialization.
    ''' </summary>
    Private Sub DiffAccountNumberUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiffAccountNumberUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(DiffAccountNumberUltraComboEditor, DiffAccountNameUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende diff", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number and writes DiffAccountNumber. Creating or renaming the account is
    ''' left to the name box's Leave.
    ''' </summary>
    Private Sub DiffAccountNumberUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiffAccountNumberUltraComboEditor.Leave
        Try
            If DiffAccountNumberUltraComboEditor.Value > 32767 Then
                DiffAccountNumberUltraComboEditor.Value = 0
                Exit Sub
            End If

            RunSqlQuery("UPDATE SettingsTable SET DiffAccountNumber=" & DiffAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the account under the combo's number and then writes that number to DiffAccountNumber.
    ''' </summary>
    Private Sub DiffAccountNameUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiffAccountNameUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(DiffAccountNumberUltraComboEditor.Value, Short), DiffAccountNameUltraTextEditor.Text)
            RunSqlQuery("UPDATE SettingsTable SET DiffAccountNumber=" & DiffAccountNumberUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the invoice account name box in step with its number, and logs only after
    ''' initialization.
    ''' </summary>
    Private Sub InvoiceAccountUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvoiceAccountUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(InvoiceAccountUltraComboEditor, InvoiceAccountUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende faktura", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number and writes InvoiceAccountNumber. The account row is handled by the
    ''' name box's Leave.
    ''' </summary>
    Private Sub InvoiceAccountUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvoiceAccountUltraComboEditor.Leave
        Try
            If InvoiceAccountUltraComboEditor.Value > 32767 Then
                InvoiceAccountUltraComboEditor.Value = 0
                Exit Sub
            End If

            RunSqlQuery("UPDATE SettingsTable SET InvoiceAccountNumber=" & InvoiceAccountUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or renames the invoice account and then stores its number in SettingsTable.
    ''' </summary>
    Private Sub InvoiceAccountUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvoiceAccountUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(InvoiceAccountUltraComboEditor.Value, Short), InvoiceAccountUltraTextEditor.Text)
            RunSqlQuery("UPDATE SettingsTable SET InvoiceAccountNumber=" & InvoiceAccountUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the name box for the configurable payment method in step with its number.
    ''' </summary>
    Private Sub AutogiroAccountUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutogiroAccountUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(AutogiroAccountUltraComboEditor, AutogiroAccountUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            ' The log text uses the payment method's caption from the registry, with "Valfritt
            ' betalsätt" as the default value, and lower-cases it.
            Logg(String.Format("Inställningar ändrade för redovisningskonto för dagsrapport avseende {0}", GetRegistryValue("AutogiroCaption", "Valfritt betalsätt", "Settings", "BelvoDex").ToString.ToLower), "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number and writes AutogiroAccountNumber. The account row is handled by the
    ''' name box's Leave.
    ''' </summary>
    Private Sub AutogiroAccountUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutogiroAccountUltraComboEditor.Leave
        Try
            If AutogiroAccountUltraComboEditor.Value > 32767 Then
                AutogiroAccountUltraComboEditor.Value = 0
                Exit Sub
            End If

            RunSqlQuery("UPDATE SettingsTable SET AutogiroAccountNumber=" & AutogiroAccountUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or renames the account for the configurable payment method, then stores its number in
    ''' SettingsTable.
    ''' </summary>
    Private Sub AutogiroAccountUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutogiroAccountUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(AutogiroAccountUltraComboEditor.Value, Short), AutogiroAccountUltraTextEditor.Text)
            RunSqlQuery("UPDATE SettingsTable SET AutogiroAccountNumber=" & AutogiroAccountUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the coupon account name box in step with its number, and logs only after
    ''' initialization.
    ''' </summary>
    Private Sub CouponAccountUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CouponAccountUltraComboEditor.ValueChanged
        Try
            SetAccountNameUltraTextEditor(CouponAccountUltraComboEditor, CouponAccountUltraTextEditor)
            If Not Globals.IsInitialized Then
                Exit Sub
            End If
            Logg("Inställningar ändrade för redovisningskonto för dagsrapport avseende kupong", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Range-checks the number and writes CouponAccountNumber. The account row is handled by the
    ''' name box's Leave.
    ''' </summary>
    Private Sub CouponAccountUltraComboEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CouponAccountUltraComboEditor.Leave
        Try
            If CouponAccountUltraComboEditor.Value > 32767 Then
                CouponAccountUltraComboEditor.Value = 0
                Exit Sub
            End If

            RunSqlQuery("UPDATE SettingsTable SET CouponAccountNumber=" & CouponAccountUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or renames the coupon account, then stores its number in SettingsTable.
    ''' </summary>
    Private Sub CouponAccountUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CouponAccountUltraTextEditor.Leave
        Try
            UpdateAccountTable(CType(CouponAccountUltraComboEditor.Value, Short), CouponAccountUltraTextEditor.Text)
            RunSqlQuery("UPDATE SettingsTable SET CouponAccountNumber=" & CouponAccountUltraComboEditor.Value.ToString)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose the folder for log files. The label doubles as the on-screen copy of
    ''' the path stored in the registry.
    ''' </summary>
    Private Sub LoggTextFileUltraButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoggTextFileUltraButton.Click
        WriteConsole("")
        Try
            Dim dialog As New FolderBrowserDialog
            With dialog
                ' The dialog opens at the current log folder, so it starts where the user left it.
                .SelectedPath = LoggTextFilenameLabel.Text
                .ShowNewFolderButton = True
                .Description = "Välj katalog där du vill spara loggfilerna"
                ' If the user cancels, the label, the registry and the log all stay unchanged.
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    LoggTextFilenameLabel.Text = .SelectedPath
                    ' Saved as value "Path" in the "Log" section for BelvoDex, the same location
                    ' that the log folder is read from at start-up.
                    SetRegistryValue("Path", LoggTextFilenameLabel.Text, "Log", "BelvoDex")
                    Logg("Inställningar ändrade för loggfil", "BelvoDex")
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "LoggTextFileUltraButton.Click")
        End Try
    End Sub

    ''' <summary>
    ''' Wired to BabsLogFileButton.Click despite the method's name. It opens the log folder shown in
    ''' the label.
    ''' </summary>
    Private Sub OpenLogFilePathUltraButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BabsLogFileButton.Click
        Try
            ' Starting a process on a folder path opens it in the Windows shell. An empty or
            ' missing path throws, and ErrorHandler reports it.
            Process.Start(LoggTextFilenameLabel.Text)
        Catch ex As Exception
            ErrorHandler(ex, "OpenLogFilePathUltraButton.Click")
        End Try
    End Sub

#End Region


End Class
