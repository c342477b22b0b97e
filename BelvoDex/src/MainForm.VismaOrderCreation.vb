' These partial MainForm members turn the current receipt into an order or invoice in the
' accounting system, and add one public helper for adding receipt rows. Each create method follows
' the same path: it checks the license or company presence, closes the barcode scanner port, and
' shows the shared order guide dialog, pre-filled from Globals and the current customer. It then
' acts on the rows in RowsTable and, on success, finishes with NewReceipt. VismaCreateOrder and
' VismaCreateCustomerInvoice send RowsTable through a VismaAdk instance and cancel any saved
' receipt, while VismaCreateOrder2 saves the receipt locally as invoiced and prints delivery notes
' from it. The dialog's CustomerChanged event keeps myCustomerID and the Globals customer fields
' up to date while the dialog is open.
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Data.SqlClient

Imports BelvoDex.Core
Imports BelvoDex.Core.Tools
Imports BelvoDex.Pos
Imports BelvoDex.Design
Imports BelvoDex.CashGuard
Imports BelvoDex.Common
Imports BelvoDex.Sparakvittot
Imports BelvoDex.Sync.Visma

Imports OfficeIntegration = BelvoDex.Core.OfficeIntegration
Imports Microsoft.Win32
Imports BelvoDex.Design.Wizard
Imports edtFtpNet
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, BelvoDex.Plugins.IPluginHost

    ' Table connected to the DataGrid showing the rows for current purchase

#Region "Visma"

    ''' <summary>
    ''' Public entry for adding one receipt row: it passes each argument on to AddRow, with
    ''' articleID moved to the front, and fixed values for AddRow's trailing parameters. It returns
    ''' True when AddRow returns without throwing, and passes any exception on to the caller, so
    ''' failures show up as exceptions rather than False. By default there is no discount or
    ''' purchase price, articleID and articleGroupId are -1, the unit is empty and the sales account
    ''' is "3010".
    ''' </summary>
    Public Function AddReceiptRow(articleNumber As String, description As String, quantity As Decimal, priceInclVat As Decimal, Optional discount As Decimal = 0, Optional purchasePriceExclVat As Decimal = 0, Optional articleID As Integer = -1, Optional articleGroupId As Integer = -1, Optional unitIdOrString As Object = "", Optional negativeAsRefound As Boolean = False, Optional salesAccountNumber As String = "3010") As Boolean
        Try
            AddRow(articleID,
                   articleNumber,
                   description,
                   priceInclVat,
                   purchasePriceExclVat,
                   quantity,
                   discount,
                   articleGroupId,
                   unitIdOrString,
                   negativeAsRefound,
                   salesAccountNumber,
                   0D,
                   8,
                   0,
                   False,
                   Nothing,
                   False,
                   False,
                   0,
                   "")
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the current receipt rows as an order through VismaAdk. Returns False when
    ''' VismaTools.IsPresentForThisCompany is False. Returns True whenever the dialog is confirmed,
    ''' even if the order call throws or returns no ID. Returns the Function default False when the
    ''' dialog is cancelled or an outer exception is logged.
    ''' </summary>
    Private Function VismaCreateOrder() As Boolean
        Try

            Globals.DebugLogg("VismaCreateOrder")

            If Not VismaTools.IsPresentForThisCompany Then
                Return False
            End If

            ' Temporary close BarCodeScannerSerialPort
            Dim myBarCodeScannerIsOpen As Boolean = myBarCodeScannerSerialPort.IsOpen
            ' This inner Try lets its Finally reopen the scanner port even when the dialog or
            ' order code throws; the outer Try only catches errors from reading IsOpen or from
            ' reopening the port.
            Try

                If myBarCodeScannerIsOpen Then
                    myBarCodeScannerSerialPort.Close()
                End If

                ' Kept so that a change of customer made in the dialog can be detected after it
                ' closes.
                Dim myOldCustomerID As Integer = myCustomerID


                ' The dialog is created on first use and then kept, so its state carries over
                ' between calls except for the fields reset below.
                If myVismaCreateOrderGuideDialog Is Nothing Then
                    myVismaCreateOrderGuideDialog = New VismaCreateOrderGuideDialog
                End If

                With myVismaCreateOrderGuideDialog
                    .UseBarCodeScanner = myBarCodeScannerIsOpen
                    ' Clearing the filter text stops a search from the dialog's previous use from
                    ' carrying over.
                    .FilterGrid.FilterTextBox.Text = ""
                    .CustomerID = myCustomerID
                    .ReferenceTextBox.Text = Globals.Reference

                    If .ShowDialog(Me) = DialogResult.OK Then

                        ' Pumps pending window messages so the form repaints after the modal
                        ' dialog closes and before the slower work below.
                        Application.DoEvents()

                        ' Update customer
                        Globals.CustomerNumber = .CustomerNumber
                        Globals.CustomerName = .CustomerName
                        myCustomerID = .CustomerID

                        ' Or evaluates both sides, and VismaGetPrices runs when no customer was
                        ' set before or a different one was chosen: old 0 and new 12 runs it, old
                        ' 12 and new 12 skips it, old 0 and new 0 runs it.
                        If myOldCustomerID = 0 Or myOldCustomerID <> myCustomerID Then
                            VismaGetPrices()
                        End If

                        ' Clear any rows with 0 as ArticleNumber. This will reset the row type to TextRow
                        ' which we must otherwise do manually
                        For Each myRow As DataRow In RowsTable.Rows
                            ' Each row has its own Try, so a failing row, for example one raising
                            ' RowNotInTableException, is skipped silently and the loop goes on.
                            Try
                                If myRow.Item("Number").ToString.Length = 0 Then
                                    myRow.Item("Number") = "0"
                                End If
                            Catch ex As RowNotInTableException
                            Catch ex As Exception

                            End Try
                        Next


                        Globals.DebugLogg("BelvoDex.Visma.CreateOrder")

                        Dim myVismaAdk As VismaAdk = Nothing
                        Dim myID As Integer = 0
                        Try

                            ' VismaAdk is opened on the company and common paths from VismaTools;
                            ' the third argument is the registry value "VismaApiLogg" under Sync,
                            ' defaulting to False and converted with CBool.
                            myVismaAdk = New VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, CBool(BelvoDex.Core.Tools.GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex")))

                            ' The order gets Date.Now, the customer number and user from Globals,
                            ' the reference and identification typed in the dialog, and all of
                            ' RowsTable. Only an ID above zero counts as success; zero or less
                            ' leaves the receipt and rows untouched.
                            myID = myVismaAdk.CreateOrder(Date.Now, _
                                                          Globals.CustomerNumber, _
                                                          Globals.UserName, _
                                                          .ReferenceTextBox.Text, _
                                                          .IdentificationTextBox.Text, _
                                                          RowsTable)



                            If myID > 0 Then

                                ' Written after the ID is checked, so the entry is logged only when
                                ' an order was created.
                                BelvoDex.Core.Tools.WriteEventLog("Skapat ny order i Visma Administration" + vbCrLf + vbCrLf + _
                                                                   "Kundnummer: " + Globals.CustomerNumber + vbCrLf + vbCrLf + _
                                                                   "Användare: " + Globals.UserName, EventLogEntryType.Information, 0, 0, "Kassa")


                                ' VismaDelveryNote is called twice with the same order ID, the
                                ' fourth argument True and then False; the fifth argument is False
                                ' here and True in the invoice path.
                                VismaDelveryNote(myID, .ReferenceTextBox.Text, .IdentificationTextBox.Text, True, False)

                                VismaDelveryNote(myID, .ReferenceTextBox.Text, .IdentificationTextBox.Text, False, False)

                                ' A CashID above zero means the receipt already has a saved
                                ' record. It is cancelled through Globals.CancelReceiptSql with 5
                                ' as the second format argument, and its rows get
                                ' IncludeInStatitics=0 and a fixed SyncDateTime.
                                If Globals.CashID > 0 Then
                                    RunSqlQuery(String.Format(Globals.CancelReceiptSql, Globals.CashID, 5))
                                    RunSqlQuery(String.Format("UPDATE CashRowsTable SET IncludeInStatitics=0, SyncDateTime='2011-01-01' WHERE CashID={0}", Globals.CashID))
                                End If

                                ' CancelBaxi is called only when a terminal object exists.
                                If myBaxiTerminal IsNot Nothing Then
                                    CancelBaxi()
                                End If

                                ' The next receipt starts only when myID is above zero, so after a
                                ' failure the rows stay in place for another attempt.
                                NewReceipt(True)

                            End If

                        Catch ex As Exception

                            ' With a debugger attached the error handler is skipped, but the
                            ' message box with the exception text is shown in both cases.
                            If Not Debugger.IsAttached Then
                                Globals.ErrorHandler(ex, "MainForm.BelvoDex.VismaCreateOrder")
                            End If

                            MsgBox(String.Format("Felmeddelande från Visma Administration{0}{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Critical, "Visma Administration")

                        Finally

                            ' Closed in Finally so the VismaAdk instance is released whether
                            ' CreateOrder succeeded, returned no ID, or threw.
                            If myVismaAdk IsNot Nothing Then
                                myVismaAdk.Close()
                            End If
                            myVismaAdk = Nothing

                        End Try

                        ' True only means the dialog was confirmed, not that an order was created.
                        Return True

                    End If
                End With

            Catch ex As Exception
                Globals.ErrorHandler(ex, "MainForm.BelvoDex.Visma.CreateOrder")
            Finally
                ' Restore BarCodeScannerSerialPort
                If myBarCodeScannerIsOpen Then myBarCodeScannerSerialPort.Open()
            End Try

        Catch ex As Exception
            Globals.ErrorHandler(ex, "VismaCreateOrder")
        End Try


    End Function

    ''' <summary>
    ''' Saves the current receipt locally as invoiced instead of calling VismaAdk. Returns False
    ''' unless one of VBS, VISMAADMIN, EEKONOMI, VISMANET or FORTNOX is licensed. Returns True after
    ''' a confirmed dialog once the receipt is saved, the notes are run and a new receipt is begun.
    ''' Returns False on cancel or on a logged error.
    ''' </summary>
    Private Function VismaCreateOrder2() As Boolean
        Try

            Globals.DebugLogg("VismaCreateOrder2")

            ' The branches are empty and only pass through, so the chain acts as an Or over the
            ' five license codes.
            If Globals.LicenseInfo.IsAppPresent("VBS") Then
            ElseIf Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
            ElseIf Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then
            ElseIf Globals.LicenseInfo.IsAppPresent("VISMANET") Then
            ElseIf Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
            Else
                Return False
            End If

            ' Temporary close BarCodeScannerSerialPort
            Dim myBarCodeScannerIsOpen As Boolean = myBarCodeScannerSerialPort.IsOpen
            Try

                If myBarCodeScannerIsOpen Then
                    myBarCodeScannerSerialPort.Close()
                End If

                Dim myOldCustomerID As Integer = myCustomerID


                If myVismaCreateOrderGuideDialog Is Nothing Then
                    myVismaCreateOrderGuideDialog = New VismaCreateOrderGuideDialog
                End If

                With myVismaCreateOrderGuideDialog
                    .UseBarCodeScanner = myBarCodeScannerIsOpen
                    .FilterGrid.FilterTextBox.Text = ""
                    .CustomerID = myCustomerID

                    'Get last reference from this customer
                    If myCustomersTable Is Nothing Then
                        ' The status bar data panel is switched on while the customers table is
                        ' first created; the outer Finally turns it off on every path out of the
                        ' method.
                        StatusbarDataPanel(True)
                        myCustomersTable = New SqlTable(Globals.ConnectionString, "CustomersTable", True, "*", "", "", True)
                    End If

                    ' The current customer's row is fetched again on every call. When it is found,
                    ' its Reference pre-fills the dialog; otherwise the box keeps whatever text it
                    ' had from its last use.
                    myCustomersTable.GetRows("*", String.Format("ID={0}", myCustomerID), "", False)
                    If myCustomersTable.Rows.Count > 0 Then
                        .ReferenceTextBox.Text = myCustomersTable.Rows(0).Item("Reference").ToString
                    End If

                    If .ShowDialog(Me) = DialogResult.OK Then

                        ' Dialog values are stored in Globals. Unlike the other two methods, no
                        ' customer fields are copied back here, so the customer is whatever
                        ' CustomerChanged set while the dialog was open.
                        Globals.CustomerIdentification = .IdentificationTextBox.Text
                        Globals.CustomerReference = .ReferenceTextBox.Text

                        ' Clear any rows with 0 as ArticleNumber. This will reset the row type to TextRow
                        ' which we must otherwise do manually
                        For Each myRow As DataRow In RowsTable.Rows
                            Try
                                ' And evaluates both sides; empty numbers become "0" only when
                                ' VISMAADMIN is not licensed, so with it licensed they stay empty.
                                If myRow.Item("Number").ToString.Length = 0 And Not Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                                    myRow.Item("Number") = "0"
                                End If
                            Catch ex As RowNotInTableException
                            Catch ex As Exception

                            End Try
                        Next

                        ' The first matching license picks the pay type and its label, always for
                        ' the full ReceiptTotal(False) in myCurrency. VBS wins over NAV2015, and
                        ' NAV2015 applies only alongside one of the gated codes. With only
                        ' EEKONOMI licensed no branch matches and no paid amount is set.
                        If Globals.LicenseInfo.IsAppPresent("VBS") Then
                            SetPayedAmount(Globals.PayType.VismaBusiness, "Faktura", ReceiptTotal(False), myCurrency, "")
                        ElseIf Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                            SetPayedAmount(Globals.PayType.DynamicsNAVOrder, "Faktura", ReceiptTotal(False), myCurrency, "")
                        ElseIf Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                            SetPayedAmount(Globals.PayType.VismaOrder, "Faktura", ReceiptTotal(False), myCurrency, "")
                        ElseIf Globals.LicenseInfo.IsAppPresent("VISMANET") Then
                            SetPayedAmount(Globals.PayType.VismaNetOrder, "Försäljningsorder", ReceiptTotal(False), myCurrency, "")
                        ElseIf Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
                            SetPayedAmount(Globals.PayType.FortnoxOrder, "Order", ReceiptTotal(False), myCurrency, "")
                        End If

                        ' The amount is set first, then the receipt is saved as Invoiced and
                        ' SaveAfterPayment(True) runs; the delivery notes below read
                        ' Globals.CashID only after these saves.
                        SaveReceipt(Globals.ReceiptStatus.Invoiced)

                        SaveAfterPayment(True)

                        Application.DoEvents()

                        ' VismaDelveryNote3 is called twice, the second argument True and then
                        ' False, with the other arguments the same.
                        VismaDelveryNote3(Globals.CashID, True, False, True)

                        VismaDelveryNote3(Globals.CashID, False, False, True)

                        NewReceipt(True)

                        Return True

                    End If
                End With

            Catch ex As Exception
                Globals.ErrorHandler(ex, "MainForm.BelvoDex.Visma.CreateOrder2")
            Finally
                ' Restore BarCodeScannerSerialPort
                If myBarCodeScannerIsOpen Then myBarCodeScannerSerialPort.Open()
            End Try

        Catch ex As Exception
            Globals.ErrorHandler(ex, "VismaCreateOrder")
        Finally
            StatusbarDataPanel(False)
        End Try


    End Function

    ''' <summary>
    ''' Invoice version of VismaCreateOrder: it follows the same flow, but pre-fills the dialog with
    ''' the current customer number, name, Globals.Reference and Globals.YourOrderNumber, and sends
    ''' the rows to CreateInvoice. Exit Function returns the default False when the company is not
    ''' present; a confirmed dialog returns True whatever the invoice outcome.
    ''' </summary>
    Private Function VismaCreateCustomerInvoice() As Boolean
        Try

            Globals.DebugLogg("VismaCreateCustomerInvoice")

            If Not VismaTools.IsPresentForThisCompany Then
                Exit Function
            End If

            ' Temporary close BarCodeScannerSerialPort
            Dim myBarCodeScannerIsOpen As Boolean = myBarCodeScannerSerialPort.IsOpen
            Try

                If myBarCodeScannerIsOpen Then
                    myBarCodeScannerSerialPort.Close()
                End If

                Dim myOldCustomerID As Integer = myCustomerID


                If myVismaCreateOrderGuideDialog Is Nothing Then
                    myVismaCreateOrderGuideDialog = New VismaCreateOrderGuideDialog
                End If

                With myVismaCreateOrderGuideDialog
                    .UseBarCodeScanner = myBarCodeScannerIsOpen
                    .FilterGrid.FilterTextBox.Text = ""
                    .CustomerID = myCustomerID
                    ' Number and name are pre-filled so the dialog starts on the current customer;
                    ' both are read back after OK.
                    .CustomerNumber = Globals.CustomerNumber
                    .CustomerName = Globals.CustomerName
                    .ReferenceTextBox.Text = Globals.Reference
                    .IdentificationTextBox.Text = Globals.YourOrderNumber

                    If .ShowDialog(Me) = DialogResult.OK Then

                        Application.DoEvents()

                        ' Update customer
                        myCustomerID = .CustomerID
                        Globals.CustomerNumber = .CustomerNumber
                        Globals.CustomerName = .CustomerName

                        If myOldCustomerID = 0 Or myOldCustomerID <> myCustomerID Then
                            VismaGetPrices()
                        End If

                        ' Clear any rows with 0 as ArticleNumber. This will reset the row type to TextRow
                        ' which we must otherwise do manually
                        For Each myRow As DataRow In RowsTable.Rows
                            ' There is no per-row Try here, unlike in the order methods, so an
                            ' exception leaves through the outer Catch. That Catch logs it, the
                            ' Finally reopens the scanner, and the method returns False before any
                            ' invoice is created.
                            If myRow.Item("Number").ToString.Length = 0 Then
                                myRow.Item("Number") = "0"
                            End If
                        Next


                        Globals.DebugLogg("BelvoDex.Visma.VismaCreateCustomerInvoiceGuideDialog")

                        Dim myVismaAdk As VismaAdk = Nothing
                        Dim myID As Integer = 0
                        Try

                            myVismaAdk = New VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, CBool(BelvoDex.Core.Tools.GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex")))

                            ' Only the date, customer number, RowsTable, user, reference and
                            ' identification vary here; the other numeric, empty string and False
                            ' arguments and InvoiceCustomerNames.None are fixed. As for orders,
                            ' only an ID above zero counts as success.
                            myID = myVismaAdk.CreateInvoice(Date.Now, Globals.CustomerNumber, 0, 0, RowsTable, 0, 0, 0, Globals.UserName, .ReferenceTextBox.Text, .IdentificationTextBox.Text, 0, 0, 0, 0, "", False, VismaAdk.InvoiceCustomerNames.None)

                            If myID > 0 Then

                                BelvoDex.Core.Tools.WriteEventLog("Skapat ny faktura i Visma Administration" + vbCrLf + vbCrLf + _
                                                                   "Kundnummer: " + Globals.CustomerNumber + vbCrLf + vbCrLf + _
                                                                   "Användare: " + Globals.UserName, EventLogEntryType.Information, 0, 0, "Kassa")

                                ' The same paired call as in the order path, with the fifth
                                ' argument True.
                                VismaDelveryNote(myID, .ReferenceTextBox.Text, .IdentificationTextBox.Text, True, True)

                                VismaDelveryNote(myID, .ReferenceTextBox.Text, .IdentificationTextBox.Text, False, True)

                                If Globals.CashID > 0 Then
                                    RunSqlQuery(String.Format(Globals.CancelReceiptSql, Globals.CashID, 5))
                                    RunSqlQuery(String.Format("UPDATE CashRowsTable SET IncludeInStatitics=0, SyncDateTime='2011-01-01' WHERE CashID={0}", Globals.CashID))
                                End If

                                If myBaxiTerminal IsNot Nothing Then
                                    CancelBaxi()
                                End If

                                NewReceipt(True)

                            End If

                        Catch ex As Exception
                            If Not Debugger.IsAttached Then
                                Globals.ErrorHandler(ex, "MainForm.BelvoDex.VismaCreateCustomerInvoice")
                            End If

                            MsgBox(String.Format("Felmeddelande från Visma Administration{0}{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Critical, "Visma Administration")

                        Finally

                            If myVismaAdk IsNot Nothing Then
                                myVismaAdk.Close()
                            End If
                            myVismaAdk = Nothing

                        End Try

                        Return True

                    End If
                End With

            Catch ex As Exception
                Globals.ErrorHandler(ex, "MainForm.BelvoDex.Visma.VismaCreateCustomerInvoice")
            Finally
                ' Restore BarCodeScannerSerialPort
                If myBarCodeScannerIsOpen Then myBarCodeScannerSerialPort.Open()
            End Try

        Catch ex As Exception
            Globals.ErrorHandler(ex, "VismaCreateCustomerInvoice")
        End Try


    End Function

    ''' <summary>
    ''' Runs whenever the dialog reports a new customer while it is open, so the create methods see
    ''' that customer after it closes. myCustomerID is set before the lookup and the Globals fields
    ''' after it, so an exception from GetRows leaves only the ID updated. The header shows the
    ''' row's Name when one is found.
    ''' </summary>
    Private Sub myVismaCreateOrderGuideDialog_CustomerChanged(ByVal id As Integer, ByVal number As String, ByVal name As String) Handles myVismaCreateOrderGuideDialog.CustomerChanged
        Try
            myCustomerID = id
            myCustomersTable.GetRows("*", String.Format("ID={0}", myCustomerID), "", False)
            Globals.CustomerNumber = number
            Globals.CustomerName = name

            If myCustomersTable.Rows.Count > 0 Then
                ReceiptControl.HeaderLabel.Text = myCustomersTable.Rows(0)("Name")
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "myVismaCreateOrderGuideDialog.CustomerChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Exits early when the company is not present or CustomerNumber is empty; otherwise it only
    ''' puts Globals.CustomerName into the receipt header label. The two VismaAdk create methods
    ''' call it after a change of customer.
    ''' </summary>
    Private Sub VismaGetPrices()
        Try

            Globals.DebugLogg("VismaGetPrices")

            ' This console trace runs only under a debugger, in addition to the debug log above.
            If Debugger.IsAttached Then
                Console.WriteLine("VismaGetPrices")
            End If

            If Not VismaTools.IsPresentForThisCompany Then
                Exit Sub
            End If

            If Globals.CustomerNumber.Length = 0 Then
                Exit Sub
            End If

            Try
                ReceiptControl.HeaderLabel.Text = Globals.CustomerName
            Catch ex As Exception
                If Not Debugger.IsAttached Then
                    Globals.ErrorHandler(ex, "MainForm.BelvoDex.Visma.VismaGetPrices")
                End If

                MsgBox(String.Format("Felmeddelande från Visma Administration{0}{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Critical, "Visma Administration")
            Finally

            End Try

        Catch ex As Exception
            Globals.ErrorHandler(ex, "VismaGetPrices")
        End Try
    End Sub


    ''' <summary>
    ''' Opens a VismaAdk instance and closes it at once in Finally, making no other call on it. A
    ''' constructor failure is shown in a message box, and is also passed to ErrorHandler when no
    ''' debugger is attached.
    ''' </summary>
    Private Sub VismaEmpty()

        If Not VismaTools.IsPresentForThisCompany Then
            Exit Sub
        End If


        Dim myVismaAdk As VismaAdk = Nothing
        Try
            myVismaAdk = New VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, CBool(BelvoDex.Core.Tools.GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex")))
        Catch ex As Exception

            If Not Debugger.IsAttached Then
                Globals.ErrorHandler(ex, "MainForm.BelvoDex.Visma.XXXXXXXX")
            End If

            MsgBox(String.Format("Felmeddelande från Visma Administration{0}{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Critical, "Visma Administration")

        Finally

            If myVismaAdk IsNot Nothing Then
                myVismaAdk.Close()
            End If
            myVismaAdk = Nothing

        End Try
    End Sub

#End Region

End Class
