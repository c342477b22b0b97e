Imports BelvoDex.Core
Imports BelvoDex.Core.SqlTable
Imports BelvoDex.Plugins
Imports BelvoDex.Core.Tools
Imports System.Management
Imports System.IO.Ports
Imports BelvoDex.Integration
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Documents.Excel
Imports BelvoDex.Apps
Imports System.ComponentModel
Imports BelvoDex.Common
Imports System.Text
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Drains TransferTable one send at a time. Each pass reloads the table and walks its rows. For
	''' a row, when WWATCH2 is licensed and the client org number matches the fixed value, the Data
	''' column is deserialized as a wwTransferDayReport and sent, and the raw JSON is sent along
	''' with it. After a successful send the row is deleted and saved, and the loop starts over. A
	''' pass with no successful send ends the loop, so rows whose insert returns False stay queued
	''' for a later call. Any exception stops the whole drain.
	''' </summary>
	Private Sub TransferData()
		Try
			Dim s As New wsZalneRia.ZalneRia

			Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer

			' This raises the serializer's length limit to nearly Int32.MaxValue so that large
			' stored reports deserialize. With the default limit they would throw.
			jsonSerializer.MaxJsonLength = 2147483644

			While (True)
				Dim t As New SqlTable(ConnectionString, "TransferTable", True)
				For Each row As DataRow In t.Rows
					If LicenseInfo.IsAppPresent("WWATCH2") And ClientOrgNumberTextBox.Text = "556165-9565" Then

						Dim report As wwTransferDayReport
						report = jsonSerializer.Deserialize(Of wwTransferDayReport)(row("Data"))

						If wwWebService.InsertReport("YOUR_WW_SERVICE_KEY", report.No, report.MeetingId, report.MeetingNumber, report.MeetingDate, report.CoachNumber, report.FromDateTime, report.ToDateTime, row("Data")) Then
							row.Delete()
							t.Save()
							' After a deletion, this leaves the For Each and starts again with a
							' fresh load of the table, so each successful send costs one reload.
							Continue While
						End If
					End If

				Next
				Exit While
			End While
		Catch ex As Exception
			ErrorHandler(ex, "TransferData")
		End Try
	End Sub

	''' <summary>
	''' Queues a payload as one new TransferTable row. TransferData later reads only its Data
	''' column, not its Type.
	''' </summary>
	Private Sub TransferInsertRow(ByVal json As String, ByVal type As TransferTypes)
		Try

			Dim t As New SqlTable(ConnectionString, "TransferTable", True, , , , True)

			Dim row As DataRow = t.NewRow

			row("Data") = json
			row("Type") = type

			t.Rows.Add(row)
			t.Save()

		Catch ex As Exception
			ErrorHandler(ex, "TransferInsertRow")
		End Try
	End Sub


#Region "Clock"

	''' <summary>
	''' Prepares the till for ordering through the Clock web page. The shutdown and logout timers
	''' are stopped, the websocket thread is restarted, and a browser is opened. The registry flags
	''' Dev, Test and OpenBrowser are checked in that order and the first True one wins. All three
	''' default to True, so with no registry values present the Dev page is the one opened.
	''' </summary>
	Private Sub ClockOpenBrowser()
		Try

			' Passing Infinite for both due time and period disables the System.Threading.Timer.
			ShutDownTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
			myLogoutTimer.Enabled = False

			Logg("Skapar websocket till Clock hemsida", "Clock")

			If websocketThread IsNot Nothing Then
				If websocketThread.IsAlive Then
					websocketThread.Abort()
				End If
			End If

			websocketThread = New System.Threading.Thread(AddressOf ClockStartWebSocket)

			websocketThread.Start(Nothing)


			Logg("Öppnar Clock hemsida", "Clock")

			If CBool(GetRegistryValue("Dev", True, "Integration\Clock", "BelvoDex")) Then
				Process.Start("http://clock-dev.example/")
			ElseIf CBool(GetRegistryValue("Test", True, "Integration\Clock", "BelvoDex")) Then
				Process.Start("file:///D:/work/belvodex-kassa/BelvoDex.Kassa/WebSocketTest.html")
			ElseIf CBool(GetRegistryValue("OpenBrowser", True, "Integration\Clock", "BelvoDex")) Then
				Dim proc As New Process
				With proc.StartInfo
					.FileName = "C:\Program Files (x86)\Google\Chrome\Application\chrome.exe"
					If CBool(GetRegistryValue("KioskMode", True, "Integration\Clock", "BelvoDex")) Then
						.Arguments = "http://203.0.113.10 --kiosk --overscroll-history-navigation=0"
					Else
						.Arguments = "http://203.0.113.10"
					End If
				End With
				proc.Start()
			End If

		Catch ex As Exception
			ErrorHandler(ex, "ClockInitilize")
		End Try
	End Sub

	''' <summary>
	''' The listener on port 8999 is created only while the field is Nothing, so restarting the
	''' thread reuses an existing listener.
	''' </summary>
	Private Sub ClockStartWebSocket(params As Object)
		Try
			'Websocket
			If websocketListener Is Nothing Then
				websocketListener = New WebSocket(8999)
			End If
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Invoke runs the handler on the form's thread and waits for it to finish, so the receipt and
	''' grid are only touched from the UI thread.
	''' </summary>
	Private Sub ClockWebSocketListener_MessageReceived(message As String) Handles websocketListener.MessageReceived
		Try
			Invoke(Sub() ClockWebSocketListener_MessageReceived_UI(message))
		Catch ex As Exception
			ErrorHandler(ex, "ClockWebSocketListener_MessageReceived")
		End Try
	End Sub

	''' <summary>
	''' Two message forms are handled. "CANCEL", in any letter case, only starts a new receipt. Any
	''' message holding both ";" and "," also starts a new receipt and is then split on ";". Field 0
	''' is the location, field 1 the mode, and every field containing a comma is read as
	''' article,quantity. For example, indoor;dine-in;5;184,1 leaves myTableState as NewReceipt set
	''' it, skips "5" because it has no comma, and adds article 184 with quantity 1. The amounts are
	''' then sent to the terminal.
	''' </summary>
	Private Sub ClockWebSocketListener_MessageReceived_UI(params As Object)
		Try
			Dim message As String = params
			Logg("Clock.SendMessage: " & message, "Clock")

			If message.ToUpper = "CANCEL" Then
				NewReceipt(True)
			ElseIf message.Contains(";") And message.Contains(",") Then
				'Clock.SendMessage: indoor;dine-in;5;184,1
				NewReceipt(True)
				Dim data As String() = message.Split(";")
				Select Case data(0)
					Case "indoor"
						Select Case data(1)
							Case "dine-in"

							Case "take-away"
								' Take-away sets table state 99, and outdoor sets 199 whatever the
								' mode is. Dine-in and unknown values leave the state unchanged.
								myTableState = 99

							Case Else

						End Select

					Case "outdoor"
						myTableState = 199

				End Select

				For Each art As String In data
					If art.Trim.Length > 0 And art.Contains(",") Then
						Dim a As String() = art.Split(",")
						GetArticleByNumber(a(0))
						SetQuantity(CDec(a(1)))
					End If
				Next
				Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.sendAmounts})
			End If
		Catch ex As Exception
			ErrorHandler(ex, "ClockWebSocketListener_MessageReceived_UI")
		End Try
	End Sub

	Private Sub ClockOpenTerminal()
		Try
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	Private Sub ClockCloseTerminal()
		Try
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	Private Sub ClockCloseDay()
		Try
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Nothing is sent until SettingsTable is loaded, because the send reads the token from its
	''' first row.
	''' </summary>
	Private Sub myPersonalkollenTimer_Tick(sender As Object, e As EventArgs) Handles myPersonalkollenTimer.Tick
		If SettingsTable IsNot Nothing Then PersonalkollenSendReceiptsInNewThread()
	End Sub

	'Personalkollen API endpoint	#1	POST	/api/v1/sales/
	Private Sub PersonalkollenSendReceiptsInNewThread()
		Try
			Dim t As New System.Threading.Thread(AddressOf PersonalkollenSendReceipts)
			With t
				' As a background thread it does not block the form and does not keep the process
				' alive at exit.
				.IsBackground = True
				.Start()
			End With
		Catch
		End Try
	End Sub

	''' <summary>
	''' Picks receipts with state 0 that have no sync time and were created on or after the date 14
	''' days back. A run on the 20th covers receipts from the 6th onward. Unsent receipts are
	''' retried on every tick until they age out of that window.
	''' </summary>
	Private Sub PersonalkollenSendReceipts()
		Try
			If Not SettingsTable.Rows(0).Item("PersonalkollenToken").ToString.Length = 0 Then
				Dim t As New SqlTable(ConnectionString, "CashTable", True, , $"PersonalkollenSyncDateTime IS NULL and state=0 and CreatedDate>='{Date.Now.AddDays(-14):yyyy-MM-dd}'")
				For Each row As DataRow In t.Rows
					PersonalkollenSendReceipt(row("ID"))
				Next
			End If
		Catch ex As Exception
			ErrorHandler(ex, "PersonalkollenSendReceipts")
		End Try
	End Sub

	''' <summary>
	''' Sends one receipt to Personalkollen. The token and sync time are checked again because the
	''' receipt may have been synced since it was listed. The sale uses the receipt ID as uid and
	''' UTC times formatted with a Z suffix. The counter name comes from the first client address
	''' line and the sale centre from the city. Item groups come from the in-memory article tables
	''' and fall back to "unknown". The receipt is marked synced only on a 201 Created response.
	''' </summary>
	Private Sub PersonalkollenSendReceipt(ByVal id As Long)
		Try
			If Not SettingsTable.Rows(0).Item("PersonalkollenToken").ToString.Length = 0 Then
				Dim CashTable As New SqlTable(ConnectionString, "CashTable", True, , $"ID={id} and state=0")
				' A nonzero row count converts to True here.
				If CashTable.Rows.Count Then
					If CashTable.Rows(0)("PersonalkollenSyncDateTime") Is DBNull.Value Then

						Dim CashRowsTable As New SqlTable(ConnectionString, "CashRowsTable", True, , $"CashID={id}", "RowID")
						Dim CashPayTable As New SqlTable(ConnectionString, "CashPayTable", True, , $"CashID={id}")

						Dim personalKollenSale As New PersonalKollenSales
						With personalKollenSale
							.uid = CStr(CashTable.Rows(0).Item("ID"))
							.sale_time = $"{CDate(CashTable.Rows(0).Item("CreatedDateTime")).ToUniversalTime():yyyy-MM-ddTHH:mm:ssZ}"
							.counter = New PersonalKollenCounter With {.name = CStr(ClientTable.Rows(0)("PostalAddress1"))}
							.sale_center = New PersonalKollenSaleCenter With {.name = CStr(ClientTable.Rows(0)("PostalCity"))}
							Try
								' The tip is sent as a positive value. A null or non-numeric
								' TipAmount throws here, and that is ignored, leaving the tip at
								' its default.
								.tip = Math.Abs(CashTable.Rows(0)("TipAmount"))
							Catch exIgnore As Exception
							End Try
						End With

						For Each row As DataRow In CashRowsTable.Rows
							'Hämta grupp-info
							Dim personalKollenItemGroup As String = "unknown"
							Dim personalKollenItemGroupName As String = "unknown"
							Dim articleRows = ArticlesTable.Select($"ID={row.Item("ArticleID")}")
							If articleRows.Length > 0 Then
								Dim groupRows = ArticleGroupsTable.Select($"ID={articleRows(0).Item("ArticleGroupID")}")
								If groupRows.Length > 0 Then
									personalKollenItemGroup = groupRows(0)("ID")
									personalKollenItemGroupName = groupRows(0)("Description")
								End If
							End If

							'Vanliga artiklar
							personalKollenSale.items.Add(New PersonalKollenItem With {
								.amount = Math.Round(row.Item("Quantity"), 2),
								.order_time = $"{CDate(row.Item("CreatedDateTime")).ToUniversalTime():yyyy-MM-ddTHH:mm:ssZ}",
								.price_per_unit = Math.Round(row.Item("Price"), 2),
								.vat = CDec(row.Item("VatAddProcent")),
								.product = New PersonalKollenProduct With {
									.uid = CStr(row.Item("ArticleID")),
									.name = row.Item("Description"),
									.purchase_price = Math.Round(row.Item("PurchasePrice"), 2),
									.group = New PersonalKollenProductGroup With {
										.uid = personalKollenItemGroup,
										.name = personalKollenItemGroupName
									}
								}
							})
						Next

						Dim tips As Decimal
						For Each row As DataRow In CashPayTable.Rows
							' Tip rows are kept out of the payments list, and zero amounts are
							' skipped. A null PayWay becomes "Kontant", and any PayWay starting
							' with "Presentkort" is sent as just "Presentkort". These edits stay
							' in the loaded table, since nothing here saves it.
							If row("PayType") = PayType.Tip Then
								'Dricks
								tips = tips + Math.Round(row.Item("Amount"), 2)
							ElseIf row("Amount") <> 0 Then
								If row("PayWay") Is DBNull.Value Then
									row("PayWay") = "Kontant"
								End If
								If (row("PayWay").ToString.StartsWith("Presentkort")) Then
									row("PayWay") = "Presentkort"
								End If

								personalKollenSale.payments.Add(New PersonalKollenPayment With {
									.amount = Math.Round(row.Item("Amount"), 2),
									.method = New PersonalKollenPaymentMethod With {
										.uid = row.Item("PayType"),
										.name = row.Item("PayWay")
									}
								})
							End If
						Next

						'Konvertera till Json
						Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
						Dim data As String = jsonSerializer.Serialize(personalKollenSale)
						' The registry BaseUrl overrides the default. "sales/" is appended
						' directly, so the base must end with a slash.
						Dim uri As String = CStr(If(Tools.GetRegistryValue("BaseUrl", Nothing, "Integration\Personalkollen", "BelvoDex"), "https://personalkollen.se/api/v1/")) & "sales/"
						Dim apiResponse As String = ""
						Dim dataStream As System.IO.Stream = Nothing
						Dim response As Net.WebResponse = Nothing
						Dim reader As System.IO.StreamReader = Nothing
						Try
							'Skicka till Personalkollen API
							Dim token As String = SettingsTable.Rows(0).Item("PersonalkollenToken")
							Logg(" ", "BelvoDex")
							Logg("POST " & uri, "Personalkollen")
							Logg("Authorization: Token ***", "Personalkollen")
							Logg("Content-Type: application/json", "Personalkollen")
							Logg(data, "Personalkollen")

							Dim request As Net.WebRequest = Net.WebRequest.Create(uri)
							request.Headers("Authorization") = "Token " & token
							request.PreAuthenticate = True
							request.ContentType = "application/json"
							request.Method = "POST"
							Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(data)
							request.ContentLength = byteArray.Length
							dataStream = request.GetRequestStream
							dataStream.Write(byteArray, 0, byteArray.Length)
							dataStream.Close()
							' For error statuses, GetResponse throws a WebException, which is
							' handled below. The receipt then stays unsynced.
							response = request.GetResponse
							dataStream = response.GetResponseStream
							reader = New System.IO.StreamReader(dataStream)
							apiResponse = reader.ReadToEnd
							reader.Close()
							dataStream.Close()
							response.Close()
							Logg("Status: " & CInt(DirectCast(response, System.Net.HttpWebResponse).StatusCode) & " - " & DirectCast(response, System.Net.HttpWebResponse).StatusDescription, "Personalkollen")
							If DirectCast(response, System.Net.HttpWebResponse).StatusCode = System.Net.HttpStatusCode.Created Then
								'Status OK:, Markera sålt på kvittot
								RunSqlQuery($"UPDATE CashTable SET PersonalkollenSyncDateTime='{Date.Now}' WHERE ID={id}")
							End If
							' This runs after any response that did not throw, whether or not the
							' status was 201.
							Dim ralbeZa As New wsRalbeZa.RalbeZa
							ralbeZa.Add("YOUR_RALBEZA_APP_ID", LicenseInfo.LicenseKey, uri)
						Catch ex As System.Net.WebException
							Logg(ex.Message, "Personalkollen")
							ErrorHandler(ex, "WebException when sending receipt to Personalkollen!")
						Catch ex As Exception
							ErrorHandler(ex, "Error when sending receipt to Personalkollen!")
						Finally
							' These closes cover the paths where an exception skipped the closes
							' above. Closing a stream or response twice has no effect.
							If reader IsNot Nothing Then reader.Close()
							If dataStream IsNot Nothing Then dataStream.Close()
							If response IsNot Nothing Then response.Close()
						End Try
					End If
				End If
			End If
		Catch ex As Exception
			ErrorHandler(ex, "PersonalkollenSendReceipt")
		End Try
	End Sub

#End Region

	''' <summary>
	''' Opens the amount and quantity overlay for the active receipt row. And binds tighter than Or,
	''' so the row must not be in state 2 and must have either an ArticleID or a Quantity above 0.
	''' Gift card rows never open it. The price page needs both showPrice and access. Otherwise the
	''' quantity page opens, with the amount panel hidden for users without access. OrginCount and
	''' OrginAmount keep the starting values.
	''' </summary>
	Public Sub ShowQuantityAndAmount(Optional showPrice As Boolean = False)
		Try
			Dim row As UltraGridRow = ReceiptControl.UltraGrid1.ActiveRow
			If row Is Nothing Then Exit Sub

			If Not (row.Cells("State").Value = 2) And row.Cells("ArticleID").Value > 0 Or
			   Not (row.Cells("State").Value = 2) And row.Cells("Quantity").Value > 0 Then
				myRowID = CInt(row.Cells("RowID").Value)
				Dim row1 As DataRow = GetCashRow(myRowID, "RowID")
				If row1 IsNot Nothing Then
					If Not row1("GiftcardData").ToString.Length = 0 Then Exit Sub

					Dim VatRow As DataRow = GetVatRow(CInt(row1("VatID")))
					DebugLogg($"CashButton.AmountAndQuantityDialog {row1("Number")} {row1("Description")} {row1("Quantity").ToString} {row1("PriceInclVat").ToString} {row1("Discount").ToString}")
					With myAmountAndQuantityUserControl
						.State = AmountAndQuantityUserControl2.States.Standard
						.TextLabel.Text = row1("Number") & " - " & row1("Description").ToString.Replace(vbCrLf, "")
						' A null Unit is replaced with an empty string on the cash row itself
						' before it is assigned to the control.
						If row1("Unit") Is DBNull.Value Then row1("Unit") = ""
						.Unit = row1("Unit")
						.Count = CDec(row1("Quantity"))
						.Amount = CDec(row1("PriceInclVat"))
						.OrginCount = CDec(row1("Quantity"))
						.OrginAmount = CDec(row1("PriceInclVat"))

						Dim userHasAccess As Boolean = Me.UserHasAccess("priceAndQuantity", False)

						If showPrice And userHasAccess Then
							.ShowAmountPage()
						Else
							.ShowQuantityPage()
							.AmountPanel.Visible = userHasAccess
						End If
						.Visible = True
						.BringToFront()
					End With
				End If
			End If
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	Private Sub CouponNameUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles CouponNameUltraTextEditor.Leave
		Try
			' The coupon caption is saved to the registry each time the editor loses focus.
			SetRegistryValue("CouponCaption", CouponNameUltraTextEditor.Text, "Settings", "BelvoDex")
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

End Class
