' Prints a delivery note for an order on the receipt printer by building a StarReceiptDocument and
' drawing onto it element by element. The single method takes the shop details from the first
' ClientTable row, the order lines from RowsTable, stock places from ArticlesTable and VAT rates
' from VatTable. It then adds totals, footer details and an optional signature block. Layout works
' through the document's PosTop cursor: each draw call uses the current PosTop, and the code
' advances it by multiples of SpaceBetweenRows, so the order of the calls sets the vertical order.
' Errors go to ErrorHandler instead of being rethrown.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports System.Xml.Serialization
Imports Infragistics.Win.UltraWinSchedule
Imports System.ComponentModel
Imports BelvoDex.Core.My.Resources
Imports BelvoDex.Framework.Bambora.Net.Business.Visa
Imports BelvoDex.Framework.Bambora.Net
Imports BelvoDex.Framework.Bambora.Net.Business.Common
Imports BelvoDex.Framework.Bambora.Com
Imports BelvoDex.Framework.Bambora.Invoice
Imports BelvoDex.Framework.Bambora.Net.Business.Invoice
Imports BelvoDex.Framework.Bambora.Net.Business.Tools
Imports BelvoDex.Framework.UI.Forms
Imports BelvoDex.Framework.Bambora.Net.Business.Recurrent
Imports BelvoDex.Apps
Imports Infragistics.Win.UltraWinChart
Imports BelvoDex.CashGuard.PayIn
Imports System.Media
Imports BBS.BAXI
Imports BelvoDex.Sparakvittot
Imports System.Threading
Imports BelvoDex.common
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Valnonia
Imports BelvoDex.iPhone
Imports BelvoDex.Apps.Appointments
Imports Infragistics.Win.Printing
Imports System.Drawing.Text
Imports BelvoDex.Design
Imports BelvoDex.Pos
Imports BelvoDex.Plugins

Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

#Region " Print Visma Delivery note " '-----------------------------------------------------------------------------------

  ''' <summary>
  ''' orderNumber appears in the document title and in the order or invoice number line, and
  ''' isInvoice only switches that line's label. signLine adds the store-copy suffix to the title
  ''' and a signature block at the bottom.
  ''' </summary>
  Private Sub VismaDelveryNote(orderNumber As Integer, reference As String, yourOrderNumber As String, Optional signLine As Boolean = False, Optional isInvoice As Boolean = False)
    Tools.WriteConsole("")
    Try
      ' myReceipt is a form field, so this assignment replaces any previously built document. The
      ' title gets the " BUTIKENS EX" suffix only when signLine is set.
      myReceipt = New BelvoDex.Pos.StarReceiptDocument(ReceiptPictureBox, String.Format("Följesedel {0}{1}", orderNumber, IIf(signLine, " BUTIKENS EX", "")))
      Try
        ' PaperSize takes hundredths of an inch, so a width of 283 is about 72 mm and the height
        ' is very large. A failure here is swallowed, and the document keeps its existing paper
        ' size.
        myReceipt.PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("72 mm x kvittens", 283, 1182200)
      Catch ex As Exception
      End Try

      With myReceipt
        Try
          ' The selected printer is used only when the checkbox is ticked and the combo selection
          ' is past index 0. Otherwise the document's current printer stays, and any failure is
          ' ignored.
          If ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
            .PrintDocument.Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
          End If
        Catch ex As Exception

        End Try

        ' Shop details come from the first ClientTable row. An empty table throws here and lands
        ' in the outer handler, so nothing is printed.
        Dim dr As DataRow = ClientTable.Rows(0)
        .FontName = ReceiptControl.HeaderLabel.Font.Name
        .FontSize = CInt(ReceiptControl.HeaderLabel.Font.Size)

        ' The registry value defaults to False, so the shop name is drawn unless that setting is
        ' turned on.
        If Tools.GetRegistryValue("DontPrintNameOnReceipt", False, "Cash", "BelvoDex") = False Then
          .DrawText(dr("Name").ToString, 0, 0, ReceiptControl.HeaderLabel.Font.Style, , , True, "Black")
        End If

        .FontName = "Arial"
        .FontSize = 8

        .PosTop = 15
        ' The comma is added only when both the address and the zip code are non-empty. For
        ' example, "Storgatan 1", "12345" and "Ort" give "Storgatan 1, 12345 Ort".
        .DrawText(dr("PostalAddress1").ToString & IIf(dr("PostalAddress1").ToString.Length > 0 And _
         dr("PostalZipCode").ToString.Length > 0, ", ", "") & _
          dr("PostalZipCode").ToString & " " & _
         dr("PostalCity").ToString, 0, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows
        .DrawText(Translate("ReceiptPhone") & " " & dr("Phone").ToString, 0, .PosTop, , , , True, "Black")
        .PosTop += .SpaceBetweenRows
        .DrawText(CStr(Translate("ReceiptCorporateNumber") & " " & dr("OrgNumber")), 0, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows * 2
        .DrawTextMulti(ReceiptAdvertisingTextOnTopTextBox.Text, 0, .PosTop, .PageWith, FontStyle.Regular, , , True, "Black", 8)
        .PosTop += .SpaceBetweenRows

        .FontSize = 16
        .DrawText("F Ö L J E S E D E L", 0, .PosTop, FontStyle.Bold, , , True, "Black")
        .PosTop += .SpaceBetweenRows * 2

        .FontSize = 8
        ' dr is reused as the loop variable, so the shop row is no longer referenced from here on.
        ' Rows with a null Quantity are skipped here and also in the VAT summary below.
        For Each dr In RowsTable.Rows
          If Not dr("Quantity") Is DBNull.Value Then
            Try
              ' A row with zero quantity and zero price is drawn as a text line. It uses the row's
              ' own FontSize and bold flag, and FontAlign 2 or 1 sets the first or the second
              ' alignment flag. The font size then goes back to 8.
              If dr("Quantity") = 0 And dr("PriceInclVat") = 0 Then
                With myReceipt
                  .FontSize = dr("FontSize")
                  .DrawTextMulti(dr("Description"), 0, myReceipt.PosTop, .PageWith, IIf(dr("FontBold"), FontStyle.Bold, FontStyle.Regular), IIf(dr("FontAlign") = 2, True, False), IIf(dr("FontAlign") = 1, True, False), True, "Black", dr("FontSize"))
                  .PosTop += myReceipt.SpaceBetweenRows
                  .FontSize = 8

                End With
              Else
                myReceipt.DrawReceiptRow(dr("Quantity"), dr("Description"), dr("PriceInclVat"), dr("TotalInclVat"), dr("Unit").ToString, dr("Discount"), Translate("ReceiptDiscountWith"))
                ' The stock-place setting is read from the registry for every row. The article is
                ' looked up by Number with single quotes doubled so the Select filter stays valid,
                ' and only the first match is printed.
                If CBool(Tools.GetRegistryValue("StockPlaceOnDeliveryNote", False, "Integration\Visma Administration\Other", "BelvoDex")) Then
                  Dim selectedArticles As DataRow() = ArticlesTable.Select(String.Format("Number='{0}'", dr("Number").ToString.Replace("'", "''")))
                  If selectedArticles.Length > 0 Then
                    myReceipt.DrawText("Lagerplats: " & selectedArticles(0)("PlaceInStock"), 0, myReceipt.PosTop, , , , True, "Black")
                  End If
                End If
              End If

            Catch EX As Pos.Printing.OutOfPageException
              ' A row that does not fit is logged, and the loop continues with the next row.
              ErrorHandler(EX, "VismaDeliverNote_Rows.OutOfPageExpection")
            Catch EX As Exception
              ErrorHandler(EX, "VismaDeliverNote_Rows")
            End Try

          End If

        Next

        .DrawText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -", 0, .PosTop, , , , True, "Black")
        .PosTop += .SpaceBetweenRows

        ' Discount and sum are computed on a copy of RowsTable, which is stored in the form-level
        ' PrintCashRowsTable field.
        PrintCashRowsTable = RowsTable.Clone(True)

        Dim DiscountAmount As Decimal = GetRowsDiscountAmount(PrintCashRowsTable)
        ' The sum and discount lines appear only when the discount is non-zero. The discount keeps
        ' its sign when ReceiptTotal(False) is positive and is negated otherwise, so a discount of
        ' 10 on a total of -50 prints as -10.
        If DiscountAmount <> 0 Then
          .DrawText(Translate("ReceiptSum"), 0, .PosTop, , , , True, "Black")
          .DrawText(String.Format("{0:0.00}{1}", GetRowsTotalAmount(PrintCashRowsTable), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, , True, , True, "Black")
          .PosTop += .SpaceBetweenRows
          .DrawText(Translate("ReceiptDiscount"), 0, .PosTop, , , , True, "Black")
          .DrawText(String.Format("{0:0.00}{1}", IIf(ReceiptTotal(False) > 0, DiscountAmount, DiscountAmount * -1), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, , True, , True, "Black")
          .PosTop += .SpaceBetweenRows
        End If

        .FontSize = 12
        .DrawText("SUMMA", 0, .PosTop, FontStyle.Bold, , , True, "Black")
        ' Amounts use two decimals with the culture's decimal separator and currency symbol
        ' appended, and are drawn at PageWith + 1 with the fifth argument set. For example, 199.5
        ' becomes 199,50kr under Swedish settings.
        .DrawText(String.Format("{0:0.00}{1}", ReceiptTotal(False), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith + 1, .PosTop, FontStyle.Bold, True, , True, "Black")
        .PosTop += .SpaceBetweenRows * 2

        .FontSize = 8
        ' The same ReceiptTotal(False) amount is repeated under the FAKTURA label.
        .DrawText("FAKTURA", 0, .PosTop, FontStyle.Bold, , , True, "Black")
        .DrawText(String.Format("{0:0.00}{1}", ReceiptTotal(False), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith + 1, .PosTop, FontStyle.Bold, True, , True, "Black")
        .PosTop += .SpaceBetweenRows

        .PosTop += .SpaceBetweenRows
        .DrawText(String.Format("{0}%", Translate("ReceiptVat")), 0, .PosTop, , , , True, "Black")
        ' The net, VAT and gross columns sit at PageWith/2.3, PageWith/1.4 and PageWith. The
        ' per-rate rows below use the same positions so the figures line up under these headings.
        .DrawText(Translate("ReceiptNet"), .PageWith / 2.3, .PosTop, , True, , True, "Black")
        .DrawText(Translate("ReceiptVat"), .PageWith / 1.4, .PosTop, , True, , True, "Black")
        .DrawText(Translate("ReceiptGross"), .PageWith, .PosTop, , True, , True, "Black")
        .PosTop += .SpaceBetweenRows

        GetVatRow(1)

        For Each vatRow As DataRow In VatTable.Rows
          Dim Net As Decimal = 0
          Dim Vat As Decimal = 0
          Dim Gross As Decimal = 0
          ' Order rows are matched to each rate by VatID, and a rate with no matching rows prints
          ' nothing. Net is TotalInclVat minus Vat, so a row of 125 with Vat 25 adds 100 net, 25
          ' VAT and 125 gross.
          Dim selectedRows As DataRow() = RowsTable.Select("VatID=" & vatRow("ID").ToString)
          If selectedRows.Length > 0 Then
            For I As Integer = 0 To selectedRows.Length - 1
              If Not selectedRows(I)("Quantity") Is DBNull.Value Then
                Net += selectedRows(I)("TotalInclVat") - selectedRows(I)("Vat")
                Vat += selectedRows(I)("Vat")
                Gross += selectedRows(I)("TotalInclVat")
              End If
            Next

            .DrawText(vatRow("AddProcent"), 0, .PosTop, , , , True, "Black")
            .DrawText(String.Format("{0:0.00}{1}", Net, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith / 2.3, .PosTop, , True, , True, "Black")
            .DrawText(String.Format("{0:0.00}{1}", Vat, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith / 1.4, .PosTop, , True, , True, "Black")
            .DrawText(String.Format("{0:0.00}{1}", Gross, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWith, .PosTop, , True, , True, "Black")
            .PosTop += .SpaceBetweenRows
          End If

        Next

        .PosTop += .SpaceBetweenRows
        .DrawTextMulti(ReceiptAdvertisingTextOnBottomTextBox.Text, 0, .PosTop, .PageWith, FontStyle.Regular, , , True, "Black", 8)
        .PosTop += .SpaceBetweenRows
        .DrawText(String.Format("{0}: ", Translate("ReceiptDateTime")), 0, .PosTop, , , , True, "Black")
        ' The time stamp uses the current culture's short date and short time patterns, and its
        ' value sits 20 units in from the label.
        .DrawText(String.Format("{0:d} {0:t}", DateTime.Now), 20, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows
        .DrawText(String.Format("{0}: ", "Kassa"), 0, .PosTop, , , , True, "Black")
        ' The format "0." prints the cashier number rounded to a whole number, without a decimal
        ' part.
        .DrawText(String.Format("{0:0.}", CashierIDUltraNumericEditor.Value), 20, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows
        .DrawText(String.Format("{0}: ", "Säljare"), 0, .PosTop, , , , True, "Black")
        .DrawText(String.Format("{0}", UserName), 20, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows * 2
        .DrawText(String.Format("{0}: ", "Kund"), 0, .PosTop, , , , True, "Black")
        .DrawText(String.Format("{0} {1}", CustomerNumber, CustomerName), 20, .PosTop, , , , True, "Black")


        .PosTop += .SpaceBetweenRows
        ' isInvoice changes only this label, and orderNumber is printed either way.
        .DrawText(String.Format("{0}: ", IIf(isInvoice, "Vårt fakturanr", "Vårt ordernr")), 0, .PosTop, , , , True, "Black")
        .DrawText(String.Format("{0}", orderNumber), 20, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows
        .DrawText(String.Format("{0}: ", "Godsmärke"), 0, .PosTop, , , , True, "Black")
        .DrawText(String.Format("{0}", yourOrderNumber), 20, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows
        .DrawText(String.Format("{0}: ", "Referens"), 0, .PosTop, , , , True, "Black")
        .DrawText(String.Format("{0}", reference), 20, .PosTop, , , , True, "Black")

        .PosTop += .SpaceBetweenRows

        ' The signature block leaves three row heights of space, rules a line across the page with
        ' the label just under it, and then prints the store-copy text.
        If signLine Then
          .PosTop += .SpaceBetweenRows * 3
          .DrawLine(0, .PosTop, .PageWith, 0, 0.5, True)
          .DrawText("Underskrift:", 0, .PosTop + 1, , , , True, "Black")
          .PosTop += .SpaceBetweenRows
          .PosTop += .SpaceBetweenRows * 2
          .DrawText("BUTIKENS EX", 0, .PosTop, , , , True, "Black")
          .PosTop += .SpaceBetweenRows
        End If

        ' The printer-name check is case-insensitive through ToLower. Only on such printers is the
        ' single character drawn in the font named "control".
        If .PrintDocument.Document.PrinterSettings.PrinterName.ToLower.Contains("epson") Then
          .FontSize = 10
          .FontName = "control"
          .DrawText("A", 0, .PosTop, , , , True, "Black")
        End If

        .PosTop += .SpaceBetweenRows
        .FontSize = 7
        .DrawText(Translate("Print_WeUseBelvoDex"), 0, .PosTop, , , , True, "Black")
        ' Printing happens only after everything above has been drawn. An exception outside the
        ' row loop jumps past this call, so nothing is printed.
        myReceipt.PrintDocument.Print(1)
      End With

    Catch ex As Pos.Printing.OutOfPageException
      ' Out-of-page errors outside the row loop and all other errors are logged under separate
      ' tags, and the method does not rethrow.
      ErrorHandler(ex, "PrintReceiptEnd.OutOfPageException")
    Catch ex As Exception
      ErrorHandler(ex, "PrintReceiptEnd")
    End Try

  End Sub

#End Region

End Class
