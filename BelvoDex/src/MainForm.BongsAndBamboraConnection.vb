' Covers several parts of the main form: Android push notifications sent through Google GCM,
' kitchen order tickets ("bongs") built from cash rows, and the Bambora card terminal. BongsCreate
' groups a receipt's pending rows by printer word into bong records, saves them, prints every bong
' still marked 1, and then refreshes the bong tab. A thread-pool timer refreshes that tab's grid
' on the UI thread. The Samport settings control creates or drops BamboraTerminal.
' BamboraConnectToTerminal and the ConnectionSuccess/ConnectionFailure handlers share
' BamoraConnectAttempts to retry a failed connection automatically before asking the user.
Imports System.Threading
Imports System.IO
Imports BelvoDex.Sync.Dynamics.NAV.WebService.BelvoDex
Imports System.Net
Imports BelvoDex.Sync.Visma
Imports System.ServiceProcess
Imports BelvoDex.Core
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	Implements BBS.BAXI.IBaxiEvents, BelvoDex.Plugins.IPluginHost

	''' <summary>
	''' Sends myPushMessage to the device in myPushDeviceToken as a form-encoded POST. The request
	''' is built in this order: fields, body bytes, headers, then the written stream. ContentLength
	''' must match the UTF-8 byte count, not the character count, because the message may contain
	''' non-ASCII text. Any failure goes to ErrorHandler, so callers never see an exception.
	''' </summary>
	Private Sub PushAndroidNotification()

		Try

			' Create a SendData request.
			' The request will be sent to Google GCM server.
			Dim WR As Net.HttpWebRequest = WebRequest.Create("https://android.googleapis.com/gcm/send")

			' Set header values.
			WR.Method = "POST"
			WR.KeepAlive = False

			Dim postFieldData As New Specialized.NameValueCollection()
			postFieldData.Add("registration_id", myPushDeviceToken)
			postFieldData.Add("collapse_key", "1")
			postFieldData.Add("delay_while_idle", "0")
			postFieldData.Add("data.message", myPushMessage)

			Dim postString As String = GetPostStringFrom(postFieldData)
			Dim postByte() As Byte = System.Text.Encoding.UTF8.GetBytes(postString)

			WR.ContentType = "application/x-www-form-urlencoded;charset=UTF-8"
			WR.ContentLength = postByte.Length

			' Set your GCM server key here.
			' You can check the key from Google Developer Console.
			' Choose your project and then go to credentials menu.
			WR.Headers.Add(HttpRequestHeader.Authorization, "key=YOUR_GCM_SERVER_KEY")

			Dim requestStream As System.IO.Stream = WR.GetRequestStream()
			requestStream.Write(postByte, 0, postByte.Length)
			requestStream.Close()

			' Get the response.
			Dim WResp As Net.WebResponse
			' GetResponse throws on 4xx/5xx statuses. Taking the response carried by the
			' WebException lets the status checks below run for 401/403 and other errors instead
			' of falling into the outer catch.
			Try
				WResp = WR.GetResponse()
			Catch wex As WebException When wex.Response IsNot Nothing
				WResp = wex.Response
			End Try

			' Get the status of the response.
			Dim statusCode As Net.HttpStatusCode = DirectCast(WResp, HttpWebResponse).StatusCode
			' 401 and 403 are logged as a token problem, and any other non-200 status gets a
			' generic log entry. Only the first line of the body is read afterwards.
			If statusCode.Equals(HttpStatusCode.Unauthorized) OrElse statusCode.Equals(HttpStatusCode.Forbidden) Then
				Logg("Unauthorized - Google GCM - need new token", "BelvoDex")
			ElseIf Not statusCode.Equals(HttpStatusCode.OK) Then
				Logg("Response from Google GCM web service isn't OK", "BelvoDex")
			End If

			Dim Reader As New IO.StreamReader(WResp.GetResponseStream())
			Dim responseLine As String = Reader.ReadLine()
			Reader.Close()

		Catch ex As Exception
			ErrorHandler(ex, "PushAndroidNotification")
			Exit Sub
		End Try

	End Sub


	''' <summary>
	''' Joins the pairs as key=value with "&amp;". Only the values are URL-encoded, so keys must
	''' already be URL-safe. For example, registration_id "abc" and data.message "Hej du" give
	''' "registration_id=abc&amp;data.message=Hej+du", because HttpUtility.UrlEncode turns a space
	''' into "+". An empty collection yields "".
	''' </summary>
	Private Function GetPostStringFrom(ByVal postFieldNameValue As Specialized.NameValueCollection) As String
		Try
			Dim arrList As List(Of String) = New List(Of String)()
			For Each key As String In postFieldNameValue
				arrList.Add(key + "=" + System.Web.HttpUtility.UrlEncode(postFieldNameValue(key)))
			Next

			Return String.Join("&", arrList.ToArray)
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' PINCHOS wins if both licenses are present. TABLENOTE parks the receipt before creating bongs
	''' for CashID. NewReceipt(True) then runs whatever the license, so the form always moves on to
	''' a fresh receipt unless an exception occurs first.
	''' </summary>
	Private Sub SaveAndPrintBongForTablenoteAndPinchos()

		Try
			If LicenseInfo.IsAppPresent("PINCHOS") Then
				PinchosCreateBongsFromCashRows(CashID)
			ElseIf LicenseInfo.IsAppPresent("TABLENOTE") Then

				ParkReceipt(False)
				BongsCreate(CashID, "", "")

			End If
			NewReceipt(True)

		Catch ex As Exception
			ErrorHandler(ex, "SaveAndPrintBong")
			Exit Sub
		End Try

	End Sub

	''' <summary>
	''' Ready and Print are disabled first and re-enabled only when a row is selected. HotFoodBong
	''' is enabled either way. With no row, the preview receipt and bong image are reset so no stale
	''' ticket stays visible.
	''' </summary>
	Private Sub myBongTabUserControl_SelectionChanged(ByRef row As DataRow, ByVal rowCount As Integer, ByRef grid As Infragistics.Win.UltraWinGrid.UltraGrid) Handles myBongTabUserControl.SelectionChanged
		Try
			SetStatusText(Nothing)
			UltraToolbarsManager1.Tools("Bong.Ready").SharedProps.Enabled = False
			UltraToolbarsManager1.Tools("Bong.Print").SharedProps.Enabled = False
			UltraToolbarsManager1.Tools("Bong.HotFoodBong").SharedProps.Enabled = True
			If row Is Nothing Then
				myReceipt = New BelvoDex.Pos.StarReceiptDocument(ReceiptPictureBox, "Bong")
				myBongTabUserControl.BongPictureBox.Image = Nothing
				UltraToolbarsManager1.Tools("Bong.Ready").SharedProps.Enabled = False
				UltraToolbarsManager1.Tools("Bong.Print").SharedProps.Enabled = False
			Else
				UltraToolbarsManager1.Tools("Bong.Ready").SharedProps.Enabled = True
				UltraToolbarsManager1.Tools("Bong.Print").SharedProps.Enabled = True
			End If

			myResultStatusPanel1.Text = String.Format("Antal: {0}", rowCount)

		Catch ex As Exception
			ErrorHandler(ex, "BongFilterGrid.SelectionChanged")
			Exit Sub
		End Try
	End Sub

	''' <summary>
	''' Creates the refresh timer only once, so repeated StartBongReadyTimer events don't stack
	''' timers. The first tick comes after 1 second, then every 30 seconds. The AutoResetEvent is
	''' passed as state but the callback ignores it.
	''' </summary>
	Private Sub myBongTabUserControl_StartBongStatusTimer() Handles myBongTabUserControl.StartBongReadyTimer
		Try
			If myBongRefreshTimer Is Nothing Then
				Dim autoEvent As New AutoResetEvent(False)
				myBongRefreshTimer = New Threading.Timer(Sub(state) BongRefeshTimerInterval(), autoEvent, 1000, 30000)
			End If

		Catch ex As Exception
			ErrorHandler(ex, "myBongTabUserControl.StartBongReadyTimer")
			Exit Sub
		End Try
	End Sub

	''' <summary>
	''' Runs on a thread-pool thread. The timer is paused first so a slow refresh can't overlap the
	''' next tick. The grid refresh is marshalled to the UI thread with Invoke because the control
	''' may only be touched there. The Finally block re-arms the timer for 30 seconds even after an
	''' exception, because Exit Sub inside Catch still runs Finally.
	''' </summary>
	Private Sub BongRefeshTimerInterval()
		Try
			If Not myBongRefreshTimer Is Nothing Then
				myBongRefreshTimer.Change(Timeout.Infinite, Timeout.Infinite)
			End If
			Invoke(Sub()
					   myBongTabUserControl.TimerRefreshGrid()
				   End Sub)

		Catch ex As Exception
			ErrorHandler(ex, "BongReadyTimer")
			Exit Sub
		Finally
			If Not myBongRefreshTimer Is Nothing Then
				myBongRefreshTimer.Change(30000, 30000)
			End If
		End Try
	End Sub

	''' <summary>
	''' Keeps the bong tab's printer name in step with the receipt printer picked on the form.
	''' </summary>
	Private Sub ReceiptPrinterComboBox_TextChanged(sender As Object, e As EventArgs) Handles ReceiptPrinterComboBox.TextChanged
		If Not myBongTabUserControl Is Nothing Then
			myBongTabUserControl.ReceipPrinterName = ReceiptPrinterComboBox.Text
		End If
	End Sub

	Private Sub FileUltraTabControl_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles FileUltraTabControl.SelectedTabChanged

	End Sub

	''' <summary>
	''' Does nothing without a SAMPORT license. Enabling creates the terminal only when none exists,
	''' so a second activation doesn't reconnect. LogMode becomes 1 when the registry Destination is
	''' 0 and 3 otherwise.
	''' </summary>
	Private Sub mySettingsSamportUserControl_Activate(enabled As Boolean) Handles mySettingsSamportUserControl.Activate
		WriteConsole("")
		Try
			If Not LicenseInfo.IsAppPresent("SAMPORT") Then Exit Sub

			If enabled Then
				DebugLogg("Activate Bambora terminal")
				If BamboraTerminal Is Nothing Then
					DebugLogg("Bambora terminal is nothing, continue to connect")
					BamboraTerminal = New BelvoDex.Bambora.Core() With {
						.LogPath = CType(GetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex"), String),
						.LogMode = CType(IIf(GetRegistryValue("Destination", MyDocumentsLoggPath, "Log", "BelvoDex") = 0, 1, 3), Integer)
					}
					BamboraConnectToTerminal()
				End If
			Else
				If Not BamboraTerminal Is Nothing Then
					DebugLogg("Bambora disconnect terminal")
					' Errors from Disconnect are ignored so the reference is still cleared and the
					' labels still show the disconnected state.
					Try
						BamboraTerminal.Disconnect()
					Catch ex As Exception
					End Try
					BamboraTerminal = Nothing
					XentaUserControl.StatusLabel.Text = "Frånkopplad"
					mySettingsSamportUserControl.TerminalStatusLabel.Text = XentaUserControl.StatusLabel.Text
				End If
			End If
		Catch ex As Exception
			ErrorHandler(ex, "mySettingsSamportUserControl.Activate")
			Exit Sub
		End Try

	End Sub

	''' <summary>
	''' Works only when exactly one CashTable row matches cashID and at least one of its rows has
	''' BongStatus 1. The pending rows are ordered by BongPrinterWord so rows for the same printer
	''' are adjacent and can share one bong. Returns no value on any path, so callers get False.
	''' </summary>
	Private Function BongsCreate(cashID As Long, Optional deviceToken As String = "", Optional category As String = "") As Boolean
		Try
			StatusbarDataPanel(True)

			Dim mySqlData As New SQLData(ConnectionString)

			Dim myCashTable As New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("ID={0}", cashID), "", False)
			Dim myCashRowsTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0} AND BongStatus=1", cashID), "BongPrinterWord", False)
			If myCashTable.Rows.Count = 1 And myCashRowsTable.Rows.Count > 0 Then
				Dim MyTableNumber As Decimal = myCashTable.Rows(0).Item("TableNumber")

				Try

					' With no token passed in, the newest VientoOrderTable order (highest ID) for
					' the same table number and code supplies one. Any failure in this lookup is
					' swallowed and leaves the token empty.
					If deviceToken.Length = 0 Then
						Dim myVientoOrderTable = New SqlTable(ConnectionString, "VientoOrderTable", True, "*", String.Format("TableNumber={0} AND TableCode={1}", Convert.ToInt32(MyTableNumber), myCashTable.Rows(0).Item("TableCode")), "ID DESC", False)
						If myVientoOrderTable.Rows.Count > 0 Then
							If Not myVientoOrderTable.Rows(0).Item("DeviceToken") Is DBNull.Value Then
								If myVientoOrderTable.Rows(0).Item("DeviceToken").ToString.Length > 0 Then
									deviceToken = myVientoOrderTable.Rows(0).Item("DeviceToken")
								End If
							End If
						End If
					End If

				Catch ex As Exception

				End Try

				Dim myBongTable As New SqlTable(ConnectionString, "BongTable", True, "*", "", "", True)
				Dim myBongRowsTable As New SqlTable(ConnectionString, "BongRowsTable", True, "*", "", "", True)

				Dim LastBongPrinterWord As String = ReceiptPrinterComboBox.Text


				For Each MyCashRow As DataRow In myCashRowsTable.Rows
					' Opens a new bong when the printer word changes or when no bong has been
					' saved yet (ID < 0). Example: pending rows with words Bar, Bar, Kitchen give
					' two bongs, the first holding two rows. The initial comparison value is the
					' receipt printer text, not a cash row value.
					If MyCashRow.Item("BongPrinterWord") <> LastBongPrinterWord Or myBongTable.ID < 0 Then
						LastBongPrinterWord = MyCashRow.Item("BongPrinterWord")
						Dim MyBongRow As DataRow = myBongTable.NewRow
						MyBongRow.Item("CashID") = cashID
						MyBongRow.Item("PrinterWord") = LastBongPrinterWord.Trim
						MyBongRow.Item("Status") = BongTabUserControl.Status.Created
						' A non-empty device token marks the bong as created by "Mobile App";
						' otherwise the logged-in user's name is used.
						MyBongRow.Item("CreatedBy") = IIf(deviceToken.Length > 0, "Mobile App", myUserRow.Item("Name"))
						MyBongRow.Item("CreatedDateTime") = DateTime.Now
						MyBongRow.Item("TableNumber") = MyTableNumber
						MyBongRow.Item("TableState") = myCashTable.Rows(0).Item("TableState")
						MyBongRow.Item("DeviceToken") = deviceToken
						MyBongRow.Item("Category") = category

						myBongTable.Rows.Add(MyBongRow)
						' Saved at once because the following rows take myBongTable.ID as their
						' BongID. Without this save they would point at no saved bong.
						myBongTable.Save(True)
					End If

					Dim MyBongRowsRow As DataRow = myBongRowsTable.NewRow
					MyBongRowsRow.Item("BongID") = myBongTable.ID
					MyBongRowsRow.Item("CashID") = cashID
					MyBongRowsRow.Item("ArticleID") = MyCashRow.Item("ArticleID")
					MyBongRowsRow.Item("Description") = MyCashRow.Item("Description")
					MyBongRowsRow.Item("Quantity") = MyCashRow.Item("Quantity")
					MyBongRowsRow.Item("RowID") = MyCashRow.Item("ID")
					MyBongRowsRow.Item("Advertisement") = mySqlData.RunQuery(String.Format("SELECT Advertisement FROM ArticlesTable WHERE ID={0}", MyCashRow.Item("ArticleID")), True, True, 0)
					MyBongRowsRow.Item("TableNumber") = MyTableNumber
					MyBongRowsRow.Item("Status") = 1 'Skapad

					myBongRowsTable.Rows.Add(MyBongRowsRow)

					' Marks the cash row as sent to a bong (2) so a later call won't pick it up
					' again. The description is cut at the first CRLF, so only its first line is
					' kept.
					MyCashRow.BeginEdit()
					MyCashRow.Item("BongStatus") = 2 'Bongad
					If MyCashRow.Item("Description").ToString.Contains(vbCrLf) Then MyCashRow.Item("Description") = MyCashRow.Item("Description").ToString.Substring(0, MyCashRow.Item("Description").ToString.IndexOf(vbCrLf))
					MyCashRow.EndEdit()
				Next

				myBongRowsTable.Save(True)
				myCashRowsTable.Save(True)

				'Hämta och skriv ut bongarna 
				myBongTable = New SqlTable(ConnectionString, "BongTable", True, "*", "Status=" & 1, "", False)
				' Prints every bong with Status 1, not only those just created for this cashID,
				' and marks each Printed. All changes are saved once after the loop.
				For Each MyBongRow As DataRow In myBongTable.Rows
					BongPrint(MyBongRow.Item("ID"), MyBongRow.Item("TableNumber"), MyBongRow.Item("TableState"), MyBongRow.Item("CreatedDateTime"), MyBongRow.Item("PrinterWord"), True, Nothing, ReceiptPrinterComboBox.Text)
					MyBongRow.BeginEdit()
					MyBongRow.Item("Status") = BongTabUserControl.Status.Printed
					MyBongRow.EndEdit()
				Next
				myBongTable.Save(True)

				' Refreshes the grid on the active row's ID so the user's selection survives, or
				' with 0 when no row is active.
				Dim myUltraGridRow = myBongTabUserControl.BongFilterGrid.Grid.ActiveRow
				If Not myUltraGridRow Is Nothing Then
					myUltraGridRow.Selected = True
					myBongTabUserControl.RefreshGrid(myUltraGridRow.Cells("ID").Value)
				Else
					myBongTabUserControl.RefreshGrid(0)
				End If


			End If

		Catch ex As Exception
			ErrorHandler(ex, "BongsCreate")
			Exit Function
		Finally
			StatusbarDataPanel(False)
		End Try
	End Function

#Region "BAMBORA"

	''' <summary>
	''' Prints the customer receipt text of a declined purchase. The named printer and paper height
	''' are applied only when receipt printing is checked and the combo index is above 0. Otherwise
	''' the document's default printer settings stay in place.
	''' </summary>
	Private Sub BamboraPrintCreditCardDeclined(e As Bambora.Core.AuthorizeFailureEventArgs)
		Try

			Dim MyReceiptPrintDocument As New BelvoDex.Pos.StarReceiptDocument(ReceiptPictureBox, "Kvitto")
			With MyReceiptPrintDocument
				If ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
					.PrintDocument.Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
					.PageHeight = .PrintDocument.Document.DefaultPageSettings.PaperSize.Height
					.PrintDocument.PageHeight = .PrintDocument.Document.DefaultPageSettings.PaperSize.Height
				End If

				.FontName = "Arial"
				.FontSize = 8

				.PosTop += .SpaceBetweenRows
				Dim ReceiptText As String = e.PurchaseTransaction.ReceiptCustomer
				' Strips terminal escape sequences. Several are first mapped to a double quote,
				' and all quotes are then removed. ESC S and ESC R are replaced with themselves,
				' so they survive to the row loop, where they choose the large-bold and bold
				' styles.
				ReceiptText = ReceiptText.Replace(Chr(27) & "!", "")
				ReceiptText = ReceiptText.Replace(Chr(27) & "P", "")
				ReceiptText = ReceiptText.Replace(Chr(27) & "&", "")
				ReceiptText = ReceiptText.Replace(Chr(27) & "q*", "")
				ReceiptText = ReceiptText.Replace(Chr(27) & "BAM", Chr(34))
				ReceiptText = ReceiptText.Replace(Chr(27) & "S", Chr(27) & "S")
				ReceiptText = ReceiptText.Replace(Chr(27) & "@", Chr(34))
				ReceiptText = ReceiptText.Replace(Chr(27) & "A", Chr(34))
				ReceiptText = ReceiptText.Replace(Chr(27) & "B", " ")
				ReceiptText = ReceiptText.Replace(Chr(27) & "R", Chr(27) & "R")
				ReceiptText = ReceiptText.Replace(Chr(27) & "'", Chr(34))
				ReceiptText = ReceiptText.Replace(Chr(27) & "$", Chr(34))
				ReceiptText = ReceiptText.Replace(Chr(34), "")
				Dim ReceiptTextRows As String() = ReceiptText.Split(vbLf)
				For Each MyRowText As String In ReceiptTextRows
					' An ESC S row is drawn at 14pt bold, and PosTop advances twice so the larger
					' text gets two row heights before the size goes back to 8.
					If MyRowText.Contains(Chr(27) & "S") Then
						.FontSize = 14
						.DrawText(MyRowText.Replace(Chr(27) & "S", "").TrimStart(), 0, .PosTop, FontStyle.Bold, , True, , "Black")
						.FontSize = 8
						.PosTop += .SpaceBetweenRows
					ElseIf MyRowText.Contains(Chr(27) & "R") Then
						.DrawText(MyRowText.Replace(Chr(27) & "R", "").TrimStart(), 0, .PosTop, FontStyle.Bold, , , , "Black")
					Else
						.DrawText(MyRowText.TrimStart(), 0, .PosTop, FontStyle.Regular, , , , "Black")
					End If
					.PosTop += .SpaceBetweenRows
				Next
				.DrawText(" ", 0, .PosTop, FontStyle.Regular, , , , "Black")
				.PosTop += .SpaceBetweenRows
				.FontSize = 7
				.DrawText(Translate("Print_WeUseBelvoDex"), 0, MyReceiptPrintDocument.PosTop, FontStyle.Regular, , , , "Black")

				.PrintDocument.Print()

			End With

		Catch ex As Exception
			ErrorHandler(ex, "PrintCreditCardDeclined")
		End Try
	End Sub


	''' <summary>
	''' Each call counts as one attempt in BamoraConnectAttempts, which the failure handler uses to
	''' limit retries. A serial connection needs both the ByCOM registry flag and a non-zero COM
	''' value, and the port number comes from the numComPort control. Otherwise TCP port 1337 is
	''' used, and only if an IP address is entered.
	''' </summary>
	Private Sub BamboraConnectToTerminal()

		Try
			DebugLogg("ConnectToTerminal")
			If Not BamboraTerminal Is Nothing Then
				DebugLogg("ConnectToTerminal isnot nothing, connect...")
				BamoraConnectAttempts += 1

				Dim MyTerminalIpNumber As String = mySettingsSamportUserControl.TerminalIpNumberUltraMaskedEdit.Value.ToString
				Dim MyComPort As Integer = Core.GetRegistryValue("COM", 1, "Bambora", "BelvoDex")

				If GetRegistryValue("ByCOM", 0, "Bambora", "BelvoDex") And GetRegistryValue("COM", 0, "Bambora", "BelvoDex") <> 0 Then
					DebugLogg(String.Format("Ansluter till terminal på kommunikationsport {0}", mySettingsSamportUserControl.numComPort.Value))
					BamboraTerminal.Connect(mySettingsSamportUserControl.numComPort.Value)
				Else

					If Not String.IsNullOrEmpty(mySettingsSamportUserControl.TerminalIpNumberUltraMaskedEdit.Value) Then
						DebugLogg(String.Format("Ansluter till terminal på {0} och port 1337", mySettingsSamportUserControl.TerminalIpNumberUltraMaskedEdit.Value))
						BamboraTerminal.Connect(mySettingsSamportUserControl.TerminalIpNumberUltraMaskedEdit.Value, 1337)
					End If
				End If

			Else
				DebugLogg("ConnectToTerminal is nothing in ConnectToTerminal")
			End If
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try

	End Sub


	''' <summary>
	''' Resetting the counter gives the next failure a fresh set of automatic retries.
	''' </summary>
	Private Sub BamboraTerminalConnectionSuccess(sender As Object, e As Bambora.Core.ConnectionSuccessEventArgs) Handles BamboraTerminal.ConnectionSuccess
		Try
			BamoraConnectAttempts = 0
			XentaUserControl.StatusLabel.Text = "Ansluten till terminal"
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Retries while fewer than 3 attempts are counted. Trace: the first connect makes the count 1,
	''' two automatic retries raise it to 2 and 3, and the third failure (3 &lt; 3 is false) asks
	''' the user. Answering Yes resets the count and starts again. Answering No unchecks Activate
	''' only when the ribbon's FileTab is selected.
	''' </summary>
	Private Sub BamboraTerminalConnectionFailure(sender As Object, e As Bambora.Core.ConnectionFailureEventArgs) Handles BamboraTerminal.ConnectionFailure
		Try
			XentaUserControl.StatusLabel.Text = "Fel vid anslutning"
			If BamoraConnectAttempts < 3 Then
				BamboraConnectToTerminal()
			Else

				If vbYes = MsgBox("Kunde inte ansluta till kortterminal. Försök igen?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Anslut till Samport kortterminal") Then
					BamoraConnectAttempts = 0
					BamboraConnectToTerminal()
				Else
					If UltraToolbarsManager1.Ribbon.SelectedTab.Key = "FileTab" Then
						mySettingsSamportUserControl.ActivateCheckBox.Checked = False
					End If
				End If
			End If
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Settlement failure is shown as a critical message telling the user to settle directly on the
	''' terminal.
	''' </summary>
	Private Sub BamboraTerminalSettlementFailed(sender As Object, e As Bambora.Core.SettlementFailureEventArgs) Handles BamboraTerminal.SettlementFailed
		Try
			MsgBox("Dagsavslut mot kortterminalen misslyckades. Logga på manuallt i kortterminalen och gör ett dagsavslut direkt i terminalen.", MsgBoxStyle.Critical, "Dagsavslut i kortterminal")
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try

	End Sub

	''' <summary>
	''' BamboraSettle, BamboraInitilize and BamboraSoftware pass straight through to the terminal.
	''' Any exception, including the NullReferenceException raised when BamboraTerminal is Nothing,
	''' goes to ErrorHandler instead of the caller.
	''' </summary>
	Private Sub BamboraSettle()
		Try
			BamboraTerminal.SettleTransactions()
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

	Private Sub BamboraInitilize()
		Try
			BamboraTerminal.InitializeParameters()
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub


	Private Sub BamboraSoftware()
		Try
			BamboraTerminal.SoftwareUpdate()
		Catch ex As Exception
			ErrorHandler(ex, "")
		End Try
	End Sub

#End Region

End Class
