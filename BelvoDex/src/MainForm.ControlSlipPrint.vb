' Prints a control slip covering every receipt that a caller-supplied query returns, as one print
' document. The user picks a printer, after which a header is drawn. Then, for each receipt, the
' code draws its details, status banner, item lines, payments, control codes and a VAT summary per
' rate, and finally prints once. Layout moves down the page through the document's LastEndPos and
' LastStartPos: a label goes at LastEndPos and its value at LastStartPos, so both share a vertical
' position. The receipt, row and payment tables live in form fields that are overwritten on every
' call and every receipt.
#Region " Imports "

Imports System.Threading
Imports BelvoDex.Core
Imports BelvoDex.Plugins
Imports BelvoDex.Pos

#End Region

Partial Public Class MainForm
    Inherits Form
    Implements IPluginHost
	
	''' <summary>
	''' Filter is passed unchanged to GetTable as the source of receipts. printCardInfo switches on
	''' the per-payment card detail block. Any exception is reported through Globals.ErrorHandler
	''' rather than thrown to the caller.
	''' </summary>
	Private Sub ControlSlip2 (Filter As String, printCardInfo As Boolean)
		

        Tools.WriteConsole("")

		Try
			
			Dim PrintDialog As New PrintDialog()
			With PrintDialog
				.PrinterSettings.Copies = 1
				
				' The dialog is pre-selected from the form's checkboxes, with the general printer
				' winning over the receipt printer. The receipt printer combo counts only when its
				' selected index is above 0, so its first entry never pre-selects a printer.
				If PrinterCheckBox.Checked Then
					.PrinterSettings.PrinterName = PrintersComboBox.Text
				ElseIf ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
					.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
				End If

                ' Nothing is built or printed unless the dialog returns OK; the dialog's chosen
                ' printer is copied onto the document below.
                If .ShowDialog(Me) = DialogResult.OK Then
					' Processes pending window messages so the form can repaint after the dialog
					' closes, before the slower table loading starts.
					Application.DoEvents()
					
					' The constructor's font values are overridden by the property assignments
					' that follow; the body text ends up Arial 8, and only the title is set to 14.
					Dim PrintDocument = New PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)
					With PrintDocument
						Globals.DebugLogg("PrintDocument.New")
						.Document.PrinterSettings.PrinterName = PrintDialog.PrinterSettings.PrinterName
						.Document.DocumentName = "Kontrollremsa"
						.Dialog.Text = "Förhandsgranskning"
						.Dialog.UseAntiAlias = True
						.Dialog.ClientSize = New Size(900, 800)
						.Dialog.MinimumSize = New Size(400, 400)
						.Dialog.PrintPreviewControl.Zoom = 1.0
						.FontName = "Arial"
						.FontSize = 8
						.Color = "black"
						.FontAttributes = FontStyle.Regular
						.PenWidth = 0.2
						.RightAlign = False
						.CPI = 1
						' PageWidth 68 is the right edge that every right-hand value below is
						' drawn at; the VAT columns are fractions of it.
						.SetMargins(1, 0, 0, 0, True)
						.PageWidth = 68
						.FontSize = 14
						
						.DrawText("Kontrollremsa", 0, .LastEndPos, "", FontStyle.Bold, "", 0, False, False)
						.FontSize = 8
						
						' Reads row 0 of ClientTable, so an empty client table throws here, and
						' the outer Catch reports the error instead of printing.
						.DrawText(Globals.ClientTable.Rows(0)("Name").ToString, 0, .LastEndPos, "", FontStyle.Regular, "", 0, False, False)
						.DrawText("Org.nr " & Globals.ClientTable.Rows(0)("OrgNumber"), 0, .LastEndPos, "", FontStyle.Regular, "", 0, False, False)
						
						
						' Adds a gap of 2 units between the header and the first receipt.
						.LastEndPos += 2
						
						Globals.DebugLogg("Controlslip - Done header")
						
						
						Dim TempSqlData As New SQLData(Globals.ConnectionString)
						' An empty result skips the receipt loop and prints only the "no receipts"
						' message in the Else branch.
						PrintCashTable = TempSqlData.GetTable(Filter, "CashTable", False)
						If PrintCashTable.Rows.Count > 0 Then
							Dim iReceipt As Integer
							Dim pCashAmount As Decimal = 0
							Dim pCardAmount As Decimal = 0
							Dim pGiftCardAmount As Decimal = 0
							iReceipt = PrintCashTable.Rows.Count
							
							
							For Each CashTable As DataRow In PrintCashTable.Rows
								
								' Loads this receipt's lines and payments, matched on CashID equal
								' to the receipt's ID. These fields are replaced for every
								' receipt, and the VAT summary further down reads the current
								' lines.
								PrintCashRowsTable = New SqlTable(Globals.ConnectionString, "CashRowsTable", True, "*", _
								                                  String.Format("CashID={0}", CashTable("ID")), "RowID", False)
								
								PrintCashPayTable = New SqlTable(Globals.ConnectionString, "CashPayTable", True, "*", _
								                                  String.Format("CashID={0}", CashTable("ID")), "", False)
								
								ControlSlipDrawText(PrintDocument, "Datum:", 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument,
								            String.Format("{0:yyyy-MM-dd HH:mm}", CashTable("ModifiedDateTime")),
								            .PageWidth, .LastStartPos, 0, True)
								
								
								ControlSlipDrawText(PrintDocument, "Kvittonr:", 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument, CashTable("Number"), .PageWidth, .LastStartPos, 0, True)
								
								
								ControlSlipDrawText(PrintDocument, "Kassa:", 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument, CashTable("CashierID"), .PageWidth, .LastStartPos, 0, True)
								
								
								ControlSlipDrawText(PrintDocument, "Säljare:", 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument, CashTable("UserName"), .PageWidth, .LastStartPos, 0, True)
								
								
								ControlSlipDrawText(PrintDocument, "K.enhet:", 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument, CashTable("ControlBoxID"), .PageWidth, .LastStartPos, 0, True)
								
								ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								
								' Only the Corrected, Cancelled, Registration and Parked states
								' get a banner, drawn with 16 as the fifth argument, followed by a
								' blank line; any other state prints no banner.
								If CashTable("State") = Globals.ReceiptStatus.Corrected Then
									ControlSlipDrawText(PrintDocument, Globals.Translate("ReceiptCorrection"), 0, .LastEndPos, 16, False)
									ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								ElseIf CashTable("State") = Globals.ReceiptStatus.Cancelled Then
									ControlSlipDrawText(PrintDocument, Globals.Translate("ReceiptAborted"), 0, .LastEndPos, 16, False)
									ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								ElseIf CashTable("State") = Globals.ReceiptStatus.Registration Then
									ControlSlipDrawText(PrintDocument, "R E G I S T R E R I N G", 0, .LastEndPos, 16, False)
									ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								ElseIf CashTable("State") = Globals.ReceiptStatus.Parked Then
									ControlSlipDrawText(PrintDocument, Globals.Translate("ReceiptParked"), 0, .LastEndPos, 16, False)
									ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								End If
								
								For Each rowCashRow As DataRow In PrintCashRowsTable.Rows
									' Rows whose Quantity is DBNull are skipped here and also in
									' the VAT sums, so they never appear on the slip.
									If Not (rowCashRow("Quantity") Is DBNull.Value) Then
										ControlSlipDrawTextMulti(PrintDocument, rowCashRow("Description"), 0, .LastEndPos, .PageWidth - 10, 0, "", FontStyle.Regular, "", 0, False, False, False)
										' The amount on the right is PriceInclVat times Quantity,
										' the line value before discount; the discount appears on
										' its own line below.
										ControlSlipDrawText(PrintDocument, String.Format("{0:0.00}{1}", ((rowCashRow("PriceInclVat")) * (rowCashRow("Quantity"))), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWidth, .LastStartPos, 0, True)
										
										'Om enhet finns skall priset per enhet anges
										If rowCashRow("Quantity") <> 1 Then
											
											' Finds how many significant decimals the quantity has
											' by taking the text after the comma and trimming
											' trailing zeros. Example: "1,250" gives "250", the
											' scan stops at '5', ZeroEnd is "25", and Case 2
											' prints "1.25"-style output with two decimals.
											Dim Decimals As String = rowCashRow("Quantity").ToString
											If Decimals.IndexOf(",") > 0 Then Decimals = Decimals.Substring(Decimals.IndexOf(",") + 1)
											Dim ZeroEnd As String = ""
											For d As Integer = Decimals.Length - 1 To 0 Step -1

												If Not Decimals.Substring(d, 1) = "0" Then
													ZeroEnd = Decimals.Substring(0, d + 1)
													Exit For
												End If
											Next

											' The ZeroEnd length picks the quantity format, so the
											' unit-price line shows just as many decimals as the
											' quantity needs, followed by the unit and the unit
											' price with two decimals.
											Select Case ZeroEnd.Length
												
												' A quantity such as "3,000" trims to an empty
												' ZeroEnd and is printed with no decimals by the
												' "0." format.
												Case 0
													ControlSlipDrawText(PrintDocument, String.Format("{0:0.} {1} * {2:0.00}{3}", rowCashRow("Quantity"), rowCashRow("Unit"), rowCashRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), 0, .LastEndPos, 0, False)
												
												Case 1
													ControlSlipDrawText(PrintDocument, String.Format("{0:0.0} {1} * {2:0.00}{3}", rowCashRow("Quantity"), rowCashRow("Unit"), rowCashRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), 0, .LastEndPos, 0, False)
												
												Case 2
													ControlSlipDrawText(PrintDocument, String.Format("{0:0.00} {1} * {2:0.00}{3}", rowCashRow("Quantity"), rowCashRow("Unit"), rowCashRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), 0, .LastEndPos, 0, False)
												
												Case 3
													ControlSlipDrawText(PrintDocument, String.Format("{0:0.000} {1} * {2:0.00}{3}", rowCashRow("Quantity"), rowCashRow("Unit"), rowCashRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), 0, .LastEndPos, 0, False)
													
												Case 4
													ControlSlipDrawText(PrintDocument, String.Format("{0:0.0000} {1} * {2:0.00}{3}", rowCashRow("Quantity"), rowCashRow("Unit"), rowCashRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), 0, .LastEndPos, 0, False)
													
												' Five or more significant decimals fall back to two
												' decimals.
												Case Else
													ControlSlipDrawText(PrintDocument, String.Format("{0:0.00} {1} * {2:0.00}{3}", rowCashRow("Quantity"), rowCashRow("Unit"), rowCashRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), 0, .LastEndPos, 0, False)
													
											End Select

											
										End If
										
										' The discount line shows the percentage, the translated
										' label and the amount taken off. That amount is quantity
										' × price minus TotalInclVat; for example, 2 × 50 with a
										' total of 90 gives 10.00.
										If rowCashRow("Discount") <> 0 Then
											ControlSlipDrawText(PrintDocument, String.Format("{0:0.00}% {2} {1:0.00}", rowCashRow("Discount"), ((rowCashRow("Quantity") * rowCashRow("PriceInclVat")) - (rowCashRow("TotalInclVat"))), Globals.Translate("ReceiptDiscountWith")), 0, .LastEndPos, 0, False)
										End If
										
									End If
								Next
								' Blank line that separates the item lines from the payments.
								ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								
								
								' Utbetalt eller återlämnat
								For Each paymentRow As DataRow In PrintCashPayTable.Rows
									
									' A positive Amount gets the "paid" label; a null, zero or
									' negative Amount gets the "back to customer" label. A
									' non-empty CardPurchaseType replaces either label.
									Dim payText As String = IIf(Not paymentRow("Amount") Is DBNull.Value AndAlso paymentRow("Amount") > 0, Globals.Translate("ReceiptPaidCustomerLabel"), Globals.Translate("ReceiptBackToCustomerLabel"))
									If Not (paymentRow("CardPurchaseType") Is DBNull.Value) AndAlso paymentRow("CardPurchaseType").ToString.Length > 0 Then
										payText = paymentRow("CardPurchaseType")
									End If
									
									If Not paymentRow("Amount") Is DBNull.Value Then
										Dim cardText As String = ""
								
										' Line breaks are removed from Payway so the payment name
										' stays on one line. TrimStart drops leading spaces if the
										' label is blank.
										ControlSlipDrawText(PrintDocument, String.Format("{0} ({1}{2}{3})", payText, paymentRow("Payway").ToString.Trim.Replace(vbCr, "").Replace(vbLf, ""), IIf(paymentRow("Payway") = "Kort", " SEK", ""), cardText).TrimStart, 0, .LastEndPos, 0, False)
										' When Amount is negative but CurrencyAmount is stored
										' positive, the value is negated so that refunds print
										' with a minus sign; for example, Amount -100 and
										' CurrencyAmount 100 prints -100.00. The currency symbol
										' is looked up by the row's Currency code in the
										' dictionary.
										ControlSlipDrawText(PrintDocument, String.Format("{0:0.00}{1}", IIf(paymentRow("Amount") < 0 And paymentRow("CurrencyAmount") > 0, paymentRow("CurrencyAmount") * -1, paymentRow("CurrencyAmount")), Globals.CurrencySymbolDictionary(paymentRow("Currency").ToString)), .PageWidth, .LastStartPos, 0, True)
									End If

									' The card block runs for every payment row when requested,
									' even when Amount is null, and each field prints only when
									' present.
									If printCardInfo Then
										
										If Not paymentRow("CardType") Is DBNull.Value Then
											ControlSlipDrawText(PrintDocument, String.Format("Korttyp: {0}", paymentRow("CardType")), 0, PrintDocument.LastEndPos, 0, False)
										End If
										
										
										If Not paymentRow("CardMaskedNumber") Is DBNull.Value Then
											ControlSlipDrawText(PrintDocument, String.Format("Kortnummer: {0}", paymentRow("CardMaskedNumber")), 0, .LastEndPos, 0, False)
										End If
										
										If Not paymentRow("CardVerificationMethod") Is DBNull.Value Then
											' Verification method 0 always prints the
											' personal-code line. Method 2 prints it only while
											' the form's terminal object is set.
											If paymentRow("CardVerificationMethod") = 2 And (Not BamboraTerminal Is Nothing) Then
												ControlSlipDrawText(PrintDocument, "Personlig kod", 0, .LastEndPos, 0, False)
											ElseIf paymentRow("CardVerificationMethod") = 0 Then
												ControlSlipDrawText(PrintDocument, "Personlig kod", 0, .LastEndPos, 0, False)
											End If
										End If
										
										
										If Not paymentRow("CardStoreNumber") Is DBNull.Value Then
											If paymentRow("CardStoreNumber").ToString.Length > 0 Then
												ControlSlipDrawText(PrintDocument, String.Format("Butiksnr: {0}", paymentRow("CardStoreNumber")), 0, .LastEndPos, 0, False)
											End If
											
										End If
										
										
										If Not paymentRow("CardTermId") Is DBNull.Value Then
											If paymentRow("CardTermId").ToString.Length > 0 Then
												ControlSlipDrawText(PrintDocument, String.Format("TerminalId: {0}", paymentRow("CardTermId")), 0, PrintDocument.LastEndPos, 0, False)
											End If
											
										End If
										
										
										If Not paymentRow("CardTransactionId") Is DBNull.Value Then
											If paymentRow("CardTransactionId").ToString.Length > 0 Then
												ControlSlipDrawText(PrintDocument, String.Format("Ref: {0}", paymentRow("CardTransactionId")), 0, .LastEndPos, 0, False)
											End If
											
										End If
										
										
										If Not paymentRow("CardRRN") Is DBNull.Value Then
											If paymentRow("CardRRN").ToString.Length > 0 Then
												ControlSlipDrawText(PrintDocument, String.Format("RRN: {0}", paymentRow("CardRRN")), 0, .LastEndPos, 0, False)
											End If
											
										End If
										
										If Not paymentRow("CardAID") Is DBNull.Value Then
											ControlSlipDrawText(PrintDocument, String.Format("AID: {0}", paymentRow("CardAID")), 0, .LastEndPos, 0, False)
										End If
										
										If Not paymentRow("CardTVR") Is DBNull.Value Then
											ControlSlipDrawText(PrintDocument, String.Format("TVR: {0}", paymentRow("CardTVR")), 0, .LastEndPos, 0, False)
										End If
										
										If Not paymentRow("CardTSI") Is DBNull.Value Then
											ControlSlipDrawText(PrintDocument, String.Format("TSI: {0}", paymentRow("CardTSI")), 0, .LastEndPos, 0, False)
										End If

										' Any exception raised while reading or drawing the
										' merchant and acquirer fields is swallowed, so the
										' remaining card info and the rest of the slip still
										' print.
										Try
											If Not paymentRow("CardMerchantId") Is DBNull.Value Then
												If paymentRow("CardMerchantId").ToString.Length > 0 Then
                                                    ControlSlipDrawText(PrintDocument, String.Format("Merchant: {0}", paymentRow("CardMerchantId")), 0, .LastEndPos, 0, False)
                                                End If
												
											End If
											
											
											If Not paymentRow("CardAcquirer") Is DBNull.Value Then
												If paymentRow("CardAcquirer").ToString.Length > 0 Then
                                                    ControlSlipDrawText(PrintDocument, String.Format("Acquirer: {0}", paymentRow("CardAcquirer")), 0, .LastEndPos, 0, False)
                                                End If
												
											End If
										Catch ex As Exception
											
											
										End Try
										
										
										
										If Not paymentRow("CardPaymentInfo") Is DBNull.Value Then
											If paymentRow("CardPaymentInfo").ToString.Length > 0 Then
												ControlSlipDrawText(PrintDocument, paymentRow("CardPaymentInfo"), 0, .LastEndPos, 0, False)
											End If
											
										End If
									
									End If
									
								Next

								pCashAmount += CashTable("CashAmount")
								pCardAmount += CashTable("CardAmount")
								pGiftCardAmount += CashTable("GiftCardAmount")
								
								
								' Blank line, then the control code heading for this receipt.
								ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument, "Kontrollkod:", 0, .LastEndPos, 0, False)
								
								' DBNull.ToString gives an empty string, so a null code is
								' skipped. The code is split after its first semicolon: "AB;CD"
								' prints "AB;" on one line and "CD" on the next. With no
								' semicolon, the first line is empty and the second holds the
								' whole code.
								If CashTable("ControlBoxCode").ToString.Length > 0 Then
									ControlSlipDrawText(PrintDocument, CashTable("ControlBoxCode").ToString.Substring(0, CashTable("ControlBoxCode").ToString.IndexOf(";") + 1), 0, .LastEndPos, 0, False)
									ControlSlipDrawText(PrintDocument, CashTable("ControlBoxCode").ToString.Substring(CashTable("ControlBoxCode").ToString.IndexOf(";") + 1), 0, .LastEndPos, 0, False)
								End If
								
								
								
								' The copy heading appears only when the copy column is non-null,
								' and the same semicolon split as above applies.
								If Not CashTable("ControlBoxCodeCopy") Is DBNull.Value Then
									ControlSlipDrawText(PrintDocument, "Kontrollkod kopia:", 0, .LastEndPos, 0, False)
									If CashTable("ControlBoxCodeCopy").ToString.Length > 0 Then
										ControlSlipDrawText(PrintDocument, CashTable("ControlBoxCodeCopy").ToString.Substring(0, CashTable("ControlBoxCodeCopy").ToString.IndexOf(";") + 1), 0, .LastEndPos, 0, False)
										ControlSlipDrawText(PrintDocument, CashTable("ControlBoxCodeCopy").ToString.Substring(CashTable("ControlBoxCodeCopy").ToString.IndexOf(";") + 1), 0, .LastEndPos, 0, False)
									End If
								End If
								
								
								' VAT summary header. With PageWidth 68, the net column ends near
								' 29.6 (68/2.3), VAT near 48.6 (68/1.4), and gross at 68.
								ControlSlipDrawText(PrintDocument, String.Format("{0}%", Globals.Translate("ReceiptVat")), 0, .LastEndPos, 0, False)
								ControlSlipDrawText(PrintDocument, Globals.Translate("ReceiptNet"), .PageWidth / 2.3, .LastStartPos, 0, True)
								ControlSlipDrawText(PrintDocument, Globals.Translate("ReceiptVat"), .PageWidth / 1.4, .LastStartPos, 0, True)
								ControlSlipDrawText(PrintDocument, Globals.Translate("ReceiptGross"), .PageWidth, .LastStartPos, 0, True)
								
								Globals.GetVatRow(1)
								Dim netto As Decimal
								' netto, moms and summa are reset for each rate, so every summary
								' line holds only that rate's rows from the current receipt.
								For Each vatRow As DataRow In Globals.VatTable.Rows
									netto = 0
									Dim moms As Decimal = 0
									Dim summa As Decimal = 0
									
									' Only VAT rates that occur on this receipt get a summary
									' line. Net is gross minus VAT, VAT sums Vat, and gross sums
									' TotalInclVat.
									Dim CashRowVatArray() As DataRow = PrintCashRowsTable.Select("VatID=" & vatRow("ID").ToString)
									If CashRowVatArray.Length > 0 Then
										
										
										For x As Integer = 0 To CashRowVatArray.Length - 1 Step 1
											If Not CashRowVatArray(x)("Quantity") Is DBNull.Value Then
												netto += (CashRowVatArray(x)("TotalInclVat") - CashRowVatArray(x)("Vat"))
												moms += (CashRowVatArray(x)("Vat"))
												summa += CashRowVatArray(x)("TotalInclVat")
											End If
										Next
										
										' Example: two rows at one rate with TotalInclVat 125 and
										' 62.5 and Vat 25 and 12.5 give net 150.00, VAT 37.50 and
										' gross 187.50.
										ControlSlipDrawText(PrintDocument, vatRow("AddProcent"), 0, .LastEndPos, 0, False)
										ControlSlipDrawText(PrintDocument, String.Format("{0:0.00}{1}", netto, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWidth / 2.3, .LastStartPos, 0, True)
										ControlSlipDrawText(PrintDocument, String.Format("{0:0.00}{1}", moms, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWidth / 1.4, .LastStartPos, 0, True)
										ControlSlipDrawText(PrintDocument, String.Format("{0:0.00}{1}", summa, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol), .PageWidth, .LastStartPos, 0, True)
										
									End If
								Next
								

								' Separator that ends each receipt on the slip.
								ControlSlipDrawText(PrintDocument, " = = = = = = = = = = = = = = = = = = = = = = = = = = =", 0, .LastEndPos, 0, False)
							Next
							
							
							
							' Trailing blank lines after the last receipt, then the whole document
							' is printed once with 1 passed to Print.
							ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)
							ControlSlipDrawText(PrintDocument, "", 0, .LastEndPos, 0, False)
							ControlSlipDrawText(PrintDocument, " ", 0, .LastEndPos, 0, False)

							
                            .Print(1)
							
						Else
							
							' When the query returns no receipts, the header plus this message is
							' still printed.
							.DrawText("Inga kvitton för angiven period", 0, .LastEndPos, "", FontStyle.Regular, "", 0, False, False)
							
							.Print(1)
							
						End If
						
					End With
					
				End If
			End With
			
		Catch ex As Exception
			
			' Errors from the printer dialog, data loading or drawing end up here and are reported
			' under the "ControlSlip" label.
			Globals.ErrorHandler(ex, "ControlSlip")
			
		End Try
		
	End Sub
	
End Class
