' Reads and writes Visma Admin records through the ADK wrapper: article prices filtered by one
' price list, customers (single lookup, create-or-update, and a changed-since listing), payment
' terms, and one customer's orders. Each method creates a data struct handle with AdkCreateData
' and may set a sort order and key fields. It then positions with AdkFind2, AdkFindEx or AdkFirst,
' reads fields into fixed-width space-filled buffers, steps with AdkNext, and releases the handle
' with AdkDeleteStruct in Finally. Every ADK result goes into the shared [error] field, whose lRc
' drives both the ErrorHandler calls and the loop conditions, so each call overwrites the previous
' result. Most methods act only when AdkVersion is Admin500, Admin1000 or Admin2000;
' GetPaywayAsList has no such check.
Option Explicit On

Partial Public Class VismaAdk

#Region "Public functions"


    ''' <summary>
    ''' Get prices from Article price list in Visma Admin
    ''' </summary>
    ''' <param name="changedSince">DateTime for oldest configured timestamp for article prices</param>
    ''' <param name="priceListCode">Visma pricelist code</param>
    ''' <returns>List of ArticlePrice</returns>
    ''' <remarks></remarks>
    Public Function GetPricesAsListOfArticlePrice(ByVal changedSince As DateTime, ByVal priceListCode As String) As List(Of ArticlePrice)
        ' The handle starts at 0 so the Finally can tell whether a struct was ever created; it is
        ' deleted only when positive, and the other methods use the same rule.
        Dim pArticel As Integer = 0
        Dim iCount As Integer = 0
        Dim TimeStampField As Integer
        ' The list is created before the Try, so every exit path, the Catch included, returns a
        ' list, and it is empty when nothing matched or the version check fails.
        Dim priceList As List(Of ArticlePrice) = New List(Of ArticlePrice)

        Try
            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then
                ' The sales price list is looked up once, before the walk, and that same object is
                ' attached to every ArticlePrice built below.
                Dim salesPricelist As Pricelist = Me.GetSalesPricelist(priceListCode)
                pArticel = AdkNetWrapper.Api.AdkCreateData(37)
                '* Set order
                [error] = AdkNetWrapper.Api.AdkSetSortOrder(pArticel, CType(220, AdkNetWrapper.Api.ADK_SORT_ORDER))
                If [error].lRc Then ErrorHandler("när vi satte sorteringsordning för TimeStamp i GetPricesAsListOfArticlePrice")

                ' The string literal is converted to a Date for this comparison. A default
                ' DateTime value (MinValue) therefore takes the Else branch and walks from the
                ' first record, while any later moment goes through the timestamp search.
                If changedSince > "1900-01-01 00:01" Then
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(pArticel, TimeStampField)
                    If [error].lRc Then ErrorHandler("när vi hämtade fältet för TimeStamp för " + changedSince.ToString)

                    Dim dateAsInteger As Integer = 0
                    ' The date is formatted to a fixed year-month-day and 24-hour pattern, so
                    ' AdkDateTimeToLong gets the same text whatever the current culture is. The
                    ' integer it fills is what AdkSetDate takes for the timestamp field.
                    [error] = AdkNetWrapper.Api.AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), dateAsInteger)
                    If [error].lRc Then ErrorHandler(String.Format("när vi konverterade datum {0} till integer", changedSince))

                    [error] = AdkNetWrapper.Api.AdkSetDate(pArticel, TimeStampField, dateAsInteger)
                    If [error].lRc Then ErrorHandler(String.Format("när vi använde {0} för datum {1} ", dateAsInteger, changedSince))

                    ' A nonzero result means the timestamp search found nothing, and the
                    ' still-empty list is returned at once without entering the loop.
                    [error] = AdkNetWrapper.Api.AdkFind2(pArticel, 0)
                    If [error].lRc Then
                        Return priceList
                    End If
                Else
                    ' No date key is set in this branch, so AdkFirst starts at the first record in
                    ' the sort order set above.
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(pArticel, TimeStampField)
                    If [error].lRc Then ErrorHandler("när vi hämtade fältet för TimeStamp för " + changedSince.ToString)
                    [error] = AdkNetWrapper.Api.AdkFirst(pArticel)
                    If [error].lRc Then ErrorHandler(String.Format("när vi sökte första posten för priser för {0}", changedSince))
                End If

                ' The field reads inside the loop also write [error], but AdkNext at the bottom
                ' overwrites it, so only the advance decides whether another pass runs.
                Do While [error].lRc = 0
                    iCount = iCount + 1

                    ' The buffer is pre-filled with 8 spaces because AdkGetStr writes into a
                    ' string of the length passed. The comparison below is exact, with no Trim, so
                    ' the caller's priceListCode must equal the buffer as the ADK leaves it.
                    Dim pricelistCodeFromPrice As String = New String(" "c, 8)
                    [error] = AdkNetWrapper.Api.AdkGetStr(pArticel, 0, pricelistCodeFromPrice, pricelistCodeFromPrice.Length)
                    If [error].lRc Then ErrorHandler(String.Format("när vi hämtade prislista {0} för priser", priceListCode))
                    ' Records of other price lists are still visited by the walk but skipped
                    ' without reading their article number.
                    If pricelistCodeFromPrice = priceListCode Then
                        Dim Artno As String = New String(" "c, 16)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pArticel, 1, Artno, Artno.Length)
                        If [error].lRc Then ErrorHandler(String.Format("när vi hämtade artikelnummer i prislista {0}", changedSince))

                        ' GetArticlePriceAsArticlePrice gets only the article number and the sales
                        ' price list and returns the entry that is added. Each matching record
                        ' yields one entry, so a record matched twice produces two entries;
                        ' nothing is merged.
                        Dim newPrice = GetArticlePriceAsArticlePrice(New ArticlePrice() With {.ArticleNumber = Artno, .Pricelist = salesPricelist})
                        priceList.Add(newPrice)
                    End If

                    ' Any exception raised while advancing is logged here. [error] then keeps
                    ' its nonzero code, so the loop ends and the prices collected so far are
                    ' returned.
                    Try
                        [error] = AdkNetWrapper.Api.AdkNext(pArticel)
                        If [error].lRc Then
                            ' Result 79 falls through with no action, and because it is nonzero
                            ' the Do While then exits, so this code ends the walk quietly. Any
                            ' other nonzero code is passed to ErrorHandler first.
                            Select Case [error].lRc
                                Case 79
                                Case Else
                                    ErrorHandler("")
                            End Select
                        End If
                    Catch ex As Exception
                        Logg(ex.Message.ToString, EventLogEntryType.Error)
                    End Try
                Loop
            End If

            Return priceList
        Catch ex As Exception
            ' An exception raised outside the inner advance block is logged, and the prices
            ' collected up to that point are returned, so the caller gets a partial list instead
            ' of an exception.
            Logg(ex.Message.ToString, EventLogEntryType.Error)
            Return priceList
        Finally
            ' Runs on every exit, the early Return included, so the struct is released once per
            ' call.
            If pArticel > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pArticel)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets customer in Visma Admin
    ''' </summary>
    ''' <param name="number">Customer number</param>
    ''' <returns>Customer</returns>
    ''' <remarks></remarks>
    Public Function GetCustomer(ByVal number As String) As Customer
        Dim pCustomer As Integer = 0
        Try
            'create an instance of the Customer object with the defualt sort order.
            pCustomer = AdkNetWrapper.Api.AdkCreateData(0)
            ' The sort order is set before the number is written as the search key, so AdkFind2
            ' searches in that order.
            [error] = AdkNetWrapper.Api.AdkSetSortOrder(pCustomer, CType(0, AdkNetWrapper.Api.ADK_SORT_ORDER))
            If [error].lRc Then ErrorHandler("")

            'set the customer no for the search expression.
            [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 0, number)
            If [error].lRc Then ErrorHandler("")

            'ok, the Customer object is set up, now we try to find it in the database
            [error] = AdkNetWrapper.Api.AdkFind2(pCustomer, 0)
            ' Any nonzero AdkFind2 result, not found included, returns Nothing, so callers must
            ' check for Nothing rather than expect an exception.
            If [error].lRc Then Return Nothing

            ' GetCustomerData reads from the positioned handle before the Finally deletes it, so
            ' the Customer is fully built while the struct is still valid.
            Return Me.GetCustomerData(pCustomer)
        Catch ex As Exception
            ' The exception is rethrown to the caller after the Finally has released the handle.
            Throw ex

        Finally
            If pCustomer > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pCustomer)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Update or create customer in Visma Admin
    ''' </summary>
    ''' <param name="customer">New version of customer</param>
    ''' <returns>True if successfull</returns>
    ''' <remarks></remarks>
    Public Function UpdateCustomer(ByVal customer As Customer) As Boolean
        Dim pCustomer As Integer = 0
        Try
            ' For other ADK versions nothing is written and False is returned. True is returned
            ' whenever this block runs to its end, whatever nonzero codes ErrorHandler handled
            ' without raising.
            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then

                pCustomer = AdkNetWrapper.Api.AdkCreateData(0)

                ' Each string is padded and cut to a fixed width, then trimmed, so it never
                ' exceeds the ADK field size. For example, a 20-character number keeps its first
                ' 16 characters, while "K12" pads to 16 and trims back to "K12". Every Customer
                ' string property used here must be non-Nothing, because PadRight on Nothing
                ' throws a NullReferenceException.
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 0, customer.Number.PadRight(16).Substring(0, 16).Trim)
                If [error].lRc Then ErrorHandler("")

                ' The lookup by number decides between editing the found record and adding a new
                ' one.
                [error] = AdkNetWrapper.Api.AdkFind2(pCustomer, 0)
                If [error].lRc Then
                    'Create if not found
                    [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 0, customer.Number.PadRight(16).Substring(0, 16).Trim)
                    If [error].lRc Then ErrorHandler("")
                    ' After AdkAdd the same handle serves the field writes and the AdkUpdate
                    ' below. A new customer is therefore added with only its number and then
                    ' filled in.
                    [error] = AdkNetWrapper.Api.AdkAdd(pCustomer)
                    If [error].lRc Then ErrorHandler("")
                End If

                'lägg till data
                '* Name *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 1, customer.Name.PadRight(50).Substring(0, 50).Trim)
                If [error].lRc Then ErrorHandler("")
                '* Adress *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 3, customer.Address.PadRight(35).Substring(0, 35).Trim)
                If [error].lRc Then ErrorHandler("")

                '* Postnr *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 6, customer.ZipCode.PadRight(12).Substring(0, 12).Trim)
                If [error].lRc Then ErrorHandler("")

                '* orten *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 7, customer.City.PadRight(24).Substring(0, 24).Trim)
                If [error].lRc Then ErrorHandler("")

                '* Corporate number *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 25, customer.CorporateNumber.PadRight(14).Substring(0, 14).Trim)
                If [error].lRc Then ErrorHandler("")

                '* Phone *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 9, customer.Phone.PadRight(20).Substring(0, 20).Trim)
                If [error].lRc Then ErrorHandler("")

                '* note *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 91, customer.Notes.PadRight(1000).Substring(0, 1000).Trim)
                If [error].lRc Then ErrorHandler("")

                '* Email *
                [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 62, customer.Email.PadRight(70).Substring(0, 70).Trim)
                If [error].lRc Then ErrorHandler("")

                '* Prislista
                If customer.PriceListCode.Length > 0 Then
                    [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 43, customer.PriceListCode.PadRight(8).Substring(0, 8).Trim)
                    If [error].lRc Then ErrorHandler("")
                End If
                '* Reference
                If customer.Reference.Length > 0 Then
                    [error] = AdkNetWrapper.Api.AdkSetStr(pCustomer, 22, customer.Reference.PadRight(50).Substring(0, 50).Trim)
                    If [error].lRc Then ErrorHandler("")
                End If

                ' All field writes above are committed together by this single AdkUpdate, for
                ' found and newly added customers alike.
                [error] = AdkNetWrapper.Api.AdkUpdate(pCustomer)
                If [error].lRc Then
                    If Not [error].lRc = 1005 Then 'Skip "Updated without changes"
                        ErrorHandler("när kunden uppdaterades i Visma.")
                    End If
                End If
                Return True
            End If
            Return False
        Catch ex As Exception
            ' The exception is rethrown after the Finally releases the handle.
            Throw ex
        Finally
            If pCustomer > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pCustomer)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Get customers in Visma Admin
    ''' </summary>
    ''' <param name="changedSince">DateTime for oldest configured timestamp for modifier</param>
    ''' <returns>All customers</returns>
    ''' <remarks></remarks>
    Public Function GetCustomersAsList(ByVal changedSince As DateTime) As List(Of Customer)
        Dim pCustomer As Integer = 0
        Dim customerList As List(Of Customer) = New List(Of Customer)

        Try
            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then
                'create an instance of the Customer object.
                pCustomer = AdkNetWrapper.Api.AdkCreateData(0)
                Dim TimeStampField As Integer = 0

                ' Unlike the price walk, the sort order is set only in the timestamp branch here;
                ' the Else branch keeps the order the struct was created with.
                If changedSince > "1900-01-01 00:01" Then
                    [error] = AdkNetWrapper.Api.AdkSetSortOrder(pCustomer, CType(220, AdkNetWrapper.Api.ADK_SORT_ORDER))
                    If [error].lRc Then ErrorHandler("när sorteringsordning TimeStamp stattes i GetCustomerAsList")

                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(pCustomer, TimeStampField)
                    If [error].lRc Then ErrorHandler("när time stamp hämtades för GetCustomerAsList")

                    Dim dateAsInteger As Integer = 0
                    [error] = AdkNetWrapper.Api.AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), dateAsInteger)
                    If [error].lRc Then ErrorHandler(String.Format("när datum {0} konverterades i GetCustomerAsList ", changedSince))

                    [error] = AdkNetWrapper.Api.AdkSetDate(pCustomer, TimeStampField, dateAsInteger)
                    If [error].lRc Then ErrorHandler(String.Format("när datum {0} sattes i GetCustomerAsList ", dateAsInteger))

                    ' When the timestamp search finds nothing, the empty list is returned without
                    ' entering the loop.
                    [error] = AdkNetWrapper.Api.AdkFind2(pCustomer, 0)
                    If [error].lRc Then
                        Return customerList
                    End If
                Else
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(pCustomer, TimeStampField)
                    If [error].lRc Then ErrorHandler("när time stamp hämtades för GetCustomerAsList")
                    [error] = AdkNetWrapper.Api.AdkFirst(pCustomer)
                    If [error].lRc Then ErrorHandler("när första kunden sattes i GetCustomerAsList")
                End If

                Do While [error].lRc = 0
                    ' The number is read here and again in the field reads below, into the same
                    ' 16-character buffer.
                    Dim numString As String = New String(" "c, 16)
                    [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 0, numString, numString.Length)
                    If [error].lRc Then ErrorHandler(numString)

                    If numString.Length > 0 Then
                        Dim dTimeStampField As Integer = 0
                        [error] = AdkNetWrapper.Api.AdkGetDate(pCustomer, TimeStampField, dTimeStampField)
                        If [error].lRc Then ErrorHandler("")

                        Dim dateString As String = New String(" "c, 20)
                        [error] = AdkNetWrapper.Api.AdkLongToDateTime(dTimeStampField, dateString, dateString.Length)
                        If [error].lRc Then ErrorHandler(numString + " " + dateString)

                        ' The buffer widths match the truncation widths in UpdateCustomer. Field
                        ' 88, read into sMobil, is never written by UpdateCustomer.
                        Dim sMunsN As String = New String(" "c, 50)
                        Dim sFAdress1 As String = New String(" "c, 35)
                        Dim sFPostNo As String = New String(" "c, 12)
                        Dim sFPostOrt As String = New String(" "c, 24)
                        Dim sPhone As String = New String(" "c, 20)
                        Dim sContact As String = New String(" "c, 50)
                        Dim sOrgNo As String = New String(" "c, 14)
                        Dim sEmail As String = New String(" "c, 70)
                        Dim sMobil As String = New String(" "c, 20)
                        Dim sNotering As String = New String(" "c, 1000)

                        'Get customer data from Visma Admin
                        Dim discountedPriceList As Boolean = False
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 0, numString, numString.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 1, sMunsN, sMunsN.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 3, sFAdress1, sFAdress1.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 6, sFPostNo, sFPostNo.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 7, sFPostOrt, sFPostOrt.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 22, sContact, sContact.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 25, sOrgNo, sOrgNo.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 62, sEmail, sEmail.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 88, sMobil, sMobil.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 9, sPhone, sPhone.Length)
                        If [error].lRc Then ErrorHandler(numString)
                        [error] = AdkNetWrapper.Api.AdkGetStr(pCustomer, 91, sNotering, sNotering.Length)
                        If [error].lRc Then ErrorHandler(numString)

                        ' The read of field 112 has its own Try that swallows any exception.
                        ' discountedPriceList then stays False and the record is still added.
                        Try
                            [error] = AdkNetWrapper.Api.AdkGetBool(pCustomer, 112, discountedPriceList)
                            If [error].lRc Then ErrorHandler(String.Format("när info om inaktiv skall hämtas för kund nummer {0}", numString))
                        Catch ex As Exception
                            'Nothing todo
                        End Try

                        If numString.Length > 0 Then
                            ' Only records where field 112 reads False are added, so Active is
                            ' always True for every customer in this list.
                            If Not discountedPriceList Then
                                Try
                                    ' A failure while building or adding one Customer is logged,
                                    ' and the walk goes on with the next record. PriceListCode is
                                    ' not read in this listing, unlike GetCustomerData, so it
                                    ' keeps the Customer default.
                                    customerList.Add(New Customer With {.Active = Not discountedPriceList, .Number = numString, .Name = sMunsN, .Address = sFAdress1, .ZipCode = sFPostNo, .City = sFPostOrt, .CorporateNumber = sOrgNo, .Reference = sContact, .Mobile = sMobil, .Email = sEmail, .Notes = sNotering, .Phone = sPhone})
                                Catch ex As Exception
                                    Logg(ex.Message.ToString, EventLogEntryType.Error)
                                End Try
                            End If
                        End If
                    End If

                    Try
                        [error] = AdkNetWrapper.Api.AdkNext(pCustomer)
                        If [error].lRc Then
                            Select Case [error].lRc
                                ' As in the price walk, 79 ends the loop without a call to
                                ' ErrorHandler, and other nonzero codes are reported first.
                                Case 79
                                Case Else
                                    ErrorHandler(numString)
                            End Select
                        End If
                    Catch ex As Exception
                        Logg(ex.Message.ToString, EventLogEntryType.Error)
                    End Try
                Loop
            End If

            Return customerList
        Catch ex As Exception
            ' Exceptions outside the inner blocks are logged, and the customers collected so far
            ' are returned rather than rethrown.
            Logg(ex.Message.ToString, EventLogEntryType.Error)
            Return customerList
        Finally
            If pCustomer > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pCustomer)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Get customers data from Visma Admin
    ''' </summary>
    ''' <param name="dataPointer">The pointer from ADK</param>
    ''' <returns>Customer</returns>
    ''' <remarks></remarks>
    Private Function GetCustomerData(ByVal dataPointer As Integer) As Customer
        ' Expects dataPointer to already sit on a customer record, as GetCustomer leaves it after
        ' AdkFind2. It neither searches nor moves the handle.
        Try
            Dim sTempString As String = New String(" "c, 16)
            [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 0, sTempString, sTempString.Length)
            If [error].lRc Then ErrorHandler("när nummer hämtades för kund")

            If sTempString.Length > 0 Then
                Dim sMunsN As String = New String(" "c, 50)
                Dim sFAdress As String = New String(" "c, 35)
                Dim sFPostNo As String = New String(" "c, 12)
                Dim sFPostOrt As String = New String(" "c, 24)
                Dim sPhone As String = New String(" "c, 20)
                Dim sContact As String = New String(" "c, 50)
                Dim sOrgNo As String = New String(" "c, 14)
                Dim sEmail As String = New String(" "c, 70)
                Dim sMobil As String = New String(" "c, 20)
                Dim sNotering As String = New String(" "c, 1000)
                ' Field 43 is read into an 8-character buffer, the width UpdateCustomer writes;
                ' GetCustomersAsList does not read this field.
                Dim PriceListCode As String = New String(" "c, 8)

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 1, sMunsN, sMunsN.Length)
                If [error].lRc Then ErrorHandler(String.Format("när namn hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 3, sFAdress, sFAdress.Length)
                If [error].lRc Then ErrorHandler(String.Format("när adress hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 6, sFPostNo, sFPostNo.Length)
                If [error].lRc Then ErrorHandler(String.Format("när postnr hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 7, sFPostOrt, sFPostOrt.Length)
                If [error].lRc Then ErrorHandler(String.Format("när ort hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 22, sContact, sContact.Length)
                If [error].lRc Then ErrorHandler(String.Format("när referens hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 25, sOrgNo, sOrgNo.Length)
                If [error].lRc Then ErrorHandler(String.Format("när orgnr hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 62, sEmail, sEmail.Length)
                If [error].lRc Then ErrorHandler(String.Format("när email hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 88, sMobil, sMobil.Length)
                If [error].lRc Then ErrorHandler(String.Format("när mobil hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 9, sPhone, sPhone.Length)
                If [error].lRc Then ErrorHandler(String.Format("när telefon hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 91, sNotering, sNotering.Length)
                If [error].lRc Then ErrorHandler(String.Format("när notering hämtades för kund {0} ", sTempString))

                [error] = AdkNetWrapper.Api.AdkGetStr(dataPointer, 43, PriceListCode, PriceListCode.Length)
                If [error].lRc Then ErrorHandler(String.Format("när kod för prislista hämtades för kund {0} ", sTempString))

                If sTempString.Length > 0 Then
                    Try
                        ' Active is not set here, so it keeps the Customer default, unlike the
                        ' objects built by GetCustomersAsList.
                        Return New Customer With {.Number = sTempString, .Name = sMunsN, .Address = sFAdress, .ZipCode = sFPostNo, .City = sFPostOrt, .CorporateNumber = sOrgNo, .Reference = sContact, .Mobile = sMobil, .Email = sEmail, .Notes = sNotering, .Phone = sPhone, .PriceListCode = PriceListCode}
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            End If
            Return Nothing
        Catch ex As Exception
            ' Errors from the field reads or the construction are passed on to the caller.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Get all payment terms in Visma Admin
    ''' </summary>
    ''' <returns>List of PayWay</returns>
    ''' <remarks></remarks>
    Public Function GetPaywayAsList() As List(Of PayWay)
        ' The handle is created at declaration, outside the Try, so an exception from
        ' AdkCreateData reaches the caller unlogged and the Finally does not run for it.
        Dim pPayment As Integer = AdkNetWrapper.Api.AdkCreateData(39)
        Dim payWays As List(Of PayWay) = New List(Of PayWay)
        Try
            ' With no payment terms AdkFirst returns nonzero and ErrorHandler is called. If that
            ' does not raise, the loop is skipped and an empty list is returned.
            [error] = AdkNetWrapper.Api.AdkFirst(pPayment)
            If [error].lRc Then ErrorHandler("när första betalsättet hämtades i GetPaywayAsList")
            Do While [error].lRc = 0
                ' Code, description and account are read into 8-, 20- and 6-character buffers.
                Dim sPaywayCode As String = New String(" "c, 8)

                [error] = AdkNetWrapper.Api.AdkGetStr(pPayment, 0, sPaywayCode, sPaywayCode.Length)
                If [error].lRc Then ErrorHandler("när kod hämtades i GetPaywayAsList.")

                Dim sDescription As String = New String(" "c, 20)
                [error] = AdkNetWrapper.Api.AdkGetStr(pPayment, 1, sDescription, sDescription.Length)
                If [error].lRc Then ErrorHandler(String.Format("när beskrivning hämtades för kod {0} i GetPaywayAsList", sPaywayCode))

                Dim sAccount As String = New String(" "c, 6)

                [error] = AdkNetWrapper.Api.AdkGetStr(pPayment, 2, sAccount, sAccount.Length)
                If [error].lRc Then ErrorHandler(String.Format("när konto hämtades för kod {0} i GetPaywayAsList", sPaywayCode))

                ' The buffers go into the PayWay as filled, without trimming.
                Dim payWay As New PayWay With {.Code = sPaywayCode, .Description = sDescription, .Account = sAccount}
                payWays.Add(payWay)

                ' AdkNext has no Try of its own here, so an exception while advancing goes to the
                ' outer Catch, which logs it and returns the list built so far.
                [error] = AdkNetWrapper.Api.AdkNext(pPayment)
                If [error].lRc Then
                    Select Case [error].lRc
                        Case 79
                        Case Else
                            ErrorHandler("")
                    End Select
                End If

            Loop
            Return payWays
        Catch ex As Exception
            Logg(ex.Message.ToString, EventLogEntryType.Error)
            Return payWays
        Finally
            If pPayment > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pPayment)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Get all orders for a customer
    ''' </summary>
    ''' <param name="customerNumber">Customer number</param>
    ''' <returns>List of Order</returns>
    ''' <remarks></remarks>
    Public Function GetOrdersAsList(ByVal customerNumber As String) As List(Of Order)
        Dim pOrder As Integer = 0
        ' pRows is released in the Finally when positive, the same way as pOrder.
        Dim pRows As Integer = 0
        Dim orderList As List(Of Order) = New List(Of Order)

        Try
            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then
                pOrder = AdkNetWrapper.Api.AdkCreateData(AdkNetWrapper.Api.ADK_TABLES.ADK_TABLE_ORDER)
                ' The sort order is set and the customer number is written into field 14 before
                ' AdkFindEx, so the search starts at that customer's orders.
                [error] = AdkNetWrapper.Api.AdkSetSortOrder(pOrder, CType(49, AdkNetWrapper.Api.ADK_SORT_ORDER))

                If [error].lRc Then ErrorHandler(String.Format("när sortering sattes mot eOrderNoInvoiceCustomerNr för kundnr {0} i GetOrdersAsList", customerNumber))
                [error] = AdkNetWrapper.Api.AdkSetStr(pOrder, 14, customerNumber)
                If [error].lRc Then ErrorHandler(String.Format("när kundnr {0} sattes i GetOrdersAsList.", customerNumber))
                ' This result is not passed to ErrorHandler; a nonzero code simply skips the loop,
                ' and the empty list is returned.
                [error] = AdkNetWrapper.Api.AdkFindEx(pOrder, 1)

                Do While [error].lRc = 0
                    Dim orderCustomerNumber As String = New String(" "c, 16)
                    [error] = AdkNetWrapper.Api.AdkGetStr(pOrder, 14, orderCustomerNumber, orderCustomerNumber.Length)
                    If [error].lRc Then ErrorHandler(String.Format("när kundnr {0} hämtades i GetOrdersAsList.", customerNumber))
                    ' The walk relies on the sort order keeping one customer's orders together. It
                    ' stops at the first record with a different customer number, compared with
                    ' surrounding spaces trimmed.
                    If Trim(orderCustomerNumber) <> Trim(customerNumber) Then Exit Do

                    ' The order number is read from field 0 as a Double and stored on the Order as
                    ' one.
                    Dim orderNumber As Double = 0
                    [error] = AdkNetWrapper.Api.AdkGetDouble(pOrder, 0, orderNumber)
                    If [error].lRc Then ErrorHandler(String.Format("när ordernummer hämtades för kundnr {0} i GetOrdersAsList.", customerNumber))

                    Dim totalExclVat As Double = 0
                    [error] = AdkNetWrapper.Api.AdkGetDouble(pOrder, 98, totalExclVat)
                    If [error].lRc Then ErrorHandler(String.Format("när total exkl moms hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim totalInclVat As Double = 0
                    [error] = AdkNetWrapper.Api.AdkGetDouble(pOrder, 61, totalInclVat)
                    If [error].lRc Then ErrorHandler(String.Format("när total inkl moms hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim utcMilliSeconds As Long = 0
                    ' The date arrives as a Long and is narrowed with CInt for AdkLongToDate. A
                    ' value outside the Int32 range raises an OverflowException, which the
                    ' rethrowing Catch passes to the caller.
                    [error] = AdkNetWrapper.Api.AdkGetDate(pOrder, 8, utcMilliSeconds)
                    If [error].lRc Then ErrorHandler(String.Format("när datum hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim datum As String = New String(" "c, 20)
                    ' The converted date stays in its 20-character buffer and is stored on the
                    ' Order as text.
                    [error] = AdkNetWrapper.Api.AdkLongToDate(CInt(utcMilliSeconds), datum, datum.Length)
                    If [error].lRc Then ErrorHandler(String.Format("när datum konverterades hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim bPrices As Boolean = False
                    ' The flag from field 41 becomes the Order's InclVat.
                    [error] = AdkNetWrapper.Api.AdkGetBool(pOrder, 41, bPrices)
                    If [error].lRc Then ErrorHandler(String.Format("när inkl moms hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim rowCount As Double = 0
                    [error] = AdkNetWrapper.Api.AdkGetDouble(pOrder, 104, rowCount)
                    If [error].lRc Then ErrorHandler(String.Format("när antal rader hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim reference As String = New String(" "c, 50)
                    [error] = AdkNetWrapper.Api.AdkGetStr(pOrder, 27, reference, reference.Length)
                    If [error].lRc Then ErrorHandler(String.Format("när referens hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    Dim yourOrderNumber As String = New String(" "c, 25)
                    [error] = AdkNetWrapper.Api.AdkGetStr(pOrder, 28, yourOrderNumber, yourOrderNumber.Length)
                    If [error].lRc Then ErrorHandler(String.Format("när ert ordernummer hämtades för kundnr {0} i GetOrdersAsList för order {1}.", customerNumber, orderNumber))

                    ' Reference and YourOrderNumber keep the 50- and 25-character buffers as
                    ' AdkGetStr filled them, with no trimming.
                    orderList.Add(New Order With {.OrderNumber = orderNumber, .OrderDate = datum, .TotalExclVat = totalExclVat, .TotalInclVat = totalInclVat, .InclVat = bPrices, .Reference = reference, .YourOrderNumber = yourOrderNumber})

                    Try
                        ' Unlike the other list methods, an exception while advancing is rethrown,
                        ' so the caller gets an exception rather than a partial list.
                        [error] = AdkNetWrapper.Api.AdkNext(pOrder)
                        If [error].lRc Then
                            Select Case [error].lRc
                                Case 79
                                Case Else
                                    ErrorHandler(customerNumber)
                            End Select
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Loop
                ' Other ADK versions skip the read and reach the Return below with an empty
                ' list.
                Return orderList
            End If
            Return orderList

        Catch ex As Exception
            ' The exception is rethrown after the Finally has released both handles.
            Throw ex
        Finally
            If pOrder > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pOrder)
            End If
            If pRows > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(pRows)
            End If
        End Try

    End Function



#End Region
End Class
