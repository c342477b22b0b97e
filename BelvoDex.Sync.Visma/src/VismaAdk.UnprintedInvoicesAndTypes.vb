' Collects invoices from the Adk invoice table, filtered on the invoice's printed flag and on
' whether its customer number resolves through GetCustomer, and copies header fields, customer
' contact data and invoice rows into Invoice objects; the rest of the file holds plain data types
' used by the sync code. GetInvoicesNotPrinted opens one invoice struct and walks it from AdkFirst
' through AdkNext until a nonzero return code. For each invoice it keeps, it opens a row struct,
' fills it once per row index and frees it afterwards. Every Adk call reports through [error],
' whose lRc is checked right after the call and passed to ErrorHandler when nonzero.
Imports AdkNetWrapper
Imports BelvoDex.Sync

Partial Public Class VismaAdk

    ''' <summary>
    ''' None is an alias of Invoice, so both have the value 0, compare equal and cannot be told
    ''' apart.
    ''' </summary>
    Public Enum InvoiceCustomerNames
        Invoice
        CashreportDefault
        CashreportByDate
        None = Invoice
    End Enum

    ' The Core.GetRegistryValue and Core.WriteEventLog calls are those of BelvoDex.Core.Tools.
    Private Class Core : Inherits BelvoDex.Core.Tools : End Class

    Public Delegate Sub GetInventoryArticleEventHandler(ByVal article As InventoryArticle)

    ''' <summary>
    ''' Row-added handlers receive only a running count, not the row itself.
    ''' </summary>
    Public Delegate Sub InvoiceRowAddedEventHandler(ByVal count As Integer)

    Public Delegate Sub OrderRowAddedEventHandler(ByVal count As Integer)


    ''' <summary>
    ''' Values run from Unknown = 0 to Admin200 = 5; Version18 is an alias of Admin500 (3), so the
    ''' two cannot be told apart.
    ''' </summary>
    Public Enum Version
        Unknown
        Admin2000
        Admin1000
        Admin500
        Forening
        Admin200
        Version18 = Admin500
    End Enum


    ''' <summary>
    ''' Returns an empty list when the table has no records or none pass the filters; otherwise
    ''' invoices appear in the order the sort set below produces.
    ''' </summary>
    Public Function GetInvoicesNotPrinted() As List(Of Invoice)
        ' struct is a handle for the whole walk and is released in Finally only when it is
        ' positive.
        Dim struct As Integer = Api.AdkCreateData(Api.ADK_TABLES.ADK_TABLE_FAKTURA)
        Dim paramStruct As Integer = 0
        Dim o As New List(Of Invoice)

        Try
            ' The sort order is passed as the raw value 69 cast to the enum, and it fixes the
            ' order of the returned list.
            [error] = Api.AdkSetSortOrder(struct, CType(69, Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then
                ErrorHandler("när vi satte sorteringsordning efter att fakturan skapats")
            End If

            Dim ListType As Integer = 0
            [error] = Api.AdkFind2(struct, ListType)

            ' AdkFirst positions on the first record; its return code alone decides whether the
            ' loop runs, so an empty table skips straight to Return.
            [error] = Api.AdkFirst(struct)
            Do While [error].lRc = 0 '0=ok 79=eof

                Dim invoicePrinted As Long = Nothing
                [error] = Api.AdkGetBool(struct, 6, invoicePrinted)
                If [error].lRc <> 0 Then ErrorHandler("")

                If Not invoicePrinted Then

                    ' Each string read uses a buffer prefilled with spaces, and the buffer's
                    ' length is passed as the room the API may write into, so widths such as 16
                    ' here or 30 for the OCR field cap what can be read.
                    Dim customerNumber As String = New String(" ", 16)
                    [error] = Api.AdkGetStr(struct, 14, customerNumber, customerNumber.Length)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' When GetCustomer yields Nothing, the invoice is skipped entirely rather than
                    ' added with blank contact data.
                    Dim customer As Customer = GetCustomer(customerNumber)

                    If Not customer Is Nothing Then

                        Dim invoice As New Invoice
                        invoice.CustomerNumber = customerNumber

                        invoice.CustomerEmail = customer.Email
                        invoice.CustomerPhone = customer.Phone
                        invoice.CustomerMobile = customer.Mobile

                        Dim invoiceNumber As Double = Nothing
                        [error] = Api.AdkGetDouble(struct, 0, invoiceNumber)
                        If [error].lRc <> 0 Then ErrorHandler("när fakturanumret hämtades")
                        invoice.Number = invoiceNumber

                        ' OCR
                        Dim ocr As String = New String(" ", 30)
                        [error] = Api.AdkGetStr(struct, 112, ocr, ocr.Length)
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när ocr nummer hämtades på fakturan.", ""))
                        invoice.OcrNumber = ocr

                        ' Dates arrive as Long values and are turned into text by AdkLongToDate in
                        ' a 20-character buffer; tmpDate is reused for the due date below.
                        Dim tmpDate As Long = Nothing
                        [error] = Api.AdkGetDate(struct, 8, tmpDate)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        Dim parsedDateStr As String = New String(" ", 20)
                        [error] = Api.AdkLongToDate(tmpDate, parsedDateStr, parsedDateStr.Length)
                        If ([error].lRc <> 0) Then ErrorHandler("")
                        invoice.Date = parsedDateStr

                        [error] = Api.AdkGetDate(struct, 9, tmpDate)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        parsedDateStr = New String(" ", 20)
                        [error] = Api.AdkLongToDate(tmpDate, parsedDateStr, parsedDateStr.Length)
                        If ([error].lRc <> 0) Then ErrorHandler("")
                        invoice.DueDate = parsedDateStr

                        Dim customerName As String = New String(" ", 50)
                        [error] = Api.AdkGetStr(struct, 15, customerName, customerName.Length)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        invoice.CustomerName = customerName

                        Dim customerAddress As String = New String(" ", 35)
                        [error] = Api.AdkGetStr(struct, 16, customerAddress, customerAddress.Length)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        invoice.CustomerAddress = customerAddress

                        Dim customerPostalCode As String = New String(" ", 12)
                        [error] = Api.AdkGetStr(struct, 18, customerPostalCode, customerPostalCode.Length)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        invoice.CustomerPostalCode = customerPostalCode

                        Dim customerPostalCity As String = New String(" ", 24)
                        [error] = Api.AdkGetStr(struct, 19, customerPostalCity, customerPostalCity.Length)
                        If [error].lRc <> 0 Then ErrorHandler("")
                        invoice.CustomerPostalCity = customerPostalCity

                        Dim contactPerson As String = New String(" ", 50)
                        [error] = Api.AdkGetStr(struct, 27, contactPerson, contactPerson.Length)
                        If ([error].lRc <> 0) Then ErrorHandler("")
                        invoice.ContactName = contactPerson

                        Dim invoiceTotal As Double = Nothing
                        [error] = Api.AdkGetDouble(struct, 61, invoiceTotal)
                        If ([error].lRc <> 0) Then ErrorHandler("")
                        invoice.Total = invoiceTotal

                        Dim invoiceVat As Double = Nothing
                        [error] = Api.AdkGetDouble(struct, 99, invoiceVat)
                        If ([error].lRc <> 0) Then ErrorHandler("")
                        invoice.Vat = invoiceVat

                        Dim invoiceRounding As Double = Nothing
                        [error] = Api.AdkGetDouble(struct, 60, invoiceRounding)
                        If ([error].lRc <> 0) Then ErrorHandler("")
                        invoice.Rounding = invoiceRounding

                        Dim localRemark As String = New String(" ", 120)
                        [error] = Api.AdkGetStr(struct, 105, localRemark, localRemark.Length)
                        If ([error].lRc <> 0) Then
                            ErrorHandler(String.Format("när kommentar hämtades på fakturan {0}.", invoice.Number))
                        End If
                        invoice.LocalRemark = localRemark

                        ' The row count comes back as a Double. The For bound converts
                        ' invoiceRowCount - 1 to Integer, so 0 rows gives a bound of -1 and no
                        ' reads, while 3 rows gives i = 0, 1, 2.
                        Dim invoiceRowCount As Double = Nothing
                        [error] = Api.AdkGetDouble(struct, 104, invoiceRowCount)
                        If ([error].lRc <> 0) Then ErrorHandler("")

                        ' One row struct is created per invoice and refilled by AdkGetData for
                        ' each index, then deleted once all rows are read.
                        paramStruct = Api.AdkCreateData(Api.ADK_TABLES.ADK_TABLE_FAKTURARAD)
                        Dim rowCount As Integer = 0

                        For i As Integer = 0 To invoiceRowCount - 1
                            rowCount += 1
                            Dim row As New InvoiceLine

                            ' Copies row i of the current invoice into paramStruct through field
                            ' 103 of the invoice struct.
                            [error] = Api.AdkGetData(struct, 103, i, paramStruct)
                            If ([error].lRc <> 0) Then ErrorHandler("")

                            Dim description As String = New String(" ", 60)
                            [error] = Api.AdkGetStr(paramStruct, 14, description, description.Length)
                            If ([error].lRc <> 0) Then ErrorHandler("")
                            row.Description = description

                            Dim quantity As Double = Nothing
                            [error] = Api.AdkGetDouble(paramStruct, 2, quantity)
                            If ([error].lRc <> 0) Then ErrorHandler("")
                            row.Quantity = quantity

                            Dim price As Double = Nothing
                            [error] = Api.AdkGetDouble(paramStruct, 9, price)
                            If ([error].lRc <> 0) Then ErrorHandler("")
                            row.Price = price

                            invoice.Lines.Add(row)
                        Next

                        Api.AdkDeleteStruct(paramStruct)

                        o.Add(invoice)
                    End If
                End If


                ' Code 79 marks end of data and is not reported, but it still ends the Do While,
                ' which continues only on 0. Any other nonzero code goes to ErrorHandler and, if
                ' that returns, also ends the loop.
                Try
                    [error] = Api.AdkNext(struct)
                    If [error].lRc <> 0 Then
                        Select Case [error].lRc
                            Case 79
                            Case Else : ErrorHandler("")
                        End Select
                    End If
                Catch ex As Exception
                    Throw
                End Try
            Loop

            Return o
        Catch ex As Exception
            Throw ex
        Finally
            ' Only a positive handle is deleted here; the row struct is freed inside the loop
            ' instead.
            If struct > 0 Then
                Api.AdkDeleteStruct(struct)
            End If
        End Try
    End Function

End Class

''' <summary>
''' Strings start empty and dates start at DateTime.MinValue, so no field of a new instance is
''' Nothing.
''' </summary>
Public Class InventoryArticle
    Public Number As String = ""
    Public Name As String = ""
    Public Group As String = ""

    Public PlaceInStock As String = ""

    Public UnitCode As String = ""
    Public Quantity As Double = 0.0
    Public InvDate As DateTime = DateTime.MinValue
    Public QuantityInStock As Double = 0.0
    Public Difference As Double = 0.0
    Public LastInvDate As DateTime = DateTime.MinValue
    Public LastDifference As Double = 0.0
    Public AccumulatedDifference As Double = 0.0
    Public IsInventoried As Boolean = False
    Public Barcode As String = ""

End Class

''' <summary>
''' CustomerName has no initializer, unlike the other strings, so it is Nothing until assigned.
''' </summary>
Public Class VismaInvoice
    Public Number As Double = 0
    Public InvoiceDate As String = ""
    Public DueDate As String = ""
    Public CustomerName As String
    Public Total As Double = 0
    Public Balance As Double = 0
End Class

Public Class CustomerInvoice
    Public Number As Double = 0
    Public InvoiceDate As String = ""
    Public DueDate As String = ""
    Public DeliverDate As String = ""
    Public Total As Double = 0
    Public Balance As Double = 0
    Public LocalRemark As String = ""
    Public IsPrinted As Boolean = False
    Public Cancelled As Boolean = False
    Public Customer As Customer = Nothing
    Public CustomerChangedNameOnInvoice As String = ""
    Public ContractNumber As String = ""


    ''' <summary>
    ''' Rows has no initializer and stays Nothing until a list is assigned, so it must be created
    ''' before rows are added.
    ''' </summary>
    Public Rows As List(Of CustomerInvoiceRows)

End Class

Public Class CustomerInvoiceRows
    Public ArticleNumber As String = ""
    Public Type As String = ""
    Public Text As String = ""
    Public Quantity As Double = 0
    Public Discount As Double = 0
    Public Amount As Double = 0
    Public Account As String = ""
    Public VatCode As String = ""

End Class

Public Class Customer

#Region "Properties"

    Public Property Number As String = ""
    Public Property Name As String = ""
    Public Property Address As String = ""
    Public Property ZipCode As String = ""
    Public Property City As String = ""
    Public Property Country As String = ""
    Public Property CorporateNumber As String = ""
    Public Property PriceListCode As String = ""
    Public Property Reference As String = ""
    Public Property Phone As String = ""
    Public Property Mobile As String = ""
    Public Property Email As String = ""
    Public Property Notes As String = ""
    ''' <summary>
    ''' Every string property defaults to empty, and Active starts True, so a new Customer counts as
    ''' active until set otherwise.
    ''' </summary>
    Public Property Active As Boolean = True

#End Region

End Class


Public Class Price

#Region "Properties"

    Public Property Number As String = ""
    ''' <summary>
    ''' The property shares the class name, so an amount is reached as Price.Price on an instance.
    ''' </summary>
    Public Property Price As Decimal = 0

#End Region

End Class

Public Class ArticleGroup


#Region "Properties"

    Public Property Number As String = ""
    Public Property Name As String = ""

#End Region

End Class

Public Class Article

#Region "Property"

    Public Property Active As Boolean = True
    Public Property Number As String = ""
    Public Property Name As String = ""
    Public Property Unit As String = ""
    Public Property StockQuantity As Decimal = 0
    Public Property PurchasePrice As Decimal = 0
    Public Property PriceExclVat As Decimal = 0
    Public Property PriceInclVat As Decimal = 0
    Public Property BarCode As String = ""
    ''' <summary>
    ''' Each Article gets its own new ArticleGroup, so Group is never Nothing on a fresh instance
    ''' and no two articles share a group by default.
    ''' </summary>
    Public Property Group As ArticleGroup = New ArticleGroup
    ''' <summary>
    ''' VAT defaults to 25 percent when not set.
    ''' </summary>
    Public Property VatPercent As Decimal = 25
    Public Property PlaceInStock As String = ""
    ''' <summary>
    ''' DateTime.Now is evaluated once per instance at construction, so an unset value holds the
    ''' creation time rather than a real modification time.
    ''' </summary>
    Public Property ModifiedDateTime As DateTime = DateTime.Now

#End Region


End Class
