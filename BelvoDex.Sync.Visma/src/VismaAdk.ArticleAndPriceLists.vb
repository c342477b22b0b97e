' Reads and writes articles and sales price lists through the Visma ADK wrapper, one record handle
' per method, with every handle released in a Finally block. GetArticlesAsList walks the article
' register, either from a modification timestamp onward or from the first record. It resolves each
' article's selling price through GetSalesPricelist and GetArticlePriceAsArticlePrice.
' UpdateArticle writes article fields and then delegates to UpdateArticlePrice. All methods share
' the class-level [error] result: each ADK call overwrites it, and each loop keeps running only
' while its last call returned 0. Skipped articles and handled failures also set the registry
' value SyncAll to False.
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Text.RegularExpressions

Partial Public Class VismaAdk

#Region "Artiklar"

    ''' <summary>
    ''' Hämtar alla artiklar som ändrats sedan senaste körningen
    ''' </summary>
    Public Function GetArticlesAsList(changedSince As Object, priceListCode As String) As List(Of Article)
        'ASSUMES: Visma SPCS1000.Artiklar
        Dim startIndex = 0
        ' Starts at 0, so the Finally block deletes the handle only if AdkCreateData actually ran.
        Dim hArticle As Integer
        Dim articles As New List(Of Article)
        Try
            ' For any other AdkVersion the body is skipped and an empty list is returned.
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                ' The price list is resolved once per call and shared by every article. Resolving
                ' it re-reads all sales price lists from ADK.
                Dim priceList = Me.GetSalesPricelist(priceListCode)

                Dim customerNo As String = CStr(BelvoDex.Core.Tools.GetRegistryValue("CustomerNumber", "", "Integration\Visma Administration\Other", "BelvoDex"))

                ' Every exit path releases this handle in Finally, including the early return when
                ' Find2 fails.
                hArticle = AdkNetWrapper.Api.AdkCreateData(1)

                If changedSince IsNot Nothing Then
                    ' With changedSince given, the handle is sorted by sort order 220 and
                    ' positioned with Find2 on the timestamp value. Iteration then continues from
                    ' that record with AdkNext.
                    [error] = AdkNetWrapper.Api.AdkSetSortOrder(hArticle, CType(220, AdkNetWrapper.Api.ADK_SORT_ORDER))
                    If [error].lRc <> 0 Then ErrorHandler("")
                    ' Fills startIndex with the timestamp field index. That index is reused by
                    ' AdkSetDate here and by AdkGetDate for each record in the loop.
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(hArticle, startIndex)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    Dim busValue = 0
                    Dim d = CDate(changedSince)
                    ' The date is formatted as "yyyy-MM-dd HH:mm:ss" text, and ADK converts that
                    ' text into the long value that AdkSetDate expects.
                    [error] = AdkNetWrapper.Api.AdkDateTimeToLong($"{d:yyyy-MM-dd HH:mm:ss}", busValue)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    [error] = AdkNetWrapper.Api.AdkSetDate(hArticle, startIndex, busValue)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    ' A nonzero result here returns the empty list without calling ErrorHandler or
                    ' clearing SyncAll.
                    [error] = AdkNetWrapper.Api.AdkFind2(hArticle, 0)
                    If [error].lRc <> 0 Then
                        Return articles
                    End If
                Else
                    ' Even without a start date, the timestamp field index is still needed so that
                    ' each record's modification time can be read in the loop.
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(hArticle, startIndex)
                    If [error].lRc <> 0 Then ErrorHandler("")
                    [error] = AdkNetWrapper.Api.AdkFirst(hArticle)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                ' Ends when AdkNext returns any nonzero code, including the quietly accepted 79.
                While [error].lRc = 0
                    ' Text fields are read into space-filled buffers whose lengths are passed as
                    ' capacities: 16 for the number, 60 for the name, 6 for the group, 4 for the
                    ' unit and 20 for the barcode.
                    Dim articleNo As String = New String(CChar(" "), 16)
                    [error] = AdkNetWrapper.Api.AdkGetStr(hArticle, 0, articleNo, articleNo.Length)
                    If [error].lRc <> 0 Then ErrorHandler(articleNo)

                    Dim name As String = New String(CChar(" "), 60)
                    [error] = AdkNetWrapper.Api.AdkGetStr(hArticle, 1, name, name.Length)
                    If [error].lRc <> 0 Then ErrorHandler(articleNo)

                    ' Checks run in a chain: number, group code, unit, then inactive flag. Each
                    ' failed check logs and clears SyncAll, except an inactive article, which is
                    ' skipped silently.
                    If articleNo.Length > 0 Then

                        Dim updated = 0
                        [error] = AdkNetWrapper.Api.AdkGetDate(hArticle, startIndex, updated)
                        If [error].lRc <> 0 Then ErrorHandler("")

                        Dim txt = New String(CChar(" "), 20)
                        ' The resulting text is later parsed with CDate. If parsing fails, the
                        ' per-article Catch logs the error and skips only this article.
                        [error] = AdkNetWrapper.Api.AdkLongToDateTime(updated, txt, txt.Length)
                        If [error].lRc <> 0 Then ErrorHandler(articleNo & " " & txt)

                        Dim groupCode = New String(CChar(" "), 6)
                        Dim unit As String = New String(CChar(" "), 4)
                        Dim qty = 0.0
                        Dim price = 0D
                        Dim barcode As String = New String(CChar(" "), 20)
                        Dim placeInStock As String = New String(CChar(" "), 16)
                        Dim isInactive As Boolean = False

                        [error] = AdkNetWrapper.Api.AdkGetStr(hArticle, 4, groupCode, groupCode.Length)
                        If [error].lRc <> 0 Then ErrorHandler($"när artikel grupp kod skall hämtas för artikel nummer {articleNo}")
                        If groupCode.Length > 0 Then

                            [error] = AdkNetWrapper.Api.AdkGetStr(hArticle, 7, unit, unit.Length)
                            If [error].lRc <> 0 Then ErrorHandler($"när enhet skall hämtas för artikel nummer {articleNo}")
                            If unit.Length > 0 Then

                                ' Stock quantity comes from field 47 for Admin1000 and Admin2000.
                                ' Because of the outer version gate, only Admin500 reaches the
                                ' Else branch, which reads field 9.
                                If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                                    [error] = AdkNetWrapper.Api.AdkGetDouble(hArticle, 47, qty)
                                    If [error].lRc <> 0 Then ErrorHandler($"när antal i lager skall hämtas för artikel nummer {articleNo}")
                                Else
                                    [error] = AdkNetWrapper.Api.AdkGetDouble(hArticle, 9, qty)
                                    If [error].lRc <> 0 Then ErrorHandler($"när antal skall hämtas för artikel nummer {articleNo}")
                                End If

                                [error] = AdkNetWrapper.Api.AdkGetDouble(hArticle, 39, price)
                                If [error].lRc <> 0 Then ErrorHandler($"när inköpspris skall hämtas för artikel nummer {articleNo}")

                                ' Only Admin1000 and Admin2000 read a stock place. Admin500 keeps
                                ' the 16-space buffer, which Trim turns into an empty string.
                                If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                                    'Hämta lagerplats
                                    [error] = AdkNetWrapper.Api.AdkGetStr(hArticle, 16, placeInStock, placeInStock.Length)
                                    If [error].lRc <> 0 Then ErrorHandler($"när lagerplats skall hämtas för artikel nummer {articleNo}")
                                End If

                                'Hämta streckkod
                                [error] = AdkNetWrapper.Api.AdkGetStr(hArticle, 67, barcode, barcode.Length)
                                If [error].lRc <> 0 Then ErrorHandler($"när streckkod skall hämtas för artikel nummer {articleNo}")

                                'Kolla om artikeln är inaktiv
                                Try
                                    ' Any exception here is swallowed. isInactive then stays
                                    ' False, so the article is treated as active.
                                    [error] = AdkNetWrapper.Api.AdkGetBool(hArticle, 76, isInactive)
                                    If [error].lRc <> 0 Then ErrorHandler($"när info om inaktiv skall hämtas för artikel nummer {articleNo}")
                                Catch ex As Exception
                                End Try


                                ' Inactive articles are left out without a log entry and without
                                ' touching SyncAll.
                                If Not isInactive Then
                                    'Skapa artikeln
                                    Try

                                        ' Looks up the price separately for each article. If the
                                        ' article has no price in the list,
                                        ' GetArticlePriceAsArticlePrice returns both prices as 0
                                        ' rather than failing.
                                        Dim objPrice As ArticlePrice = Me.GetArticlePriceAsArticlePrice(New ArticlePrice() With {.ArticleNumber = articleNo, .Pricelist = priceList})
                                        Dim article As New Article()
                                        With article
                                            .Active = Not isInactive

                                            .Number = articleNo
                                            .Name = name
                                            .Unit = unit
                                            .StockQuantity = qty
                                            .PurchasePrice = price
                                            .PriceExclVat = objPrice.PriceExclVat
                                            .PriceInclVat = objPrice.PriceInclVat
                                            .BarCode = barcode
                                            .Group.Number = groupCode
                                            .VatPercent = objPrice.VatAddProcent

                                            ' Only the stock place is trimmed. Number, name, unit,
                                            ' barcode and group are stored as read from their
                                            ' fixed-size buffers.
                                            .PlaceInStock = placeInStock.Trim
                                            .ModifiedDateTime = CDate(txt)
                                        End With

                                        articles.Add(article)
                                    Catch ex As Exception
                                        ' A failure while building one article logs it and clears
                                        ' SyncAll, and the loop still moves on to the next record.
                                        Me.Logg(ex.Message.ToString, EventLogEntryType.Error)
                                        BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                                    End Try
                                End If
                            Else
                                Me.Logg($"Artikel nummer {articleNo} saknar enhet!", EventLogEntryType.Error)
                                BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                            End If
                        Else
                            Me.Logg($"Artikel nummer {articleNo} saknar artikelgrupp!", EventLogEntryType.Error)
                            BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                        End If
                    Else
                        Me.Logg($"Artikel med benämning {name} saknar nummer!", EventLogEntryType.Error)
                        BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                    End If

                    ' The AdkNext result drives the While condition. Code 79 ends the loop without
                    ' reporting. Any other nonzero code is reported, clears SyncAll, and also ends
                    ' the loop.
                    Try
                        [error] = AdkNetWrapper.Api.AdkNext(hArticle)
                        If [error].lRc <> 0 Then
                            Select Case [error].lRc
                                Case 79
                                Case Else
                                    ErrorHandler(articleNo)
                                    BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                            End Select
                        End If
                    Catch ex As Exception
                        ' Rethrows to the outer Catch, which logs the error and returns the
                        ' articles gathered so far.
                        Throw
                    End Try
                End While
            End If

            Return articles
        Catch ex As Exception
            ' Failures are not propagated: the caller gets whatever list was built before the
            ' exception.
            Me.Logg(ex.Message.ToString, EventLogEntryType.Error)
            BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
            Return articles
        Finally
            If hArticle > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(hArticle)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Updates an existing article found by number; it never creates one. It returns False when the
    ''' version is unsupported or the article is not found, and otherwise returns the result of
    ''' UpdateArticlePrice.
    ''' </summary>
    Public Function UpdateArticle(article As Article, articlePrice As ArticlePrice) As Boolean
        'ASSUMES: Visma SPCS1000.Artiklar
        Dim hArticle As Integer = 0

        Try
            If AdkVersion = Version.Admin500 Or AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                hArticle = AdkNetWrapper.Api.AdkCreateData(1)

                ' The article number is the search key under sort order 16. A failed Find2 returns
                ' False before anything is written.
                [error] = AdkNetWrapper.Api.AdkSetSortOrder(hArticle, CType(16, AdkNetWrapper.Api.ADK_SORT_ORDER))
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = AdkNetWrapper.Api.AdkSetStr(hArticle, 0, article.Number)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkFind2(hArticle, 0)
                If [error].lRc <> 0 Then
                    Return False
                End If

                ' Name length is capped by the ADK major version: 30 characters below 2014,
                ' otherwise 60. For example, a 45-character name is cut to its first 30 characters
                ' on older versions, and a short name is padded, cut, then trimmed back to itself.
                Dim v As New AdkVersion()
                v = GetVersion

                If v.Major < 2014 Then
                    [error] = AdkNetWrapper.Api.AdkSetStr(hArticle, 1, article.Name.PadRight(30).Substring(0, 30).Trim)
                Else
                    [error] = AdkNetWrapper.Api.AdkSetStr(hArticle, 1, article.Name.PadRight(60).Substring(0, 60).Trim)
                End If
                If [error].lRc <> 0 Then ErrorHandler("")
                ' The barcode gets the same pad, cut and trim treatment with a 32-character cap.
                [error] = AdkNetWrapper.Api.AdkSetStr(hArticle, 67, article.BarCode.PadRight(32).Substring(0, 32).Trim)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkSetStr(hArticle, 4, article.Group.Number)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = AdkNetWrapper.Api.AdkSetStr(hArticle, 7, article.Unit)
                If [error].lRc <> 0 Then ErrorHandler("")

                If AdkVersion = Version.Admin2000 Then
                    [error] = AdkNetWrapper.Api.AdkGetBool(hArticle, 69, 0)
                    If [error].lRc <> 0 Then ErrorHandler("")
                End If

                [error] = AdkNetWrapper.Api.AdkSetDouble(hArticle, 39, article.PurchasePrice)
                If [error].lRc <> 0 Then ErrorHandler("")

                ' Result code 1005 from AdkUpdate is accepted without ErrorHandler. The article
                ' record is updated before the price call, so a later price failure does not undo
                ' these field changes.
                [error] = AdkNetWrapper.Api.AdkUpdate(hArticle)
                If [error].lRc <> 0 Then
                    If [error].lRc <> 1005 Then ErrorHandler("")
                End If

                Return Me.UpdateArticlePrice(articlePrice)
            End If

            ' Unsupported versions return False without opening a handle.
            Return False
        Catch ex As Exception
            ' Errors go to the caller after Finally releases the handle.
            Throw ex
        Finally
            If hArticle > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(hArticle)
        End Try
    End Function

    ''' <summary>
    ''' Hämtar en lista av alla försäljningsprislistor
    ''' </summary>
    ''' <returns>
    ''' En lista av försäljningsprislistor.
    ''' </returns>
    Public Function GetSalesPricelistsAsList() As List(Of Pricelist)
        'ASSUMES: Visma SPCS1000.Försäljningsprislistasapristyp
        Dim hPriceList As Integer = AdkNetWrapper.Api.AdkCreateData(26)
        ' Returns every record of data type 26 as a Pricelist with its code, description and
        ' incl-VAT flag, in ADK iteration order.
        Dim pricelists As New List(Of Pricelist)()
        Try
            ' Code 78 from AdkFirst is accepted quietly. The While condition is then false, so the
            ' method returns an empty list.
            [error] = AdkNetWrapper.Api.AdkFirst(hPriceList)
            If [error].lRc <> 0 Then
                Select Case [error].lRc
                    Case 78
                    Case Else
                        ErrorHandler("GetPricelists")
                End Select
            End If
            Dim i As Integer = 0
            ' The loop reads only while the last call succeeded; any nonzero code ends it.
            While [error].lRc = 0
                ' Buffers of 8 characters for the code and 25 for the name. The values are stored
                ' in the Pricelist exactly as read into them.
                Dim code As String = New String(" "c, 8)
                [error] = AdkNetWrapper.Api.AdkGetStr(hPriceList, 0, code, code.Length)
                If [error].lRc <> 0 Then ErrorHandler("")

                Dim name As String = New String(" "c, 25)
                [error] = AdkNetWrapper.Api.AdkGetStr(hPriceList, 1, name, name.Length)
                If [error].lRc <> 0 Then ErrorHandler("")

                Dim inclVat As Boolean = False
                ' Field 4 becomes InclVat. GetArticlePricesAsList and
                ' GetArticlePriceAsArticlePrice use this flag to decide whether a stored price
                ' includes VAT.
                [error] = AdkNetWrapper.Api.AdkGetBool(hPriceList, 4, inclVat)
                If [error].lRc <> 0 Then ErrorHandler("")

                Dim priceList As New Pricelist()
                With priceList
                    .Code = code
                    .Description = name
                    .InclVat = inclVat
                End With
                pricelists.Add(priceList)
                ' Code 79 ends the loop quietly. Other nonzero codes are reported and also end it.
                [error] = AdkNetWrapper.Api.AdkNext(hPriceList)
                If [error].lRc <> 0 Then
                    Select Case [error].lRc
                        Case 79
                        Case Else
                            ErrorHandler("GetPricelistAsList")
                    End Select
                End If

                i += 1
            End While

            Return pricelists
        Catch ex As Exception
            Throw ex
        Finally
            If hPriceList > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(hPriceList)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Re-reads all sales price lists on every call and returns the first one whose Code equals
    ''' pricelistCode. It returns Nothing when none matches.
    ''' </summary>
    Public Function GetSalesPricelist(pricelistCode As String) As Pricelist
        Try
            Dim pricelists As List(Of Pricelist) = Me.GetSalesPricelistsAsList()
            For Each p As Pricelist In pricelists
                If p.Code = pricelistCode Then
                    Return p
                End If
            Next

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Writes one selling price for an article in a price list, creating the article-price record
    ''' if none exists. It returns False only when the price list itself is not found; otherwise it
    ''' returns True.
    ''' </summary>
    Private Function UpdateArticlePrice(articlePrice As ArticlePrice) As Boolean
        Dim hPriceList As Integer = AdkNetWrapper.Api.AdkCreateData(26)
        Dim hArtPrice As Integer = AdkNetWrapper.Api.AdkCreateData(37)
        Try
            ' The price list is looked up first so that a missing list returns False before the
            ' article-price record is touched.
            [error] = AdkNetWrapper.Api.AdkSetStr(hPriceList, 0, articlePrice.Pricelist.Code)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = AdkNetWrapper.Api.AdkFind2(hPriceList, 0)
            If [error].lRc <> 0 Then
                Return False
            End If

            ' The price list code is set under sort order 120, then the article number under sort
            ' order 117. Find2 then searches with both keys in place.
            [error] = AdkNetWrapper.Api.AdkSetSortOrder(hArtPrice, CType(120, AdkNetWrapper.Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 0, articlePrice.Pricelist.Code)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkSetSortOrder(hArtPrice, CType(117, AdkNetWrapper.Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 1, articlePrice.ArticleNumber)
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = AdkNetWrapper.Api.AdkFind2(hArtPrice, 0)
            If [error].lRc <> 0 Then 'Artikelpris saknas -> skapa Ny
                ' A new record gets both keys again before AdkAdd. The same handle then receives
                ' the price and AdkUpdate below.
                [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 0, articlePrice.Pricelist.Code)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 1, articlePrice.ArticleNumber)
                If [error].lRc <> 0 Then ErrorHandler("")
                [error] = AdkNetWrapper.Api.AdkAdd(hArtPrice)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            Dim inclVat As Boolean = False
            ' The incl-VAT flag is read from the ADK price list record, not from
            ' articlePrice.Pricelist. It decides which of the two prices goes into field 3. For
            ' example, with the flag set, PriceInclVat 125 is written; without it, PriceExclVat
            ' 100 is written.
            [error] = AdkNetWrapper.Api.AdkGetBool(hPriceList, 4, inclVat)
            If [error].lRc <> 0 Then ErrorHandler("")

            If inclVat Then
                [error] = AdkNetWrapper.Api.AdkSetDouble(hArtPrice, 3, [Convert].ToDouble(articlePrice.PriceInclVat))
                If [error].lRc <> 0 Then ErrorHandler("")
            Else
                [error] = AdkNetWrapper.Api.AdkSetDouble(hArtPrice, 3, [Convert].ToDouble(articlePrice.PriceExclVat))
                If [error].lRc <> 0 Then ErrorHandler("")
            End If


            ' Code 1005 is tolerated here too, and True is still returned.
            [error] = AdkNetWrapper.Api.AdkUpdate(hArtPrice)
            If [error].lRc <> 0 Then
                If [error].lRc <> 1005 Then ErrorHandler("")
            End If
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If hPriceList > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(hPriceList)
            End If
            If hArtPrice > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(hArtPrice)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Hämtar en lista av artikelpriser
    ''' </summary>
    ''' <param name="priceList">Objekt med försäljningsprislistan som artikelpriserna ska hämtas för</param>
    ''' <returns>En lista av artikelpriser. </returns>
    ''' <remarks>
    ''' Funktioner rent orginalt från VB6-koden.
    ''' </remarks>
    Public Function GetArticlePricesAsList(priceList As Pricelist) As List(Of ArticlePrice)
        ' Builds ArticlePrice entries for one price list, keeping only records whose own code
        ' equals priceList.Code and whose boolean field 4 is true. Each entry gets VAT from the
        ' article and both prices derived from the stored value.
        Dim hArtPrice As Integer = AdkNetWrapper.Api.AdkCreateData(37)
        Dim priceLists As New List(Of ArticlePrice)
        Try
            ' Sort order 121 with the list code set before AdkFirst. The code check inside the
            ' loop filters out any record belonging to another list.
            [error] = AdkNetWrapper.Api.AdkSetSortOrder(hArtPrice, CType(121, AdkNetWrapper.Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then ErrorHandler("")
            [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 0, priceList.Code)
            If [error].lRc <> 0 Then ErrorHandler($"när priser för prislista '{priceList.Code}' skall hämtas ")
            [error] = AdkNetWrapper.Api.AdkFirst(hArtPrice)
            If [error].lRc <> 0 Then ErrorHandler("")
            While [error].lRc = 0
                Dim pricelistCode As String = New String(" "c, 8)
                AdkNetWrapper.Api.AdkGetStr(hArtPrice, 0, pricelistCode, pricelistCode.Length)
                If [error].lRc <> 0 Then ErrorHandler("")

                If pricelistCode = priceList.Code Then

                    Dim objPrice As Boolean = False

                    ' Records with this flag False are skipped but still advanced past with
                    ' AdkNext.
                    [error] = AdkNetWrapper.Api.AdkGetBool(hArtPrice, 4, objPrice)
                    If [error].lRc <> 0 Then ErrorHandler("")

                    If objPrice Then


                        Dim articleNumber As String = New String(" "c, 16)

                        AdkNetWrapper.Api.AdkGetStr(hArtPrice, 1, articleNumber, articleNumber.Length)
                        If [error].lRc <> 0 Then ErrorHandler(articleNumber)

                        Dim vatAddProcent As Double = 0.0
                        ' The VAT percent is fetched by article number for every kept record,
                        ' separately from the price record.
                        [error] = AdkNetWrapper.Api.AdkGetVatpercentOnArticle(articleNumber, vatAddProcent)
                        If [error].lRc <> 0 Then ErrorHandler($"när moms hämtas för artikel nummer '{articleNumber}'")

                        Dim PriceInVismaPricelist As Double = 0.0
                        'Läs av pris för aktuell artikel
                        [error] = AdkNetWrapper.Api.AdkGetDouble(hArtPrice, 3, PriceInVismaPricelist)
                        If [error].lRc <> 0 Then ErrorHandler($"när försäljningspris hämtas för artikel nummer {articleNumber} i prislista {priceList.Code}")

                        Dim articlePrice As New ArticlePrice()
                        With articlePrice
                            .ArticleNumber = articleNumber
                            .Pricelist = priceList
                            .VatAddProcent = vatAddProcent

                            ' VatSubstractProcent is the VAT share of an incl-VAT price. At 25 %
                            ' VAT, matdeler = 125 and the result is (1 - 100/125) * 100 = 20.
                            Dim matdeler As Decimal = 100 + (100 * (vatAddProcent / 100))
                            Dim matBackCalculated As Decimal = (1 - 100 / matdeler) * 100
                            .VatSubstractProcent = matBackCalculated

                            .PriceExclVat = CType(PriceInVismaPricelist, Decimal)
                            .PriceInclVat = CType(PriceInVismaPricelist, Decimal)
                            'Om Försäljningspriset visat sig avse inkl moms måste vi först räkna fram priset exkl. moms
                            If priceList.InclVat Then
                                ' Incl-VAT list: at 25 %, matBackCalculated = 0.2. A stored 125
                                ' gives a VAT amount of 25 and PriceExclVat 100; the excl value is
                                ' not rounded.
                                matdeler = 100 + (100 * (vatAddProcent / 100))
                                matBackCalculated = 1 - 100 / matdeler
                                Dim vatAmount As Decimal = articlePrice.PriceInclVat * matBackCalculated
                                .PriceExclVat = articlePrice.PriceInclVat - vatAmount
                            Else
                                'Försäljningspriset visade sig avse exkl moms, men vi ska ha inkl i vår webb
                                Dim vatPlus As Decimal = articlePrice.PriceExclVat * (vatAddProcent / 100)
                                ' Excl-VAT list: at 25 %, a stored 99.90 gives 99.90 + 24.975 =
                                ' 124.875.
                                .PriceInclVat = articlePrice.PriceExclVat + vatPlus
                                ' Rounds up to a whole number, so 124.875 becomes 125 and an exact
                                ' 125 stays 125.
                                .PriceInclVat = CInt(Math.Truncate(Math.Ceiling(.PriceInclVat)))
                            End If
                        End With
                        priceLists.Add(articlePrice)
                    End If
                End If
                Try
                    ' Same loop ending as the other readers: 79 is quiet, other codes are reported
                    ' and clear SyncAll.
                    [error] = AdkNetWrapper.Api.AdkNext(hArtPrice)
                    If [error].lRc <> 0 Then
                        Select Case [error].lRc
                            Case 79
                            Case Else
                                ErrorHandler("")
                                BelvoDex.Core.Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                        End Select
                    End If
                Catch ex As Exception
                    Throw
                End Try
            End While

            Return priceLists
        Catch ex As Exception
            Throw ex
        Finally
            If hArtPrice > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(hArtPrice)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills in VAT and prices on the passed object and returns that same instance. Unlike
    ''' UpdateArticlePrice, the incl-VAT decision uses the flag already on articlePrice.Pricelist
    ''' rather than re-reading ADK.
    ''' </summary>
    Public Function GetArticlePriceAsArticlePrice(articlePrice As ArticlePrice) As ArticlePrice
        'Denna returnerar artikelns pris. Om försäljningspriset är angett inkl, moms returneras priset inkl, om det är angett exkl. moms ska vi returnera priset exkl. moms.
        Dim hArtPrice As Integer = AdkNetWrapper.Api.AdkCreateData(37)
        Try
            ' A blank or whitespace-only article number returns the object unchanged, with no VAT
            ' or prices set.
            If articlePrice.ArticleNumber.Trim.Length = 0 Then
                Return articlePrice
            End If
            'VB from VB6

            [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 0, articlePrice.Pricelist.Code)
            ' The list code is set under the handle's initial sort order. The search below
            ' switches to sort order 117 and sets the article number.
            If [error].lRc <> 0 Then ErrorHandler($"när prislista '{articlePrice.Pricelist.Code}' skall hämtas ")
            Dim vatAddProcent As Double = 0.0
            ' VAT is filled in before the price search, so a missing price still returns
            ' VatAddProcent and VatSubstractProcent.
            [error] = AdkNetWrapper.Api.AdkGetVatpercentOnArticle(articlePrice.ArticleNumber, vatAddProcent)
            If [error].lRc <> 0 Then ErrorHandler($"när moms hämtas för artikel nummer '{articlePrice.ArticleNumber}'")

            With articlePrice
                .VatAddProcent = CType(vatAddProcent, Decimal)
                ' At 25 %: matdeler = 125 and VatSubstractProcent = 20.
                Dim matdeler As Decimal = 100 + (100 * (vatAddProcent / 100))
                Dim matBackCalculated As Decimal = (1 - 100 / matdeler) * 100
                .VatSubstractProcent = matBackCalculated
            End With

            [error] = AdkNetWrapper.Api.AdkSetSortOrder(hArtPrice, CType(117, AdkNetWrapper.Api.ADK_SORT_ORDER))
            If [error].lRc <> 0 Then ErrorHandler($"när sorteringsordning på PrisArtikelNr sätts för artikel nummer '{articlePrice.ArticleNumber}'")
            [error] = AdkNetWrapper.Api.AdkSetStr(hArtPrice, 1, articlePrice.ArticleNumber)
            ' When Find2 fails, both prices are set to 0 and the object is returned.
            [error] = AdkNetWrapper.Api.AdkFind2(hArtPrice, 0)
            If [error].lRc <> 0 Then 'Artikelpriset saknas
                articlePrice.PriceExclVat = 0
                articlePrice.PriceInclVat = 0
                Return articlePrice
            End If
            'VB from VB6
            Dim PriceInVismaPricelist = 0.0
            'Läs av pris för aktuell artikel
            [error] = AdkNetWrapper.Api.AdkGetDouble(hArtPrice, 3, PriceInVismaPricelist)
            If [error].lRc <> 0 Then ErrorHandler($"när försäljningspris hämtas för artikel nummer {articlePrice.ArticleNumber} i prislista {articlePrice.Pricelist.Code} - {articlePrice.Pricelist.Description}")
            With articlePrice
                ' Both prices start as the stored value; one of them is then recalculated
                ' according to the list's VAT flag.
                .PriceExclVat = CType(PriceInVismaPricelist, Decimal)
                .PriceInclVat = CType(PriceInVismaPricelist, Decimal)
            End With

            'Om Försäljningspriset visat sig avse inkl moms måste vi först räkna fram priset exkl. moms
            If articlePrice.Pricelist.InclVat Then

                ' Incl-VAT list at 25 %: a stored 99 gives a VAT amount of 99 * 0.2 = 19.8 and
                ' PriceExclVat 79.2.
                Dim matdeler As Decimal = 100 + (100 * (vatAddProcent / 100))
                Dim matBackCalculated As Decimal = 1 - 100 / matdeler
                Dim vatAmount As Decimal = articlePrice.PriceInclVat * matBackCalculated
                articlePrice.PriceExclVat = articlePrice.PriceInclVat - vatAmount

            Else
                'Försäljningspriset visade sig avse exkl moms, men vi ska ha inkl i vår webb
                Dim vatPlus As Decimal = articlePrice.PriceExclVat * (vatAddProcent / 100)
                ' Excl-VAT list at 25 %: a stored 100 gives PriceInclVat 125.
                articlePrice.PriceInclVat = articlePrice.PriceExclVat + vatPlus
                ' Rounds up to a whole number, so 124.01 becomes 125.
                articlePrice.PriceInclVat = CInt(Math.Truncate(Math.Ceiling(articlePrice.PriceInclVat)))
            End If

            Return articlePrice

        Catch ex As Exception
            Throw ex
        Finally
            If hArtPrice > 0 Then
                AdkNetWrapper.Api.AdkDeleteStruct(hArtPrice)
            End If
        End Try
    End Function

#End Region

End Class
