' Reads and writes article, price-list, price, article-group, unit and stock-movement records
' through the ADK wrapper, and turns articles, price lists and prices into DataTables. Each method
' follows the same pattern: create a handle with AdkCreateData, set the sort order and key fields,
' move to a record with AdkFind2 or AdkFirst, read or write fields by index, then free the handle
' in a Finally block. Most wrapper calls store their result in the shared [error] field, and later
' checks and loop conditions test [error].lRc, so whichever call assigned it last decides the
' branch. For each article it accepts, GetArticles also calls GetAccountInfo, GetPrice and
' GetGroupName. Rejected articles and failures are written to the event log and set the SyncAll
' registry value to False.
Imports AdkNetWrapper.Api
Imports BelvoDex.Core

Partial Public Class VismaAdk

    ''' <summary>
    ''' Builds one row per accepted article. It starts either at the first record whose timestamp
    ''' matches changedSince or at the very first record, then walks forward with AdkNext. Other ADK
    ''' versions get an empty table. An exception does not reach the caller: it is logged and the
    ''' rows gathered so far are returned.
    ''' </summary>
    Public Function GetArticles(ByVal changedSince As Date, ByVal priceListCode As String) As DataTable

        ' The table is created before the Try block so that the Catch and the early return can
        ' hand back whatever rows were collected.
        Dim articles As DataTable = CreateBelvoDexArticleTable()
        ' adk starts at 0 so the Finally block only deletes a struct that was actually created.
        Dim adk As Integer = 0
        Dim state As Integer
        ' counter counts every record visited, skipped ones included, and is the number the log
        ' messages report. cnt counts added rows and resets every 1000 to pace progress logging.
        Dim cnt As Integer = 0, counter As Integer = 0

        Try

            ' Any version other than these three skips the whole block and gets the empty table
            ' back.
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then

                adk = AdkCreateData(1)

                ' A default Date (0001-01-01) or anything up to 1900-01-01 00:01 takes the Else
                ' branch and reads every article from the first record.
                If changedSince > CDate("1900-01-01 00:01") Then
                    ' The sort order and the date key are set before AdkFind2, so the find
                    ' searches on the timestamp written into field state.
                    [error] = AdkSetSortOrder(adk, CType(220, ADK_SORT_ORDER))
                    If [error].lRc <> ADKE_OK Then ErrorHandler("")

                    ' state receives a field index. It is used here for the search key and again
                    ' inside the loop to read each article's modify date.
                    [error] = AdkGetTimestampField(adk, state)
                    If [error].lRc <> ADKE_OK Then ErrorHandler("")

                    Dim key As Integer = 0
                    ' The date is passed as "yyyy-MM-dd HH:mm:ss" text, with 24-hour time, and
                    ' turned into the integer form that AdkSetDate takes.
                    [error] = AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), key)
                    If [error].lRc <> ADKE_OK Then ErrorHandler(CStr(changedSince))

                    [error] = AdkSetDate(adk, state, key)
                    If [error].lRc <> ADKE_OK Then ErrorHandler("")

                    [error] = AdkFind2(adk, 0)
                    ' When no record matches, the empty table is returned; the Finally block still
                    ' frees the handle and logs a count of 0.
                    If [error].lRc <> ADKE_OK Then Return articles
                Else
                    [error] = AdkGetTimestampField(adk, state)
                    If [error].lRc <> ADKE_OK Then ErrorHandler("")
                    ' This branch sets no sort order. If AdkFirst fails, the While condition is
                    ' false at once and the empty table is returned.
                    [error] = AdkFirst(adk)
                End If

                ' Calls inside the body overwrite [error], but AdkNext runs at the end of every
                ' pass, so its result alone decides whether the loop continues.
                While ([error].lRc = ADKE_OK)

                    counter += 1
                    ' Each text buffer is pre-filled with spaces to the length passed as the
                    ' buffer size: 16 characters for the number, 60 for the description, and so
                    ' on.
                    Dim artnr As String = New String(" "c, 16)
                    [error] = AdkGetStr(adk, 0, artnr, artnr.Length)
                    If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                    If artnr.Length > 0 Then

                        Dim lModifyDate As Integer = 0
                        ' The integer modify date is read from field state and turned into text at
                        ' the next call. That text ends up in ModifiedDateTime.
                        [error] = AdkGetDate(adk, state, lModifyDate)
                        If [error].lRc <> ADKE_OK Then ErrorHandler("")

                        Dim sDate As String = New String(" "c, 20)
                        [error] = AdkLongToDateTime(lModifyDate, sDate, sDate.Length)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(artnr & " " & sDate)

                        Dim desc As String = New String(" "c, 60)
                        Dim artGrpCode As String = New String(" "c, 6)

                        Dim unit As String = New String(" "c, 4)
                        Dim unitAmount As Double = 0

                        Dim purchasePrice As Decimal = 0
                        Dim barCode As String = New String(" "c, 20)
                        Dim accountingPlanCode As String = New String(" "c, 6)
                        Dim placeInStock As String = New String(" "c, 16)
                        Dim isInactive As Boolean = False

                        ' Get info
                        [error] = AdkGetStr(adk, 1, desc, desc.Length)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                        ' Get group
                        [error] = AdkGetStr(adk, 4, artGrpCode, artGrpCode.Length)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                        ' With a debugger attached, execution pauses on articles whose group code
                        ' equals "106"; without one, this has no effect.
                        If System.Diagnostics.Debugger.IsAttached Then
                            If artGrpCode = "106" Then
                                System.Diagnostics.Debugger.Break()
                            End If
                        End If

                        ' Group code, unit, accounting code and account info must each pass in
                        ' turn. At the first that fails, the article is logged, SyncAll is set to
                        ' False, no row is added, and the loop moves on to the next record.
                        If artGrpCode.Length > 0 Then

                            ' Get unit
                            [error] = AdkGetStr(adk, 7, unit, unit.Length)
                            If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                            ' Get unit amount
                            If unit.Length > 0 Then

                                ' Stock quantity comes from field 47 on Admin1000 and Admin2000,
                                ' and from field 9 otherwise, which here can only be Admin500.
                                If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                                    [error] = AdkGetDouble(adk, 47, unitAmount)
                                    If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                                Else
                                    [error] = AdkGetDouble(adk, 9, unitAmount)
                                    If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                                End If


                                ' Get purchase price
                                [error] = AdkGetDouble(adk, 39, purchasePrice)
                                If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                                ' Get place in stock
                                If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                                    ' Admin500 never fills placeInStock, so it stays 16 spaces and
                                    ' becomes an empty string after the Trim below.
                                    [error] = AdkGetStr(adk, 16, placeInStock, placeInStock.Length)
                                    If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                                End If

                                ' Get barcode
                                [error] = AdkGetStr(adk, 67, barCode, barCode.Length)
                                If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                                ' Get accounting account
                                [error] = AdkGetStr(adk, 5, accountingPlanCode, accountingPlanCode.Length)
                                If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                                ' Exceptions from reading the inactive flag are swallowed.
                                ' isInactive then stays False and the article is added as Active.
                                Try
                                    AdkGetBool(adk, 76, isInactive)
                                    If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                                Catch ex As Exception
                                End Try

                                If accountingPlanCode.Length > 0 Then
                                    ' The row is only built when GetAccountInfo returns non-empty
                                    ' text for this accounting code. SellAccount, PurchaseAccount
                                    ' and VatNo read myAccount, myPurchaseAccount and myVatNo
                                    ' after this call.
                                    If GetAccountInfo(accountingPlanCode).Length > 0 Then

                                        Dim vatPercent As Double = 0
                                        ' The VAT percent is looked up per article by its number
                                        ' and written to VatPercent.
                                        AdkGetVatpercentOnArticle(artnr, vatPercent)
                                        If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)

                                        Try

                                            ' A failure while building this one row is logged and
                                            ' sets SyncAll to False. The article is dropped and
                                            ' the loop continues with the next record.
                                            Dim row As DataRow = articles.NewRow()
                                            With row
                                                .Item("Active") = Not isInactive
                                                .Item("Number") = artnr
                                                .Item("Name") = desc
                                                .Item("Unit") = unit
                                                .Item("StockQuantity") = unitAmount
                                                .Item("PurchasePrice") = purchasePrice
                                                ' GetPrice opens its own handle for each article and
                                                ' returns 0 when priceListCode has no price for this
                                                ' number.
                                                .Item("SellPriceInclVat") = GetPrice(artnr, priceListCode)
                                                .Item("BarCode") = barCode
                                                .Item("GroupNumber") = artGrpCode
                                                .Item("GroupName") = GetGroupName(artGrpCode)
                                                ' Kompensera för att man glömt kopplat rätt artikelgrupp till artikel..
                                                If artGrpCode.Length = 0 And .Item("GroupName").ToString.Length > 0 Then
                                                    ' The first six characters of the group name are
                                                    ' trimmed and used as the number. PadRight(6) keeps
                                                    ' Substring from throwing on short names: "Ab"
                                                    ' becomes "Ab    " and then "Ab", while "Tools and
                                                    ' parts" becomes "Tools" after the Trim.
                                                    .Item("GroupNumber") = .Item("GroupName").ToString.PadRight(6).Substring(0, 6).Trim
                                                End If
                                                .Item("SellAccount") = myAccount
                                                .Item("PurchaseAccount") = myPurchaseAccount
                                                ' A blank or all-space myVatNo gives 1. IIf
                                                ' evaluates both arguments before choosing, so
                                                ' myVatNo must not be Nothing here.
                                                .Item("VatNo") = IIf(myVatNo.Trim.Length = 0, 1, myVatNo)
                                                .Item("VatPercent") = vatPercent
                                                .Item("PlaceInStock") = placeInStock.Trim
                                                ' If assigning the date text throws, the row is
                                                ' still added and ModifiedDateTime keeps its
                                                ' default.
                                                Try
                                                    .Item("ModifiedDateTime") = sDate
                                                Catch ex As Exception
                                                End Try
                                            End With
                                            articles.Rows.Add(row)

                                            cnt += 1
                                            ' Progress is logged after every 1000 added rows, but
                                            ' the message shows counter. For example, 1000 added
                                            ' plus 20 skipped records logs 1020.
                                            If cnt >= 1000 Then
                                                cnt = 0
                                                Tools.WriteEventLog(String.Format("Hämtat {0} varor från Visma Administration", counter), EventLogEntryType.Information, 0, 0, "Sync Center")
                                            End If

                                        Catch ex As Exception
                                            If Debugger.IsAttached Then Console.WriteLine("ERROR " & ex.Message)
                                            ' Ett fel inträffade vid hämtning av artikeln
                                            Tools.WriteEventLog(ex.Message.ToString, EventLogEntryType.Error, 0, 0, "Sync Center")
                                            Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                                        End Try

                                    Else
                                        ' Artikel %1% har en felaktig konteringskod där något misstämmer!
                                        Tools.WriteEventLog(String.Format("Artikel {0} har en felaktig konteringskod där något misstämmer!", artnr), EventLogEntryType.Error, 0, 0, "Sync Center")
                                        Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                                    End If
                                Else
                                    ' Artikel %1% har en felaktig konteringskod!
                                    Tools.WriteEventLog(String.Format("Artikel {0} har en felaktig konteringskod!", artnr), EventLogEntryType.Error, 0, 0, "Sync Center")
                                    Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                                End If
                            Else
                                ' Artikel %1% saknar enhet!
                                Tools.WriteEventLog(String.Format("Artikel {0} saknar enhet!", artnr), EventLogEntryType.Error, 0, 0, "Sync Center")
                                Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                            End If
                        Else
                            ' Artikel %1% saknar artikelgrupp!
                            Tools.WriteEventLog(String.Format("Artikel {0} saknar artikelgrupp!", artnr), EventLogEntryType.Error, 0, 0, "Sync Center")
                            Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                        End If
                    Else
                        ' Artikel med beskrivning %1% saknar artikelnummer!
                        Tools.WriteEventLog(String.Format("Artikel med beskrivning {0} saknar artikelnummer!", artnr), EventLogEntryType.Warning, 0, 0, "Sync Center")
                        Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                    End If

                    ' Code 79 from AdkNext is not reported, while any other code goes to
                    ' ErrorHandler and sets SyncAll to False. Either way a non-OK code ends the
                    ' While loop. An exception here is passed on to the outer Catch.
                    Try
                        [error] = AdkNext(adk)
                        If [error].lRc <> ADKE_OK Then
                            Select Case [error].lRc
                                Case 79
                                Case Else
                                    Call ErrorHandler(artnr)
                                    Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                            End Select
                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                End While
            End If

            Return articles

        Catch ex As Exception
            ' Ett fel inträffade vid hämtning av artikeln
            Tools.WriteEventLog(ex.Message.ToString, EventLogEntryType.Error, 0, 0, "Sync Center")
            Call Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
            ' The caller gets the rows gathered before the exception instead of the exception
            ' itself.
            Return articles
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
            ' Runs on every exit: the normal return, the early return when nothing matches, and
            ' the exception path. Each one logs the final visited count.
            Tools.WriteEventLog(String.Format("Hämtat {0} varor från Visma Administration", counter), EventLogEntryType.Information, 0, 0, "Sync Center")
        End Try
    End Function

#Region "Purchase price"
    ''' <summary>
    ''' Finds the record of type 38 by number under sort order 123 and adds it if missing. It then
    ''' writes price to field 3 and saves it with AdkUpdate. It returns True only when AdkUpdate
    ''' reports OK. For any other code, including 1005, which goes unreported, execution reaches the
    ''' end with no Return and the function yields False.
    ''' </summary>
    Private Function UpdatePurchasePrice(ByVal number As String, ByVal price As Decimal) As Boolean
        Dim h As Integer = AdkCreateData(38)
        ' Context text for ErrorHandler, holding the number and the price, so a failing call can
        ' be traced to its input.
        Dim Msg As String = "Nummer: " & number & vbCrLf & "Pris: " & price.ToString & vbCrLf & vbCrLf

        Try
            [error] = AdkSetSortOrder(h, CType(123, ADK_SORT_ORDER))
            If [error].lRc <> ADKE_OK Then ErrorHandler(Msg)

            [error] = AdkSetStr(h, 0, number)
            If [error].lRc <> ADKE_OK Then ErrorHandler(Msg)

            ' Kolla om innefinns i ADK, om inte så skapa struct i ADK
            [error] = AdkFind2(h, 0)
            If [error].lRc <> ADKE_OK Then
                ' A new record is added with only its key set. The price is written afterwards, in
                ' the same steps an existing record goes through.
                [error] = AdkAdd(h)
                If [error].lRc <> ADKE_OK Then ErrorHandler(Msg)
            End If

            ' The Decimal price is converted to Double for the wrapper call.
            [error] = AdkSetDouble(h, 3, CDbl(price))
            If [error].lRc <> ADKE_OK Then ErrorHandler(Msg)
            [error] = AdkUpdate(h)

            If [error].lRc <> ADKE_OK Then
                Select Case [error].lRc
                    Case 1005
                    Case Else
                        ErrorHandler(Msg)
                End Select
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If h > 0 Then AdkDeleteStruct(h)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the same record type and key as UpdatePurchasePrice and returns field 3. When the
    ''' find fails and ErrorHandler returns, execution leaves the If with no Return, so the result
    ''' is 0.
    ''' </summary>
    Private Function GetPurchasePrice(ByVal number As String) As Decimal
        Dim h As Integer = AdkCreateData(38)

        Try

            [error] = AdkSetSortOrder(h, CType(123, ADK_SORT_ORDER))
            If [error].lRc <> ADKE_OK Then ErrorHandler("Nummer: " & number & vbCrLf & vbCrLf)

            [error] = AdkSetStr(h, 0, number)
            If [error].lRc <> ADKE_OK Then ErrorHandler("Nummer: " & number & vbCrLf & vbCrLf)

            [error] = AdkFind2(h, 0)
            If [error].lRc <> ADKE_OK Then
                ErrorHandler("Nummer: " & number & vbCrLf & vbCrLf)
            Else
                Dim price As Decimal = 0
                [error] = AdkGetDouble(h, 3, price)
                If [error].lRc <> ADKE_OK Then
                    ' Fel
                    ErrorHandler("Nummer: " & number & vbCrLf & vbCrLf)
                    Return 0
                Else
                    Return price
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If h > 0 Then AdkDeleteStruct(h)
        End Try
    End Function
#End Region

#Region "Price list"
    ''' <summary>
    ''' Lists every price list as Code (8-character buffer), Text (25-character buffer) and InclVat.
    ''' The table is returned with its columns even when it has no rows.
    ''' </summary>
    Public Function GetPricelists() As DataTable
        Dim adk As Integer = AdkCreateData(26)
        Dim dt As DataTable
        Try
            dt = New DataTable("Pricelists")
            dt.Columns.Add("Code", GetType(String))
            dt.Columns.Add("Text", GetType(String))
            dt.Columns.Add("InclVat", GetType(Boolean))

            ' Code 78 from AdkFirst goes unreported, and any non-OK code here stops the loop from
            ' starting.
            [error] = AdkFirst(adk)
            If [error].lRc <> ADKE_OK Then
                Select Case [error].lRc
                    Case 78
                    Case Else
                        ErrorHandler("GetPricelists")
                End Select
            End If

            Dim cnt As Integer = 0
            ' Any non-OK code ends this loop. Codes other than 79 from AdkNext are reported
            ' first.
            While [error].lRc = ADKE_OK
                ' These reads do not assign [error], so their failures go unnoticed and only the
                ' AdkNext result controls the loop.
                Dim Code As String = New String(" "c, 8)
                AdkGetStr(adk, 0, Code, Code.Length)

                Dim Text As String = New String(" "c, 25)
                AdkGetStr(adk, 1, Text, Text.Length)
                Dim inclVat As Boolean = False
                AdkGetBool(adk, 4, inclVat)

                Dim dr As DataRow = dt.NewRow()
                ' Positional indexes follow the order in which the columns were added above: Code,
                ' Text, InclVat.
                dr.Item(0) = Code
                dr.Item(1) = Text
                dr.Item(2) = inclVat
                dt.Rows.Add(dr)


                [error] = AdkNext(adk)
                If [error].lRc <> ADKE_OK Then
                    Select Case [error].lRc
                        Case 79
                        Case Else
                            ErrorHandler("GetPricelists")
                    End Select
                End If

                cnt += 1
            End While

            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the price list exists, then finds or adds the price record for this list and
    ''' article, and writes price to field 3. It returns True whenever execution reaches the end,
    ''' whatever AdkUpdate returned; a non-OK code other than 1005 is first passed to ErrorHandler.
    ''' </summary>
    Private Function SetPrice(ByVal articleNumber As String, ByVal price As Double, ByVal priceListCode As String) As Boolean
        Dim adk As Integer = AdkCreateData(26)
        Dim adkPrice As Integer = AdkCreateData(37)
        Dim msg As String = "Nummer: " & articleNumber & vbCrLf & "Pris: " & price.ToString & vbCrLf & "Prislista: " & priceListCode & vbCrLf

        Try

            [error] = AdkSetStr(adk, 0, priceListCode)
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            ' When the list code is not found, a new list is added under this code with the text
            ' "Prislista inkl moms" and boolean field 4 set.
            [error] = AdkFind2(adk, 0)
            If [error].lRc <> ADKE_OK Then
                ' Create price list
                [error] = AdkSetStr(adk, 1, "Prislista inkl moms")
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                [error] = AdkSetBool(adk, 4, 1)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                [error] = AdkAdd(adk)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            End If

            ' The pair list code (field 0) plus article number (field 1), under sort order 117, is
            ' the same key GetPrice uses to read prices back.
            [error] = AdkSetStr(adkPrice, 0, priceListCode)
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            [error] = AdkSetSortOrder(adkPrice, CType(117, ADK_SORT_ORDER))
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            [error] = AdkSetStr(adkPrice, 1, articleNumber)
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)

            ' Kolla om innefinns i ADK, om inte så skapa struct i ADK
            [error] = AdkFind2(adkPrice, 0)
            If [error].lRc <> ADKE_OK Then
                [error] = AdkAdd(adkPrice)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            End If

            [error] = AdkSetDouble(adkPrice, 3, price)
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            [error] = AdkUpdate(adkPrice)
            If [error].lRc <> ADKE_OK Then
                Select Case [error].lRc
                    Case 1005
                    Case Else
                        ErrorHandler(msg)
                End Select
            End If

            Return True

        Catch ex As Exception
            Throw ex
        Finally
            ' Both handles are freed on every path, including when creating the price list failed.
            If adk > 0 Then AdkDeleteStruct(adk)
            If adkPrice > 0 Then AdkDeleteStruct(adkPrice)
        End Try
    End Function

    ''' <summary>
    ''' Reads field 3 of the price record for this list and article, with the same key layout as
    ''' SetPrice. A missing record gives 0. GetArticles calls this once per accepted article, and
    ''' each call creates and deletes its own handle.
    ''' </summary>
    Public Function GetPrice(ByVal articleNumber As String, ByVal priceListCode As String) As Double
        Dim adk As Integer = AdkCreateData(37)
        Dim msg As String = "Nummer: " & articleNumber & vbCrLf & "Prislista: " & priceListCode & vbCrLf
        Try

            [error] = AdkSetStr(adk, 0, priceListCode)
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            [error] = AdkSetSortOrder(adk, CType(117, ADK_SORT_ORDER))
            If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
            Call AdkSetStr(adk, 1, articleNumber)
            [error] = AdkFind2(adk, 0)
            If [error].lRc <> ADKE_OK Then
                Return 0
            Else
                Dim price As Double = 0
                ' price starts at 0 and this call's result is not checked, so a read that writes
                ' nothing returns 0.
                AdkGetDouble(adk, 3, price)
                Return price
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
        End Try
    End Function

    ''' <summary>
    ''' Dumps every price record from the first onward as Pricelist (field 0), Number (field 1) and
    ''' Price (field 3). Exceptions are logged and the rows gathered so far are returned.
    ''' </summary>
    Public Function GetPricesForAllArticles() As DataTable
        Dim prices As New DataTable
        prices.Columns.Add(New DataColumn("Pricelist", GetType(String)))
        prices.Columns.Add(New DataColumn("Number", GetType(String)))
        prices.Columns.Add(New DataColumn("Price", GetType(Double)))
        Dim adkPrice As Integer = AdkCreateData(37)

        Try
            [error] = AdkFirst(adkPrice)
            While [error].lRc = ADKE_OK
                Dim artnr As String = New String(" "c, 16)
                AdkGetStr(adkPrice, 1, artnr, artnr.Length)
                If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                Dim priceGroup As String = New String(" "c, 8)
                AdkGetStr(adkPrice, 0, priceGroup, priceGroup.Length)
                If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                Dim price As Double = 0
                AdkGetDouble(adkPrice, 3, price)
                If [error].lRc <> ADKE_OK Then ErrorHandler(artnr)
                Dim row As DataRow = prices.NewRow()
                row("Pricelist") = priceGroup
                row("Number") = artnr
                row("Price") = price
                prices.Rows.Add(row)
                Try
                    ' As in GetArticles, code 79 goes unreported, other codes go to ErrorHandler,
                    ' and any non-OK code ends the loop.
                    [error] = AdkNext(adkPrice)
                    If [error].lRc <> ADKE_OK Then
                        Select Case [error].lRc
                            Case 79
                            Case Else
                                ErrorHandler(artnr)
                        End Select
                    End If
                Catch ex As Exception
                    Throw
                End Try
            End While


            Return prices

        Catch ex As Exception
            Tools.WriteEventLog(ex.Message.ToString, EventLogEntryType.Error, 0, 0, "Sync Center")
            Return prices
        Finally
            If adkPrice > 0 Then AdkDeleteStruct(adkPrice)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns "" when no group matches groupCode. Otherwise it returns the 25-character buffer as
    ''' AdkGetStr left it, with no Trim.
    ''' </summary>
    Private Function GetGroupName(ByVal groupCode As String) As String
        Dim adk As Integer = AdkCreateData(22)

        Try
            AdkSetStr(adk, 0, groupCode)
            [error] = AdkFind2(adk, 0)
            If [error].lRc <> ADKE_OK Then
                Return ""
            Else
                Dim groupName As String = New String(" "c, 25)
                AdkGetStr(adk, 1, groupName, groupName.Length)
                Return groupName
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
        End Try
    End Function

#Region "Article"

    ''' <summary>
    ''' Scans all article groups for one whose field 0 equals number, ignoring case. A missing group
    ''' is added. A found group is rewritten only when update is True. When the group is found and
    ''' update is False, nothing is written.
    ''' </summary>
    Public Function UpdateArticleGroup(ByVal number As String, ByVal name As String, Optional ByVal update As Boolean = False)
        Dim adk As Integer = AdkCreateData(22)
        Dim msg As String = "Nummer: " & number & vbCrLf & "Namn: " & name & vbCrLf & vbCrLf

        Try

            Dim foundAndToUpdate As Boolean = False
            ' Kolla om innefinns i ADK, om inte så skapa struct i ADK
            [error] = AdkFirst(adk)
            If [error].lRc <> ADKE_OK Then
                Select Case [error].lRc
                    Case 78
                    Case Else
                        ErrorHandler(msg)
                End Select
            End If

            Dim cnt As Integer = 0
            ' The scan ends either on a match or when [error].lRc becomes 79. Other non-OK codes
            ' from AdkNext are passed to ErrorHandler but do not end the scan.
            While [error].lRc <> 79
                Dim groupNumber As String = New String(" "c, 6)
                AdkGetStr(adk, 0, groupNumber, groupNumber.Length)

                ' Both sides go through ToLower, so "abc" and "ABC" are treated as the same group.
                If groupNumber.ToLower = number.ToLower Then
                    ' Article group exists, skip to update
                    foundAndToUpdate = True
                    ' Leaving the loop here keeps the handle on the matched record, which
                    ' AdkUpdate below then writes.
                    Exit While
                End If

                [error] = AdkNext(adk)
                If [error].lRc <> ADKE_OK Then
                    Select Case [error].lRc
                        Case 79
                        Case Else
                            ErrorHandler(msg)
                    End Select
                End If

                cnt += 1
            End While

            ' Fields are set both for a new group and for an update. A found group with update
            ' False is left untouched.
            If Not foundAndToUpdate Or update Then

                [error] = AdkSetStr(adk, 0, number)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                [error] = AdkSetStr(adk, 1, name)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)

            End If

            If Not foundAndToUpdate Then
                [error] = AdkAdd(adk)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)

            ElseIf update Then
                [error] = AdkUpdate(adk)
                If [error].lRc <> ADKE_OK Then
                    Select Case [error].lRc
                        Case 1005
                        Case Else
                            ErrorHandler(msg)
                    End Select
                End If
            End If


        Catch ex As Exception
            Throw ex
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
        End Try
    End Function

    ''' <summary>
    ''' Makes sure a unit with this code exists. A missing unit is added with field 3 set to
    ''' unitCode and field 4 set to 0; an existing one is not changed.
    ''' </summary>
    Public Function CheckUnit(ByVal unitCode As String)
        Dim adk As Integer = AdkCreateData(24)

        Try

            [error] = AdkSetStr(adk, 0, unitCode)
            If [error].lRc <> ADKE_OK Then ErrorHandler("Enhet: " & unitCode & vbCrLf & vbCrLf)
            ' Kolla om innefinns i ADK, om inte så skapa struct i ADK
            [error] = AdkFind2(adk, 0)
            If [error].lRc <> ADKE_OK Then
                [error] = AdkSetDouble(adk, 4, 0)
                If [error].lRc <> ADKE_OK Then ErrorHandler("Enhet: " & unitCode & vbCrLf & vbCrLf)
                [error] = AdkSetStr(adk, 3, unitCode)
                If [error].lRc <> ADKE_OK Then ErrorHandler("Enhet: " & unitCode & vbCrLf & vbCrLf)
                [error] = AdkAdd(adk)
                If [error].lRc <> ADKE_OK Then ErrorHandler("Enhet: " & unitCode & vbCrLf & vbCrLf)
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
        End Try
    End Function


    ''' <summary>
    ''' Only on Admin1000 and Admin2000, and only for an article whose boolean field 6 is set, this
    ''' adds a record of type 30 with date, article number, quantity, a fixed text and "4990" in
    ''' field 7. It returns True only when that AdkAdd succeeds; every other path returns False.
    ''' </summary>
    Public Function OutFromStock(ByVal articleNumber As String, ByVal quantity As Double, ByVal created As String) As Boolean
        Dim adk As Integer = AdkCreateData(30)
        Dim adkArt As Integer = AdkCreateData(1)
        Dim msg As String = "Nummer: " & articleNumber & vbCrLf & "Antal: " & quantity.ToString & vbCrLf & "Datum: " & created & vbCrLf & vbCrLf

        Try
            If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                [error] = AdkSetSortOrder(adkArt, CType(16, ADK_SORT_ORDER))
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)

                [error] = AdkSetStr(adkArt, 0, articleNumber)
                If [error].lRc <> ADKE_OK Then ErrorHandler(msg)

                [error] = AdkFind2(adkArt, 0)
                If [error].lRc = ADKE_OK Then
                    ' Check item type, only stocked items are allowed
                    Dim isStocked As Boolean = False
                    AdkGetBool(adkArt, 6, isStocked)
                    If isStocked Then
                        Dim createdLong As Integer = 0
                        ' created must be text that AdkDateToLong accepts; if conversion fails,
                        ' the message passed to ErrorHandler includes that text.
                        [error] = AdkDateToLong(created, createdLong)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                        [error] = AdkSetDate(adk, 1, createdLong)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)

                        [error] = AdkSetStr(adk, 2, articleNumber)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                        [error] = AdkSetDouble(adk, 5, quantity)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                        [error] = AdkSetStr(adk, 6, "Försäljning i BelvoDex™ Kassa")
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                        [error] = AdkSetStr(adk, 7, "4990")
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                        [error] = AdkAdd(adk)
                        If [error].lRc <> ADKE_OK Then ErrorHandler(msg)
                        ' When AdkAdd fails and ErrorHandler returns, this test fails and the
                        ' function falls through to return False.
                        If [error].lRc = ADKE_OK Then Return True
                    End If
                End If

            End If

        Catch ex As Exception
            Throw ex
        Finally
            If adk > 0 Then AdkDeleteStruct(adk)
            If adkArt > 0 Then AdkDeleteStruct(adkArt)
        End Try
    End Function

#End Region

End Class
