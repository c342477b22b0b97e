' Pulls categories and products from a Clock service and mirrors them into the local BelvoDex
' database. SyncClock first upserts categories into ArticleGroupsTable and reloads that table. It
' then builds one row per product, priced using the VAT of the product's group, and passes all
' rows to SyncArticlesSQL together with a sync-all flag. Finally it downloads product images into
' ArticlesTable. Progress is reported through StatusEvent, and the loops stop when another caller
' sets Quiting.
Imports BelvoDex.Core.ControlsHelper
Imports BelvoDex.Core.ErrorHandler
Imports BelvoDex.Sync.Dynamics.NAV.ShopItem.ERPItem
Imports BelvoDex.Core


Partial Public Class Sync
#Region "private functions"

    ''' <summary>
    ''' Checked at the top of each loop pass; setting it to True makes the next check throw
    ''' "Cancelled by user", which the outer Catch turns into a logged error and a False result.
    ''' </summary>
    Public Quiting As Boolean
    Public Event StatusEvent As StatusEventHandler

#End Region

#Region "Sync Functions"

#Region "Sync Clock"

    Private Function SyncClock() As Boolean
        Try
            ' A missing connection string only shows a message box; execution carries on into the
            ' sync regardless.
            If Tools.GetRegistryValue("ConnectionString", "", "Integration\Clock\Client", "BelvoDex").ToString().Length = 0 Then
                MsgBox("Inställningar saknas för integrationen. Högerklicka på BelvoDexSync Center och välj 'Öppna inställningar'.", MsgBoxStyle.Critical, "Inställningar saknas!")
            End If


            '1. LogTime
            Dim startTime As DateTime = DateTime.Now
            ' Near zero here; it is reassigned after each fetch to time that step.
            Dim logTime As TimeSpan = Date.Now - startTime

            ' Sent to SyncArticlesSQL: it stays 1 only if every product row was built and the
            ' SyncAll registry value is still True afterwards.
            Dim syncAllValue As Integer = 1

            ' Set to True before the product loop so that a False read back later can only come
            ' from a write made after this point, such as the loop's Catch.
            Tools.SetRegistryValue("SyncAll", True, "Sync", "BelvoDex")

            Dim updated As Integer = 0
            Dim inserted As Integer = 0
            Dim deleted As Integer = 0

            Dim spResult As DataTable = Nothing

            Globals.DebugLogg("Get BelvoDex data")

            Dim articleGroups = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*")
            Dim vatTable As DataTable = New SqlTable(ConnectionString, "VatTable", True)
            Dim settingsTable = New SqlTable(ConnectionString, "SettingsTable", True)

            Dim JSONserializer = New System.Web.Script.Serialization.JavaScriptSerializer With {.MaxJsonLength = Int32.MaxValue - 3}
            Dim sqlData As New SQLData(Globals.ConnectionString)


            Globals.DebugLogg("Check groups")
            ' A table holding a single placeholder row (description "Standard" or an empty Number)
            ' is truncated and reloaded, so Clock categories replace it instead of sitting beside
            ' it.
            If CType(articleGroups, DataTable).Rows.Count = 1 Then
                If articleGroups.Rows(0)("Description") = "Standard" Or articleGroups.Rows(0)("Number").ToString.Length = 0 Then
                    sqlData.RunQuery("TRUNCATE TABLE ArticleGroupsTable")
                    articleGroups = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*")
                End If
            End If

            Dim currentClock As New Clock()
            Try
                startTime = DateTime.Now
                RaiseEvent StatusEvent("Hämtar kategorier", True)
                Dim clockCategories As List(Of Clock.Category) = currentClock.GetCategories()
                logTime = Date.Now - startTime
                Globals.Logg($"Hämtat {clockCategories.Count} kategorier - Tidsåtgång: {logTime}")

                startTime = DateTime.Now

                If Quiting Then Throw New Exception("Cancelled by user")
                updated = 0
                deleted = 0
                inserted = 0

                startTime = DateTime.Now
                For Each category As Clock.Category In clockCategories
                    If Quiting Then Throw New Exception("Cancelled by user")

                    ' Maps the category's VAT percent to a VatTable ID: 6 gives 3, 12 gives 2, and
                    ' any other rate falls back to 1.
                    Dim vatId = 1
                    Select Case category.vat
                        Case 6
                            vatId = 3
                        Case 12
                            vatId = 2
                    End Select

                    ' Groups are matched on Number against the category id; a match is updated,
                    ' otherwise a new group is added with fixed sales and cost accounts 3051 and
                    ' 4010.
                    Dim articleGroup = articleGroups.Select(String.Format("Number='{0}'", category.id))
                    If articleGroup.Length > 0 Then
                        articleGroup(0)("Description") = category.name_sw
                        articleGroup(0)("VatID") = vatId
                        articleGroup(0)("ModifiedBy") = "BelvoDex Sync Center på " & Environment.MachineName.ToString & "\" & My.User.Name
                        articleGroup(0)("ModifiedDateTime") = Now
                        updated += 1
                    Else
                        Dim newArticleGroup As DataRow = articleGroups.NewRow()
                        newArticleGroup("Number") = category.id
                        newArticleGroup("Description") = category.name_sw
                        newArticleGroup("VatID") = vatId
                        newArticleGroup("SalesAccountNumber") = "3051"
                        newArticleGroup("CostAccountNumber") = "4010"
                        newArticleGroup("NotifyMessage") = ""
                        newArticleGroup("CreatedBy") = "BelvoDex Sync Center på " & Environment.MachineName.ToString & "\" & My.User.Name
                        newArticleGroup("CreatedDateTime") = Now
                        articleGroups.Rows.Add(newArticleGroup)
                        inserted += 1
                    End If
                Next
                ' The updates and inserts made in the loop are persisted here in one call, after
                ' all categories have been handled.
                articleGroups.Save()
                Globals.Logg($"- Uppdaterat {updated} och lagt till {inserted} varugrupper - Tidsåtgång: {(Date.Now - startTime).ToString:HH:mm:ss (fff)}")

            Catch ex As Exception
                Globals.Logg("Allvarligt fel uppstod när vi försökte uppdata artikelgrupper!" + vbNewLine + vbNewLine + ex.Message, EventLogEntryType.Error)
                ' Rethrown after logging so the outer Catch emails the error and returns False;
                ' the Finally block runs first.
                Throw ex
            Finally
                ' Reloaded whether or not the update succeeded, so the product loop reads groups
                ' as stored, including the ID values of newly added ones.
                articleGroups = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*")
            End Try

            '2. Products
            startTime = DateTime.Now
            RaiseEvent StatusEvent("Hämtar produkter", True)
            Dim clockProducts As List(Of Clock.Product) = currentClock.GetProducts()
            logTime = Date.Now - startTime
            Globals.Logg($"Hämtat {clockProducts.Count} produkter - Tidsåtgång: {logTime}")

            '4. Update Sp_Sync_ArticlesTable
            startTime = DateTime.Now

            'loop all articles to create tablerows for use by procedure
            Dim tableRows = CreateTableForSp_sync_ArticlesTableScript()


            For Each product As Clock.Product In clockProducts
                If Quiting Then Throw New Exception("Cancelled by user")
                Try
                    ' A product whose cat_id matches no group keeps group ID 1 and a cost price of
                    ' 0.
                    Dim articleGroupID As Integer = 1

                    Dim vatProcent As Decimal
                    Dim costPrice As Decimal = 0


                    Dim articleGroup = articleGroups.Select(String.Format("Number='{0}'", product.cat_id))
                    If articleGroup.Length > 0 Then
                        articleGroupID = articleGroup(0)("ID")

                        Dim vatData = vatTable.Select(String.Format("ID={0}", articleGroup(0)("VatID")))
                        vatProcent = vatData(0)("SubtractProcent") / 100
                        ' Cost is price minus its VAT share: "125.00" is parsed as 125, and a
                        ' SubtractProcent of 20 gives vatProcent 0.2 and costPrice 125 − 25 = 100.
                        ' Prices such as "99.50" parse to 99.50 under the invariant culture.
                        costPrice = (Decimal.Parse(product.price.Replace(".00", ""), System.Globalization.CultureInfo.InvariantCulture)) - (Decimal.Parse(product.price.Replace(".00", ""), System.Globalization.CultureInfo.InvariantCulture) * vatProcent)
                    End If


                    ' Values are positional and must follow the column order of the table from
                    ' CreateTableForSp_sync_ArticlesTableScript; status "active" becomes True and
                    ' every other status becomes False.
                    tableRows.Rows.Add(
                        product.id,
                        IIf(product.status = "active", True, False),
                        "",
                        product.name_sw,
                        0,
                        costPrice,
                        Decimal.Parse(product.price.Replace(".00", ""), System.Globalization.CultureInfo.InvariantCulture),
                        articleGroupID,
                        0,
                        "ST",
                         Nothing,
                        1,
                        "BelvoDex Sync Center på " & Environment.MachineName.ToString & "\" & My.User.Name,
                        "",
                        "",
                        ""
                    )

                Catch ex As Exception
                    ' A failing product is skipped rather than aborting the sync, but both the
                    ' registry flag and syncAllValue are cleared so the procedure receives 0.
                    ErrorHandler(ex)
                    Tools.SetRegistryValue("SyncAll", False, "Sync", "BelvoDex")
                    syncAllValue = 0
                End Try
            Next

            ' Rereads the flag so syncAllValue becomes 0 whenever the registry value ends up
            ' False.
            If Tools.GetRegistryValue("SyncAll", False, "Sync", "BelvoDex") = False Then syncAllValue = 0


            spResult = SyncArticlesSQL(tableRows, syncAllValue)

            ' Reset to 0; if spResult lacks the expected row or columns, the empty Catch leaves
            ' them at 0 and the log shows zeros.
            updated = Nothing
            inserted = Nothing
            deleted = Nothing
            Try
                updated = Math.Truncate(spResult.Rows(0)("UpdatedRows"))
                inserted = Math.Truncate(spResult.Rows(0)("InsertedRows"))
                deleted = Math.Truncate(spResult.Rows(0)("DeletedRows"))


            Catch
            End Try

            logTime = Date.Now - startTime
            Globals.Logg($"- Uppdaterat {updated}, lagt till {inserted} och tagit bort {deleted} - Tidsåtgång: {logTime}")

            '---syncing images

            Dim articlesTable = New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "*")

            ' Each product that has an image name and an article row with the same Number gets its
            ' image from Clock.BaseUrl plus "product_img/". The table is saved after each image,
            ' and a failed download or save is ignored so the remaining images still load.
            For Each product As Clock.Product In clockProducts
                If product.image.Length > 0 Then
                    Dim dataRows() As DataRow = articlesTable.Select(String.Format("Number='{0}'", product.id))

                    If dataRows.Length > 0 Then
                        Using wc As New System.Net.WebClient
                            Try
                                Dim bytes As Byte() = wc.DownloadData(Clock.BaseUrl & "product_img/" & product.image)
                                dataRows(0)("Photo") = bytes
                                articlesTable.Save(True)
                            Catch eximg As Exception
                            End Try
                        End Using
                    End If
                End If
            Next

            ' Reached only when no exception escaped the steps above.
            RaiseEvent StatusEvent("Synkronisering klar", False)
            Return True

        Catch ex As Exception
            ' Every uncaught failure, including a user cancellation, ends here: it is handled,
            ' emailed with the message text, logged as an error, and the method returns False.
            ErrorHandler(ex, "BelvoDex.Sync.Center.Sync")

            EmailSyncError("Fortnox", "Ett fel uppstod i BelvoDex Sync Center mot Fortnox", "Se bifogad loggfil för mer information" & vbNewLine & vbNewLine & ex.Message)
            Globals.Logg("Allvarligt fel uppstod när vi försökte hämta data från Fortnox!" + vbNewLine + vbNewLine + ex.Message, EventLogEntryType.Error)

            Return False
        End Try
    End Function

#End Region
#End Region


End Class
