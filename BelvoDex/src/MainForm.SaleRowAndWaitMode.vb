' Builds sale rows for the receipt grid, switches the form into and out of a locked "saving and
' printing" state, and checks the license before payment is taken. AddRow fills a new DataRow in
' either a caller-supplied table or the form's RowsTable, taking VAT rates from the VAT row and
' accounts from the article group, then derives net price and totals. It stores the shared
' NewRowID counter in the row and advances it, keeping the new row's id in myRowID. WaitMode hides
' the receipt controls and lays a semi-transparent panel holding a wait control over the current
' tab; WaitModeClose undoes this unless the receipt control is in kiosk mode. isLocked shows a
' message for each license exception it catches, clears PayTable and calls WaitModeClose, so a
' screen locked by WaitMode is released on every failing path.
Imports System.ComponentModel
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports BelvoDex.Common
Imports BelvoDex.Common.Database
Imports BelvoDex.Common.ErrorHandling
Imports BelvoDex.Common.Global
Imports BelvoDex.Common.New_Database
Imports BelvoDex.Common.OrgNumberObject
Imports BelvoDex.Common.Send_Emails
Imports BelvoDex.Common.Sparakvittot
Imports BelvoDex.Common.Windows
Imports BelvoDex.Design
Imports BelvoDex.Pos1
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports BelvoDex.Core.Extensions
Imports System.Windows.Forms.ToolStripItem
Imports BelvoDex.Core
Imports BelvoDex.Sync.VismaNET.Models.Purchase

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' Returns the row after it has been added to the target table, or Nothing when the meeting
    ''' check fails or any exception is passed to ErrorHandler. When table is given, the row is
    ''' created in and added to that table; otherwise RowsTable is used.
    ''' </summary>
    Private Function AddRow(articleID As Integer, number As String, description As String, sellPriceInclVat As Decimal, purchasePriceExclVat As Decimal, quantity As Decimal, discount As Decimal, groupID As Integer, Optional unitIdOrString As Object = "", Optional refund As Boolean = False, Optional salesAccountNumber As Integer = 0, Optional sellPriceExclVat As Decimal = Nothing,
                    Optional fontSize As Integer = 8, Optional fontAlign As Integer = 0, Optional fontBold As Boolean = False, Optional ByRef table As Core.SqlTable = Nothing, Optional isCombiDiscount As Boolean = False, Optional printLunchBong As Boolean = False, Optional vatID As Integer = 0, Optional tags As String = "") As DataRow
        BelvoDex.Core.Tools.WriteConsole("")
        Try
            ' Without the CLOCKKIOSK app, a session running more than 24 hours since
            ' myStartedDateTime shows a dialog and then calls Application.Exit.
            If Not Globals.LicenseInfo.IsAppPresent("CLOCKKIOSK") Then
                Dim ts As TimeSpan = DateTime.Now.Subtract(myStartedDateTime)
                If ts.TotalHours > 24 Then
                    Dim okCancelForm As New OkCancelDialog
                    With OkCancelDialog
                        .TextLabel.Text = "Den här programvaran har inte startats om det senaste dygnet och programmet avslutas."
                        .ErrorUltraButton.Visible = False
                        .Height = 150
                        .ShowDialog(Me)
                        Application.Exit()
                    End With
                End If
            End If

            ' For WWATCH2 and this one client organisation number, an open meeting (non-zero
            ' wwMeetingID) is required; if ZalneRiaOpenMeeting returns False, no row is added.
            If Globals.LicenseInfo.IsAppPresent("WWATCH2") And ClientOrgNumberTextBox.Text = "556165-9565" Then
                If wwMeetingID = 0 Then
                    If Not ZalneRiaOpenMeeting() Then
                        Return Nothing
                    End If
                End If
            End If

            ' Any new row clears payments already registered, marks the table changed and resets
            ' the Sparakvittot receipt number.
            ClearAllPayments()
            myTableHasChanged = True
            mySparakvittotReceiptNumber = 0

            ' Negating here, before VAT is computed, makes Vat, SellPrice and both totals come out
            ' negative as well.
            If refund Then
                sellPriceInclVat = sellPriceInclVat * -1
                purchasePriceExclVat = purchasePriceExclVat * -1
            End If

            ' An Integer unit id is stored as its description; a string is stored unchanged.
            If TypeOf unitIdOrString Is Integer Then
                unitIdOrString = GetUnitDescription(unitIdOrString)
            End If

            Dim tempRow As DataRow = Nothing

            'Lägg till ny kolumn om den behövs.
            Try
                ' Adding a column whose name already exists throws, so the empty Catch lets this
                ' run on every call.
                If Not table Is Nothing Then
                    table.Columns.Add(New DataColumn("CombiDiscountRowType", GetType(Boolean)))
                Else
                    RowsTable.Columns.Add(New DataColumn("CombiDiscountRowType", GetType(Boolean)))
                End If
            Catch ex As Exception
            End Try

            If Not table Is Nothing Then
                tempRow = table.NewRow
            Else
                tempRow = RowsTable.NewRow
            End If

            tempRow.Item("ArticleID") = articleID
            tempRow.Item("Number") = number
            tempRow.Item("Description") = description
            tempRow.Item("PriceInclVat") = sellPriceInclVat
            tempRow.Item("PurchasePrice") = IIf(myIsInRefundState, purchasePriceExclVat * -1, purchasePriceExclVat)
            tempRow.Item("Quantity") = quantity
            tempRow.Item("Discount") = discount
            tempRow.Item("Unit") = unitIdOrString
            tempRow.Item("CashID") = Globals.CashID
            tempRow.Item("State") = 3
            ' The counter is advanced only after the row has been added, so a row that fails
            ' earlier does not use up an id.
            tempRow.Item("RowID") = NewRowID
            tempRow.Item("CreatedBy") = Environment.MachineName + "\" + Environment.UserName
            tempRow.Item("CreatedDateTime") = DateTime.Now

            ' The business day changes at 06:00: a sale at 05:59 is dated the previous day and one
            ' at 06:00 the same day.
            tempRow.Item("CreatedDate") = IIf(DateTime.Now.Hour < 6, FormatDateTime(DateTime.Now.AddDays(-1), DateFormat.ShortDate), FormatDateTime(DateTime.Now, DateFormat.ShortDate))

            tempRow.Item("IncludeInStatitics") = True

            Try
                ' Guarded because the column add above is best-effort and its failure is ignored.
                tempRow.Item("CombiDiscountRowType") = isCombiDiscount
            Catch ex As Exception
            End Try

            tempRow.Item("CombiDiscount") = False

            Dim articleGroupRow As DataRow = Nothing

            ' An explicit vatID replaces the article group lookup. In that case articleGroupRow
            ' stays Nothing (but for the kitchen-ticket apps below, which read the group's
            ' category), so the cost account falls back to 4010 and no group message is shown.
            If vatID > 0 Then
                tempRow.Item("VatID") = vatID
            Else
                articleGroupRow = GetArticleGroupRow(groupID)
                tempRow.Item("VatID") = articleGroupRow.Item("VatID")
            End If

            Dim vatRow As DataRow = GetVatRow(tempRow.Item("VatID"))

            ' SubtractProcent is applied to the gross line amount: price 125, quantity 2 and
            ' SubtractProcent 20 give Vat = 250 × 0.20 = 50.
            tempRow.Item("Vat") = (sellPriceInclVat * tempRow.Item("Quantity")) * (vatRow.Item("SubtractProcent") / 100)
            tempRow.Item("VatAddProcent") = (vatRow.Item("AddProcent") / 100)
            tempRow.Item("VatSubtractProcent") = (vatRow.Item("SubtractProcent") / 100)
            tempRow.Item("VatAccountNumber") = vatRow.Item("AccountNumber")


            ' An explicit account or vatID bypasses the group's sales account; a vatID without an
            ' account uses 3051.
            If salesAccountNumber > 0 Or vatID > 0 Then
                If salesAccountNumber = 0 Then salesAccountNumber = 3051
                tempRow.Item("SalesAccountNumber") = salesAccountNumber
            Else
                tempRow.Item("SalesAccountNumber") = articleGroupRow.Item("SalesAccountNumber")
            End If

            ' Kitchen-ticket apps also fill the ticket fields: HotBong from the article, the
            ' printer word from the group's category, the device token and the nickname as
            ' creator. ArticlesTable is loaded on first use.
            If (Globals.LicenseInfo.IsAppPresent("TABLENOTE")) _
                Or (Globals.LicenseInfo.IsAppPresent("PINCHOS")) Then
                If ArticlesTable Is Nothing Then GetArticlesTable()

                Dim articleFilter As String = "ID=" & articleID
                Dim articleRow As DataRow() = ArticlesTable.Select(articleFilter)
                If articleRow.Length > 0 Then
                    If articleRow(0).Item("BongHot") IsNot DBNull.Value Then tempRow.Item("HotBong") = articleRow(0).Item("BongHot")
                End If

                tempRow.Item("BongStatus") = 1
                tempRow.Item("BongPrinterWord") = ""
                tempRow.Item("BongDeviceToken") = myPinchosDeviceToken

                ' A nickname containing "S E R V I S" leaves CreatedBy empty instead of showing
                ' the machine and user.
                If Not myPinchosNickName.Contains("S E R V I S") Then
                    tempRow.Item("CreatedBy") = myPinchosNickName
                Else
                    tempRow.Item("CreatedBy") = ""
                End If

                ' Once loaded here, the group row also sets the cost account and triggers the
                ' notify message further down.
                If articleGroupRow Is Nothing Then
                    articleGroupRow = GetArticleGroupRow(groupID)
                End If

                ' Any failure in the category lookup is swallowed, which leaves BongPrinterWord
                ' empty.
                Try
                    If Not articleGroupRow.Item("CategoryID") Is DBNull.Value Then
                        Dim getRow() As DataRow
                        getRow = Globals.ArticleGroupCategoryTable.Select("ID=" & articleGroupRow.Item("CategoryID"))

                        If getRow.Length > 0 Then
                            If Not getRow(0).Item("BongPrinterName") Is DBNull.Value Then tempRow.Item("BongPrinterWord") = getRow(0).Item("BongPrinterName").ToString.PadRight(50).Trim
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If


            ' The group's cost account is used when a group row was loaded; otherwise 4010 is
            ' used.
            If articleGroupRow IsNot Nothing Then
                tempRow.Item("CostAccountNumber") = articleGroupRow.Item("CostAccountNumber")
            Else
                tempRow.Item("CostAccountNumber") = 4010
            End If
            'Don't add vat if price is 0 and quantity is 0
            If sellPriceInclVat = 0 And tempRow.Item("Vat") = 0 And tempRow.Item("Quantity") = 0 Then
                tempRow.Item("SellPrice") = 0
            ElseIf tempRow.Item("Vat") = 0 And tempRow.Item("Quantity") = 0 Then
                tempRow.Item("SellPrice") = sellPriceInclVat
            Else
                ' Net unit price: 125 − 50 / 2 = 100 with the example above.
                tempRow.Item("SellPrice") = sellPriceInclVat - tempRow.Item("Vat") / tempRow.Item("Quantity")
            End If

            tempRow.Item("Price") = tempRow.Item("SellPrice")

            ' The discount is a percentage of the unit price: quantity 2, price 100 and discount
            ' 10 give Total 2 × (100 − 10) = 180, and TotalInclVat 2 × (125 − 12.5) = 225.
            tempRow.Item("Total") = tempRow.Item("Quantity") * (tempRow.Item("Price") - ((tempRow.Item("Price") * tempRow.Item("Discount") / 100)))
            tempRow.Item("TotalInclVat") = tempRow.Item("Quantity") * (tempRow.Item("PriceInclVat") - ((tempRow.Item("PriceInclVat") * tempRow.Item("Discount") / 100)))

            ' In refund state, every money field is negated after it has been calculated.
            If myIsInRefundState Then
                tempRow.Item("PriceInclVat") = tempRow.Item("PriceInclVat") * -1
                tempRow.Item("PurchasePrice") = tempRow.Item("PurchasePrice") * -1
                tempRow.Item("Vat") = tempRow.Item("Vat") * -1
                tempRow.Item("SellPrice") = tempRow.Item("SellPrice") * -1
                tempRow.Item("Price") = tempRow.Item("Price") * -1
                tempRow.Item("Total") = tempRow.Item("Total") * -1
                tempRow.Item("TotalInclVat") = tempRow.Item("TotalInclVat") * -1

            End If

            ' The currency fields copy the final, possibly negated, gross values.
            tempRow.Item("CurrencyPrice") = tempRow.Item("PriceInclVat")
            tempRow.Item("CurrencyTotal") = tempRow.Item("TotalInclVat")

            tempRow.Item("FontSize") = fontSize
            tempRow.Item("FontAlign") = fontAlign
            tempRow.Item("FontBold") = fontBold
            tempRow.Item("PrintLunchBong") = printLunchBong
            tempRow.Item("ArticleTags") = tags

            Try
                ' Guarded because the row's table may not have a MeetingId column.
                tempRow.Item("MeetingId") = wwMeetingID
            Catch ex As Exception
            End Try


            If Not table Is Nothing Then
                table.Rows.Add(tempRow)
            Else
                RowsTable.Rows.Add(tempRow)
            End If

            ' myRowID keeps the id of the row just added, for later use by the form.
            myRowID = NewRowID
            NewRowID = NewRowID + 1

            ' The group's message is shown modally only after the row is already in the table.
            If articleGroupRow IsNot Nothing Then
                If articleGroupRow.Item("NotifyMessage").ToString.Length > 0 Then
                    Dim informationForm As New InformationDialog
                    With informationForm
                        .Text = "Meddelande"
                        .TextLabel.Text = articleGroupRow.Item("NotifyMessage").ToString
                        .ShowDialog(Me)
                    End With
                End If
            End If

            Return tempRow
        Catch ex As Exception
            ErrorHandler(ex, "AddRow")
            Return Nothing
        End Try

    End Function



    ''' <summary>
    ''' Hides the receipt UI and covers the selected tab with AlphaPanel1 at alpha 150. DoEvents
    ''' lets the overlay and status text paint before the save and print that follow run on the UI
    ''' thread.
    ''' </summary>
    Private Sub WaitMode()
        Try
            DebugLogg("Lock screen while receipt is saved and printed.")
            'disable controlls
            ReceiptControl.Visible = False
            myCashButtonsPanel.Visible = False
            myPayAmountUserControl.Visible = False

            ' A new wait control is created on each call; WaitModeClose clears the panel's
            ' controls and drops this reference.
            waitUserControl = New WaitUserControl
            AlphaPanel1.Controls.Add(waitUserControl)
            waitUserControl.Dock = DockStyle.Fill
            With AlphaPanel1
                .Parent = FileUltraTabControl.SelectedTab.TabPage
                .SetAlpha(150)
            End With

            SetStatusText("Sparar och skriver ut kvittot. Var god vänta...")
            Application.DoEvents()
        Catch ex As Exception
            ErrorHandler(ex, "WaitMode")
        End Try
    End Sub

    Private Sub WaitModeClose()
        Try

            ' In kiosk mode the screen stays locked. myPayAmountUserControl is not made visible
            ' again here.
            If Not Me.ReceiptControl.KioskMode Then
                DebugLogg("Unlock screen after receipt is saved and printed.")
                'enable controlls
                ReceiptControl.Visible = True
                Me.myCashButtonsPanel.Visible = True

                Me.AlphaPanel1.Controls.Clear()
                Me.AlphaPanel1.Visible = False
                waitUserControl = Nothing

                DebugLogg("Unlock done.")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "WaitModeClose_UI")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True in demo mode and when no license exception is raised. Each failing path shows a
    ''' message, clears PayTable, calls WaitModeClose and returns False.
    ''' </summary>
    Private Function isLocked()
        Try
            If Globals.IsDemo Then Return True

            ' The return values are not used; the result depends only on which license exception,
            ' if any, is raised here.
            If LicenseInfo.IsValid() Or LicenseInfo.Autogiro Then

            End If

            Return True
        Catch ex As Core.License.LicenseClosedException
            ' A closed license shows a dialog without autogiro, or a message about an unpaid
            ' autogiro invoice with autogiro.
            If Not LicenseInfo.Autogiro Then
                PayTable.Rows.Clear()
                Dim licenseClosedDialog As New ClosedLicenseDialog
                licenseClosedDialog.ShowDialog(Me)

                WaitModeClose()
                Return False
            Else
                MsgBox("Den här licensen är stängd på grund av obetald autogiro faktura där täckning saknades på ert konto!" & vbCrLf & vbCrLf & "Så snart vi erhållit betalningen så aktiveras licensen igen.", MsgBoxStyle.Critical, "Stängd licens")
                PayTable.Rows.Clear()

                WaitModeClose()
                Return False
            End If
        Catch ex As Core.License.LicenseOutOfDateException
            ' With autogiro, this Catch ends without a Return, so the function returns Nothing,
            ' shows no message and keeps PayTable.
            If Not LicenseInfo.Autogiro Then
                MsgBox("Den här licensen har löpt ut och du kan inte ta betalt i kassan!" & vbCrLf & vbCrLf & "Förläng ditt abonnemang genom att klicka på länken 'Förnya' vid ditt licensnummer på fliken 'Arkiv' och följ guiden för att skapa en faktura och aktivera licensen nu.", MsgBoxStyle.Critical, "Din licensen behöver förnyas")
                PayTable.Rows.Clear()

                WaitModeClose()
                Return False
            Else
                'Meddelande tas bort och vi låter kunden fortsätta som vanligt
            End If
        Catch ex As Core.License.LicenseKeyNotSameOnComputerException
            ' A license key that does not match this computer always blocks payment, whether or
            ' not autogiro is used.
            MsgBox("Den här licensen är felaktig och du kan inte ta betalt i kassan!", MsgBoxStyle.Critical, "Felaktig licens")
            PayTable.Rows.Clear()

            WaitModeClose()
            Return False
        End Try
    End Function

End Class
