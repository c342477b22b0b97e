' Moves customer data and customer invoices between BelvoDex and Visma Administration through the
' ADK wrapper. Each ADK-calling method follows one handle pattern: create a data structure with
' AdkCreateData, set or read numbered fields, call a find, add, update or navigation function,
' check the lRc code in the shared [error] field after nearly every call, and free the structure
' with AdkDeleteStruct in a Finally block. GetCustomers fills the table built by
' CreateBelvoDexCustomerTable. The customer update methods find a customer by number, add it when
' the find fails, then overwrite its fields and save them with one AdkUpdate. GetCustomers,
' AddCustomer and UpdateCustomer act only when AdkVersion is Admin500, Admin1000 or Admin2000.
Imports AdkNetWrapper
Imports BelvoDex.Core

Partial Public Class VismaAdk

    ''' <summary>
    ''' Reads customers from Visma into a new table, either all of them or only those whose
    ''' timestamp is after changedSince. Any exception is caught and logged, and the table gathered
    ''' so far is returned in every case, so a caller may get a partial table but never an
    ''' exception.
    ''' </summary>
    Public Function GetCustomers(changedSince As Date) As DataTable
        Dim dt As DataTable = CreateBelvoDexCustomerTable()

        Dim structHandle As Integer = 0
        ' Counts every record the loop visits, including ones whose row could not be added. The
        ' Finally block logs this count on every exit, even after an error.
        Dim customerCounter As Integer = 0
        Try
            ' For any other ADK version the table comes back empty, with its columns in place.
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                structHandle = Api.AdkCreateData(0)

                Dim fieldId As Integer = 0

                ' The string is converted to a Date for this comparison. Any changedSince later
                ' than that 1900 moment takes the filtered path, while Date.MinValue or any
                ' earlier date reads every customer from the first record.
                If ("1900-01-01 00:01" < changedSince) Then
                    [error] = Api.AdkSetSortOrder(structHandle, CType(220, Api.ADK_SORT_ORDER))
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' fieldId receives the number of the timestamp field on both paths, because
                    ' the loop reads each record's timestamp through it.
                    [error] = Api.AdkGetTimestampField(structHandle, fieldId)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    Dim dateLong As Integer = 0
                    ' changedSince is formatted as yyyy-MM-dd HH:mm:ss text before ADK turns it
                    ' into the integer that is set on the timestamp field as the search key.
                    [error] = Api.AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), dateLong)
                    If [error].lRc <> 0 Then ErrorHandler(changedSince)

                    [error] = Api.AdkSetDate(structHandle, fieldId, dateLong)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' A non-zero code here is taken to mean nothing matched, so the empty table is
                    ' returned at once. The Finally block still frees the handle and logs a count
                    ' of zero.
                    [error] = Api.AdkFind2(structHandle, 0)

                    If [error].lRc <> 0 Then
                        'Ingen ändring
                        Return dt
                    End If
                Else
                    [error] = Api.AdkGetTimestampField(structHandle, fieldId)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' Without a date filter, the loop starts from the first record. A failing
                    ' AdkFirst leaves lRc non-zero, so the loop body never runs.
                    [error] = Api.AdkFirst(structHandle)
                End If

                ' The loop runs while the last positioning call succeeded. Each pass reads the
                ' current record and then moves on with AdkNext.
                While [error].lRc = 0
                    customerCounter += 1
                    ' ADK string reads fill a buffer supplied by the caller. Each variable is
                    ' therefore created as spaces of the field's capacity, and that length is
                    ' passed as the maximum to read.
                    Dim customerNumber As String = New String(" "c, 16)
                    [error] = Api.AdkGetStr(structHandle, 0, customerNumber, customerNumber.Length)

                    If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                    If customerNumber.Length > 0 Then
                        Dim timestamp As Integer = 0

                        ' The timestamp is read as an integer and converted back to text so that
                        ' it can be stored in the ModifiedDateTime column.
                        [error] = Api.AdkGetDate(structHandle, fieldId, timestamp)

                        If [error].lRc <> 0 Then ErrorHandler("")

                        Dim strTimestamp As String = New String(" "c, 20)
                        [error] = Api.AdkLongToDateTime(timestamp, strTimestamp, strTimestamp.Length)

                        If [error].lRc <> 0 Then ErrorHandler(customerNumber & " " & strTimestamp)

                        ' Echoes each customer to the console only while a debugger is attached.
                        If Debugger.IsAttached Then
                            Console.WriteLine(customerNumber & " " & strTimestamp)
                        End If

                        Dim name As String = New String(" "c, 50)
                        Dim address As String = New String(" "c, 35)
                        Dim zipcode As String = New String(" "c, 12)
                        Dim city As String = New String(" "c, 24)
                        Dim phone As String = New String(" "c, 20)
                        Dim reference As String = New String(" "c, 50)
                        Dim orgNumber As String = New String(" "c, 14)
                        Dim email As String = New String(" "c, 70)
                        Dim mobile As String = New String(" "c, 20)
                        Dim notes As String = New String(" "c, 1000)

                        ' The number is read again together with the other fields of the current
                        ' record. Each failing read is reported with the customer number as
                        ' context.
                        [error] = Api.AdkGetStr(structHandle, 0, customerNumber, customerNumber.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 1, name, name.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 3, address, address.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 6, zipcode, zipcode.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 7, city, city.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 22, reference, reference.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 25, orgNumber, orgNumber.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 62, email, email.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 88, mobile, mobile.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 9, phone, phone.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        [error] = Api.AdkGetStr(structHandle, 91, notes, notes.Length)
                        If [error].lRc <> 0 Then ErrorHandler(customerNumber)

                        If customerNumber.Length > 0 Then
                            Try
                                ' If any assignment here fails, such as a timestamp text that the
                                ' Date column cannot convert, the inner Catch logs the message.
                                ' Only this customer is left out, and the loop goes on with the
                                ' next record.
                                Dim row As DataRow = dt.NewRow()

                                row("Number") = customerNumber
                                row("Name") = name
                                row("Address") = address
                                row("ZipCode") = zipcode
                                row("City") = city
                                row("CorporateNumber") = orgNumber
                                row("Reference") = reference
                                row("Mobile") = mobile
                                row("Email") = email
                                row("Notes") = notes
                                row("Phone") = phone
                                ' The text is converted on assignment, because
                                ' CreateBelvoDexCustomerTable types the ModifiedDateTime column as
                                ' Date.
                                row("ModifiedDateTime") = strTimestamp

                                dt.Rows.Add(row)
                            Catch ex As Exception
                                Tools.WriteEventLog(ex.Message.ToString, EventLogEntryType.Error, 0, 0S, "Sync Center")
                            End Try
                        End If
                    End If

                    ' Any exception raised while advancing is passed on to the outer Catch,
                    ' which logs it. Return code 79 ends the loop without being passed to
                    ' ErrorHandler.
                    Try
                        [error] = Api.AdkNext(structHandle)

                        If [error].lRc <> 0 Then
                            Select Case [error].lRc
                                Case 79
                                Case Else
                                    ' Any other non-zero code is reported with the last customer
                                    ' number. If ErrorHandler returns, the non-zero lRc still ends
                                    ' the While loop.
                                    ErrorHandler(customerNumber)
                            End Select
                        End If
                    Catch ex As Exception
                        Throw
                    End Try

                End While
            End If

            Return dt
        Catch ex As Exception
            Tools.WriteEventLog(ex.Message.ToString, EventLogEntryType.Error, 0, 0S, "Sync Center")
            Return dt
        Finally
            ' The handle is freed only if one was created. The count message is written on every
            ' exit, including the early return when nothing matched.
            If structHandle > 0 Then Api.AdkDeleteStruct(structHandle)
            Tools.WriteEventLog(String.Format("Hämtat {0} kunder från Visma Administration", customerCounter), EventLogEntryType.Information, 0, 0S, "Sync Center")
        End Try

    End Function

    ''' <summary>
    ''' Creates a customer in Visma that holds only its number. A number over 16 characters is
    ''' rejected with a logged error and False, and other ADK versions also return False. Exceptions
    ''' are rethrown, and the handle is freed in the Finally block.
    ''' </summary>
    Public Function AddCustomer(number As String) As Boolean
        Dim Handle As Integer = 0
        Try
            ' The 16-character limit matches the buffer size GetCustomers uses when reading
            ' customer numbers.
            If number.Length > 16 Then
                Tools.WriteEventLog("Kund med nr " & number & " får inte vara längre än 16 tecken i Visma Administration !", EventLogEntryType.Error, 0, 0S, "Sync Center")
                Return False
            End If

            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                Handle = Api.AdkCreateData(0)

                [error] = Api.AdkSetStr(Handle, 0, number)
                If [error].lRc <> 0 Then ErrorHandler(number)

                [error] = Api.AdkAdd(Handle)
                If [error].lRc <> 0 Then ErrorHandler(number)

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Handle > 0 Then Api.AdkDeleteStruct(Handle)
        End Try
    End Function

    ''' <summary>
    ''' Finds a customer by number and, if the find fails, adds it first. It then writes the
    ''' remaining fields and saves them with one AdkUpdate. Returns False for an empty number or an
    ''' unsupported ADK version and True otherwise, and rethrows exceptions.
    ''' </summary>
    Public Function UpdateCustomer(number As String, name As String, address As String, zipcode As String, city As String, corporateNumber As String, reference As String, mobile As String, email As String, phone As String, notes As String, Optional priceListCode As String = Nothing) As Boolean
        Dim Handle As Integer = 0
        ' All input values are joined into one text up front and passed to ErrorHandler on every
        ' failure, so any reported error shows the whole customer being written.
        Dim errorReference As String = "Nummer: " & number & vbCrLf &
            "Namn: " & name & vbCrLf &
            "Adress: " & address & vbCrLf &
            "Postnr: " & zipcode & vbCrLf &
            "Ort: " & city & vbCrLf &
            "Orgnr: " & corporateNumber & vbCrLf &
            "Referens: " & reference & vbCrLf &
            "Mobil: " & mobile & vbCrLf &
            "E-post: " & email & vbCrLf &
            "Telefon: " & phone & vbCrLf &
            "Anteckning: " & notes & vbCrLf & vbCrLf

        Try
            If number.Length = 0 Then Return False

            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                Handle = Api.AdkCreateData(0)

                ' Each value is padded, cut to the field's capacity and trimmed: a 60-character
                ' name keeps its first 50 characters, and "Anna" comes back as "Anna". The number
                ' is cut to 16 characters here instead of being rejected as in AddCustomer. Every
                ' text argument except priceListCode must not be Nothing, because calling PadRight
                ' on Nothing throws.
                [error] = Api.AdkSetStr(Handle, 0, number.PadRight(16).Substring(0, 16).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkFind2(Handle, 0)

                ' When the find fails, the number is written again and a record holding only that
                ' number is added. The same handle then carries the field writes and the
                ' AdkUpdate, so new and existing customers share one update path.
                If [error].lRc <> 0 Then
                    'Kunden finns ej så vi lägger upp den
                    [error] = Api.AdkSetStr(Handle, 0, number.PadRight(16).Substring(0, 16).Trim)
                    If [error].lRc <> 0 Then ErrorHandler(errorReference)

                    [error] = Api.AdkAdd(Handle)
                    If [error].lRc <> 0 Then ErrorHandler(errorReference)
                End If

                [error] = Api.AdkSetStr(Handle, 1, name.PadRight(50).Substring(0, 50).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkSetStr(Handle, 3, address.PadRight(35).Substring(0, 35).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkSetStr(Handle, 6, zipcode.PadRight(12).Substring(0, 12).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkSetStr(Handle, 7, city.PadRight(24).Substring(0, 24).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkSetStr(Handle, 25, corporateNumber.PadRight(14).Substring(0, 14).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkSetStr(Handle, 9, phone.PadRight(20).Substring(0, 20).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                [error] = Api.AdkSetStr(Handle, 91, notes.PadRight(1000).Substring(0, 1000).Trim)
                If [error].lRc <> 0 Then ErrorHandler(errorReference)

                ' The price list is written only when a code is given; with the default Nothing,
                ' this field is skipped.
                If Not priceListCode Is Nothing Then
                    [error] = Api.AdkSetStr(Handle, 43, priceListCode.PadRight(8).Substring(0, 8).Trim)
                    If [error].lRc <> 0 Then ErrorHandler(errorReference)
                End If

                ' An empty reference is not written either.
                If reference.Length > 0 Then
                    [error] = Api.AdkSetStr(Handle, 22, reference.PadRight(50).Substring(0, 50).Trim)
                    If [error].lRc <> 0 Then ErrorHandler(errorReference)
                End If

                [error] = Api.AdkUpdate(Handle)
                If [error].lRc <> 0 Then
                    ' Return code 1005 from AdkUpdate is ignored, and the method still returns
                    ' True. Every other non-zero code goes to ErrorHandler.
                    If [error].lRc = 1005 Then
                        ' Ignore
                    Else
                        ErrorHandler(errorReference)
                    End If
                End If

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Handle > 0 Then Api.AdkDeleteStruct(Handle)
        End Try
    End Function

    ''' <summary>
    ''' Builds the empty table that GetCustomers fills, with eleven text columns and a Date column
    ''' for ModifiedDateTime. The column names must match those used in GetCustomers, because
    ''' assigning to an unknown column name throws.
    ''' </summary>
    Shared Function CreateBelvoDexCustomerTable() As DataTable
        Try
            Dim dt As New DataTable("Article")
            dt.TableName = "Article"

            dt.Columns.Add(New DataColumn("Number", GetType(String)))
            dt.Columns.Add(New DataColumn("Name", GetType(String)))
            dt.Columns.Add(New DataColumn("Address", GetType(String)))
            dt.Columns.Add(New DataColumn("ZipCode", GetType(String)))
            dt.Columns.Add(New DataColumn("City", GetType(String)))
            dt.Columns.Add(New DataColumn("CorporateNumber", GetType(String)))
            dt.Columns.Add(New DataColumn("Reference", GetType(String)))
            dt.Columns.Add(New DataColumn("Mobile", GetType(String)))
            dt.Columns.Add(New DataColumn("Email", GetType(String)))
            dt.Columns.Add(New DataColumn("Notes", GetType(String)))
            dt.Columns.Add(New DataColumn("Phone", GetType(String)))
            dt.Columns.Add(New DataColumn("ModifiedDateTime", GetType(Date)))

            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the same find-or-add-then-update flow as UpdateCustomer, taking its values from a
    ''' Customer object. It has no version check and writes the price list code and reference
    ''' unconditionally. Sort order 0 is set before the find, the customer passed in is returned
    ''' unchanged, and any exception is rethrown.
    ''' </summary>
    Public Function UpdateCustomer2(customer As Customer) As Customer
        ' The handle is created before the Try, so the Finally block deletes it without a zero
        ' check.
        Dim Handle As Integer = Api.AdkCreateData(0)
        Try
            [error] = Api.AdkSetSortOrder(Handle, CType(0, Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then ErrorHandler("")

            ' The search key is the number as given, while a new record gets the trimmed number.
            ' The result code of this write is not checked.
            Api.AdkSetStr(Handle, 0, customer.Number)
            [error] = Api.AdkFind2(Handle, 0)

            If [error].lRc <> 0 Then
                'Kunden finns ej så vi lägger upp den
                [error] = Api.AdkSetStr(Handle, 0, customer.Number.Trim)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = Api.AdkAdd(Handle)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            [error] = Api.AdkSetStr(Handle, 1, customer.Name.PadRight(50).Substring(0, 50).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 3, customer.Address.PadRight(35).Substring(0, 35).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 6, customer.ZipCode.PadRight(12).Substring(0, 12).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 7, customer.City.PadRight(24).Substring(0, 24).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 25, customer.CorporateNumber.PadRight(14).Substring(0, 14).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 9, customer.Phone.PadRight(20).Substring(0, 20).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 91, customer.Notes.PadRight(1000).Substring(0, 1000).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 43, customer.PriceListCode)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 22, customer.Reference.PadRight(50).Substring(0, 50).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkUpdate(Handle)
            If [error].lRc <> 0 Then ErrorHandler("")

            Return customer

        Catch ex As Exception
            Throw ex
        Finally
            Api.AdkDeleteStruct(Handle)
        End Try
    End Function

    ''' <summary>
    ''' Creates a customer invoice with its rows in one call. Header fields go on an invoice handle,
    ''' each row goes into a row block created for Rows.Count + 1 rows, and the block is attached to
    ''' the header before AdkAdd. The printed and cancelled flags are then saved with AdkUpdate. The
    ''' invoice number and balance are read back into the same invoice object, which is returned.
    ''' </summary>
    Public Function CreateCustomerInvoice(invoice As CustomerInvoice) As CustomerInvoice
        Dim Handle As Integer = Api.AdkCreateData(Api.ADK_TABLES.ADK_TABLE_FAKTURA)
        ' The row block holds one more slot than there are rows; the loop fills only indices 0 to
        ' Rows.Count - 1.
        Dim InvoiceRowHandle As Integer = Api.AdkCreateDataRow(Api.ADK_TABLES.ADK_TABLE_FAKTURARAD, invoice.Rows.Count + 1)

        Try
            ' The header carries the customer number. The dates, reference, remark, name and
            ' contract fields below are written only when their values are non-empty.
            [error] = Api.AdkSetStr(Handle, 14, invoice.Customer.Number)
            If [error].lRc <> 0 Then ErrorHandler("")

            Dim value As String = ""
            Dim longValue As Integer = 0

            ' Each date is formatted as yyyy-MM-dd, converted by AdkDateToLong into the integer
            ' ADK takes, and set on its own header field. longValue is reused for all three dates.
            If invoice.InvoiceDate.ToString.Length > 0 Then
                value = String.Format("{0:yyyy-MM-dd}", invoice.InvoiceDate)
                [error] = Api.AdkDateToLong(value, longValue)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkSetDate(Handle, 8, longValue)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            If invoice.DeliverDate.Length > 0 Then
                value = String.Format("{0:yyyy-MM-dd}", invoice.DeliverDate)
                [error] = Api.AdkDateToLong(value, longValue)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkSetDate(Handle, 118, longValue)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            If invoice.DueDate.Length > 0 Then
                value = String.Format("{0:yyyy-MM-dd}", invoice.DueDate)
                [error] = Api.AdkDateToLong(value, longValue)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = Api.AdkSetDate(Handle, 9, longValue)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If


            If invoice.Customer.Reference.Length > 0 Then
                [error] = Api.AdkSetStr(Handle, 27, invoice.Customer.Reference)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            If invoice.LocalRemark.Length > 0 Then
                [error] = Api.AdkSetStr(Handle, 105, invoice.LocalRemark)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            If invoice.CustomerChangedNameOnInvoice.Length > 0 Then
                [error] = Api.AdkSetStr(Handle, 15, invoice.CustomerChangedNameOnInvoice)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            If invoice.ContractNumber.Length > 0 Then
                [error] = Api.AdkSetStr(Handle, 116, invoice.ContractNumber)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            Dim irh As Integer = 0
            Dim rowCounter As Integer = 0
            ' irh is the handle of row i inside the row block, so every field write below lands on
            ' that row.
            For i As Integer = 0 To invoice.Rows.Count - 1
                irh = Api.AdkGetDataRow(InvoiceRowHandle, i)
                ' Rows of type "T" get their type and Amount written to fields 19 and 9, while
                ' other rows get article number, quantity and price. Both kinds then get text and,
                ' when present, discount, account and VAT code.
                If invoice.Rows(i).Type = "T" Then
                    'Textrad
                    [error] = Api.AdkSetStr(irh, 19, invoice.Rows(i).Type)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    [error] = Api.AdkSetDouble(irh, 9, invoice.Rows(i).Amount)
                    If [error].lRc <> 0 Then ErrorHandler("")
                Else
                    [error] = Api.AdkSetStr(irh, 0, invoice.Rows(i).ArticleNumber)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' For Admin1000 and Admin2000, the quantity is written to field 3 as well as
                    ' field 2.
                    If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                        'Visma 2007 needs this field set
                        [error] = Api.AdkSetDouble(irh, 3, invoice.Rows(i).Quantity)
                        If [error].lRc <> 0 Then ErrorHandler("")
                    End If

                    [error] = Api.AdkSetDouble(irh, 2, invoice.Rows(i).Quantity)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' The amount is rounded through text to four or two decimals, depending on
                    ' HasFourDecimals: 12.34567 becomes 12.3457 or 12.35. Formatting and CDbl both
                    ' use the current culture, so the decimal separator round-trips.
                    Dim price As Double = 0.0
                    If HasFourDecimals Then
                        price = CDbl(CStr((String.Format("{0:0.0000}", invoice.Rows(i).Amount))))
                    Else
                        price = CDbl(CStr((String.Format("{0:0.00}", invoice.Rows(i).Amount))))
                    End If

                    [error] = Api.AdkSetDouble(irh, 5, price)
                    If [error].lRc <> 0 Then ErrorHandler(invoice.Rows(i).ArticleNumber)
                End If

                [error] = Api.AdkSetStr(irh, 14, invoice.Rows(i).Text)
                If [error].lRc <> 0 Then ErrorHandler("")

                ' A zero discount is not written.
                If invoice.Rows(i).Discount <> 0 Then
                    [error] = Api.AdkSetDouble(irh, 7, invoice.Rows(i).Discount)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                ' Before an account is set on a row, it is looked up. If it is missing, it is
                ' created through AddAccount with an empty second argument.
                If invoice.Rows(i).Account.ToString.Length > 0 Then
                    'Kontroll så att kontot finns
                    If Not CheckIfAccountExists(invoice.Rows(i).Account) Then
                        AddAccount(invoice.Rows(i).Account, "")
                    End If

                    [error] = Api.AdkSetStr(irh, 11, invoice.Rows(i).Account)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                If invoice.Rows(i).VatCode.ToString.Length > 0 Then

                    [error] = Api.AdkSetStr(irh, 16, invoice.Rows(i).VatCode)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                ' rowCounter ends equal to Rows.Count and is written to the header as the row
                ' count.
                rowCounter += 1

            Next

            ' The row block is attached only after every row is filled. Field 104 then receives
            ' the row count, which is one less than the block's size.
            [error] = Api.AdkSetData(Handle, 103, InvoiceRowHandle)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetDouble(Handle, 104, rowCounter)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkAdd(Handle)
            ' If AdkAdd fails and ErrorHandler returns, the invoice comes back without a number or
            ' balance, and the flags below are not set. With a debugger attached, execution breaks
            ' here first.
            If [error].lRc <> 0 Then
                ErrorHandler("")

                If Debugger.IsAttached Then Debugger.Break()

                Return invoice
            End If

            ' The flags are set only when true, so IIf yields 1 here. They are written after
            ' AdkAdd and saved by the AdkUpdate that follows.
            If invoice.IsPrinted Then
                [error] = Api.AdkSetBool(Handle, 6, CInt(IIf(invoice.IsPrinted, 1, 0)))
                If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_DOCUMENT_PRINTED")
            End If

            'Cancelled
            If invoice.Cancelled Then
                [error] = Api.AdkSetBool(Handle, 7, CInt(IIf(invoice.Cancelled, 1, 0)))
                If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_DOCUMENT_CANCELLED")
            End If

            [error] = Api.AdkUpdate(Handle)
            If [error].lRc <> 0 Then ErrorHandler("")

            Dim balance As Double = 0.0
            ' Balance and invoice number are read from the same handle only after the update, and
            ' copied into the invoice before it is returned.
            [error] = Api.AdkGetDouble(Handle, 96, balance)
            If [error].lRc <> 0 Then ErrorHandler("")

            Dim customerInvoiceNumber As Double = 0.0
            [error] = Api.AdkGetDouble(Handle, 0, customerInvoiceNumber)
            If [error].lRc <> 0 Then ErrorHandler("")

            invoice.Balance = balance
            invoice.Number = customerInvoiceNumber

            Return invoice
        Catch ex As Exception
            Throw ex
        Finally
            ' Both handles are freed whether the method returns or throws.
            If Handle > 0 Then Api.AdkDeleteStruct(Handle)
            If InvoiceRowHandle > 0 Then Api.AdkDeleteStruct(InvoiceRowHandle)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same find-or-add-then-update flow as UpdateCustomer2, but takes its values from
    ''' JobTransportCustomer instead of a parameter and writes its PriceList as the price list code.
    ''' Returns True on completion and rethrows any exception.
    ''' </summary>
    Public Function JobTransportUpdateCustomer() As Boolean

        Dim Handle As Integer = Api.AdkCreateData(0)
        Try
            [error] = Api.AdkSetSortOrder(Handle, CType(0, Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then ErrorHandler("")

            ' As in UpdateCustomer2, the search uses the number as given, a new record gets the
            ' trimmed number, and this write's result code is not checked.
            Api.AdkSetStr(Handle, 0, JobTransportCustomer.Number)
            [error] = Api.AdkFind2(Handle, 0)

            If [error].lRc <> 0 Then
                'Kunden finns ej så vi lägger upp den
                [error] = Api.AdkSetStr(Handle, 0, JobTransportCustomer.Number.Trim)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = Api.AdkAdd(Handle)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            [error] = Api.AdkSetStr(Handle, 1, JobTransportCustomer.Name.PadRight(50).Substring(0, 50).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 3, JobTransportCustomer.Address.PadRight(35).Substring(0, 35).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 6, JobTransportCustomer.ZipCode.PadRight(12).Substring(0, 12).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 7, JobTransportCustomer.City.PadRight(24).Substring(0, 24).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 25, JobTransportCustomer.CorporateNumber.PadRight(14).Substring(0, 14).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 9, JobTransportCustomer.Phone.PadRight(20).Substring(0, 20).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 91, JobTransportCustomer.Notes.PadRight(1000).Substring(0, 1000).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 43, JobTransportCustomer.PriceList)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkSetStr(Handle, 22, JobTransportCustomer.Reference.PadRight(50).Substring(0, 50).Trim)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = Api.AdkUpdate(Handle)
            If [error].lRc <> 0 Then ErrorHandler("")

            Return True

        Catch ex As Exception
            Throw ex
        Finally
            Api.AdkDeleteStruct(Handle)
        End Try
    End Function

End Class
