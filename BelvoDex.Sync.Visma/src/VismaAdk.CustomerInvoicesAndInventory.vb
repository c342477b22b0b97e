' Moves customer invoices and inventory data between the application's models and the accounting
' program through the ADK wrapper Api. Each method follows the same pattern: create a data
' structure for a table, set a sort order or key, position with AdkFirst or AdkFind2, read or
' write fields by numeric index, and delete the structure in a Finally block. Every call's result
' goes into the shared [error] field, which is checked after each step and also drives the While
' loops that walk records with AdkNext. The invoice writer stores the contract number in the field
' that the contract lookup reads back, and both inventory methods use the same quantity fields.
Imports AdkNetWrapper
Imports System.Text.RegularExpressions
Imports BelvoDex.Core

Partial Public Class VismaAdk

    ''' <summary>
    ''' Builds one invoice head and its rows from JobTransportCustomer and
    ''' JobTransportCustomerInvoice, which must be filled before the call, adds it, and writes the
    ''' resulting Balance and Number back into JobTransportCustomerInvoice.
    ''' </summary>
    Public Function JobTransportCreateCustomerInvoice() As Boolean
        Dim iDataInvoiceStruct As Integer = Api.AdkCreateData(Api.ADK_TABLES.ADK_TABLE_FAKTURA) ' CUSTINVOICE.DST
        ' The row structure is allocated with one row more than the invoice has; the loop below
        ' fills only indexes 0 to Rows.Count - 1, and the head is later given the exact row count.
        Dim iDataInvoiceRowStruct As Integer = Api.AdkCreateDataRow(Api.ADK_TABLES.ADK_TABLE_FAKTURARAD, JobTransportCustomerInvoice.Rows.Count + 1)  ' CUSTINVOICEROW.DST
        Try
            ' Customer
            [error] = Api.AdkSetStr(iDataInvoiceStruct, 14, JobTransportCustomer.number)
            If [error].lRc <> 0 Then ErrorHandler("")
            Dim adkDate As String = ""
            ' tempDate is shared by all three date conversions, and each AdkDateToLong call
            ' overwrites it before it is set on the head.
            Dim tempDate As Integer = Nothing
            ' InvoiceDate is tested through ToString, so any value whose text is not empty is
            ' formatted and converted.
            If JobTransportCustomerInvoice.InvoiceDate.ToString.Length > 0 Then
                ' Fakturadatum
                adkDate = String.Format("{0:yyyy-MM-dd}", JobTransportCustomerInvoice.InvoiceDate)
                [error] = Api.AdkDateToLong(adkDate, tempDate)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkSetDate(iDataInvoiceStruct, 8, tempDate)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            ' DeliverDate is tested by Length as text, and a String argument ignores the
            ' {0:yyyy-MM-dd} format, so the value is passed on unchanged and must already be in a
            ' form AdkDateToLong accepts.
            If JobTransportCustomerInvoice.DeliverDate.Length > 0 Then
                ' Leveransdatum
                adkDate = String.Format("{0:yyyy-MM-dd}", JobTransportCustomerInvoice.DeliverDate)
                [error] = Api.AdkDateToLong(adkDate, tempDate)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkSetDate(iDataInvoiceStruct, 118, tempDate)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            ' DueDate is handled like DeliverDate: its text goes to AdkDateToLong as it stands.
            If JobTransportCustomerInvoice.DueDate.Length > 0 Then
                ' Förfallodatum
                adkDate = String.Format("{0:yyyy-MM-dd}", JobTransportCustomerInvoice.DueDate)
                [error] = Api.AdkDateToLong(adkDate, tempDate)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkSetDate(iDataInvoiceStruct, 9, tempDate)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            ' Optional head fields are set only when their text is non-empty, so empty values
            ' leave the structure's defaults in place.
            If JobTransportCustomer.Reference.Length > 0 Then
                [error] = Api.AdkSetStr(iDataInvoiceStruct, 27, JobTransportCustomer.Reference)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            ' Anmärkning på lokal faktura
            If JobTransportCustomerInvoice.LocalRemark.Length > 0 Then
                [error] = Api.AdkSetStr(iDataInvoiceStruct, 105, JobTransportCustomerInvoice.LocalRemark)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            If JobTransportCustomerInvoice.CustomerChangedNameOnInvoice.Length > 0 Then
                [error] = Api.AdkSetStr(iDataInvoiceStruct, 15, JobTransportCustomerInvoice.CustomerChangedNameOnInvoice)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            If JobTransportCustomerInvoice.ContractNumber.Length > 0 Then
                ' GetCustomerInvoiceByContractNumber later reads this same field to find the
                ' invoice again.
                [error] = Api.AdkSetStr(iDataInvoiceStruct, 116, JobTransportCustomerInvoice.ContractNumber)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            ' Fakturarader
            Dim tempInvoiceRows As Integer = Nothing
            Dim numberOfRows As Integer = 0
            ' Each row handle is fetched by index from the row structure; rows of Type "T" carry a
            ' type, text and amount, while all other rows are article rows with article number,
            ' quantity and price.
            For iRow = 0 To JobTransportCustomerInvoice.Rows.Count - 1
                tempInvoiceRows = Api.AdkGetDataRow(iDataInvoiceRowStruct, iRow)
                If JobTransportCustomerInvoice.Rows(iRow).Type = "T" Then
                    [error] = Api.AdkSetStr(tempInvoiceRows, 19, JobTransportCustomerInvoice.Rows(iRow).Type)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    ' Text rows are cut to 60 characters: a 75-character text keeps its first 60,
                    ' a 45-character one is padded to 60 and then trimmed back, which also drops
                    ' any trailing spaces it had.
                    [error] = Api.AdkSetStr(tempInvoiceRows, 14, JobTransportCustomerInvoice.Rows(iRow).Text.PadRight(60).Substring(0, 60).Trim())
                    If [error].lRc <> 0 Then ErrorHandler("")
                    [error] = Api.AdkSetDouble(tempInvoiceRows, 9, JobTransportCustomerInvoice.Rows(iRow).Amount)
                    If [error].lRc <> 0 Then ErrorHandler("")
                Else
                    ' Artikelnummer
                    [error] = Api.AdkSetStr(tempInvoiceRows, 0, JobTransportCustomerInvoice.Rows(iRow).ArticleNumber)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    ' Article row text is cut the same way but to 30 characters.
                    [error] = Api.AdkSetStr(tempInvoiceRows, 14, JobTransportCustomerInvoice.Rows(iRow).Text.PadRight(30).Substring(0, 30).Trim())
                    If [error].lRc <> 0 Then ErrorHandler("")
                    ' For Admin1000 and Admin2000 the quantity is written to field 3 as well as to
                    ' field 2.
                    If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                        [error] = Api.AdkSetDouble(tempInvoiceRows, 3, JobTransportCustomerInvoice.Rows(iRow).Quantity)
                        If [error].lRc <> 0 Then ErrorHandler("")
                    End If
                    [error] = Api.AdkSetDouble(tempInvoiceRows, 2, JobTransportCustomerInvoice.Rows(iRow).Quantity)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    Dim adkarticleexactprice As Double = 0
                    ' The price is rounded through text and converted back to Double, so 12.34567
                    ' becomes 12.3457 with four decimals and 12.35 otherwise.
                    If HasFourDecimals Then
                        adkarticleexactprice = String.Format("{0:0.0000}", JobTransportCustomerInvoice.Rows(iRow).Amount)
                    Else
                        Dim notexact As String = String.Format("{0:0.00}", JobTransportCustomerInvoice.Rows(iRow).Amount)
                        adkarticleexactprice = notexact
                    End If
                    [error] = Api.AdkSetDouble(tempInvoiceRows, 5, adkarticleexactprice)
                    If [error].lRc <> 0 Then ErrorHandler(JobTransportCustomerInvoice.Rows(iRow).ArticleNumber)
                End If
                ' Radrabatt
                If JobTransportCustomerInvoice.Rows(iRow).Discount <> 0 Then
                    [error] = Api.AdkSetDouble(tempInvoiceRows, 7, JobTransportCustomerInvoice.Rows(iRow).Discount)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                ' Kontering

                If JobTransportCustomerInvoice.Rows(iRow).Account.ToString.Length > 0 Then
                    If Not CheckIfAccountExists(JobTransportCustomerInvoice.Rows(iRow).Account) Then
                        AddAccount(JobTransportCustomerInvoice.Rows(iRow).Account, "")
                    End If
                    [error] = Api.AdkSetStr(tempInvoiceRows, 11, JobTransportCustomerInvoice.Rows(iRow).Account)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If
                ' Momskod
                If JobTransportCustomerInvoice.Rows(iRow).VatCode.ToString.Length > 0 Then
                    [error] = Api.AdkSetStr(tempInvoiceRows, 16, JobTransportCustomerInvoice.Rows(iRow).VatCode)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If
                ' The counter rises on every pass, so it ends equal to Rows.Count.
                numberOfRows += 1
            Next
            ' Attaches the filled row structure to the invoice head.
            [error] = Api.AdkSetData(iDataInvoiceStruct, 103, iDataInvoiceRowStruct)
            If [error].lRc <> 0 Then ErrorHandler("")
            ' Once the rows are attached, the handle is cleared so the Finally block deletes only
            ' the head structure.
            If [error].lRc = 0 Then iDataInvoiceRowStruct = 0

            [error] = Api.AdkSetDouble(iDataInvoiceStruct, 104, numberOfRows)
            If [error].lRc <> 0 Then ErrorHandler("")


            ' The printed and cancelled flags are set only after a successful AdkAdd, and then
            ' saved together with a single AdkUpdate when either one applies.
            [error] = Api.AdkAdd(iDataInvoiceStruct)
            If [error].lRc <> 0 Then
                ErrorHandler("")
                If Debugger.IsAttached Then Debugger.Break()
            Else
                If JobTransportCustomerInvoice.IsPrinted Then
                    [error] = Api.AdkSetBool(iDataInvoiceStruct, 6, 1)
                    If [error].lRc <> 0 Then
                        ErrorHandler("ADK_OOI_HEAD_DOCUMENT_PRINTED")
                    End If
                End If
                If JobTransportCustomerInvoice.Cancelled Then
                    [error] = Api.AdkSetBool(iDataInvoiceStruct, 7, 1)
                    If [error].lRc <> 0 Then
                        ErrorHandler("ADK_OOI_HEAD_DOCUMENT_CANCELLED")
                    End If
                End If
                If JobTransportCustomerInvoice.IsPrinted Or JobTransportCustomerInvoice.Cancelled Then
                    [error] = Api.AdkUpdate(iDataInvoiceStruct)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                ' get invoice number and balance
                Dim balance As Double = 0
                ' Balance and invoice number are read after the add and any update, so they hold
                ' the values the accounting program assigned.
                [error] = Api.AdkGetDouble(iDataInvoiceStruct, 96, balance)
                If [error].lRc <> 0 Then ErrorHandler("")
                Dim InvNum As Double = Nothing
                [error] = Api.AdkGetDouble(iDataInvoiceStruct, 0, InvNum)
                If [error].lRc <> 0 Then ErrorHandler("")
                JobTransportCustomerInvoice.Balance = balance
                JobTransportCustomerInvoice.Number = InvNum
            End If

            ' True is returned on every path that gets here; failures surface only through
            ' ErrorHandler or an exception.
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' Handles are deleted only when positive, which skips the row structure once it has
            ' been attached to the head.
            If iDataInvoiceRowStruct > 0 Then Api.AdkDeleteStruct(iDataInvoiceRowStruct)
            If iDataInvoiceStruct > 0 Then Api.AdkDeleteStruct(iDataInvoiceStruct)
        End Try
    End Function

    ''' <summary>
    ''' Walks all invoices in the unpaid sort order and returns those with a number above zero and a
    ''' non-zero balance, giving each only Number and Balance.
    ''' </summary>
    Public Function GetUnpaidVismaInvoices() As List(Of CustomerInvoice)
        Dim iDataOCRStruct As Integer = Api.AdkCreateData(Api.ADK_TABLES.ADK_TABLE_FAKTURA)
        Try
            Dim items As New List(Of CustomerInvoice)
            [error] = Api.AdkSetSortOrder(iDataOCRStruct, Api.ADK_SORT_ORDER.OOI_HEAD_SORTORDER_UNPAID)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = Api.AdkFirst(iDataOCRStruct)
            If [error].lRc <> 0 Then ErrorHandler("")
            ' The loop runs while the last call left [error].lRc at 0, so it ends when AdkNext
            ' stops returning 0.
            While [error].lRc = 0
                Dim ocrnr As Double = Nothing
                [error] = Api.AdkGetDouble(iDataOCRStruct, 0, ocrnr)
                If [error].lRc <> 0 Then ErrorHandler("")
                If ocrnr > 0 Then
                    Dim currentbalance As Double = 0
                    [error] = Api.AdkGetDouble(iDataOCRStruct, 96, currentbalance)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    ' Credit balances are included too, since only an exact zero is skipped.
                    If currentbalance <> 0 Then
                        Dim ci As New CustomerInvoice
                        ci.Number = ocrnr
                        ci.Balance = currentbalance
                        items.Add(ci)
                    End If
                End If
                [error] = Api.AdkNext(iDataOCRStruct)
                ' An AdkNext result of 79 is not reported but still ends the loop because it is
                ' non-zero; any other non-zero value goes to ErrorHandler.
                Select Case [error].lRc
                    Case 0
                    Case 79
                    Case Else
                        ErrorHandler("")
                End Select
            End While
            Return items
        Catch ex As Exception
            Throw ex
        Finally
            Api.AdkDeleteStruct(iDataOCRStruct)
        End Try
    End Function

    ''' <summary>
    ''' Walks invoices in the unpaid order and returns a list with at most one invoice, the first
    ''' whose contract field matches contractNumber, with only Number set.
    ''' </summary>
    Public Function GetCustomerInvoiceByContractNumber(contractNumber As String) As List(Of CustomerInvoice)
        Dim iDataOCRStruct As Integer = Api.AdkCreateData(Api.ADK_TABLES.ADK_TABLE_FAKTURA)
        Try
            Dim items As New List(Of CustomerInvoice)
            [error] = Api.AdkSetSortOrder(iDataOCRStruct, Api.ADK_SORT_ORDER.OOI_HEAD_SORTORDER_UNPAID)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = Api.AdkFirst(iDataOCRStruct)
            If [error].lRc <> 0 Then ErrorHandler("")
            While [error].lRc = 0
                Dim ocrnr As Double = Nothing
                [error] = Api.AdkGetDouble(iDataOCRStruct, 0, ocrnr)
                If [error].lRc <> 0 Then ErrorHandler("")
                If ocrnr > 0 Then
                    ' The 15-space buffer limits how much of the contract field is read, and the
                    ' comparison below uses the text exactly as AdkGetStr returns it.
                    Dim cn As String = New String(" ", 15)
                    [error] = Api.AdkGetStr(iDataOCRStruct, 116, cn, cn.Length)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    If cn = contractNumber Then
                        Dim ci As New CustomerInvoice
                        ci.Number = ocrnr
                        items.Add(ci)
                        ' The first match ends the walk, so later invoices with the same contract
                        ' number are never returned.
                        Exit While
                    End If
                End If
                [error] = Api.AdkNext(iDataOCRStruct)
                Select Case [error].lRc
                    Case 0
                    Case 79
                    Case Else
                        ErrorHandler("")
                End Select
            End While
            Return items
        Catch ex As Exception
            Throw ex
        Finally
            Api.AdkDeleteStruct(iDataOCRStruct)
        End Try
    End Function

    ''' <summary>
    ''' Finds an inventory article by number, sets or increases its quantity field, saves it, and
    ''' returns the value of field 7, which GetInventoryArticles reads as QuantityInStock.
    ''' </summary>
    Public Function SaveAndGetQuantityInStock_InventoryArticle(inventoryArticle As InventoryArticle, Optional increase As Boolean = False) As Double
        Dim iData As Integer = 0
        Try
            iData = Api.AdkCreateData(28)
            [error] = Api.AdkSetSortOrder(iData, Api.ADK_SORT_ORDER.INV_SORTORDER_HEAD_NUMBER)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = Api.AdkSetStr(iData, 0, inventoryArticle.Number)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = Api.AdkFind2(iData, 0)
            ' An article that cannot be found returns 0 without writing anything.
            If [error].lRc <> 0 Then
                Return 0
            End If
            Dim qty As Double = Nothing
            [error] = Api.AdkGetDouble(iData, 5, qty)
            If [error].lRc <> 0 Then ErrorHandler("")
            ' With a stored value of 10 and a Quantity of 3, increase writes 13; without it, 3 is
            ' written.
            If increase Then
                qty += inventoryArticle.Quantity
            Else
                qty = inventoryArticle.Quantity
            End If
            [error] = Api.AdkSetDouble(iData, 5, qty)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = Api.AdkUpdate(iData)
            ' An AdkUpdate result of 1005 is passed over without calling ErrorHandler, and the
            ' stock value is still read afterwards.
            If [error].lRc <> 0 Then If [error].lRc <> 1005 Then ErrorHandler("")
            Dim newQty As Double = Nothing
            [error] = Api.AdkGetDouble(iData, 7, newQty)
            If [error].lRc <> 0 Then ErrorHandler("")
            Return newQty
        Catch ex As Exception
            ' A logged exception is passed on to the caller.
            Tools.WriteEventLog(ex.Message.ToString(), EventLogEntryType.Error, 0, 0, "Sync Center")
            Throw
        Finally
            If iData > 0 Then Api.AdkDeleteStruct(iData)
        End Try

    End Function

    ''' <summary>
    ''' Reads inventory articles into a list, either the single article named by number or up to
    ''' bufferCount records from the first one, raising GetInventoryArticle for each article added.
    ''' </summary>
    Public Function GetInventoryArticles(Optional number As String = "", Optional bufferCount As Long = 10000) As List(Of InventoryArticle)
        Dim iData As Integer = 0
        Try
            Dim out As New List(Of InventoryArticle)
            ' For any other AdkVersion no structure is created and an empty list is returned.
            If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                iData = Api.AdkCreateData(28)
                ' The result of AdkFirst is not checked separately; if it is non-zero the loop
                ' body never runs and the list stays empty.
                [error] = Api.AdkFirst(iData)
                Dim ibufferCount As Integer = 0
                While [error].lRc = 0
                    Dim tempnr = New String(" ", 16)
                    ' With a number given, each pass positions on that article by key, and the
                    ' pass ends early, so only one article is read.
                    If number.Length > 0 Then
                        [error] = Api.AdkSetSortOrder(iData, Api.ADK_SORT_ORDER.INV_SORTORDER_HEAD_NUMBER)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        [error] = Api.AdkSetStr(iData, 0, number)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        [error] = Api.AdkFind2(iData, 0)
                        If [error].lRc <> 0 Then
                            ' A number that is not found gives an empty list rather than an error.
                            Return New List(Of InventoryArticle)
                        End If
                        ' The trimmed requested number is used as the article number instead of
                        ' the stored one.
                        tempnr = number.Trim
                    Else
                        [error] = Api.AdkGetStr(iData, 0, tempnr, tempnr.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                    End If
                    If tempnr.Length > 0 Then

                        ' Each buffer's width caps how many characters are read from its field.
                        Dim tempname = New String(" ", 30)
                        Dim tempGroup = New String(" ", 6)
                        Dim tempPlaceInStock = New String(" ", 16)
                        Dim tempUnitCode = New String(" ", 4)
                        Dim tempQuantity As Double = Nothing
                        Dim tempInvDate As Date = Nothing
                        Dim tempQuantityInStock As Double = Nothing
                        Dim tempDifference As Double = Nothing
                        Dim tempEndInvDate As Date = Nothing
                        Dim tempLastEndInvDif As Double = 0.0
                        Dim tempAccuminvDif As Double = Nothing
                        Dim tempInvStorage As Boolean = False
                        Dim recieveBarcode = New String(" ", 20)
                        [error] = Api.AdkGetStr(iData, 1, tempname, tempname.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetStr(iData, 2, tempGroup, tempGroup.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetStr(iData, 3, tempPlaceInStock, tempPlaceInStock.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetStr(iData, 4, tempUnitCode, tempUnitCode.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetDouble(iData, 5, tempQuantity)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        Dim iDate As Integer = 0
                        [error] = Api.AdkGetDate(iData, 6, iDate)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        Dim tempDateResult As String = New String(" ", 20)
                        ' The date is turned into text in a 20-character buffer and converted to
                        ' Date when assigned below; the second date field is handled the same way.
                        [error] = Api.AdkLongToDateTime(iDate, tempDateResult, tempDateResult.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        tempInvDate = tempDateResult
                        [error] = Api.AdkGetDouble(iData, 7, tempQuantityInStock)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetDouble(iData, 8, tempDifference)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        iDate = 0
                        [error] = Api.AdkGetDate(iData, 9, iDate)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        tempDateResult = New String(" ", 20)
                        [error] = Api.AdkLongToDateTime(iDate, tempDateResult, tempDateResult.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        tempEndInvDate = tempDateResult
                        [error] = Api.AdkGetDouble(iData, 10, tempLastEndInvDif)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetDouble(iData, 11, tempAccuminvDif)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetBool(iData, 12, tempInvStorage)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        [error] = Api.AdkGetStr(iData, 13, recieveBarcode, recieveBarcode.Length)
                        If [error].lRc <> 0 Then ErrorHandler(tempnr)
                        Dim ia As New InventoryArticle
                        With ia
                            .Number = tempnr
                            .Name = tempname
                            .Group = tempGroup
                            .PlaceInStock = tempPlaceInStock
                            .UnitCode = tempUnitCode
                            .Quantity = tempQuantity
                            .InvDate = tempInvDate
                            .QuantityInStock = tempQuantityInStock
                            .Difference = tempDifference
                            .LastInvDate = tempEndInvDate
                            .LastDifference = tempLastEndInvDif
                            .AccumulatedDifference = tempAccuminvDif
                            .Barcode = recieveBarcode


                        End With
                        out.Add(ia)
                        ' The event is raised only after the article is in the list, so handlers
                        ' see each article as soon as it is read.
                        RaiseEvent GetInventoryArticle(ia)
                    Else
                        ' This branch runs only when tempnr is empty, so the logged message has
                        ' nothing in place of {0}.
                        Call Tools.WriteEventLog(
                            String.Format("Artikel med beskrivning {0} saknar artikelnummer!", tempnr),
                            EventLogEntryType.Warning,
                            0, 0, "Sync Center")
                    End If
                    If number.Length > 0 Then
                        Exit While
                    End If
                    ' Every pass counts, including ones logged without an article number, so with
                    ' the default of 10000 the walk stops after 10000 records.
                    ibufferCount += 1
                    If ibufferCount >= bufferCount Then
                        Exit While
                    End If
                    ' An exception in this block is passed on to the outer Catch.
                    ' Otherwise the loop tests [error] as AdkNext left it.
                    Try
                        ' A 79 from AdkNext ends the loop silently because the While needs 0; any
                        ' other non-zero value goes to ErrorHandler with the current article
                        ' number.
                        [error] = Api.AdkNext(iData)
                        Select Case [error].lRc
                            Case 0
                            Case 79
                            Case Else
                                ErrorHandler(tempnr)
                        End Select
                    Catch ex As Exception
                        ' did not work to move next
                        Throw
                    End Try
                End While
            End If
            ' Any exception is logged to the event log and then rethrown unchanged.
            Return out
        Catch ex As Exception
            ' A logged exception is passed on to the caller.
            Tools.WriteEventLog(ex.Message.ToString(), EventLogEntryType.Error, 0, 0, "Sync Center")
            Throw
        Finally
            If iData > 0 Then Api.AdkDeleteStruct(iData)
        End Try
    End Function

    ''' <summary>
    ''' Returns article groups with their number and name, either all of them or, when changedSince
    ''' is later than the threshold, those reached from the last-updated position found for that
    ''' time.
    ''' </summary>
    Public Function GetArticleGroupsAsList(Optional changedSince As String = "") As List(Of ArticleGroup)
        Dim iData As Integer = Api.AdkCreateData(22)
        Dim out As New List(Of ArticleGroup)
        Try
            Dim timestampField As Integer = Nothing
            ' changedSince is compared as text, so only values in the same yyyy-MM-dd HH:mm layout
            ' compare correctly; the empty default sorts below the threshold and takes the full
            ' walk from the first group.
            If changedSince > "1900-01-01 00:01" Then
                [error] = Api.AdkSetSortOrder(iData, Api.ADK_SORT_ORDER.INV_SORTORDER_LAST_UPDATED)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkGetTimestampField(iData, timestampField)
                If [error].lRc <> 0 Then ErrorHandler("")
                Dim lastUpdate As Integer = 0
                ' A String argument ignores the format specifier, so changedSince is passed
                ' unchanged and must already be text AdkDateTimeToLong accepts.
                [error] = Api.AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), lastUpdate)
                If [error].lRc <> 0 Then ErrorHandler(changedSince)
                [error] = Api.AdkSetDate(iData, timestampField, lastUpdate)
                If [error].lRc <> 0 Then ErrorHandler("")
                ' Positions on the timestamp key; if no group is found the empty list is returned.
                [error] = Api.AdkFind2(iData, 0)
                If [error].lRc <> 0 Then
                    Return out
                End If
            Else
                [error] = Api.AdkGetTimestampField(iData, timestampField)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkFirst(iData)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If
            ' From the starting position the loop reads each group and moves on until AdkNext
            ' returns non-zero.
            While [error].lRc = 0
                ' The buffer widths of 6 and 25 cap the length of group number and name read.
                Dim tempnr As String = New String(" ", 6)
                [error] = Api.AdkGetStr(iData, 0, tempnr, tempnr.Length)
                If [error].lRc <> 0 Then ErrorHandler("")
                Dim tempName As String = New String(" ", 25)
                [error] = Api.AdkGetStr(iData, 1, tempName, tempName.Length)
                If [error].lRc <> 0 Then ErrorHandler("")
                Dim ia As New ArticleGroup
                With ia
                    .Number = tempnr
                    .Name = tempName
                End With
                out.Add(ia)
                [error] = Api.AdkNext(iData)
                Select Case [error].lRc
                    Case 0
                    Case 79
                    Case Else
                        ErrorHandler("")
                End Select
            End While
            Return out
        Catch ex As Exception
            ' Unlike the inventory methods, an exception is logged and not rethrown, and the
            ' groups collected so far are returned.
            Logg(ex.Message.ToString(), EventLogEntryType.Error)
            Return out
        Finally
            ' The structure is deleted on every path, including the early return when no group was
            ' found.
            If iData > 0 Then Api.AdkDeleteStruct(iData)
        End Try
    End Function


End Class
