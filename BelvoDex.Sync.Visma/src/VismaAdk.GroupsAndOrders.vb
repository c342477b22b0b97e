' Reads article groups, invoices, customer prices and orders through the AdkNetWrapper API and
' returns them as DataTables or a VismaInvoice, and can mark an order as cancelled. Most methods
' allocate an ADK data struct with AdkCreateData, set a sort order and key fields, position with a
' find call, and read fields by index into fixed-width, space-filled string buffers. Each struct
' is released in a Finally block so it is freed on every exit path. Most ADK results are stored in
' the shared [error] field, and a non-ok code is passed to ErrorHandler, except where a failed
' find leads to an empty or default result instead. The order, price and cancel methods act only
' when AdkVersion is Admin500, Admin1000 or Admin2000. CreateOrderTable and CreateOrderRowsTable
' supply the schemas that GetOrdersList and GetOrder fill.
Imports AdkNetWrapper
Imports AdkNetWrapper.Api
Imports BelvoDex.Core

Partial Public Class VismaAdk

    ''' <summary>
    ''' Returns one row per article group, with its number and name. changedSince chooses between a
    ''' full scan from the first record and a scan positioned by timestamp. The empty default
    ''' compares below the threshold string, so a call with no argument reads every group.
    ''' </summary>
    Public Function GetGroups(Optional changedSince As String = "") As DataTable
        Dim c As Int32 = AdkCreateData(22)
        Dim rowsCount As Int32 = 0
        Dim t As New DataTable("Groups")
        Dim articleTimestampKey As Int32

        Try
            ' The table is built as "Groups" and then renamed, so callers see the name
            ' ArticleGroups.
            t.TableName = "ArticleGroups"
            t.Columns.Add(New DataColumn("Number", GetType(String)))
            t.Columns.Add(New DataColumn("Name", GetType(String)))


            ' This is a plain string comparison, not a date comparison. A value starting with "2"
            ' sorts above the threshold because '2' > '1'. An empty string, or any text that sorts
            ' at or below the threshold, takes the full-scan branch.
            If (changedSince > "1900-01-01 00:01") Then
                'Used for sorting, can only be changed before find.
                [error] = AdkSetSortOrder(c, ADK_SORT_ORDER.adkConfSortTimestamp)
                If [error].lRc <> adkOk Then ErrorHandler("")

                ' The value placed in articleTimestampKey is passed to AdkSetDate as the field to
                ' write the search value into.
                [error] = AdkGetTimestampField(c, articleTimestampKey)
                If [error].lRc <> adkOk Then ErrorHandler("")

                Dim timestampStructKey As Int32 = 0
                ' A format specifier has no effect on a String argument, so changedSince reaches
                ' AdkDateTimeToLong unchanged. It must already be in a form that call accepts. The
                ' converted long value is written into timestampStructKey.
                [error] = AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), timestampStructKey)
                If [error].lRc <> adkOk Then ErrorHandler(changedSince)

                'Instantiate timestamp struct on cursor struct for searching
                [error] = AdkSetDate(c, articleTimestampKey, timestampStructKey)
                If [error].lRc <> adkOk Then ErrorHandler("")

                ' If the timestamp find fails, the still-empty table is returned at once. The
                ' Finally block still frees the struct and logs a count of 0.
                [error] = AdkFind2(c, 0)
                If [error].lRc <> adkOk Then Return t
            Else
                [error] = AdkGetTimestampField(c, articleTimestampKey)
                If [error].lRc <> adkOk Then ErrorHandler("")

                ' No sort order is set on this path. The result of AdkFirst feeds the loop
                ' condition, so an empty register gives an empty table.
                [error] = AdkFirst(c)
            End If

            ' The loop runs while the last positioning call succeeded. rowsCount counts each
            ' record read, and that count is what the Finally block logs.
            While [error].lRc = adkOk
                rowsCount += 1
                ' Each buffer is pre-filled with spaces, and its length caps what AdkGetStr
                ' writes. The values are stored untrimmed, so the table keeps the buffer padding.
                Dim cGroupNumber As String = New String(" "c, 6)
                AdkGetStr(c, 0, cGroupNumber, cGroupNumber.Length)
                Dim cGroupName As String = New String(" "c, 25)
                AdkGetStr(c, 1, cGroupName, cGroupName.Length)

                Dim row As DataRow = t.NewRow
                row("Number") = cGroupNumber
                row("Name") = cGroupName

                t.Rows.Add(row)

                ' Code 79 ends the loop normally. Any other code goes to ErrorHandler. If that
                ' returns, the While condition is now false, so the loop ends anyway.
                [error] = AdkNext(c)
                If [error].lRc <> adkOk Then
                    Select Case [error].lRc
                        Case 79 'end of file
                            Exit While
                        Case Else
                            ErrorHandler("")
                    End Select
                End If
            End While

            Return t

        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block runs on the early return, the normal return and on exceptions
            ' alike. The struct is therefore freed and the count logged exactly once per call.
            If (c > 0) Then AdkDeleteStruct(c)
            Tools.WriteEventLog(String.Format("Hämtat {0} varugrupper från Visma Administration", rowsCount), EventLogEntryType.Information, 0, 0S, "Sync Center")
        End Try

    End Function

    ''' <summary>
    ''' Finds an account record by the code in field 0. On a hit, it trims fields 2, 5 and 9 into
    ''' the class fields myAccount, myPurchaseAccount and myVatNo and returns myAccount. Code that
    ''' later reads the other two fields relies on this call having run first. On a miss it returns
    ''' "", and the three fields keep the space-filled strings they were reset to, not empty
    ''' strings.
    ''' </summary>
    Private Function GetAccountInfo(accountCode As String) As String
        Dim accountsStructKey As Int32 = AdkCreateData(23)

        Try

            ' The three fields are reset before the find so that a miss cannot leave values from a
            ' previous lookup in place.
            myAccount = New String(" "c, 6)
            myPurchaseAccount = New String(" "c, 6)
            myVatNo = New String(" "c, 1)

            ' The result of AdkSetStr is not checked. Any non-ok result from AdkFind is treated as
            ' not found.
            AdkSetStr(accountsStructKey, 0, accountCode)
            [error] = AdkFind(accountsStructKey)

            If [error].lRc = adkOk Then
                AdkGetStr(accountsStructKey, 2, myAccount, myAccount.Length)
                AdkGetStr(accountsStructKey, 5, myPurchaseAccount, myPurchaseAccount.Length)
                AdkGetStr(accountsStructKey, 9, myVatNo, myVatNo.Length)

                myAccount = myAccount.Trim
                myPurchaseAccount = myPurchaseAccount.Trim
                myVatNo = myVatNo.Trim
                Return myAccount

            Else
                Return ""
            End If


        Catch ex As Exception
            Throw ex
        Finally
            If (accountsStructKey > 0) Then AdkDeleteStruct(accountsStructKey)
        End Try

    End Function

    ''' <summary>
    ''' Builds the empty 16-column article schema. The method makes no ADK calls and is Shared, so
    ''' it needs no instance.
    ''' </summary>
    Public Shared Function CreateBelvoDexArticleTable() As DataTable
        Try
            Dim t As New DataTable("Article")

            t.TableName = "Article"

            t.Columns.Add(New DataColumn("Active", GetType(Boolean)))
            t.Columns.Add(New DataColumn("Number", GetType(String)))
            t.Columns.Add(New DataColumn("Name", GetType(String)))
            t.Columns.Add(New DataColumn("Unit", GetType(String)))
            t.Columns.Add(New DataColumn("PurchasePrice", GetType(Double)))
            t.Columns.Add(New DataColumn("SellPriceInclVat", GetType(Double)))
            t.Columns.Add(New DataColumn("BarCode", GetType(String)))
            t.Columns.Add(New DataColumn("StockQuantity", GetType(Double)))
            t.Columns.Add(New DataColumn("GroupNumber", GetType(String)))
            t.Columns.Add(New DataColumn("GroupName", GetType(String)))
            t.Columns.Add(New DataColumn("SellAccount", GetType(String)))
            t.Columns.Add(New DataColumn("PurchaseAccount", GetType(String)))
            t.Columns.Add(New DataColumn("VatNo", GetType(Int16)))
            t.Columns.Add(New DataColumn("VatPercent", GetType(Decimal)))
            t.Columns.Add(New DataColumn("ModifiedDateTime", GetType(DateTime)))
            t.Columns.Add(New DataColumn("PlaceInStock", GetType(String)))

            Return t

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up one invoice by number, using the invoice-number sort and field 0 as the key. It
    ''' returns a VismaInvoice built from the customer name, two amounts and two dates. String
    ''' values keep their buffer padding.
    ''' </summary>
    Public Function GetInvoice(invoiceNumber As Double) As VismaInvoice
        Dim invoiceStruct As Int32 = 0

        Try
            invoiceStruct = AdkCreateData(ADK_TABLES.ADK_TABLE_FAKTURA)

            [error] = AdkSetSortOrder(invoiceStruct, ADK_SORT_ORDER.adkConfSortInvoiceNo)
            If [error].lRc <> adkOk Then ErrorHandler("")

            [error] = AdkSetDouble(invoiceStruct, 0, invoiceNumber)
            If [error].lRc <> adkOk Then ErrorHandler("")

            [error] = AdkFind2(invoiceStruct, 0)
            ' A missing invoice gives a VismaInvoice with default property values, not Nothing and
            ' not an exception, so callers must check the contents.
            If [error].lRc <> adkOk Then Return New VismaInvoice

            Dim cCustomerName As String = New String(" "c, 50)

            [error] = AdkGetStr(invoiceStruct, 15, cCustomerName, cCustomerName.Length)
            If [error].lRc <> adkOk Then ErrorHandler("")

            Dim cTotal As Double = 0
            [error] = AdkGetDouble(invoiceStruct, 61, cTotal)
            If [error].lRc <> adkOk Then ErrorHandler("")

            Dim cBalance As Double = 0
            [error] = AdkGetDouble(invoiceStruct, 62, cBalance)
            If [error].lRc <> adkOk Then ErrorHandler("")

            ' AdkGetDate yields a long-coded date, which AdkLongToDate turns into text in a
            ' 20-character buffer. The due date below goes through the same two steps.
            Dim invoiceDate As Int32 = 0
            [error] = AdkGetDate(invoiceStruct, 8, invoiceDate)
            If [error].lRc <> adkOk Then ErrorHandler("")

            Dim cInvoiceDate As String = New String(" "c, 20)
            [error] = AdkLongToDate(invoiceDate, cInvoiceDate, cInvoiceDate.Length)
            If [error].lRc <> adkOk Then ErrorHandler(invoiceNumber & " InvoiceDate" & cInvoiceDate)

            Dim dueDate As Int32 = 0
            [error] = AdkGetDate(invoiceStruct, 9, dueDate)
            If [error].lRc <> adkOk Then ErrorHandler("")

            Dim cDueDate As String = New String(" "c, 20)
            [error] = AdkLongToDate(dueDate, cDueDate, cDueDate.Length)
            If [error].lRc <> adkOk Then ErrorHandler(invoiceNumber & " DueDate: " & cDueDate)

            Return New VismaInvoice() With {.Number = invoiceNumber, .InvoiceDate = cInvoiceDate, .DueDate = cDueDate, .CustomerName = cCustomerName, .Total = cTotal, .Balance = cBalance}
        Catch ex As Exception
            Throw ex

        Finally
            If (invoiceStruct > 0) Then AdkDeleteStruct(invoiceStruct)
        End Try
    End Function

    ''' <summary>
    ''' For each input row with a non-empty Number, asks the ADK for the customer's price at that
    ''' row's Quantity. It emits a row holding the input ID and that price in PriceInclVat.
    ''' rowsTable must have Number, Quantity and ID columns. Price and InclVat stay DBNull. On other
    ''' versions the method returns Nothing.
    ''' </summary>
    Public Function GetPrices(customerNumber As String, rowsTable As DataTable) As DataTable
        Try
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                Dim pricesTable As New DataTable
                pricesTable.Columns.Add(New DataColumn("ID", GetType(Int64)))
                pricesTable.Columns.Add(New DataColumn("PriceInclVat", GetType(Decimal)))
                pricesTable.Columns.Add(New DataColumn("Price", GetType(Decimal)))
                pricesTable.Columns.Add(New DataColumn("InclVat", GetType(Boolean)))

                For Each r As DataRow In rowsTable.Rows
                    ' DBNull.ToString gives an empty string, so rows with a null Number are
                    ' skipped along with blank ones. The output can therefore be shorter than the
                    ' input and must be matched back by ID.
                    If r("Number").ToString.Length > 0 Then
                        Dim Value As Double = 0

                        ' Value is filled in by the call and becomes the row's PriceInclVat.
                        [error] = AdkGetCustomerPrice(customerNumber, r("Number"), r("Quantity"), 0, 0, 1, 0, Value)
                        If [error].lRc <> adkOk Then ErrorHandler("")

                        Dim rx As DataRow = pricesTable.NewRow
                        rx("ID") = r("ID")
                        rx("PriceInclVat") = Value

                        pricesTable.Rows.Add(rx)
                    End If
                Next

                Return pricesTable
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the customer by key and reads field 43 as its price code. It returns InclVat from the
    ''' first price list whose Code equals that code. If no list matches, control leaves the loop
    ''' without a Return, and the function yields False, the Boolean default.
    ''' </summary>
    Private Function CustomerInclVat(customerNumber As String) As Boolean
        Dim customerStructKey As Int32 = 0

        Try
            customerStructKey = AdkCreateData(0)

            [error] = AdkSetSortOrder(customerStructKey, ADK_SORT_ORDER.adkConfSortKey)
            If [error].lRc <> adkOk Then ErrorHandler("")

            [error] = AdkSetStr(customerStructKey, 0, customerNumber)
            If [error].lRc <> adkOk Then ErrorHandler("")

            [error] = AdkFind2(customerStructKey, 0)
            If [error].lRc <> adkOk Then ErrorHandler("")

            'Kontrollera kundens priskod
            Dim priceCode As String = New String(" "c, 43)

            [error] = AdkGetStr(customerStructKey, 43, priceCode, priceCode.Length)
            If [error].lRc <> adkOk Then ErrorHandler("")

            Dim tblPrices As New DataTable
            tblPrices = GetPricelists()
            For Each row As DataRow In tblPrices.Rows
                ' The 43-character buffer is compared untrimmed. A match needs Code to be equal to
                ' it including any trailing spaces.
                If row("Code") = priceCode Then
                    Return row("InclVat")
                End If
            Next

        Catch ex As Exception
            Throw ex
        Finally
            If (customerStructKey > 0) Then AdkDeleteStruct(customerStructKey)
        End Try
    End Function

    ''' <summary>
    ''' Finds an order by number and sets boolean fields 10 and 7 on the struct. AdkUpdate then
    ''' writes them back. Field changes reach the stored order only through AdkUpdate, so both sets
    ''' must come before it. Returns True after the update. On other versions no Return is reached
    ''' and the result is False.
    ''' </summary>
    Public Function CancelOrder(orderNumber As Double) As Boolean
        Dim OrderHead As Int32 = 0

        Try
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                OrderHead = AdkCreateData(ADK_TABLES.ADK_TABLE_ORDER)

                [error] = AdkSetSortOrder(OrderHead, ADK_SORT_ORDER.adkConfSortOrderNumberCompanyID)
                If [error].lRc <> adkOk Then ErrorHandler("")

                [error] = AdkSetDouble(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ORDERNR, orderNumber)
                If [error].lRc <> adkOk Then ErrorHandler("")

                ' The find must succeed before the field writes. Otherwise the sets and the update
                ' would act on a struct that is not positioned on the order.
                [error] = AdkFindEx(OrderHead, ADK_FIND_EX_MODES.ADK_FIND_ONLY)
                If [error].lRc <> adkOk Then ErrorHandler("")

                [error] = AdkSetBool(OrderHead, 10, 0) 'Skriv ut orderbekräftelse avklickad
                If [error].lRc <> adkOk Then ErrorHandler("")

                [error] = AdkSetBool(OrderHead, 7, 1) 'Makulerad
                If [error].lRc <> adkOk Then ErrorHandler("")

                [error] = AdkUpdate(OrderHead)
                If [error].lRc <> adkOk Then ErrorHandler("")

                Return True
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If (OrderHead > 0) Then AdkDeleteStruct(OrderHead)
        End Try
    End Function

    ''' <summary>
    ''' Collects one row per order for a customer. It sets the customer number, finds the first
    ''' match under the market sort order, then walks forward while each record's customer number
    ''' still matches. Only orders contiguous with the found position are collected. On other
    ''' versions the method returns Nothing.
    ''' </summary>
    Public Function GetOrdersList(customerNumber As String) As DataTable
        Dim OrderHead As Int32 = 0
        Dim CustomerKey As Int32 = 0
        Dim t As DataTable = CreateOrderTable()
        Dim rowsTotal As Int64 = 0

        Try
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                OrderHead = AdkCreateData(ADK_TABLES.ADK_TABLE_ORDER)

                [error] = AdkSetSortOrder(OrderHead, ADK_SORT_ORDER.adkConfSortMarket)
                If [error].lRc <> adkOk Then ErrorHandler("")

                [error] = AdkSetStr(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_KUNDNR, customerNumber)
                If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & customerNumber)

                ' This result is not checked. A failed find skips the loop, so an empty table is
                ' returned.
                [error] = AdkFindEx(OrderHead, ADK_FIND_EX_MODES.ADK_FIND_ONLY)

                While [error].lRc = adkOk
                    Dim cNumber As String = New String(" "c, 16)
                    ' The customer number is read back on every record to detect where that
                    ' customer's run ends.
                    [error] = AdkGetStr(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_KUNDNR, cNumber, cNumber.Length)
                    If [error].lRc <> adkOk Then ErrorHandler("")
                    ' The scan stops at the first record whose field 14 differs from
                    ' customerNumber, compared with surrounding spaces trimmed.
                    If Not Trim(cNumber) = Trim(customerNumber) Then Exit While

                    Dim orderNumber As Double = 0
                    [error] = AdkGetDouble(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ORDERNR, orderNumber)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)

                    Dim amount As Double = 0
                    [error] = AdkGetDouble(OrderHead, 98, amount)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)

                    Dim amountInclVat As Double = 0
                    [error] = AdkGetDouble(OrderHead, 61, amountInclVat)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)

                    Dim dateKey As Int64 = 0
                    [error] = AdkGetDate(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ORDERDAT, dateKey)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)


                    Dim dateValue As String = New String(" "c, 20)
                    [error] = AdkLongToDate(dateKey, dateValue, dateValue.Length)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)

                    'Momsavgift inbegripen (0 = no, 1 = yes)
                    Dim includeVat As Boolean = Nothing
                    [error] = AdkGetBool(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_STANS, includeVat)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)

                    Dim rowsCountLocal As Double = 0
                    [error] = AdkGetDouble(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ANTALRADER, rowsCountLocal)
                    If [error].lRc <> adkOk Then ErrorHandler(customerNumber)

                    Dim cReference As String = New String(" "c, 50)
                    [error] = AdkGetStr(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_REFERENS, cReference, cReference.Length)
                    If [error].lRc <> adkOk Then ErrorHandler("")

                    Dim cYourOrderNumber As String = New String(" "c, 25)
                    [error] = AdkGetStr(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_BESTNR, cYourOrderNumber, cYourOrderNumber.Length)
                    If [error].lRc <> adkOk Then ErrorHandler("")

                    ' Debug output appears only with a debugger attached. The placeholders print
                    ' the date key, the date text, the order number and then the customer number.
                    If Debugger.IsAttached Then Console.WriteLine(String.Format("JulianDate: {3} OrderDatum: {2} OrderNr: {0} KundNr: {1}", orderNumber, cNumber, dateValue, dateKey))

                    ' Values are converted to the column types on assignment; for example, the
                    ' Double order number goes into a String column.
                    Dim row As DataRow = t.NewRow
                    row("OrderNumber") = orderNumber
                    row("OrderDate") = dateValue
                    row("TotalExclVat") = amount
                    row("TotalInclVat") = amountInclVat
                    row("InclVat") = includeVat
                    row("Reference") = cReference
                    row("YourOrderNumber") = cYourOrderNumber

                    t.Rows.Add(row)
                    ' rowsTotal counts the rows actually added. The Finally block logs it even
                    ' when an exception ends the walk.
                    rowsTotal += 1

                    ' Anything thrown while advancing, including by ErrorHandler, is passed
                    ' on to the caller.
                    Try
                        [error] = AdkNext(OrderHead)
                        If [error].lRc <> adkOk Then
                            Select Case [error].lRc
                                Case 79 'end of file
                                    Exit While
                                Case Else
                                    ErrorHandler(customerNumber)
                            End Select
                        End If
                    Catch ex As Exception
                        'adkErrFileRecordLocked
                        Throw
                    End Try
                End While

                Return t
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If (OrderHead > 0) Then AdkDeleteStruct(OrderHead)
            If (CustomerKey > 0) Then AdkDeleteStruct(CustomerKey)
            Tools.WriteEventLog(String.Format("Hämtat {0} order från Visma Administration", rowsTotal), EventLogEntryType.Information, 0, 0S, "Sync Center")
        End Try

    End Function

    ''' <summary>
    ''' Reads an order head by number, then copies each order row into one reused row struct via
    ''' AdkGetData. It derives per-unit price, VAT and total and adds one table row per order row.
    ''' On other versions it returns Nothing.
    ''' </summary>
    Public Function GetOrder(orderNumber As Double) As DataTable
        Dim OrderHead As Int32 = 0
        Dim orderRowStructKey As Int32 = 0
        Dim t As DataTable = CreateOrderRowsTable()
        Dim rowsTotal As Int64 = 0

        Try
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                OrderHead = AdkCreateData(ADK_TABLES.ADK_TABLE_ORDER)

                [error] = AdkSetSortOrder(OrderHead, ADK_SORT_ORDER.adkConfSortOrderNumberCompanyID)
                If [error].lRc <> adkOk Then ErrorHandler("")

                [error] = AdkSetDouble(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ORDERNR, orderNumber)
                If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)

                [error] = AdkFind2(OrderHead, 1)
                If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)

                'Momsavgift inbegripen (0 = no, 1 = yes)
                Dim includeVat As Boolean = Nothing
                [error] = AdkGetBool(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_STANS, includeVat)
                If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                'Antal rader på ordern
                Dim rows As Double = 0
                [error] = AdkGetDouble(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ANTALRADER, rows)
                If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                ' A single row struct is allocated once. Each AdkGetData call overwrites it with
                ' the row at rowIndex.
                orderRowStructKey = AdkCreateData(ADK_TABLES.ADK_TABLE_ORDERRAD)
                ' With a row count of 0 the range is 0 To -1, so the loop body never runs and an
                ' empty table is returned.
                For rowIndex As Int32 = 0 To rows - 1
                    ' The counter is incremented before reading. It counts row indices attempted,
                    ' including rows whose add fails below.
                    rowsTotal += 1
                    [error] = AdkGetData(OrderHead, ADK_ORDER_FIELDS.ADK_ORDER_ORDERRAD, rowIndex, orderRowStructKey)
                    If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                    Dim cArticleNumber As String = New String(" "c, 16)
                    [error] = AdkGetStr(orderRowStructKey, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_ARTNR, cArticleNumber, cArticleNumber.Length)
                    If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)

                    Dim cArticleName As String = New String(" "c, 60)
                    [error] = AdkGetStr(orderRowStructKey, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_ARTIKELBENAMNING, cArticleName, cArticleName.Length)
                    If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)

                    Dim cQuantity As Double = 0
                    [error] = AdkGetDouble(orderRowStructKey, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_BESTPROD, cQuantity)
                    If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)

                    Dim cPrice As Double = 0
                    [error] = AdkGetDouble(orderRowStructKey, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_APRIS, cPrice)
                    If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)

                    Dim cUnit As String = New String(" "c, 4)
                    [error] = AdkGetStr(orderRowStructKey, 15, cUnit, cUnit.Length)
                    If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                    'Momsavgift inbegriden, 0 = no, 1 = yes
                    Dim includeVatRow As Boolean = Nothing
                    [error] = AdkGetBool(orderRowStructKey, 8, includeVatRow)
                    If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                    Dim cDiscount As Double = 0
                    [error] = AdkGetDouble(orderRowStructKey, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_RAB, cDiscount)
                    If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                    ' When the row flag is set, the discount becomes a fraction of the unit price;
                    ' for example, 20 / 200 = 0.1. Otherwise it is kept as read. A zero price with
                    ' a positive discount gives Infinity, because this is Double division.
                    If includeVatRow And cDiscount > 0 Then
                        cDiscount = cDiscount / cPrice
                    ElseIf cDiscount > 0 Then
                    End If

                    Dim vatPercent As Double = 0
                    ' The article's own VAT rate is used whenever the article-number buffer is
                    ' not blank. Rows without it fall back to 25%.
                    If cArticleNumber.Trim.Length > 0 Then
                        [error] = AdkGetVatpercentOnArticle(cArticleNumber, vatPercent)
                        If [error].lRc <> adkOk Then ErrorHandler(orderNumber)
                    ElseIf cPrice > 0 And Not includeVat Then
                        Dim cVatNumber As String = New String(" "c, 1)
                        [error] = AdkGetStr(orderRowStructKey, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_MOMS, cVatNumber, cVatNumber.Length)
                        If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                        Dim cAmountVat As Double = 0
                        [error] = AdkGetDouble(OrderHead, 70, cAmountVat)
                        If [error].lRc <> adkOk Then ErrorHandler(orderNumber)

                        vatPercent = 25
                    Else
                        vatPercent = 25
                    End If

                    Dim cPriceExVat As Double = 0
                    Dim vatAmount As Double = 0
                    Dim total As Double = 0
                    ' Field 9 is divided by the quantity to get a per-unit figure; for example,
                    ' 300 / 3 = 100. A quantity of 0 gives Infinity or NaN rather than an
                    ' exception.
                    [error] = AdkGetDouble(orderRowStructKey, 9, total)
                    If [error].lRc <> adkOk Then ErrorHandler("OrderNumber: " & orderNumber)
                    total = total / cQuantity

                    ' This uses the order head's include-VAT flag, not the row flag. For a
                    ' VAT-inclusive price, the VAT share is rate/(100+rate): 25/125 = 20%, 12/112
                    ' ≈ 10.71%, 6/106 ≈ 5.66%. For example, a price of 125 at 25% gives a VAT of
                    ' 25. Rates other than 0, 25, 12 and 6 leave vatAmount at 0.
                    If includeVat Then
                        Select Case vatPercent
                            Case 0 : vatAmount = 0
                            Case 25 : vatAmount = cPrice * 20 / 100
                            Case 12 : vatAmount = cPrice * 10.71 / 100
                            Case 6 : vatAmount = cPrice * 5.66 / 100
                        End Select
                    Else
                        ' For an exclusive price, VAT is added on top. For example, a price of 100
                        ' at 25% gives a VAT of 25, and 25 is added to the per-unit total.
                        vatAmount = cPrice * vatPercent / 100
                        total += vatAmount
                    End If

                    ' The Price column gets the price as read when the order includes VAT.
                    ' Otherwise it gets the price plus the computed VAT; for example, 100 becomes
                    ' 125.
                    If includeVat Then
                        cPriceExVat = cPrice
                    Else
                        cPriceExVat = cPrice + vatAmount
                    End If

                    If Debugger.IsAttached Then Console.WriteLine(vbTab & String.Format("ArtNr: {0} Antal: {1} Pris: {2}", cArticleNumber, cQuantity, cPrice))

                    ' If building or adding a row fails, the failure is logged as an error, that
                    ' row is skipped and the loop carries on with the next index.
                    Try
                        Dim r As DataRow = t.NewRow
                        r("OrderNumber") = orderNumber
                        r("Number") = cArticleNumber.Trim
                        r("Name") = cArticleName.Trim
                        r("Unit") = cUnit
                        r("Quantity") = cQuantity
                        r("Price") = cPriceExVat
                        r("Discount") = cDiscount
                        r("Vat") = vatAmount
                        r("Total") = total

                        t.Rows.Add(r)

                    Catch ex As Exception
                        Tools.WriteEventLog(ex.Message.ToString, EventLogEntryType.[Error], 0, 0S, "Sync Center")
                    End Try

                Next

                ' The struct is freed here and the key zeroed so that the Finally block does not
                ' free it a second time. If the loop throws, the Finally block frees it instead.
                AdkDeleteStruct(orderRowStructKey)
                orderRowStructKey = 0

                Return t
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        Finally
            If (OrderHead > 0) Then AdkDeleteStruct(OrderHead)
            If (orderRowStructKey > 0) Then AdkDeleteStruct(orderRowStructKey)
            Tools.WriteEventLog(String.Format("Hämtat {0} order från Visma Administration", rowsTotal), EventLogEntryType.Information, 0, 0S, "Sync Center")
        End Try

    End Function

    ''' <summary>
    ''' Schema filled by GetOrdersList. OrderNumber is a String column, and OrderDate is a DateTime
    ''' column that receives date text. If building the schema fails, a table named Orders with no
    ''' columns is returned.
    ''' </summary>
    Public Function CreateOrderTable() As DataTable
        Try
            Dim t As New DataTable("Orders")
            t.Columns.Add(New DataColumn("OrderNumber", GetType(String)))
            t.Columns.Add(New DataColumn("OrderDate", GetType(DateTime)))
            t.Columns.Add(New DataColumn("TotalExclVat", GetType(Double)))
            t.Columns.Add(New DataColumn("TotalInclVat", GetType(Double)))
            t.Columns.Add(New DataColumn("InclVat", GetType(Boolean)))
            t.Columns.Add(New DataColumn("Reference", GetType(String)))
            t.Columns.Add(New DataColumn("YourOrderNumber", GetType(String)))

            Return t

        Catch ex As Exception
            Return New DataTable("Orders")
        End Try
    End Function

    ''' <summary>
    ''' Schema filled by GetOrder, one row per order line. It uses the same table name, Orders, as
    ''' the order list. On failure it likewise returns a table with no columns.
    ''' </summary>
    Public Function CreateOrderRowsTable() As DataTable
        Try

            Dim t As New DataTable("Orders")
            t.Columns.Add(New DataColumn("OrderNumber", GetType(String)))
            t.Columns.Add(New DataColumn("Number", GetType(String)))
            t.Columns.Add(New DataColumn("Name", GetType(String)))
            t.Columns.Add(New DataColumn("Unit", GetType(String)))
            t.Columns.Add(New DataColumn("Price", GetType(Double)))
            t.Columns.Add(New DataColumn("Quantity", GetType(Double)))
            t.Columns.Add(New DataColumn("Discount", GetType(Double)))
            t.Columns.Add(New DataColumn("Vat", GetType(Double)))
            t.Columns.Add(New DataColumn("Total", GetType(Double)))
            Return t

        Catch ex As Exception
            Return New DataTable("Orders")
        End Try
    End Function

End Class
