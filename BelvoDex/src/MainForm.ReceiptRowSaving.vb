' Saves the receipt's in-memory rows to CashRowsTable and totals them, with an optional VAT pass
' run first. SaveRows calls REPMOMS_CheckReceiptRowsForVat when that license app is present, and
' that pass may move every row of RowsTable onto VAT entry 2 before any row is written. Each row's
' State then selects the database action: void a stored line, update it, insert it, or only count
' it. Inserted and updated rows are set back to State 0 in RowsTable, so the rows and
' myTableHasChanged carry state from one save to the next. The barcode handler passes the buffered
' code on to the form's scan handler.
Imports BelvoDex.Core
Imports BelvoDex.Sync.Dynamics.NAV
Imports BBS
Imports System.Windows.Forms.DialogResult
Imports BelvoDex.Design
Imports System.Threading
Imports BelvoDex.Sync
Imports System.Drawing.Printing

Partial Public Class MainForm
    Inherits Form
    Implements BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

    ''' <summary>
    ''' Decides whether the receipt must move onto VAT entry 2 and, if so, rewrites every other row
    ''' to that entry. With NAV2015 or EKONOMI present, a row qualifies only if it has a Number, has
    ''' VatID 2 and its item card's general product posting group equals the configured registry
    ''' value. Otherwise any row with VatID 2 qualifies. Errors go to ErrorHandler and are not
    ''' passed on, so saving continues with the rows as they stand.
    ''' </summary>
    Private Function REPMOMS_CheckReceiptRowsForVat()
        Try
            DebugLogg("SaveReceipt.SaveRows.CheckRepairVat")
            Dim hasVat25 As Boolean = False
            If LicenseInfo.IsAppPresent("NAV2015") Then
                Dynamics.NAV.Data.Initilize()
                Dynamics.NAV.Data.TimeOut = 10000
                For Each row As DataRow In RowsTable.Rows
                    If (row("Number").ToString.Length > 0) And (row("VatID") = 2) Then
                        ' Only the first item card returned for the number is checked, and the
                        ' loop stops at the first row that matches.
                        Dim item As navItem_Card.Item_Card = Dynamics.NAV.Data.GetItemList(row("Number"), Nothing).FirstOrDefault()
                        If item IsNot Nothing Then
                            If item.Gen_Prod_Posting_Group = Core.Tools.GetRegistryValue("GenProdPostingGroup", "", "Integration\Dynamics NAV\Reparation VAT", "BelvoDex") Then
                                hasVat25 = True
                                DebugLogg("SaveReceipt.SaveRows.CheckRepairVat.Has12Procent")
                                Exit For
                            End If
                        End If
                    End If
                Next
            ElseIf LicenseInfo.IsAppPresent("EKONOMI") Then

                For Each row As DataRow In RowsTable.Rows
                    If (row("Number").ToString.Length > 0) And (row("VatID") = 2) Then
                        Dim item As navItem_Card.Item_Card = Dynamics.NAV.Data.GetItemList(row("Number"), Nothing).FirstOrDefault()
                        If item IsNot Nothing Then
                            If item.Gen_Prod_Posting_Group = Core.Tools.GetRegistryValue("GenProdPostingGroup", "", "Integration\Dynamics NAV\Reparation VAT", "BelvoDex") Then
                                hasVat25 = True
                                DebugLogg("SaveReceipt.SaveRows.CheckRepairVat.Has12Procent")
                                Exit For
                            End If
                        End If
                    End If
                Next
            Else
                ' Without either integration, one row on VAT entry 2 is enough to convert the
                ' whole receipt.
                For Each row As DataRow In RowsTable.Rows
                    If row("VatID") = 2 Then
                        hasVat25 = True
                        DebugLogg("SaveReceipt.SaveRows.CheckRepairVat.Has12Procent")
                        Exit For
                    End If
                Next
            End If

            If hasVat25 Then
                ' Rates come from the VAT entry with ID 2 and are stored as fractions, so an
                ' AddProcent of 25 is written as 0.25.
                Dim rowVat25 = GetVatRow(2)
                For Each row As DataRow In RowsTable.Rows
                    If row("VatID") <> 2 Then
                        row("VatID") = 2
                        row("VatAddProcent") = rowVat25("AddProcent") / 100
                        row("VatAccountNumber") = rowVat25("AccountNumber")
                        row("VatSubtractProcent") = rowVat25("SubtractProcent") / 100
                        ' CalcRow is given the row's PriceInclVat, so the row's other amounts are
                        ' recalculated for the new rates.
                        CalcRow(row, Nothing, row("PriceInclVat"), Nothing)
                        If LicenseInfo.IsAppPresent("NAV2015") Then
                            ' Under NAV2015 the posting group for a converted row is carried in
                            ' MemberCardNumber with a "VAT:" prefix, read from the
                            ' SetVatProductPostingGroup registry value with MOMS12 passed as its
                            ' default.
                            row("MemberCardNumber") = "VAT:" & Core.Tools.GetRegistryValue("SetVatProductPostingGroup", "MOMS12", "Integration\Dynamics NAV\Reparation VAT", "BelvoDex")
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Function


    ''' <summary>
    ''' Writes each row of RowsTable to CashRowsTable according to its State and returns the
    ''' quantity and discount of the lines that are kept. The discount per line is PriceInclVat
    ''' times Quantity minus TotalInclVat, so a line priced 100 with quantity 2 and total 180 adds 2
    ''' to Quantity and 20 to Discount. Any exception is logged and rethrown to the caller.
    ''' </summary>
    Private Function SaveRows() As ReceiptRowsSummaries
        Try
            DebugLogg("SaveReceipt.SaveRows")

            ' Runs before the loop so that rows inserted or updated below already carry the
            ' converted VAT values.
            If LicenseInfo.IsAppPresent("REPMOMS") Then REPMOMS_CheckReceiptRowsForVat()

            Dim item As DataRow
            Dim ReceiptRowsSummary As New ReceiptRowsSummaries

            Dim isPinchosApp As Boolean = LicenseInfo.IsAppPresent("PINCHOS")

            For Each item In RowsTable.Rows
                Try
                    ' Missing values default to 0 so the State comparisons below do not meet
                    ' DBNull; failures here are ignored.
                    If item("BonusAmount") Is DBNull.Value Then item("BonusAmount") = 0
                Catch ex As Exception

                End Try

                Try
                    If item("State") Is DBNull.Value Then item("State") = 0
                Catch ex As Exception

                End Try

                If isPinchosApp Then
                    If item("BongDeviceToken") = "''" Then item("BongDeviceToken") = ""
                End If

                ' State 2 marks a voided line. With PINCHOS, a line that is already stored (it has
                ' an ID and a CashID above 0) is voided in the database by its ID, but only when
                ' the stored row's CashID matches the line's.
                If isPinchosApp _
                    And (item("State") = 2) _
                    And item("ID") IsNot DBNull.Value _
                    And (item("CashID") > 0) Then

                    Dim SqlTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("ID={0}", item("ID")), "", False)
                    If SqlTable.Rows.Count > 0 Then
                        If SqlTable.Rows(0)("CashID") = item("CashID") Then
                            RunSqlQuery(String.Format("UPDATE CashRowsTable SET PriceInclVat=0, TotalInclVat=0, Quantity=0, Discount=0, Vat=0, Total=0, CurrencyPrice=0, CurrencyTotal=0, IncludeInStatitics=0, State=2 WHERE ID={0}", item("ID")))
                            myTableHasChanged = True
                        End If
                    End If

                ElseIf Not isPinchosApp And item("State") = 2 _
                    And Not item("SessionID") Is DBNull.Value Then
                    ' Without PINCHOS, a stored voided line is found by its SessionID, and every
                    ' stored row sharing that SessionID is zeroed.
                    RunSqlQuery(String.Format("UPDATE CashRowsTable SET PriceInclVat=0, TotalInclVat=0, Quantity=0, Discount=0, Vat=0, Total=0, CurrencyPrice=0, CurrencyTotal=0, IncludeInStatitics=0, State=2 WHERE SessionID='{0}'", item("SessionID")))
                    myTableHasChanged = True

                Else

                    ' State 0 lines were saved earlier and are only counted.
                    If item("State") = 0 Then
                        ReceiptRowsSummary.Quantity += item("Quantity")
                        ReceiptRowsSummary.Discount += item("PriceInclVat") * item("Quantity") - item("TotalInclVat")
                    ElseIf item("State") = 1 And (item("CashID") = CashID) Then
                        Dim SqlTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("ID={0}", item("ID")), "", False)
                        If SqlTable.Rows.Count > 0 Then
                            For Each column As DataColumn In SqlTable.Columns
                                ' Every column of the stored row except ID and CashID is
                                ' overwritten, so RowsTable must have a column for each column of
                                ' CashRowsTable.
                                If column.Caption.ToLower <> "id" And column.Caption.ToLower <> "cashid" Then
                                    SqlTable.Rows(0).Item(column.Caption) = item(column.Caption)
                                End If
                            Next
                            SqlTable.Save(True)
                        End If
                        ReceiptRowsSummary.Quantity += item("Quantity")
                        ReceiptRowsSummary.Discount += item("PriceInclVat") * item("Quantity") - item("TotalInclVat")
                        myTableHasChanged = True
                        item("State") = 0
                    ElseIf item("State") = 3 Or (item("State") = 2 And item("SessionID") Is DBNull.Value) Then
                        Dim SqlTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", "", "", True)
                        Dim row As DataRow = SqlTable.NewRow
                        For Each column As DataColumn In SqlTable.Columns
                            If column.Caption.ToLower <> "id" Then
                                row(column.Caption) = item(column.Caption)
                            End If
                        Next

                        ' Filled in so the length check below runs on an empty string rather than
                        ' DBNull.
                        If item("GiftCardData") Is DBNull.Value Then
                            item("GiftCardData") = ""
                        End If

                        ' Gift-card lines are kept out of statistics. They are matched by a
                        ' description containing presentkort, by either gift account number from
                        ' the first settings row, or by any gift card data.
                        If item("Description").ToString.ToLower.Contains("presentkort") _
                                Or item("SalesAccountNumber") = SettingsTable.Rows(0)("GiftCertificateAccountNumber") _
                                Or item("SalesAccountNumber") = SettingsTable.Rows(0)("GiftcardPurchaseAccountNumber") _
                                Or item("GiftCardData").ToString.Length > 0 Then
                            row("IncludeInStatitics") = False
                        Else
                            row("IncludeInStatitics") = True
                        End If
                        ' Sales before 06:00 are dated to the previous day, so a line saved at
                        ' 02:30 gets the previous date and one saved at 06:00 gets the current
                        ' date.
                        row("CreatedDate") = IIf(Date.Now.Hour < 6, FormatDateTime(Date.Now.AddDays(-1), DateFormat.ShortDate), FormatDateTime(Date.Now, DateFormat.ShortDate))
                        row("CustomerID") = myCustomerID
                        row("CashID") = CashID
                        Try
                            ' An error while setting the meeting ID is ignored, so the insert
                            ' still goes ahead.
                            row("MeetingId") = wwMeetingID
                        Catch ex As Exception

                        End Try

                        ' The stored copy of a voided line keeps zero amounts and stays out of
                        ' statistics, and the line is left out of the summary below.
                        If item("State") = 2 Then
                            row("PriceInclVat") = 0
                            row("TotalInclVat") = 0
                            row("Quantity") = 0
                            row("Discount") = 0
                            row("Vat") = 0
                            row("Total") = 0
                            row("CurrencyPrice") = 0
                            row("CurrencyTotal") = 0
                            row("IncludeInStatitics") = False
                        End If
                        ' The new SessionID is written to both the stored row and the in-memory
                        ' line, and the non-PINCHOS void branch above finds the stored row by it
                        ' on a later save.
                        Dim thisId As Guid = Guid.NewGuid
                        row("SessionID") = thisId
                        SqlTable.Rows.Add(row)
                        SqlTable.Save(True)
                        item("SessionID") = thisId
                        item("CashID") = CashID
                        If item("State") <> 2 Then
                            ReceiptRowsSummary.Quantity += item("Quantity")
                            ReceiptRowsSummary.Discount += item("PriceInclVat") * item("Quantity") - item("TotalInclVat")
                        End If
                        myTableHasChanged = True
                        ' Setting State to 0 makes a second save of the same receipt only count
                        ' this line instead of inserting it again. A voided line keeps State 2
                        ' and, having a SessionID, is not inserted again.
                        If item("State") <> 2 Then item("State") = 0
                    End If
                End If
            Next
            DebugLogg("SaveReceipt.SaveRows.Done")
            Return ReceiptRowsSummary
        Catch ex As Exception
            Dim str As String = ""
            If ex.InnerException IsNot Nothing Then
                str = ex.InnerException.ToString
            End If
            ' The error is logged here and then rethrown, so the caller sees the failure and gets
            ' no summary.
            ErrorHandler(ex, "SaveRows")
            Throw
        End Try
    End Function


    ''' <summary>Enter rings up the barcode typed so far: in the receipt, or through MainForm_KeyPress where the focus is elsewhere.</summary>
    Private Sub ReceiptControl_BarCodeEnter() Handles ReceiptControl.BarCodeEnter
        ' With an empty buffer, Enter does nothing.
        If myBarCodeBuffer.Length > 0 Then MainForm_BarCodeScanned(myBarCodeBuffer)
    End Sub

End Class
