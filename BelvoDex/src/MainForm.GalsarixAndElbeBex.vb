' Synchronises this shop with the Galsarix web service, prints Elbebex pick lists, runs SQL
' maintenance and fetches missing receipt control codes. GalsarixShowSeller stores the chosen
' seller as JSON in the current receipt's ExtraInfo. Later, GalsarixSendReceipts picks up unsent
' receipts that carry ExtraInfo, posts them and stamps SyncDateTime so they are not sent twice.
' GalsarixSyncronize pulls products and issues into ArticlesTable and finishes by sending
' receipts. The hourly timer and the settings dialog both trigger this sync.
Imports BBS.BAXI
Imports BelvoDex.Core
Imports System.Management
Imports System.ServiceProcess
Imports Infragistics.Win.UltraWinEditors
Imports System.Net.Mail
Imports BelvoDex.Design
Imports Infragistics.Win
Imports BelvoDex.Plugins

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, IPluginHost


#Region "Galsarix"

    ''' <summary>
    ''' Skickar kvittodata till Galsarix
    ''' </summary>
    Private Sub GalsarixSyncronize()
        ' A network failure is only logged, while any other exception goes to ErrorHandler.
        ' Article changes exist only in memory until ArticlesTable.Save, so an exception before
        ' the save persists nothing.
        Try
            ' Kontrollera om det är ett galsarix-konto
            If Not ClientTable.Rows(0)("Name").ToString.ToLower.Contains("galsarix") Then
                Exit Sub
            End If

            Logg("Synkroniserar med galsarix webbtjänst", "BelvoDex")
            ' Every article is loaded with all columns and no filter. Lookups by Number and
            ' inserts then happen in memory against this table.
            Dim ArticlesTable As New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "")

            ' Kontrollera om det finns artikelgrupper och moms
            CreateArticleGroupsByVat()
            ' Both the product loop and the issue part select from VatTable, so it must be filled
            ' once this call returns.
            If VatTable Is Nothing Then
                GetVatRow(1)
            End If

            ' Lägg upp de produkter vi har i butik
            Dim intArticleGroupID As Integer = 1
            Dim rowsArticleGroup() As DataRow = Nothing
            Dim rowsVat() As DataRow = Nothing
            Dim rowArticle() As DataRow = Nothing
            Dim JsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer

            ' Hämta produkterna från Galsarix
            Dim galsarixService As New BelvoDex.Galsarix
            Dim ret As String = galsarixService.GalsarixRequestData(Galsarix.GalsarixRequestType.Products, "")
            ' An empty products response ends the sync before anything is saved, and receipts are
            ' not sent in this case either.
            If ret.Length = 0 Then
                Exit Sub
            End If

            ' Lägg upp produkterna
            Dim produkter As List(Of GalsarixProduct) = JsonSerializer.Deserialize(Of List(Of GalsarixProduct))(ret)

            Logg(String.Format("Hämtat {0} produkter", produkter.Count), "BelvoDex")

            For Each f As GalsarixProduct In produkter
                ' The product's vat is matched against AddProcent. With no match the article falls
                ' back to the VAT row with ID 1.
                rowsVat = VatTable.Select(String.Format("AddProcent={0}", f.vat))
                If rowsVat.Length > 0 Then
                    intArticleGroupID = rowsVat(0)("ID")
                Else
                    intArticleGroupID = 1
                    rowsVat = VatTable.Select("ID=1")
                End If

                ' AddProcent is formatted with two decimals under the current culture, so 25 gives
                ' "Moms 25.00%" or "Moms 25,00%". A new article needs a group with exactly this
                ' description, because rowsArticleGroup(0) is read when one is created.
                rowsArticleGroup = ArticleGroupsTable.Select(String.Format("Description='Moms {0:n2}%'", rowsVat(0)("AddProcent")))
                ' A missing productNo becomes an empty Number, and single quotes are doubled so
                ' the DataTable filter stays valid.
                rowArticle = ArticlesTable.Select(String.Format("Number='{0}'", If(f.productNo, "").Replace("'", "''")))
                ' Existing articles get only description, prices and modified stamp updated, while
                ' their group, VatID, stock and barcode stay as they are. The net price is
                ' internalPrice minus SubtractProcent percent of it, so 125 with SubtractProcent
                ' 20 gives 125 - 25 = 100.
                If rowArticle.Length > 0 Then
                    rowArticle(0)("Description") = f.description
                    ' köppris
                    rowArticle(0)("SellPrice") = f.internalPrice - (f.internalPrice * (rowsVat(0)("SubtractProcent") / 100))
                    ' försäljningspris
                    rowArticle(0)("SellPriceInclVat") = f.internalPrice
                    rowArticle(0)("ModifiedDateTime") = DateTime.Now
                    rowArticle(0)("ModifiedBy") = "Galsarix Sync"
                Else
                    ' Skapa produkten
                    Dim nr As DataRow = ArticlesTable.NewRow
                    ' New articles start active, as stock products, with zero stock, zero purchase
                    ' price and empty barcode, unit and place.
                    nr.Item("Number") = f.productNo
                    nr.Item("Active") = True
                    nr.Item("BarCode") = ""
                    nr.Item("Description") = f.description
                    nr.Item("PurchasePrice") = 0
                    ' köppris
                    nr.Item("SellPrice") = f.internalPrice - (f.internalPrice * (rowsVat(0)("SubtractProcent") / 100))
                    ' försäljningspris
                    nr.Item("SellPriceInclVat") = f.internalPrice
                    nr.Item("ArticleGroupID") = rowsArticleGroup(0)("ID")
                    nr.Item("InStock") = 0
                    nr.Item("UnitCode") = ""
                    nr.Item("VatID") = intArticleGroupID
                    nr.Item("StockProduct") = True
                    nr.Item("ModifiedDateTime") = DateTime.Now
                    nr.Item("ModifiedBy") = "Galsarix Sync"
                    nr.Item("PlaceInStock") = ""
                    ArticlesTable.Rows.Add(nr)
                End If
            Next

            ' Lägg upp tidningar
            ret = galsarixService.GalsarixRequestData(Galsarix.GalsarixRequestType.Issues, "")

            ' With no issues the articles are still saved and receipts still sent, but the ISSUE
            ' article is left untouched.
            Dim tidningar As List(Of GalsarixIssue) = JsonSerializer.Deserialize(Of List(Of GalsarixIssue))(ret)
            If tidningar Is Nothing OrElse tidningar.Count = 0 Then
                ArticlesTable.Save(True)
                GetArticlesTable()
                GalsarixSendReceipts()
                Exit Sub
            End If
            ' The first issue in the list is treated as the current one, and GalsarixSendReceipts
            ' makes the same assumption when it maps ISSUE rows.
            Logg(String.Format("Hämtat {0} tidningar där senaste {1} används", tidningar.Count, tidningar(0).displayName), "BelvoDex")

            ' antar tidning
            Dim decTidning As Decimal = 50
            Dim decMoms As Decimal = 6
            ' An existing TIDNINGAR article overrides the defaults of 50 and 6% with its own price
            ' and VatID.
            rowArticle = ArticlesTable.Select("Number='TIDNINGAR'")
            If rowArticle.Length > 0 Then
                ' plocka befintliga inställningar
                decTidning = rowArticle(0)("SellPriceInclVat")
                intArticleGroupID = rowArticle(0)("VatID")
            Else
                ' tidningsmoms
                rowsVat = VatTable.Select(String.Format("AddProcent={0}", decMoms))
                ' Without TIDNINGAR, the VAT row whose AddProcent is 6 is used, or ID 1 if there
                ' is none.
                If rowsVat.Length > 0 Then
                    intArticleGroupID = rowsVat(0)("ID")
                Else
                    intArticleGroupID = 1
                End If
            End If

            ' Whichever branch ran, the VAT row is resolved again by ID, so that SubtractProcent
            ' and the group description come from the same row.
            rowsVat = VatTable.Select(String.Format("ID={0}", intArticleGroupID))
            rowsArticleGroup = ArticleGroupsTable.Select(String.Format("Description='Moms {0:n2}%'", rowsVat(0)("AddProcent")))

            ' The single ISSUE article is upserted, with the current issue's name in its
            ' description. With price 50 and SubtractProcent 10, SellPrice becomes 50 - 5 = 45.
            rowArticle = ArticlesTable.Select("Number='ISSUE'")
            If rowArticle.Length > 0 Then
                rowArticle(0)("Description") = String.Format("Tidning {0}", tidningar(0).displayName)
                ' köppris
                rowArticle(0)("SellPrice") = decTidning - (decTidning * (rowsVat(0)("SubtractProcent") / 100))
                ' försäljningspris
                rowArticle(0)("SellPriceInclVat") = decTidning
                rowArticle(0)("ModifiedDateTime") = DateTime.Now
                rowArticle(0)("ModifiedBy") = "Galsarix Sync"
            Else
                ' Skapa produkten
                Dim nr As DataRow = ArticlesTable.NewRow
                nr.Item("Number") = "ISSUE"
                nr.Item("Active") = True
                nr.Item("BarCode") = ""
                nr.Item("Description") = String.Format("Tidning {0}", tidningar(0).displayName)
                nr.Item("PurchasePrice") = 0
                ' köppris
                nr.Item("SellPrice") = decTidning - (decTidning * (rowsVat(0)("SubtractProcent") / 100))
                ' försäljningspris
                nr.Item("SellPriceInclVat") = decTidning
                nr.Item("ArticleGroupID") = rowsArticleGroup(0)("ID")
                nr.Item("InStock") = 0
                nr.Item("UnitCode") = ""
                nr.Item("VatID") = intArticleGroupID
                nr.Item("StockProduct") = True
                nr.Item("ModifiedDateTime") = DateTime.Now
                nr.Item("ModifiedBy") = "Galsarix Sync"
                nr.Item("PlaceInStock") = ""
                ArticlesTable.Rows.Add(nr)
            End If

            ' All product and issue changes are written in one save, after both web requests have
            ' been handled.
            ArticlesTable.Save(True)
            GetArticlesTable()

            ' Receipts go last. GalsarixSendReceipts repeats the account check and fetches issues
            ' and products again.
            GalsarixSendReceipts()

            Logg("Synkronisering klar med galsarix webbtjänst", "BelvoDex")
        Catch webEx As Net.WebException
            ' Network errors end the sync quietly with a log entry, and the next timer tick tries
            ' again.
            Logg(String.Format("FEL vid synkronisering med galsarix webbtjänst. {0}", webEx.Message), "BelvoDex")
            Exit Sub
        Catch ex As Exception
            ErrorHandler(ex, "GalsarixSyncronize")
        End Try
    End Sub

    ''' <summary>
    ''' The seller tool: the seller's card (RFID) is read and the seller fetched from Galsarix; the seller is kept for
    ''' the receipt, whose ExtraInfo carries it to GalsarixSendReceipts.
    ''' </summary>
    Private Sub GalsarixShowSeller()
        Try
            ' An empty or blank entry cancels without any web call.
            Dim rfid As String = InputBox("Dra säljarens kort eller skriv dess nummer:", "Säljare").Trim
            If rfid.Length = 0 Then Exit Sub
            Dim JsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
            ' The card number is URL-escaped, because it is passed as the request's parameter.
            Dim ret As String = New Galsarix().GalsarixRequestData(Galsarix.GalsarixRequestType.Sellers, Uri.EscapeDataString(rfid))
            ' The seller stays in myGalsarixSeller and is also written into the current receipt's
            ' ExtraInfo. Only receipts with ExtraInfo are later chosen by GalsarixSendReceipts.
            myGalsarixSeller = JsonSerializer.Deserialize(Of GalsarixSeller)(ret)
            CashTable.Rows(0)("ExtraInfo") = JsonSerializer.Serialize(myGalsarixSeller)
            MessageDialog(String.Format("Säljare {0}, kontor {1}", myGalsarixSeller.id, myGalsarixSeller.officeId))
        Catch webEx As Net.WebException
            MsgBox(String.Format("Säljaren kunde inte hämtas från Galsarix. {0}", webEx.Message), MsgBoxStyle.Exclamation, "Säljare")
        Catch ex As Exception
            ErrorHandler(ex, "GalsarixShowSeller")
        End Try
    End Sub

    ''' <summary>The settings tool: the Galsarix account, then a sync with it.</summary>
    Private Sub GalsarixSettings()
        Try
            Using dialog As New GalsarixSettingsDialog
                ' The sync runs only when the dialog is closed with OK.
                If dialog.ShowDialog(Me) = DialogResult.OK Then GalsarixSyncronize()
            End Using
        Catch ex As Exception
            ErrorHandler(ex, "GalsarixSettings")
        End Try
    End Sub

    ''' <summary>Syncs with Galsarix shortly after the start and then every hour (the licence's GALSARIX branch starts it).</summary>
    Private Sub GalsarixStartSyncronizeTimer()
        ' A second call leaves the running timer alone, so there is never more than one sync
        ' schedule.
        If myGalsarixSyncronizeTimer IsNot Nothing Then Exit Sub
        ' The first tick comes after 10000 ms, and the handler then stretches the interval to
        ' 3600000 ms, which is one hour. Being a Forms timer, each sync runs on the UI thread.
        myGalsarixSyncronizeTimer = New System.Windows.Forms.Timer With {.Interval = 10000}
        AddHandler myGalsarixSyncronizeTimer.Tick, Sub()
                                                       myGalsarixSyncronizeTimer.Interval = 3600000
                                                       GalsarixSyncronize()
                                                   End Sub
        myGalsarixSyncronizeTimer.Start()
    End Sub

    Private Sub GalsarixSendReceipts()
        ' Receipts are posted one at a time. A receipt counts as sent only when it gets a
        ' SyncDateTime, so failed or skipped receipts come back on every later run.
        Try
            If Not ClientTable.Rows(0)("Name").ToString.ToLower().Contains("galsarix") Then
                Exit Sub
            End If

            ' Hämta kvittona som skall skickas
            Dim CashTable As New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("SyncDateTime IS NULL AND ExtraInfo IS NOT NULL AND State=0"))
            ' This local table holds only receipts that are unsent, carry seller JSON in ExtraInfo
            ' and have State 0.
            If CashTable.Rows.Count = 0 Then
                ' Ingen inbetalning att synka
                Exit Sub
            End If

            Dim JsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
            Dim galsarixService As New BelvoDex.Galsarix

            ' Hämta Tidningar
            Dim ret As String = galsarixService.GalsarixRequestData(Galsarix.GalsarixRequestType.Issues, "")
            ' Issues and products are fetched once per run and shared by all receipts in the loop.
            Dim tidningar As List(Of GalsarixIssue) = JsonSerializer.Deserialize(Of List(Of GalsarixIssue))(ret)


            ' Hämta produkterna från Galsarix
            ret = galsarixService.GalsarixRequestData(Galsarix.GalsarixRequestType.Products, "")

            ' Lägg upp produkterna
            Dim produkter As List(Of GalsarixProduct) = JsonSerializer.Deserialize(Of List(Of GalsarixProduct))(ret)

            For Each r As DataRow In CashTable.Rows
                Dim bSkipSend As Boolean = False
                ' Each receipt's rows are loaded separately by CashID.
                Dim CashRowsTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", r.Item("ID")))

                ' Hämta säljare
                Dim seller As GalsarixSeller = JsonSerializer.Deserialize(Of GalsarixSeller)(r.Item("ExtraInfo").ToString())

                ' Skapa försäljningsobjekt
                Dim sale As New GalsarixSale
                With sale
                    .sellerId = seller.id
                    ' The time sent is the moment of posting, formatted by the current culture,
                    ' not the moment of the sale.
                    .dateTime = DateTime.Now.ToString()
                    .officeId = seller.officeId
                    .issues = New List(Of GalsarixSaleIssue)()
                    .products = New List(Of GalsarixSaleProduct)()


                    For Each rr As DataRow In CashRowsTable.Rows
                        ' Lägg till varje rad på kvittot till försäljningsobjektet
                        If rr.Item("Number") = "ISSUE" Then
                            ' Every ISSUE row reports its quantity against the first issue
                            ' returned by the service.
                            Dim fsi As New GalsarixSaleIssue With {
                                .issueId = tidningar(0).id,
                                .quantity = CInt(rr.Item("Quantity"))
                            }
                            .issues.Add(fsi)
                        Else
                            ' sök upp produkten
                            Dim fp As New GalsarixProduct
                            ' The search is linear, comparing the row's Number with each product's
                            ' productNo, and the first match wins.
                            For Each pf As GalsarixProduct In produkter
                                If pf.productNo = rr.Item("Number") Then
                                    fp = pf
                                    Exit For
                                End If
                            Next

                            ' If any row has no matching product, the whole receipt is held back
                            ' and logged, so it is never sent in part.
                            If fp.id.Length > 0 Then
                                Dim fsp As New GalsarixSaleProduct With {
                                    .productId = fp.id,
                                    .quantity = CInt(rr.Item("Quantity"))
                                }
                                .products.Add(fsp)
                            Else
                                ' Kan inte skickas
                                bSkipSend = True
                                Dim errmsg As String = String.Format("Produkt {0} {1} på kvitto {2} har ingen produkt i GALSARIX och kvittot kan inte skickas!", rr.Item("Number"), rr.Item("Description"), r.Item("ID"))
                                Logg(errmsg, "BelvoDex")
                            End If
                        End If
                    Next
                End With

                ' Upp med kvittot i Galsarix!
                If Not bSkipSend Then
                    ' A held-back receipt keeps a null SyncDateTime and is tried again on the next
                    ' run.
                    Logg(String.Format("Skickar kvitto {0} till GALSARIX", r.Item("ID")), "BelvoDex")
                    ret = JsonSerializer.Serialize(sale)
                    Dim result As String = galsarixService.GalsarixPostSales(ret)

                    ' An empty reply is taken as success. Any other reply leaves the receipt
                    ' unsynced, so it is posted again next time.
                    If result.Length = 0 Then
                        ' Markera kvittot som synkat
                        RunSqlQuery(String.Format("UPDATE CashTable SET SyncDateTime='{0}' WHERE ID={1}", DateTime.Now, r.Item("ID")))
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorHandler(ex, "GalsarixSendReceipts()")
        End Try
    End Sub

#End Region


#Region "Elbebex"

    Private Sub ElbeBexPickList()
        Try
            ' Any exception from printing, including the one rethrown from the print routine's
            ' error handler, ends up in ErrorHandler here.
            ElbeBexPrintPickList()
            Exit Sub
        Catch ex As Exception
            ErrorHandler(ex, "ElbeBexPickList")
        End Try
    End Sub

    ''' <summary>
    ''' Skriver ut plocklistan - Elbebex
    ''' </summary>
    Private Sub ElbeBexPrintPickList()
        ' Uses unstructured error handling so that a page overflow can start a new page and then
        ' Resume the failing statement.
        On Error GoTo ErrorHandler
        Dim p As New Pos.PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)
        With p
            ' The pick list goes to the printer chosen for receipts.
            .Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
            .SetMargins(1, 0, 0, 0, True)
            .PageWidth = 68
            .Document.DocumentName = "Plocklista"
            .Dialog.Text = .Document.DocumentName
            .Dialog.UseAntiAlias = True
            .Dialog.ClientSize = New Size(900, 800)
            .Dialog.MinimumSize = New Size(400, 400)
            .Dialog.PrintPreviewControl.Zoom = 1

            .FontName = "Arial"
            .FontSize = 8
            .Color = "black"
            .FontAttributes = FontStyle.Regular
            .PenWidth = 0.2
            .RightAlign = False
            .CPI = 1

            .FontSize = 14
            ' The vertical position is in the print document's own units. Each line moves
            ' LastEndPos down by 2.
            .LastEndPos = 8
            .DrawText(.Document.DocumentName, 0, .LastEndPos, "", FontStyle.Bold, "", 0, False)

            .FontSize = 8
            .LastEndPos += 2

            ' Rubriker
            .DrawText("Antal", 0, .LastEndPos, "", FontStyle.Regular, "", 0, False)
            ' Drawing at LastStartPos keeps later columns on the same line as the text just drawn
            ' at LastEndPos.
            .DrawText("Vara", 8, .LastStartPos, "", FontStyle.Regular, "", 0, False)
            .DrawText("Lagerplats", .PageWidth, .LastStartPos, "", FontStyle.Regular, "", 0, True)
            .LastEndPos += 2

            ' Only ID and PlaceInStock are loaded, since the place in stock is all this list needs
            ' from articles.
            Dim ArticlesTable As New SqlTable(ConnectionString, "ArticlesTable", True, "ID, PlaceInStock", "PlaceInStock IS NOT NULL OR LEN(PlaceInStock)>0")
            For Each r As DataRow In RowsTable.Rows
                If r.Item("ArticleID") Is DBNull.Value Then
                    Continue For
                End If

                ' Rows without an article, meaning a null or non-positive ArticleID, are not
                ' printed.
                If r.Item("ArticleID") > 0 Then
                    .DrawText(r.Item("Quantity"), 0, .LastEndPos, "", FontStyle.Regular, "", 0, False)
                    .DrawText(r.Item("Number"), 8, .LastStartPos, "", FontStyle.Regular, "", 0, False)
                    ' Plats i stocken?
                    Dim rows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", r.Item("ArticleID")))
                    ' An article that is missing from the filtered table prints a blank line to be
                    ' filled in by hand.
                    If rows.Length > 0 Then
                        ' Plats i stocken
                        .DrawText(rows(0).Item("PlaceInStock"), .PageWidth, .LastStartPos, "", FontStyle.Regular, "", 0, True)
                    Else
                        ' Plats i stocken okänd
                        .DrawText("_______", .PageWidth, .LastStartPos, "", FontStyle.Regular, "", 0, True)
                    End If
                    ' The description goes on its own line below the number, at the same indent of
                    ' 8.
                    .DrawText(r.Item("Description"), 8, .LastEndPos, "", FontStyle.Regular, "", 0, False)
                    .LastEndPos += 2
                End If
            Next

            .LastEndPos += 2
            ' The footer uses the translated format, filled with the logged-in user's name and the
            ' current time.
            .DrawText(String.Format(Translate("Print_PrintedByDateTime"), myUserRow.Item("Name"), Date.Now), 0, .LastEndPos, "", FontStyle.Regular, "", 6, False)

            .DrawText(" ", 0, .LastEndPos, "", FontStyle.Regular, "", 0, False)

            .Print()
        End With
        Exit Sub

ErrorHandler:
        ' The overflow is recognised only by its type name in the error text. After a new page,
        ' LastEndPos restarts at 1 and Resume retries the same drawing call.
        If Err.Description.Contains("OutOfPageException") Then
            p.NewPage()
            p.LastEndPos = 1
            Resume
        Else
            ' Every other error is rethrown with only its description and is caught by
            ' ElbeBexPickList.
            Throw New Exception(Err.Description)
        End If
    End Sub

#End Region

#Region "IBaxiEvents"

    Private Sub ElbeBexProductInfo()
        Try
            Dim grid1Row As UltraWinGrid.UltraGridRow = ReceiptControl.UltraGrid1.ActiveRow
            ' With no active receipt row nothing opens. Otherwise the row's Number is put into a
            ' product page address and opened through the shell's default handler.
            If grid1Row IsNot Nothing Then
                Dim url As String = String.Format("http://www.bikeshop.example/goto/product/view/sku/{0}", grid1Row.Cells("Number").Value)
                System.Diagnostics.Process.Start(url)
            End If
        Catch ex As Exception
            ErrorHandler(ex)
        End Try

    End Sub

#End Region

#Region "SQL"
    Private Sub SqlMaintenance()
        Try
            ' Maintenance runs only when both registry flags are on and the machine name does not
            ' contain "igrid-".
            If Tools.GetRegistryValue("Maintenance", True, "Sql") = False Or Tools.GetRegistryValue("FreeProc", True, "Sql") = False Or My.Computer.Name.ToLower().Contains("igrid-") Then
                Exit Sub
            End If
            Dim Maintenance As New SqlDatabase

            ' Server and database are parsed from the Data Source and Initial Catalog parts of the
            ' connection string.
            Dim Server As String = GetDataFromConnectionString(ConnectionString, "Data Source")
            Dim Database As String = GetDataFromConnectionString(ConnectionString, "Initial Catalog")

            Maintenance.SqlMaintenance(Server, Database)
        Catch ex As Exception
            ErrorHandler(ex, "SqlMaintenance")
        End Try
    End Sub

#End Region

    Private Sub GetControlCodesServerThread()
        ' Förnyar kontrollkoder för alla kvitton som inte har kontrollkod i bakgrundstråd
        Try
            ' The service client is created on first use and kept, and every run sets its timeout
            ' to 30000 ms.
            If BackOfficeWebService Is Nothing Then
                BackOfficeWebService = New wsBackOffice.Service2011
            End If
            BackOfficeWebService.Timeout = 30000

            ' AND binds tighter than OR, so each of the three code conditions requires State=0.
            Dim CashTable As New SqlTable(ConnectionString, "CashTable", True, "*", "ControlBoxCode IS NULL AND State=0 OR ControlBoxCode='' AND State=0 OR ControlBoxCode='NOCODERETURNED' AND State=0")
            Dim sqld As New SQLData(ConnectionString)

            For Each r As DataRow In CashTable.Rows
                ' Läs raderna på kvittot
                Dim CashRowsTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", r.Item("ID")))

                ' A receipt with no rows is marked "norowsonreceipt", which drops it out of the
                ' query above for good.
                If CashRowsTable.Rows.Count > 0 Then
                    ' Each receipt has its own error handling, so one failure is logged and the
                    ' loop moves on. Its code stays unset, so it is retried next run.
                    Try
                        Dim starttime As DateTime = Date.Now
                        Dim pp5 As wsBackOffice.PosPlusModel5 = GetPosPlusModel5(r, CashRowsTable, wsBackOffice.RecieptTypes.normal)
                        ' The call fills in pp5, and ControlCode, SerialNumber and CashierID are
                        ' read back from that same object.
                        BackOfficeWebService.PosPlusGetControlCode5(WebServiceAuthGuid, pp5)

                        Dim timespent As TimeSpan = Date.Now - starttime
                        If pp5.ControlCode.Length > 0 Then
                            ' Quotes in the returned serial number and code are doubled before
                            ' they are put into the SQL text.
                            RunSqlQuery(String.Format("UPDATE CashTable SET ControlBoxID='{0}', ControlBoxCode='{1}' WHERE ID={2}", Replace(pp5.SerialNumber, "'", "''"), Replace(pp5.ControlCode, "'", "''"), r.Item("ID")))
                        Else
                            ' With no code returned, the receipt is marked "ovning" only for these
                            ' two corporate numbers or in demo mode. Otherwise it stays in the
                            ' query for the next run.
                            If pp5.CorporateNumber = "1234567890" Or pp5.CorporateNumber = "5555555555" Or IsDemo Then
                                RunSqlQuery(String.Format("UPDATE CashTable SET ControlBoxID='{0}', ControlBoxCode='ovning' WHERE ID={1}", Replace(pp5.SerialNumber, "'", "''"), r.Item("ID")))
                            End If
                        End If

                        ' Spara den inloggade kassörens ID.
                        If Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                            If pp5.CashierID <> 1 Then
                                ' The editor is updated through Invoke because this method runs
                                ' off the UI thread. A cashier ID of 1 is never copied into the
                                ' editor or the registry.
                                Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                                                                                      CashierIDUltraNumericEditor.Value = pp5.CashierID
                                                                                      Tools.SetRegistryValue("CashierID", CashierIDUltraNumericEditor.Value, "Cash")
                                                                                  End Sub))
                            End If
                        End If
                    Catch www As Net.WebException
                        ' Network errors and other errors are logged in the same way, with the
                        ' receipt ID included.
                        Logg(String.Format("FEL vid hämtning av kontrollkod för kvitto {0}. {1}", r.Item("ID"), www.Message), "BelvoDex")
                    Catch ex As Exception
                        Logg(String.Format("FEL vid hämtning av kontrollkod för kvitto {0}. {1}", r.Item("ID"), ex.Message), "BelvoDex")
                    End Try

                Else
                    RunSqlQuery(String.Format("UPDATE CashTable SET ControlBoxCode='norowsonreceipt' WHERE ID={0}", r.Item("ID")))
                End If
            Next

        Catch ex As Exception
            ErrorHandler(ex, "Mainform.GetControlCodesServerThread")
        End Try

    End Sub

    Private Sub myAmountAndQuantityUserControl_CancelClicked() Handles myAmountAndQuantityUserControl.CancelClicked

    End Sub

#Region "Designer"


#End Region


End Class
