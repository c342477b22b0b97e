' Wraps calls to the Visma.net Financials REST API, with nested classes that mirror the JSON sent
' and received. Every request reads the base URL, bearer token and company id from Auth, sends the
' same four headers, and reports what it does through the DebugLogg and JsonLogg events. The Get
' methods download a response, decode it as UTF-8, log the raw JSON and deserialize it with
' JavaScriptSerializer. PostJsonData sends JSON that the caller has already built, typically from
' the Update classes below, and returns the status code. HTTP errors from any call are rethrown as
' a plain Exception whose message is "status - description".
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web.Script.Serialization

Public Class Api

    ''' <summary>
    ''' Raised with progress text: an empty string as a separator, then the method name, then the
    ''' request URL.
    ''' </summary>
    Public Event DebugLogg(ByVal text As Object)
    ''' <summary>
    ''' Raised with a raw JSON payload and a label naming its source; responses from PostJsonData
    ''' carry " - Response" on the label.
    ''' </summary>
    Public Event JsonLogg(ByVal text As Object, ByVal [function] As Object)

#Region "Giennomgått"

#Region "Post"

    ''' <summary>
    ''' Sends json as the body of a POST to the endpoint postToFunction under Auth.BaseUrl. The
    ''' caller serializes the body, and the result is the response status code as text. Failing
    ''' calls throw rather than return.
    ''' </summary>
    Public Function PostJsonData(json As String, postToFunction As String) As String
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("PostJsonData - " & postToFunction)
            RaiseEvent JsonLogg(json, postToFunction)
            Dim URL As String = ""
            ' Builds BaseUrl + postToFunction + "?dummy=" + 11 random characters, so Auth.BaseUrl
            ' must end with a path separator. If postToFunction already has a query string, the
            ' URL would get a second "?".
            URL = String.Format("{0}{1}?dummy={2}", Auth.BaseUrl, postToFunction, dummy)
            RaiseEvent DebugLogg(URL)

            Dim request As HttpWebRequest = WebRequest.Create(URL)
            ' 15000 ms, that is 15 seconds, for opening the request stream and for waiting on the
            ' response.
            request.Timeout = 15000

            request.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            ' The headers are set on a fresh request each time, so Add never meets a header that
            ' is already present.
            request.Headers.Add("ipp-company-id", Auth.CompanyId)
            request.Headers.Add("ipp-application-type", "Visma.net Financials")
            request.ContentType = "application/json"
            request.Accept = "application/json"
            request.Method = "POST"

            ' ContentLength must be the byte count, not the character count. For example,
            ' {"a":"ø"} has 9 characters but 10 UTF-8 bytes.
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(json)
            request.ContentLength = byteArray.Length
            'Skriver til request
            Dim stream As Stream = request.GetRequestStream()
            stream.Write(byteArray, 0, byteArray.Length)
            ' The body has to be fully written and the stream closed before GetResponse sends the
            ' request.
            stream.Close()
            'Henter response
            Dim res As HttpWebResponse = request.GetResponse()

            request.Abort()
            ' The JSON log gets only the status line; the response body is never read.
            RaiseEvent JsonLogg(res.StatusCode & " - " & res.StatusDescription, postToFunction & " - Response")

            ' GetResponse raises a WebException for error statuses such as 400 or 500, so this
            ' line is reached for responses that are not errors.
            Return res.StatusCode
        Catch ex As WebException
            ' When the server answered, its status and description become the message, for example
            ' "400 - Bad Request", and the response is closed first. Without a response, as on a
            ' timeout or a DNS failure, only the WebException message is kept.
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns 11 characters, because the loop runs from 0 to 10 inclusive. Each one is drawn from
    ''' the 62 letters and digits below, which gives every POST URL a different query value.
    ''' </summary>
    Private Function dummy() As String
        Try
            Dim output As String = ""
            Dim chars As String = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            Dim random = New Random()


            For i As Integer = 0 To (10)
                ' Random.Next has an exclusive upper bound, so the index runs from 0 to 61 and
                ' always falls inside chars.
                output = output & chars.Substring(random.Next(0, chars.Length), 1)
            Next
            Return output
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Get"
    ''' <summary>
    ''' Reads the full account list. Each GET method follows the same steps: a new WebClient with
    ''' the auth headers, DownloadData, UTF-8 decoding, a JsonLogg of the raw text, then
    ''' deserialization.
    ''' </summary>
    Public Function GetAccounts() As List(Of Account)
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("GetAccounts")
            RaiseEvent DebugLogg(String.Format("{0}account", Auth.BaseUrl))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            ' DownloadData throws a WebException for error statuses, which the catch below turns
            ' into the "status - description" message.
            Dim buffer As Byte() = client.DownloadData(String.Format("{0}account", Auth.BaseUrl))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetAccounts")

            Dim serializer As New JavaScriptSerializer
            ' Raises the serializer's default length limit so that large responses can be
            ' deserialized.
            serializer.MaxJsonLength = Integer.MaxValue - 3

            ' JSON keys are matched to the Account property names. Keys with no matching property
            ' are ignored, and properties with no matching key keep their defaults.
            Return serializer.Deserialize(Of List(Of Account))(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the full customer list into Customer objects, including the nested main address and
    ''' main contact.
    ''' </summary>
    Public Function GetCustomers() As List(Of Customer)
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("GetCustomers")
            RaiseEvent DebugLogg(String.Format("{0}customer", Auth.BaseUrl))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            Dim buffer As Byte() = client.DownloadData(String.Format("{0}customer", Auth.BaseUrl))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetCustomers")

            Dim serializer As New JavaScriptSerializer
            serializer.MaxJsonLength = Integer.MaxValue - 3

            Return serializer.Deserialize(Of List(Of Customer))(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' With no argument, this requests "inventory/" and expects a JSON array of items. With an
    ''' inventory number, it requests that single item and still returns it as a one-element list.
    ''' </summary>
    Public Function GetItems(Optional ByVal inventoryNumber As String = "") As List(Of Inventory)
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("GetItems")
            RaiseEvent DebugLogg(String.Format("{0}inventory", Auth.BaseUrl))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            ' An empty inventoryNumber leaves a trailing slash on the URL, which is the list
            ' request described above.
            Dim buffer As Byte() = client.DownloadData(String.Format("{0}inventory/{1}", Auth.BaseUrl, inventoryNumber))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetItems")

            Dim serializer As New JavaScriptSerializer
            serializer.MaxJsonLength = Integer.MaxValue - 3

            'Hvis vi henter en vare vil det ikke være en liste i JSON-en
            If inventoryNumber.Length > 0 Then
                ' A single item comes back as an object, so wrapping it in brackets lets the same
                ' List(Of Inventory) deserialization serve both cases. For example,
                ' {"inventoryNumber":"A1"} becomes [{"inventoryNumber":"A1"}], a list of one.
                ' JsonLogg has already logged the text before it was wrapped.
                json = "[" & json & "]"
            End If

            Return serializer.Deserialize(Of List(Of Inventory))(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A narrow view of an inventory item, keeping only its number and its sales account. The
    ''' nested members are created up front so that code reading accountInformation.salesAccount
    ''' never meets Nothing, even when the JSON leaves them out.
    ''' </summary>
    Public Class InventoryWithAccountInformation
        Public Property inventoryNumber As String = ""
        Public Property accountInformation As New AccountInformation
    End Class

    Public Class AccountInformation
        Public Property salesAccount As New salesAccount
    End Class

    Public Class salesAccount
        Property type As String = ""
        Property number As String = ""
        Property description As String = ""
    End Class

    ''' <summary>
    ''' Fetches the same inventory/{number} resource as GetItems, but deserializes it into the
    ''' narrow InventoryWithAccountInformation shape, so all the other item fields are dropped.
    ''' </summary>
    Public Function GetItemWithAccountInformation(ByVal inventoryNumber As String) As InventoryWithAccountInformation
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg(String.Format("GetItem {0}", inventoryNumber))
            RaiseEvent DebugLogg(String.Format("{0}inventory/{1}", Auth.BaseUrl, inventoryNumber))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            Dim buffer As Byte() = client.DownloadData(String.Format("{0}inventory/{1}", Auth.BaseUrl, inventoryNumber))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetItem")
            Dim serializer As New JavaScriptSerializer
            serializer.MaxJsonLength = Integer.MaxValue - 3

            Return serializer.Deserialize(Of InventoryWithAccountInformation)(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the VAT codes with their GL accounts and their rate schedules.
    ''' </summary>
    Public Function GetVatInfo() As List(Of VatInformation)
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("GetVatInfo")
            RaiseEvent DebugLogg(String.Format("{0}vat", Auth.BaseUrl))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            Dim buffer As Byte() = client.DownloadData(String.Format("{0}vat", Auth.BaseUrl))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetVatInfo")

            Dim serializer As New JavaScriptSerializer
            serializer.MaxJsonLength = Integer.MaxValue - 3

            Return serializer.Deserialize(Of List(Of VatInformation))(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches one sales order by number as a single JSON object, not a list, and deserializes it
    ''' into SalesOrderFetch.
    ''' </summary>
    Public Function GetSalesOrder(ByVal orderNo As String) As SalesOrderFetch
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("GetSalesOrder")
            RaiseEvent DebugLogg(String.Format("{0}salesorder/{1}", Auth.BaseUrl, orderNo))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            Dim buffer As Byte() = client.DownloadData(String.Format("{0}salesorder/{1}", Auth.BaseUrl, orderNo))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetSalesOrder")

            Dim serializer As New JavaScriptSerializer
            serializer.MaxJsonLength = Integer.MaxValue - 3

            Return serializer.Deserialize(Of SalesOrderFetch)(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches one subaccount by number. Its segment list has the same two members, segmentId and
    ''' segmentValue, that SegmentUpdateDto carries on journal lines.
    ''' </summary>
    Public Function GetSubAccount(ByVal number As String) As subAccount
        Try
            RaiseEvent DebugLogg("")
            RaiseEvent DebugLogg("GetSubAccount")
            RaiseEvent DebugLogg(String.Format("{0}subaccount/{1}", Auth.BaseUrl, number))

            Dim client As New System.Net.WebClient()

            client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", Auth.AccessToken)
            client.Headers.Add("ipp-company-id", Auth.CompanyId)
            client.Headers.Add("ipp-application-type", "Visma.net Financials")
            client.Headers.Add("Accept", "application/json")

            Dim buffer As Byte() = client.DownloadData(String.Format("{0}subaccount/{1}", Auth.BaseUrl, number))
            Dim json As String = System.Text.Encoding.UTF8.GetString(buffer)

            RaiseEvent JsonLogg(json, "GetSubAccount")

            Dim serializer As New JavaScriptSerializer
            serializer.MaxJsonLength = Integer.MaxValue - 3

            Return serializer.Deserialize(Of subAccount)(json)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Dim webResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim message As String = webResponse.StatusCode & " - " & webResponse.StatusDescription
                webResponse.Close()
                Throw New Exception(message)
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Class subAccount
        Public Property subaccountNumber As String = ""
        Public Property subaccountId As Integer = 0
        ''' <summary>
        ''' Has no initializer, so it stays Nothing when the JSON lacks a segments key.
        ''' </summary>
        Public Property segments As List(Of subaccountSegments)
    End Class

    Public Class subaccountSegments
        Public Property segmentId As Integer = 0
        Public Property segmentValue As String = ""
    End Class

#End Region

#End Region

    ''' <summary>
    ''' Deserialization target for GetAccounts. Properties without initializers keep their language
    ''' defaults (Nothing, 0 or False) when a key is absent.
    ''' </summary>
    Public Class Account
        Public Property accountID As Integer
        Public Property accountCD As String
        Public Property accountClass As String
        Public Property type As String
        Public Property active As Boolean
        Public Property description As String
        Public Property useDefaultSub As Boolean
        Public Property postOption As String
        Public Property currency As String
        Public Property taxCategory As String
        Public Property cashAccount As Boolean
        Public Property publicCode1 As Integer
        Public Property externalCode1 As String
        Public Property externalCode2 As String
        Public Property analysisCode As String
        Public Property lastModifiedDateTime As String
    End Class

    ''' <summary>
    ''' Deserialization target for GetCustomers. The nested address and contact objects are created
    ''' up front so they are never Nothing after construction.
    ''' </summary>
    Public Class Customer
        Public Property internalId As Integer
        Public Property number As String = ""
        Public Property name As String = ""
        Public Property status As String
        Public Property mainAddress As New Address
        Public Property mainContact As New ContactInfo
        Public Property vatRegistrationId As String
        Public Property corporateId As String
        Public Property lastModifiedDateTime As String
        Public Property createdDateTime As String
    End Class

    Public Class Address

        Public Property addressLine1 As String = ""
        Public Property addressLine2 As String = ""
        Public Property postalCode As String = ""
        Public Property city As String = ""

    End Class

    Public Class ContactInfo

        ''' <summary>
        ''' Assigning Nothing to an Integer gives 0, so contactId starts at 0.
        ''' </summary>
        Public Property contactId As Integer = Nothing
        Public Property name As String = ""
        Public Property attention As String = ""
        Public Property email As String = ""
        Public Property web As String = ""
        Public Property phone1 As String = ""
        Public Property phone2 As String = ""
        Public Property fax As String = ""

    End Class

    Public Class ParentRecord
        Public Property number As String
        Public Property name As String
    End Class

    Public Class Country
        Public Property name As String = ""
    End Class

    ''' <summary>
    ''' Deserialization target for GetItems. With "= Nothing", the two Double prices default to 0.
    ''' crossReferences has no initializer and stays Nothing when absent, while warehouseDetails
    ''' starts as an empty list.
    ''' </summary>
    Public Class Inventory
        Public Property inventoryNumber As String = ""
        Public Property status As String = ""
        Public Property type As String = ""
        Public Property description As String = ""
        Public Property itemClass As New ItemClass
        Public Property vatCode As New VatCode
        Public Property defaultPrice As Double = Nothing
        Public Property currentCost As Double = Nothing
        Public Property salesUnit As String = ""
        Public Property crossReferences As List(Of InventoryCrossReference)
        Public Property warehouseDetails As New List(Of WarehouseDetail)
    End Class

    Public Class ItemClass
        Public Property id As String = ""
        Public Property description As String = ""
    End Class

    Public Class VatCode
        Public Property id As String = ""
        Public Property description As String = ""
    End Class

    Public Class InventoryCrossReference
        Public Property alternateType As String = ""
        Public Property alternateID As String
    End Class

    Public Class WarehouseDetail
        ''' <summary>
        ''' Defaults to True, so a warehouse entry whose JSON omits isDefault is treated as the
        ''' default one.
        ''' </summary>
        Public Property isDefault As Boolean = True
        Public Property warehouse As String = ""
        Public Property available As Double = Nothing
    End Class

    ''' <summary>
    ''' Deserialization target for GetVatInfo; each entry can carry several dated rate schedules.
    ''' </summary>
    Public Class VatInformation
        Public Property vatId As String = ""
        Public Property description As String
        Public Property type As String = ""
        Public Property glAccounts As New VatGlAccounts
        Public Property schedules As New List(Of VatInformationSchedule)
    End Class

    Public Class VatInformationSchedule
        Public Property startDate As String
        Public Property vatRate As Double
        Public Property reportingGroup As String
    End Class

    ''' <summary>
    ''' vatPayableAccount is not created up front, so it is Nothing when the JSON leaves it out.
    ''' </summary>
    Public Class VatGlAccounts
        Public Property vatPayableAccount As AccountNumberDto
    End Class

    Public Class AccountNumberDto
        Public Property type As String = ""
        Public Property number As String = ""
        Public Property description As String = ""
    End Class

    ''' <summary>
    ''' Body shape for a customer invoice POST; the caller serializes it and passes the text to
    ''' PostJsonData. Each scalar field is wrapped in a DtoValue object, and a wrapper left unset
    ''' serializes as null.
    ''' </summary>
    Public Class CustomerInvoice
        Public Property externalReference As DtoValueString
        Public Property invoiceLines As New List(Of CustomerInvoiceLines)
        Public Property customerNumber As DtoValueString
        Public Property documentDate As DtoValueString
        Public Property postPeriod As DtoValueString
        Public Property financialPeriod As DtoValueString
        Public Property invoiceText As DtoValueString
    End Class


#Region "Generelle typer"
    ''' <summary>
    ''' Wraps one field as {"Value": ...}, the per-field object shape the Update classes use in
    ''' their JSON.
    ''' </summary>
    Public Class DtoValueString
        Public Property Value As String = ""
    End Class

    Public Class DtoValueInt
        ''' <summary>
        ''' With "= Nothing", the value types here start at 0, False and 0D respectively.
        ''' </summary>
        Public Property Value As Integer = Nothing
    End Class

    Public Class DtoValueBoolean
        Public Property Value As Boolean = Nothing
    End Class
    Public Class DtoValueDecimal
        Public Property Value As Decimal = Nothing
    End Class

#End Region

#Region "CustomerInvoice"

    Public Class CustomerInvoiceLines
        ''' <summary>
        ''' Each line carries an operation string, which is "Insert" unless the caller sets it to
        ''' something else.
        ''' </summary>
        Public Property operation As String = "Insert"
        Public Property inventoryNumber As DtoValueString
        Public Property lineNumber As DtoValueInt
        Public Property description As DtoValueString
        Public Property quantity As DtoValueDecimal

        Public Property unitPriceInCurrency As DtoValueDecimal

        Public Property discountPercent As DtoValueDecimal
    End Class

#End Region

#Region "JournalTransaction"

    ''' <summary>
    ''' Body shape for a journal transaction POST. Its lines start as an empty list for the caller
    ''' to fill.
    ''' </summary>
    Public Class JournalTransactionUpdate
        Public Property transactionDate As DtoValueString
        Public Property postPeriod As DtoValueString
        Public Property financialPeriod As DtoValueString
        Public Property description As DtoValueString
        Public Property createVatTransaction As DtoValueBoolean
        Public Property skipVatAmountValidation As DtoValueBoolean

        Public Property journalTransactionLines As New List(Of JournalTransactionLineUpdate)
    End Class

    Public Class JournalTransactionLineUpdate
        Public Property operation As String = "Insert"
        Public Property lineNumber As DtoValueInt
        Public Property accountNumber As DtoValueString
        ''' <summary>
        ''' A list of segment id and value pairs; it is Nothing unless the caller assigns it.
        ''' </summary>
        Public Property subaccount As List(Of SegmentUpdateDto)
        Public Property transactionDescription As DtoValueString
        ''' <summary>
        ''' Both amount wrappers are created up front with Value 0. A line that sets only the debit
        ''' amount therefore still sends a credit amount of 0, rather than null.
        ''' </summary>
        Public Property debitAmountInCurrency As New DtoValueDecimal
        Public Property creditAmountInCurrency As New DtoValueDecimal
    End Class

    Public Class SegmentUpdateDto
        Public Property segmentId As Integer
        Public Property segmentValue As String
    End Class

#End Region

#Region "Inventory Issue"
    ''' <summary>
    ''' Body shape for an inventory issue POST, with its lines held in issueLines.
    ''' </summary>
    Public Class InventoryIssueUpdate
        Public Property issueLines As New List(Of InventoryIssueLineUpdate)
        ''' <summary>
        ''' The brackets are needed because Date is a VB keyword.
        ''' </summary>
        Public Property [date] As DtoValueString
        Public Property externalReference As DtoValueString
        Public Property description As DtoValueString
    End Class

    Public Class InventoryIssueLineUpdate
        Public Property tranType As DtoValueString
        Public Property operation As String = "Insert"
        Public Property lineNumber As DtoValueInt
        Public Property inventoryNumber As DtoValueString
        Public Property quantity As DtoValueDecimal
    End Class

#End Region

#Region "Sales order"
    ''' <summary>
    ''' Body shape for a sales order POST. OrderType defaults to "SO" and Hold to False, so these
    ''' are sent unless the caller overrides them.
    ''' </summary>
    Public Class SalesOrderUpdate
        Public Property OrderType As DtoValueString = New DtoValueString() With {.Value = "SO"}
        Public Property CustomerOrder As DtoValueString = New DtoValueString() With {.Value = ""} 'Denne kan være et ordernummer FRA Visma HOS kunden
        Public Property Hold As DtoValueBoolean = New DtoValueBoolean() With {.Value = False}
        Public Property [Date] As DtoValueString
        Public Property CustomerRefNo As DtoValueString
        Public Property Customer As DtoValueString
        Public Property Description As DtoValueString
        Public Property Lines As New List(Of SalesOrderLineUpdate)

    End Class
    ''' <summary>
    ''' FreeItem and ManualDiscount default to False. The other wrappers serialize as null unless
    ''' the caller sets them.
    ''' </summary>
    Public Class SalesOrderLineUpdate
        Public Property FreeItem As DtoValueBoolean = New DtoValueBoolean() With {.Value = False}
        Public Property Operation As String = "Insert"
        Public Property LineNbr As DtoValueInt
        Public Property InventoryNumber As DtoValueString
        Public Property Quantity As DtoValueDecimal

        Public Property UnitPrice As DtoValueDecimal
        Public Property DiscountPercent As DtoValueDecimal
        Public Property ManualDiscount As DtoValueBoolean = New DtoValueBoolean() With {.Value = False}
        Public Property LineDescription As DtoValueString
    End Class

    ''' <summary>
    ''' Deserialization target for GetSalesOrder, holding only the order number, status, hold flag,
    ''' customer and lines.
    ''' </summary>
    Public Class SalesOrderFetch
        Public Property orderNo As String
        ''' <summary>
        ''' The Api. qualifier names the same nested class that the unqualified name would.
        ''' </summary>
        Public Property Lines As List(Of Api.SalesOrderLineFetch)
        Public Property status As String
        Public Property hold As Boolean
        Public Property customer As SalesOrderCustomer
    End Class

    ''' <summary>
    ''' Unlike the Update classes, fetched lines use plain Decimal values instead of DtoValue
    ''' wrappers.
    ''' </summary>
    Public Class SalesOrderLineFetch
        Public Property Inventory As SalesOrderLineInventory
        Public Property Quantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property DiscountPercent As Decimal
    End Class
    Public Class SalesOrderLineInventory
        Public Property number As String
        Public Property description As String
    End Class

    Public Class SalesOrderCustomer
        Public Property internalId As Integer
        Public Property number As String
        Public Property name As String
    End Class
#End Region

End Class
