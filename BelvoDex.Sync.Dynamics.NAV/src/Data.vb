' Wraps the ERP server's SOAP page and codeunit services in shared functions that read, create,
' update, delete and post customers, items, prices, discounts, sales orders and sales invoices.
' Initilize must run first, because it fills the shared fields that the service methods read:
' connection settings, page size, timeout, retry limits and the debug log. Most service methods
' follow the same path. They build the endpoint from GetUrl, a configurable page name and the
' tenant suffix from GetTenant. They attach a NetworkCredential from the shared domain, user name
' and password. They then page through ReadMultiple, passing the Key of each batch's last record
' as the next bookmark until an empty batch comes back. The create methods write a document over
' several Update round trips, and progress goes through Logg to a daily text file or the event
' log.
Imports System.Web
Imports System.Runtime.InteropServices

''' <summary>
''' Every member is Shared, so the settings, the log object and the retry limits are process-wide. A
''' second Initilize, or a direct assignment by one caller, changes the URL, credentials, timeout
''' and page size for every other caller at once.
''' </summary>
Public Class Data

    ''' <summary>
    ''' These connection settings stay empty until Initilize reads them from configuration. GetUrl
    ''' combines name, port, instance and company into the endpoint. Every service call builds its
    ''' NetworkCredential from the domain, user name and password fields.
    ''' </summary>
    Public Shared ServerName As String = ""
    Public Shared ServerPort As String = ""
    Public Shared ServerInstance As String = ""
    Public Shared ServerDomain As String = ""
    Public Shared ServerUsername As String = ""
    Public Shared ServerPassword As String = ""
    Public Shared ServerCompany As String = ""
    ''' <summary>
    ''' When True, GetUrl produces an https address instead of http. The port is still taken from
    ''' ServerPort, so switching this flag alone does not change the port.
    ''' </summary>
    Public Shared ServerUseSsl As Boolean = False
    ''' <summary>
    ''' This is the page size passed to every ReadMultiple call. It stays 0 until Initilize sets it
    ''' from configuration, with a default of 1000. With 1000 and 2500 matching records, a read
    ''' takes four calls: 1000, 1000 and 500 records, then an empty batch that ends the loop.
    ''' </summary>
    Public Shared FetchSize As Integer = 0
    ''' <summary>
    ''' Initilize replaces this with the configured batch name, falling back to the same text
    ''' STANDARD when none is stored.
    ''' </summary>
    Public Shared JournalBatchName As String = "STANDARD"
    ''' <summary>
    ''' This is the upper bound on Update attempts in each retry loop of CreateSalesInvoice2015.
    ''' Initilize stores the configured retry count plus one. The field's own value of 10 applies
    ''' only when Initilize has not run.
    ''' </summary>
    Public Shared NoOfRetriesToUpdateInvoice As Integer = 10
    ''' <summary>
    ''' This is the pause between deadlock retries, passed straight to Thread.Sleep, so it is in
    ''' milliseconds. Initilize replaces the 1000 here with the configured value.
    ''' </summary>
    Public Shared MillisecondsToWaitBeforeRetryToUpdateInvoice As Integer = 1000
    Public Shared SendCustomerNo As String = ""
    ''' <summary>
    ''' This is the timeout handed to most service proxies. Initilize overwrites the 10000 here with
    ''' a value derived from configured minutes, so the field only holds 10000 before
    ''' initialisation.
    ''' </summary>
    Public Shared TimeOut As Integer = 10000
    ''' <summary>
    ''' This stays Nothing until Initilize builds it. Logg returns at once while it is Nothing, so
    ''' messages logged before initialisation are discarded.
    ''' </summary>
    Public Shared DebugLog As DebugLog = Nothing

    Public Shared Function GetUrl() As String
        Try

            ' Only the company is path-encoded, because it is a path segment that may contain
            ' spaces, as in the example above. Server, port and instance are inserted as they
            ' stand, so they must already be valid URL parts.
            Dim encodedCompany As String = System.Web.HttpUtility.UrlPathEncode(ServerCompany)
            Dim url As String = String.Format("http{0}://{1}:{2}/{3}/WS/",
                                                IIf(ServerUseSsl, "s", ""),
                                                ServerName,
                                                ServerPort,
                                                ServerInstance)
            ' The company is appended without a trailing slash. The "/Page/..." or "/Codeunit/..."
            ' that each caller adds supplies the separator.
            url += encodedCompany
            Return url

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns "?tenant=&lt;value&gt;" when a tenant is configured and an empty string when the
    ''' stored value is empty. Callers append the result after the page name, so it forms the whole
    ''' query string of each service URL. The value is read again on every call rather than cached
    ''' in a field.
    ''' </summary>
    Private Shared Function GetTenant() As String
        Try
            Dim Tenant As String = Core.Tools.GetRegistryValue("Tenant", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ' Example: a stored tenant of t1 gives "?tenant=t1", so a customer page URL ends in
            ' /Page/Customer_Card?tenant=t1.
            Return IIf(Tenant.Length > 0, "?tenant=" + Tenant, "")
        Catch
        End Try
    End Function


    ''' <summary>
    ''' Loads every shared setting from configuration and must run before any service call. Until it
    ''' runs, the URL parts are empty, FetchSize is 0 and DebugLog is Nothing. On a first call its
    ''' own opening Logg writes nothing, because DebugLog is assigned further down. Any conversion
    ''' or lookup failure is rethrown, and fields assigned before the failure keep their new values.
    ''' </summary>
    Public Shared Sub Initilize()
        Try
            Logg("Initilize", EventLogEntryType.Information)
            ' All connection values come from the same Connection section. Each stored value
            ' replaces the field, and the second argument is the fallback when nothing is stored.
            ServerName = Core.Tools.GetRegistryValue("Server", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerPort = Core.Tools.GetRegistryValue("Port", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerInstance = Core.Tools.GetRegistryValue("Instance", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerDomain = Core.Tools.GetRegistryValue("Domain", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerUsername = Core.Tools.GetRegistryValue("Username", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerPassword = Core.Tools.GetRegistryValue("Password", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerCompany = Core.Tools.GetRegistryValue("Company", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ' UseSsl and FetchSize land in Boolean and Integer fields, so the stored values are
            ' converted implicitly. A value that cannot convert throws here, and the Catch
            ' rethrows it to the caller.
            ServerUseSsl = Core.Tools.GetRegistryValue("UseSsl", False, "Integration\Dynamics NAV\Connection", "BelvoDex")
            FetchSize = Core.Tools.GetRegistryValue("FetchSize", 1000, "Integration\Dynamics NAV\Connection", "BelvoDex")

            ' The new log object is fully set up before it is assigned to DebugLog. Logg calls
            ' made in between still see the previous object, or Nothing on the first run, never
            ' one with only some settings filled in.
            Dim newDebugLog As New DebugLog
            ' Active comes from the log Type setting. The destination is fixed to Textfile, so
            ' Logg reaches the event log only when the configured Path folder does not exist.
            newDebugLog.Active = Core.Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")
            newDebugLog.Destination = BelvoDex.Sync.Dynamics.NAV.DebugLog.Destinations.Textfile
            newDebugLog.Path = Core.Tools.GetRegistryValue("Path", "C:\", "Log", "BelvoDex")
            DebugLog = newDebugLog
            ' The batch name is read from the parent Integration section, not from Connection like
            ' the server settings.
            JournalBatchName = Core.Tools.GetRegistryValue("JournalBatchName",
                                                           "STANDARD",
                                                           "Integration\Dynamics NAV",
                                                           "BelvoDex")
            ' Configured minutes are converted to milliseconds. The default of 20 gives 60000 * 20
            ' = 1,200,000 ms, twenty minutes per request. CInt rounds a fractional setting before
            ' the multiplication.
            TimeOut = 60000 * CInt(Core.Tools.GetRegistryValue("Timeout", 20, "Integration\Dynamics NAV\Connection", "BelvoDex"))
            ' The configured number counts retries, so one is added for the first attempt. The
            ' default 5 gives a limit of 6 Update attempts per retry loop.
            NoOfRetriesToUpdateInvoice = Core.Tools.GetRegistryValue("InvoiceNoOfRetriesToUpdate",
                                                              5,
                                                              "Integration\Dynamics NAV",
                                                              "BelvoDex") + 1
            ' The wait between deadlock retries is in milliseconds, with a default of 500
            ' here. Six failed attempts therefore wait 2.5 seconds in total.
            MillisecondsToWaitBeforeRetryToUpdateInvoice = Core.Tools.GetRegistryValue("InvoiceMillisecondsToWaitBeforeRetryToUpdate",
                                                                                       500,
                                                                                       "Integration\Dynamics NAV",
                                                                                       "BelvoDex")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Reads every item cross-reference entry whose Cross_Reference_Type matches the fixed
    ''' criterion 3 and returns them in one list, in the order the pages arrive. No argument narrows
    ''' the read further, so the result can be large and is only bounded by FetchSize per round
    ''' trip.
    ''' </summary>
    Public Shared Function GetItemCrossReferenceEntries() As List(Of navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries)
        Try
            Logg("GetItemCrossReferenceEntries", EventLogEntryType.Information)
            ' A new proxy is built on every call, so changes to the shared settings take effect on
            ' the next call without any cached connection.
            Dim callservice As New navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            ' The page name comes from the WebServices\Names configuration, falling back to the
            ' literal shown. A server that publishes the page under another name is reached by
            ' changing configuration only.
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Cross_Reference_Entries",
                                                                   "Item_Cross_Reference_Entries",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                ' The tenant suffix is added only to the proxy URL. The url variable logged two
                ' lines below lacks it.
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)


            'Filters → from version 2009
            Dim filters As New List(Of navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries_Filter)

            ' Only one filter is sent, so all other fields are unrestricted.
            Dim filter As New navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries_Filter
            filter.Field = navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries_Fields.Cross_Reference_Type
            filter.Criteria = 3
            filters.Add(filter)

            'Read multiple
            Dim items As New List(Of navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries)
            ' The bookmark starts as Nothing, so the first call reads from the beginning of the
            ' filtered set.
            Dim bookmark_key As String = Nothing
            Dim result As navItem_Cross_Reference_Entries.Item_Cross_Reference_Entries() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            ' Each batch is added and its last Key becomes the bookmark, so the next call
            ' continues after that record. An empty batch ends the loop, and result.Last is only
            ' read inside the loop after Length > 0, so an empty first page returns an empty list.
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                items.AddRange(result)

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Item_No, result.Last.Description), EventLogEntryType.Information)

                ' filters.ToArray() rebuilds the same filter array for every page. The filters
                ' therefore stay identical across pages, and only the bookmark moves.
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return items
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns every location. The filter list stays empty, so ReadMultiple receives an empty array
    ''' and pages through the whole page with the usual bookmark loop.
    ''' </summary>
    Public Shared Function GetLocationList() As List(Of navLocation_List.Location_List)
        Try
            Logg("GetLocationList", EventLogEntryType.Information)
            Dim callservice As New navLocation_List.Location_List_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Location_List",
                                                                   "Location_List",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navLocation_List.Location_List_Filter)
            'Read multiple
            Dim location As New List(Of navLocation_List.Location_List)
            Dim bookmark_key As String = Nothing
            Dim result As navLocation_List.Location_List() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                ' The Key of the last location in each batch is the resume point for the next
                ' request. A page size of 1000 with exactly 1000 locations costs two calls, the
                ' second returning nothing.
                bookmark_key = result.Last.Key
                location.AddRange(result)
                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Name), EventLogEntryType.Information)
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return location
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns every product group, unfiltered and paged by FetchSize. Each batch's last code and
    ''' description are logged as a progress marker.
    ''' </summary>
    Public Shared Function GetProductGroups() As List(Of navProduct_Groups.Product_Groups)
        Try
            Logg("GetProductGroups", EventLogEntryType.Information)
            Dim callservice As New navProduct_Groups.Product_Groups_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Product_Groups",
                                                                   "Product_Groups",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navProduct_Groups.Product_Groups_Filter)
            'Read multiple
            Dim productGroup As New List(Of navProduct_Groups.Product_Groups)
            Dim bookmark_key As String = Nothing
            Dim result As navProduct_Groups.Product_Groups() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key
                productGroup.AddRange(result)
                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Description), EventLogEntryType.Information)
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return productGroup
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Creates a customer from the application's Customer object in two round trips. Create is
    ''' called on an empty card first. Name, address, contact and the three posting groups are then
    ''' copied onto that same card object and sent with Update, and the card is returned. If the
    ''' Update fails, the customer made by the first call remains on the server and the exception is
    ''' rethrown.
    ''' </summary>
    Public Shared Function CreateCustomer(customer As Customer) As navCustomer_Card.Customer_Card
        Try
            Logg("CreateCustomer", EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card.Customer_Card_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theCustomer As New navCustomer_Card.Customer_Card()
            ' Create runs before any field is set, so the server sees an empty card. The values
            ' copied below reach it only through the Update that follows.
            callservice.Create(theCustomer)
            With theCustomer
                .Name = customer.Name
                .Address = customer.Address
                .Post_Code = customer.PostCode
                .City = customer.City
                .VAT_Registration_No = customer.VATRegistrationNo
                .Contact = customer.Contact
                .E_Mail = customer.Email
                .Phone_No = customer.PhoneNo
                .Gen_Bus_Posting_Group = customer.GenBusPostingGroup
                .VAT_Bus_Posting_Group = customer.VATBusPostingGroup
                ' The three posting groups are set only in this method. UpdateCustomer and the
                ' template-based create methods take them from elsewhere or leave them untouched.
                .Customer_Posting_Group = customer.PostingGroup
            End With
            callservice.Update(theCustomer)
            Return theCustomer
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a customer from an existing card object in a single Create call, optionally seeded
    ''' from a template customer. When a Template number is configured, that customer is read and
    ''' its properties are copied onto the new card. The caller's name, address, post code, city,
    ''' VAT number, contact, e-mail and phone then overwrite the copied values. Because all fields
    ''' go in one Create, no blank customer is left behind when the call fails.
    ''' </summary>
    Public Shared Function CreateNavCustomer(customer As navCustomer_Card.Customer_Card) As navCustomer_Card.Customer_Card
        Try
            Logg("CreateCustomer", EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card.Customer_Card_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theCustomer As New navCustomer_Card.Customer_Card()
            ' The template setting is read twice, once to test for a value and once as the number
            ' to look up. GetCustomerList also filters on Blocked = 0, so a template customer with
            ' another Blocked value yields no rows and the card starts empty.
            If Core.Tools.GetRegistryValue("Template", "", "Integration\Dynamics NAV\Customer", "BelvoDex").ToString.Length > 0 Then
                Dim FilteredCustomerList As List(Of navCustomer_Card.Customer_Card)
                FilteredCustomerList = GetCustomerList(Core.Tools.GetRegistryValue("Template", "", "Integration\Dynamics NAV\Customer", "BelvoDex"))
                If FilteredCustomerList.Count > 0 Then
                    ' CopyPropertyValues skips every property whose name contains Date, so the
                    ' template's date fields are not carried over. All other matching properties
                    ' are, including posting groups and other settings the caller does not
                    ' overwrite below.
                    theCustomer = CopyPropertyValues(FilteredCustomerList(0), theCustomer)
                End If
            End If
            With theCustomer
                ' No is cleared so the new customer does not take over the template's number.
                ' Every field not assigned in this block keeps the template's value.
                .No = Nothing
                .Name = customer.Name
                .Address = customer.Address
                .Post_Code = customer.Post_Code
                .City = customer.City
                .VAT_Registration_No = customer.VAT_Registration_No
                .Contact = customer.Contact
                .E_Mail = customer.E_Mail
                .Phone_No = customer.Phone_No
            End With
            ' Create is the only server call, and the card object passed in is the one returned.
            callservice.Create(theCustomer)
            Return theCustomer
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies public property values by reflection from source to destination wherever the names
    ''' match exactly and the destination property type can accept the source type. It then returns
    ''' destination, the same object it received. Example: a source with No (String), Name (String)
    ''' and Last_Date_Modified (Date) copied onto a card with the same properties transfers No and
    ''' Name only, because the third name contains Date.
    ''' </summary>
    Private Shared Function CopyPropertyValues(ByVal source As Object, ByVal destination As Object) As Object
        Try
            Dim destProperties = destination.GetType().GetProperties()
            For Each sourceProperty In source.GetType().GetProperties()
                ' The name test is case-sensitive and matches anywhere in the name, so any
                ' property with Date in it is skipped, whatever its type.
                If sourceProperty.Name.Contains("Date") Then
                    Continue For
                End If
                For Each destinationProperty In destProperties
                    ' The inner loop stops at the first matching destination property. A source
                    ' property with no match, or with an incompatible type, is ignored without
                    ' error.
                    If destinationProperty.Name = sourceProperty.Name AndAlso destinationProperty.PropertyType.IsAssignableFrom(sourceProperty.PropertyType) Then
                        ' The empty index arrays mark a plain, non-indexed property read and
                        ' write.
                        destinationProperty.SetValue(destination, sourceProperty.GetValue(source, New Object(-1) {}), New Object(-1) {})
                        Exit For
                    End If
                Next
            Next
            Return destination
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up the customer by customer.No through GetCustomerList and overwrites the contact
    ''' fields on the first match. It writes the match back with Update and returns it. It returns
    ''' Nothing and sends no Update when no unblocked customer has that number, because
    ''' GetCustomerList filters on Blocked = 0. Posting groups are left as they are on the server.
    ''' </summary>
    Public Shared Function UpdateCustomer(customer As Customer) As navCustomer_Card.Customer_Card
        Try
            Logg("UpdateCustomer", EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card.Customer_Card_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theCustomer As navCustomer_Card.Customer_Card = Nothing
            Dim FilteredCustomerList As List(Of navCustomer_Card.Customer_Card)
            FilteredCustomerList = GetCustomerList(customer.No)
            If FilteredCustomerList.Count > 0 Then
                ' Only the first match is changed. With an exact number filter, more than one row
                ' would require duplicate numbers on the server.
                theCustomer = FilteredCustomerList(0)
                With theCustomer
                    .Name = customer.Name
                    .Address = customer.Address
                    .Post_Code = customer.PostCode
                    .City = customer.City
                    .VAT_Registration_No = customer.VATRegistrationNo
                    .Contact = customer.Contact
                    .E_Mail = customer.Email
                    .Phone_No = customer.PhoneNo
                End With
                ' The card read from the server is sent back, so its Key and every field not
                ' assigned above go back unchanged.
                callservice.Update(theCustomer)
            End If
            Return theCustomer
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns unblocked customers, narrowed by each optional argument that is not Nothing. Number,
    ''' last-modified date and phone number each add one filter on top of Blocked = 0. With no
    ''' arguments, every unblocked customer is read, page by page.
    ''' </summary>
    Public Shared Function GetCustomerList(Optional number As String = Nothing,
                                           Optional lastModifiedDate As String = Nothing,
                                           Optional phoneNo As String = Nothing) As List(Of navCustomer_Card.Customer_Card)
        Try
            Logg(String.Format("GetCustomerList {0}", number), EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card.Customer_Card_Service()

            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navCustomer_Card.Customer_Card_Filter)
            ' Blocked is filtered on criterion 0 in every call. Callers such as UpdateCustomer and
            ' the template lookups therefore only ever see customers with that Blocked value.
            Dim filter As New navCustomer_Card.Customer_Card_Filter
            filter.Field = navCustomer_Card.Customer_Card_Fields.Blocked
            filter.Criteria = 0
            filters.Add(filter)
            ' The test is for Nothing, not for empty text, so an empty string still adds a No
            ' filter with an empty criterion.
            If number IsNot Nothing Then
                filter = New navCustomer_Card.Customer_Card_Filter
                filter.Field = navCustomer_Card.Customer_Card_Fields.No
                filter.Criteria = number
                filters.Add(filter)
            End If
            ' The date is passed as the string given, with no parsing here. Its format must be one
            ' the server accepts as a filter value.
            If lastModifiedDate IsNot Nothing Then
                filter = New navCustomer_Card.Customer_Card_Filter
                filter.Field = navCustomer_Card.Customer_Card_Fields.Last_Date_Modified
                filter.Criteria = lastModifiedDate
                filters.Add(filter)
            End If
            If phoneNo IsNot Nothing Then
                filter = New navCustomer_Card.Customer_Card_Filter
                filter.Field = navCustomer_Card.Customer_Card_Fields.Phone_No
                filter.Criteria = phoneNo
                filters.Add(filter)
            End If

            'Read multiple
            Dim Customers As New List(Of navCustomer_Card.Customer_Card)
            Dim bookmarkKey As String = Nothing
            Dim result As navCustomer_Card.Customer_Card() = callservice.ReadMultiple(filters.ToArray(), bookmarkKey, FetchSize)
            Do While result.Length > 0
                bookmarkKey = result.Last.Key
                Customers.AddRange(result)
                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.No, result.Last.Name), EventLogEntryType.Information)
                result = callservice.ReadMultiple(filters.ToArray(), bookmarkKey, FetchSize)
            Loop
            Return Customers
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Creates a customer with the same template-then-Create flow as CreateNavCustomer, but against
    ''' the BC365 customer card service. The template is looked up with GetCustomerListBC365. The
    ''' caller's VAT_Registration_No is stored in PEB_Registration_No, and two calculated fields are
    ''' marked as not specified before the single Create call.
    ''' </summary>
    Public Shared Function CreateCustomerBC365(customer As navCustomer_Card_BC365.Customer_Card) As navCustomer_Card_BC365.Customer_Card
        Try
            Logg("CreateCustomer", EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card_BC365.Customer_Card_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theCustomer As New navCustomer_Card_BC365.Customer_Card()
            If Core.Tools.GetRegistryValue("Template", "", "Integration\Dynamics NAV\Customer", "BelvoDex").ToString.Length > 0 Then
                Dim FilteredCustomerList As List(Of navCustomer_Card_BC365.Customer_Card)
                ' The same configured Template number serves both customer card variants, so it
                ' must exist on the server this variant talks to.
                FilteredCustomerList = GetCustomerListBC365(Core.Tools.GetRegistryValue("Template", "", "Integration\Dynamics NAV\Customer", "BelvoDex"))
                If FilteredCustomerList.Count > 0 Then
                    theCustomer = CopyPropertyValues(FilteredCustomerList(0), theCustomer)
                End If
            End If
            With theCustomer
                .No = Nothing
                .Name = customer.Name
                .Address = customer.Address
                .Post_Code = customer.Post_Code
                .City = customer.City
                .E_Mail = customer.E_Mail
                .Phone_No = customer.Phone_No
                ' CopyPropertyValues also copies the template's Specified flags. These two are
                ' reset to False so the serializer leaves these fields out of the Create request.
                .GetAmountOnOutstandingInvoicesSpecified = False
                .TotalSales2Specified = False
                ' Only PEB_Registration_No receives the VAT number in this variant. Contact is not
                ' copied from the caller at all.
                .PEB_Registration_No = customer.VAT_Registration_No
            End With

            callservice.Create(theCustomer)
            Return theCustomer
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Updates the BC365 card found by customer.No with the caller's name, address, post code,
    ''' city, e-mail, phone and VAT number. The VAT number goes into PEB_Registration_No. It returns
    ''' Nothing without calling Update when GetCustomerListBC365 finds no unblocked customer with
    ''' that number.
    ''' </summary>
    Public Shared Function UpdateCustomerBC365(customer As Customer) As navCustomer_Card_BC365.Customer_Card
        Try
            Logg("UpdateCustomer", EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card_BC365.Customer_Card_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theCustomer As navCustomer_Card_BC365.Customer_Card = Nothing
            Dim FilteredCustomerList As List(Of navCustomer_Card_BC365.Customer_Card)
            FilteredCustomerList = GetCustomerListBC365(customer.No)
            If FilteredCustomerList.Count > 0 Then
                theCustomer = FilteredCustomerList(0)
                With theCustomer
                    .Name = customer.Name
                    .Address = customer.Address
                    .Post_Code = customer.PostCode
                    .City = customer.City
                    .E_Mail = customer.Email
                    .Phone_No = customer.PhoneNo
                    ' The card read back carries Specified flags for these calculated values.
                    ' Clearing them keeps the fields out of the Update request.
                    .GetAmountOnOutstandingInvoicesSpecified = False
                    .TotalSales2Specified = False
                    .PEB_Registration_No = customer.VATRegistrationNo
                End With
                callservice.Update(theCustomer)
            End If
            Return theCustomer
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns unblocked BC365 customer cards, optionally narrowed by number and last-modified
    ''' date. It is the same filter and paging logic as GetCustomerList but has no phone filter.
    ''' Nothing for an argument means no filter for it, while an empty string still filters.
    ''' </summary>
    Public Shared Function GetCustomerListBC365(Optional number As String = Nothing,
                                           Optional lastModifiedDate As String = Nothing) As List(Of navCustomer_Card_BC365.Customer_Card)
        Try
            Logg(String.Format("GetCustomerList {0}", number), EventLogEntryType.Information)
            Dim callservice As New navCustomer_Card_BC365.Customer_Card_Service()

            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Customer_Card",
                                                                   "Customer_Card",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navCustomer_Card_BC365.Customer_Card_Filter)
            Dim filter As New navCustomer_Card_BC365.Customer_Card_Filter
            filter.Field = navCustomer_Card_BC365.Customer_Card_Fields.Blocked
            ' Criterion 0 on Blocked is always the first filter, matching the classic variant.
            filter.Criteria = 0
            filters.Add(filter)
            If number IsNot Nothing Then
                filter = New navCustomer_Card_BC365.Customer_Card_Filter
                filter.Field = navCustomer_Card_BC365.Customer_Card_Fields.No
                filter.Criteria = number
                filters.Add(filter)
            End If
            If lastModifiedDate IsNot Nothing Then
                filter = New navCustomer_Card_BC365.Customer_Card_Filter
                filter.Field = navCustomer_Card_BC365.Customer_Card_Fields.Last_Date_Modified
                filter.Criteria = lastModifiedDate
                filters.Add(filter)
            End If

            'Read multiple
            Dim Customers As New List(Of navCustomer_Card_BC365.Customer_Card)
            Dim bookmarkKey As String = Nothing
            Dim result As navCustomer_Card_BC365.Customer_Card() = callservice.ReadMultiple(filters.ToArray(), bookmarkKey, FetchSize)
            Do While result.Length > 0
                bookmarkKey = result.Last.Key

                Customers.AddRange(result)

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.No, result.Last.Name), EventLogEntryType.Information)

                result = callservice.ReadMultiple(filters.ToArray(), bookmarkKey, FetchSize)
            Loop
            Return Customers
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns unblocked item cards, optionally narrowed to one number and a last-modified date.
    ''' There is no Try block here, so any service or conversion exception reaches the caller
    ''' directly. GetSalesLineDiscounts calls this method to look up an item's discount group.
    ''' </summary>
    Public Shared Function GetItemList(Optional number As String = Nothing,
                                        Optional lastModifiedDate As String = Nothing) As List(Of navItem_Card.Item_Card)
        ' String + Nothing concatenates as an empty string in Visual Basic, so a call without a
        ' number logs "GetItemList " instead of failing.
        Logg("GetItemList " + number, EventLogEntryType.Information)
        Dim callService As New navItem_Card.Item_Card_Service()
        callService.Timeout = TimeOut
        Dim netcred As New Net.NetworkCredential()
        netcred.UserName = ServerUsername
        netcred.Password = ServerPassword
        netcred.Domain = ServerDomain
        Dim url As String = GetUrl()
        url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Card",
                                                               "Item_Card",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
        With callService
            .Url = url + GetTenant()
            .Credentials = netcred
        End With
        Logg(url, EventLogEntryType.Information)

        'Filters → from version 2009
        Dim filters As New List(Of navItem_Card.Item_Card_Filter)
        Dim filter As navItem_Card.Item_Card_Filter
        filter = New navItem_Card.Item_Card_Filter
        ' Blocked is always filtered on criterion 0, so a blocked item is never returned, even
        ' when asked for by its number.
        filter.Field = navItem_Card.Item_Card_Fields.Blocked
        filter.Criteria = 0
        filters.Add(filter)
        If (number IsNot Nothing) Then
            filter = New navItem_Card.Item_Card_Filter
            filter.Field = navItem_Card.Item_Card_Fields.No
            filter.Criteria = number
            filters.Add(filter)
        End If
        If lastModifiedDate IsNot Nothing Then
            filter = New navItem_Card.Item_Card_Filter
            filter.Field = navItem_Card.Item_Card_Fields.Last_Date_Modified
            filter.Criteria = lastModifiedDate
            filters.Add(filter)

        End If


        'Read multiple
        Dim items As New List(Of navItem_Card.Item_Card)
        Dim bookmark_key As String = Nothing
        Dim result As navItem_Card.Item_Card() = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Do While result.Length > 0
            bookmark_key = result.Last.Key

            items.AddRange(result)

            'Process batch result
            Logg(String.Format("Last bookmark: Blocked:{0} - No:{1} - {2}", result.Last.Blocked, result.Last.No, result.Last.Description), EventLogEntryType.Information)

            ' The Json setting is read again for every batch. Each batch of a long read is
            ' therefore serialized and appended to the JSON log while the setting is on. JsonLogg
            ' also checks the log Type, so nothing is written when logging is off, even if Json is
            ' set.
            If CBool(Core.Tools.GetRegistryValue("Json", False, "Integration\Dynamics NAV", "BelvoDex")) Then
                ' MaxJsonLength is raised to Int32.MaxValue, because the serializer's default
                ' length limit would make Serialize throw on a large batch. RecursionLimit caps
                ' nesting at 100 levels.
                Dim javaScriptSerializer As New System.Web.Script.Serialization.JavaScriptSerializer With {
                        .MaxJsonLength = Int32.MaxValue,
                        .RecursionLimit = 100
                        }
                ' The label "GetItemList" tags the entry in the JSON file, and the same label is
                ' used by all three item list variants.
                JsonLogg(javaScriptSerializer.Serialize(result), "GetItemList")
            End If

            result = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Loop
        Return items
    End Function

    ''' <summary>
    ''' Does the same as GetItemList but binds the result to the 2018 item card proxy types. It
    ''' reads the same configured Item_Card page name, filters on Blocked = 0 plus optional number
    ''' and date, and logs batches to JSON when enabled. Exceptions are not caught here.
    ''' </summary>
    Public Shared Function GetItemList2018(Optional number As String = Nothing,
                                        Optional lastModifiedDate As String = Nothing) As List(Of navItem_Card_2018.Item_Card)
        Logg("GetItemList " + number, EventLogEntryType.Information)
        Dim callService As New navItem_Card_2018.Item_Card_Service()
        callService.Timeout = TimeOut
        Dim netcred As New Net.NetworkCredential()
        netcred.UserName = ServerUsername
        netcred.Password = ServerPassword
        netcred.Domain = ServerDomain
        Dim url As String = GetUrl()
        url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Card",
                                                               "Item_Card",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
        With callService
            .Url = url + GetTenant()
            .Credentials = netcred
        End With
        Logg(url, EventLogEntryType.Information)

        'Filters → from version 2009
        Dim filters As New List(Of navItem_Card_2018.Item_Card_Filter)
        Dim filter As navItem_Card_2018.Item_Card_Filter
        filter = New navItem_Card_2018.Item_Card_Filter
        filter.Field = navItem_Card_2018.Item_Card_Fields.Blocked
        filter.Criteria = 0
        filters.Add(filter)
        If (number IsNot Nothing) Then
            filter = New navItem_Card_2018.Item_Card_Filter
            filter.Field = navItem_Card_2018.Item_Card_Fields.No
            filter.Criteria = number
            filters.Add(filter)
        End If
        If lastModifiedDate IsNot Nothing Then
            filter = New navItem_Card_2018.Item_Card_Filter
            filter.Field = navItem_Card_2018.Item_Card_Fields.Last_Date_Modified
            filter.Criteria = lastModifiedDate
            filters.Add(filter)

        End If


        'Read multiple
        Dim items As New List(Of navItem_Card_2018.Item_Card)
        Dim bookmark_key As String = Nothing
        ' The first read uses a Nothing bookmark, and each later read resumes after the previous
        ' batch's last Key until an empty batch arrives.
        Dim result As navItem_Card_2018.Item_Card() = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Do While result.Length > 0
            bookmark_key = result.Last.Key

            items.AddRange(result)

            'Process batch result
            Logg(String.Format("Last bookmark: Blocked:{0} - No:{1} - {2}", result.Last.Blocked, result.Last.No, result.Last.Description), EventLogEntryType.Information)

            If CBool(Core.Tools.GetRegistryValue("Json", False, "Integration\Dynamics NAV", "BelvoDex")) Then
                Dim javaScriptSerializer As New System.Web.Script.Serialization.JavaScriptSerializer With {
                        .MaxJsonLength = Int32.MaxValue,
                        .RecursionLimit = 100
                        }
                JsonLogg(javaScriptSerializer.Serialize(result), "GetItemList")
            End If

            result = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Loop
        Return items
    End Function

    ''' <summary>
    ''' Does the same as GetItemList but binds the result to the BC365 item card proxy types, again
    ''' using the configured Item_Card page name. The filters are Blocked = 0 plus an optional
    ''' number and last-modified date.
    ''' </summary>
    Public Shared Function GetItemListBC365(Optional number As String = Nothing,
                                        Optional lastModifiedDate As String = Nothing) As List(Of navItem_Card_BC365.Item_Card)
        Logg("GetItemList " + number, EventLogEntryType.Information)
        Dim callService As New navItem_Card_BC365.Item_Card_Service()
        callService.Timeout = TimeOut
        Dim netcred As New Net.NetworkCredential()
        netcred.UserName = ServerUsername
        netcred.Password = ServerPassword
        netcred.Domain = ServerDomain
        Dim url As String = GetUrl()
        url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Card",
                                                               "Item_Card",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
        With callService
            .Url = url + GetTenant()
            .Credentials = netcred
        End With
        Logg(url, EventLogEntryType.Information)

        'Filters → from version 2009
        Dim filters As New List(Of navItem_Card_BC365.Item_Card_Filter)
        Dim filter As navItem_Card_BC365.Item_Card_Filter
        filter = New navItem_Card_BC365.Item_Card_Filter
        filter.Field = navItem_Card_BC365.Item_Card_Fields.Blocked
        filter.Criteria = 0
        filters.Add(filter)
        If (number IsNot Nothing) Then
            filter = New navItem_Card_BC365.Item_Card_Filter
            filter.Field = navItem_Card_BC365.Item_Card_Fields.No
            filter.Criteria = number
            filters.Add(filter)
        End If
        If lastModifiedDate IsNot Nothing Then
            filter = New navItem_Card_BC365.Item_Card_Filter
            filter.Field = navItem_Card_BC365.Item_Card_Fields.Last_Date_Modified
            filter.Criteria = lastModifiedDate
            filters.Add(filter)

        End If


        'Read multiple
        Dim items As New List(Of navItem_Card_BC365.Item_Card)
        Dim bookmark_key As String = Nothing
        Dim result As navItem_Card_BC365.Item_Card() = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Do While result.Length > 0
            bookmark_key = result.Last.Key

            items.AddRange(result)

            'Process batch result
            Logg(String.Format("Last bookmark: Blocked:{0} - No:{1} - {2}", result.Last.Blocked, result.Last.No, result.Last.Description), EventLogEntryType.Information)

            ' This is the same per-batch JSON dump as in the other item variants. Serializing
            ' every batch can add noticeable time to large reads while the setting is on.
            If CBool(Core.Tools.GetRegistryValue("Json", False, "Integration\Dynamics NAV", "BelvoDex")) Then
                Dim javaScriptSerializer As New System.Web.Script.Serialization.JavaScriptSerializer With {
                        .MaxJsonLength = Int32.MaxValue,
                        .RecursionLimit = 100
                        }
                JsonLogg(javaScriptSerializer.Serialize(result), "GetItemList")
            End If

            result = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Loop
        Return items
    End Function

    ''' <summary>
    ''' Appends a JSON dump to a separate daily file in the debug log folder. Each entry is the
    ''' time, a tab, the function name, a line break, the data and a line break. Every failure is
    ''' swallowed, including a Nothing DebugLog before Initilize or a missing folder, so JSON
    ''' logging never interrupts a read.
    ''' </summary>
    Private Shared Sub JsonLogg(json As String, [function] As String)
        Try
            ' This checks the stored log Type rather than DebugLog.Active, so a Type of 0 stops
            ' JSON output regardless of the Json setting.
            If Core.Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex") = 0 Then Exit Sub
            Dim data = json
            ' The replacements break the single-line JSON so each object opens and closes on its
            ' own line. Example: {"No":"1"} becomes "{", then "\"No\":\"1\"", then "}" on three
            ' lines. Opening brackets are not split, only closing ones.
            data = data.Replace("{", "{" + vbCrLf)
            data = data.Replace("}", vbCrLf + "}")
            data = data.Replace("]", vbCrLf + "]")
            ' The file name carries the current date, so a new file starts each day. WriteAllText
            ' with True appends rather than overwriting.
            My.Computer.FileSystem.WriteAllText(DebugLog.Path + String.Format("\BelvoDex Sync Center Json {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{4}{0}{3}{0}", vbCrLf, DateTime.Now, vbTab, data, [function]), True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads item cards one number at a time, so each entry in numbers gets its own ReadMultiple
    ''' loop with a No filter and its own bookmark. A number listed twice is read twice, and its
    ''' card appears twice in the result. An empty list returns an empty result without any read.
    ''' When lastModifiedDate is given, a whole batch is kept or dropped based on its first card.
    ''' </summary>
    Public Shared Function GetItemListByListOfNumbers(numbers As List(Of String), Optional lastModifiedDate As String = Nothing) As List(Of navItem_Card.Item_Card)
        Logg("GetItemListByListOfNumbers", EventLogEntryType.Information)
        Dim callservice As New navItem_Card.Item_Card_Service()
        callservice.Timeout = TimeOut
        Dim netcred As New Net.NetworkCredential()
        netcred.UserName = ServerUsername
        netcred.Password = ServerPassword
        netcred.Domain = ServerDomain
        Dim url As String = GetUrl()
        url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Card",
                                                               "Item_Card",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
        With callservice
            .Url = url + GetTenant()
            .Credentials = netcred
        End With
        Logg(url, EventLogEntryType.Information)

        'Filters → from version 2009
        Dim items As New List(Of navItem_Card.Item_Card)
        Dim filters As New List(Of navItem_Card.Item_Card_Filter)
        Dim filter As New navItem_Card.Item_Card_Filter

        'filter by number
        filter = New navItem_Card.Item_Card_Filter
        filter.Field = navItem_Card.Item_Card_Fields.No

        'filter by is not blocked
        filter = New navItem_Card.Item_Card_Filter
        filter.Field = navItem_Card.Item_Card_Fields.Blocked
        filter.Criteria = 0
        filters.Add(filter)

        ' filters.Clear() at the start of each pass removes everything added before the loop. The
        ' one filter object is then reused, with its Field and Criteria replaced for the current
        ' number.
        For Each itemNo In numbers
            filters.Clear()
            filter.Field = navItem_Card.Item_Card_Fields.No : filter.Criteria = itemNo
            ' Reusing one filter object works because each ReadMultiple call gets a fresh array
            ' from filters.ToArray() before Criteria changes for the next number.
            filters.Add(filter)

            'Read multiple
            Dim bookmark_key As String = Nothing
            Dim result As navItem_Card.Item_Card() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key
                If lastModifiedDate IsNot Nothing Then
                    If result.Length > 0 Then
                        ' Only result(0) is compared. CDate parses lastModifiedDate with the
                        ' current culture, and a string it cannot parse throws out of the method,
                        ' since there is no Try block.
                        If result(0).Last_Date_Modified > CDate(lastModifiedDate) Then
                            items.AddRange(result)
                        End If
                    End If
                Else
                    items.AddRange(result)
                End If

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.No, result.Last.Description), EventLogEntryType.Information)

                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop

        Next
        Return items
    End Function


    ''' <summary>
    ''' Returns item ledger entries for an item, a location, both, or, with both arguments Nothing,
    ''' every entry on the page. The pages are collected in arrival order, and the total count is
    ''' logged once the loop ends. An empty string still adds a filter, because only Nothing is
    ''' skipped.
    ''' </summary>
    Public Shared Function GetItemLedgerEntries(Optional number As String = Nothing,
                                                Optional locationCode As String = Nothing) As List(Of navItem_Ledger_Entries.Item_Ledger_Entries)
        Try
            Logg(String.Format("GetItemLedgerEntries(""{0}"",""{1}"")", number, locationCode), EventLogEntryType.Information)

            Dim callservice As New navItem_Ledger_Entries.Item_Ledger_Entries_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Ledger_Entries",
                                                                   "Item_Ledger_Entries",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navItem_Ledger_Entries.Item_Ledger_Entries_Filter)
            Dim filter As New navItem_Ledger_Entries.Item_Ledger_Entries_Filter

            If number IsNot Nothing Then
                filter = New navItem_Ledger_Entries.Item_Ledger_Entries_Filter
                filter.Field = navItem_Ledger_Entries.Item_Ledger_Entries_Fields.Item_No
                filter.Criteria = number
                filters.Add(filter)
            End If

            If locationCode IsNot Nothing Then
                filter = New navItem_Ledger_Entries.Item_Ledger_Entries_Filter
                filter.Field = navItem_Ledger_Entries.Item_Ledger_Entries_Fields.Location_Code
                filter.Criteria = locationCode
                filters.Add(filter)
            End If

            'Read multiple
            Dim Stock As New List(Of navItem_Ledger_Entries.Item_Ledger_Entries)
            Dim bookmark_key As String = Nothing
            ' With no filters, every ledger entry is read in FetchSize pages, which can take many
            ' round trips on a large ledger.
            Dim result As navItem_Ledger_Entries.Item_Ledger_Entries() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1} - Count: {2}", result.Last.Item_No, result.Last.Quantity, result.Count), EventLogEntryType.Information)

                Stock.AddRange(result)
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            ' The total is logged after the last, empty page, so it equals the length of the
            ' returned list.
            Logg(String.Format("Total count: {0}", Stock.Count), EventLogEntryType.Information)
            Return Stock
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns the stockkeeping units of one location. locationCode is always sent as the
    ''' Location_Code criterion, so every call filters by it. There is no Try block, so exceptions
    ''' reach the caller directly.
    ''' </summary>
    Public Shared Function GetStockkeepingUnitList(locationCode As String) As List(Of navStockkeepingUnitList.Stockkeeping_Unit_List)
        Logg("GetStockkeepingUnitList", EventLogEntryType.Information)
        Dim callService As New navStockkeepingUnitList.Stockkeeping_Unit_List_Service()
        callService.Timeout = TimeOut
        Dim netcred As New Net.NetworkCredential()
        netcred.UserName = ServerUsername
        netcred.Password = ServerPassword
        netcred.Domain = ServerDomain
        Dim url As String = GetUrl()
        url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Stockkeeping_Unit_List",
                                                               "Stockkeeping_Unit_List",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
        With callService
            .Url = url + GetTenant()
            .Credentials = netcred
        End With
        Logg(url, EventLogEntryType.Information)

        'Filters → from version 2009
        Dim filters As New List(Of navStockkeepingUnitList.Stockkeeping_Unit_List_Filter)
        Dim filter As New navStockkeepingUnitList.Stockkeeping_Unit_List_Filter
        filter.Field = navStockkeepingUnitList.Stockkeeping_Unit_List_Fields.Location_Code
        filter.Criteria = locationCode
        filters.Add(filter)

        'Read multiple
        Dim items As New List(Of navStockkeepingUnitList.Stockkeeping_Unit_List)
        Dim bookmark_key As String = Nothing
        Dim result As navStockkeepingUnitList.Stockkeeping_Unit_List() = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Do While result.Length > 0
            bookmark_key = result.Last.Key

            'Process batch result
            Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Item_No, result.Last.Description), EventLogEntryType.Information)

            items.AddRange(result)
            result = callService.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
        Loop
        Return items
    End Function


    ''' <summary>
    ''' Returns every item category or, when code is given, only those matching it. One failure is
    ''' absorbed: an exception whose message contains the quoted transaction text becomes an empty
    ''' list without logging. Any other exception is rethrown.
    ''' </summary>
    Public Shared Function GetItemCategoriesList(Optional code As String = Nothing) As List(Of navItem_Categories.Item_Categories)
        Try
            If code IsNot Nothing Then
                Logg(String.Format("GetItemCategoriesList(""{0}"")", code), EventLogEntryType.Information)
            Else
                Logg("GetItemCategoriesList", EventLogEntryType.Information)
            End If
            Dim callservice As New navItem_Categories.Item_Categories_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Categories",
                                                                   "Item_Categories",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navItem_Categories.Item_Categories_Filter)
            ' With code Nothing the filter array is empty and the whole page is read.
            If code IsNot Nothing Then
                Dim filter As New navItem_Categories.Item_Categories_Filter
                filter.Field = navItem_Categories.Item_Categories_Fields.Code
                filter.Criteria = code
                filters.Add(filter)
            End If
            'Read multiple
            Dim items As New List(Of navItem_Categories.Item_Categories)
            Dim bookmark_key As String = Nothing
            Dim result As navItem_Categories.Item_Categories() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Description), EventLogEntryType.Information)

                items.AddRange(result)
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return items
        Catch ex As Exception
            ' The match is on the message text, so it only catches this failure when the server
            ' reports it with exactly this wording.
            If ex.Message.Contains("A transaction must be started before changes can be made to the database.") Then
                Return New List(Of navItem_Categories.Item_Categories) ' Geen log
            Else
                Throw ex
            End If
        End Try
    End Function


    ''' <summary>
    ''' Returns every item identifier or, with code, only those matching it. The paging is the same
    ''' bookmark loop as the other lists. Each batch logs the last code and item number.
    ''' </summary>
    Public Shared Function GetItemIdentifierList(Optional code As String = Nothing) As List(Of navItem_Identifiers_List.Item_Identifiers_List)
        Try
            If code IsNot Nothing Then
                Logg(String.Format("GetItemIdentifierList(""{0}"")", code), EventLogEntryType.Information)
            Else
                Logg("GetItemIdentifierList", EventLogEntryType.Information)
            End If
            Dim callservice As New navItem_Identifiers_List.Item_Identifiers_List_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Identifiers_List",
                                                                   "Item_Identifiers_List",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navItem_Identifiers_List.Item_Identifiers_List_Filter)
            If code IsNot Nothing Then
                Dim filter As New navItem_Identifiers_List.Item_Identifiers_List_Filter
                filter.Field = navItem_Identifiers_List.Item_Identifiers_List_Fields.Code
                filter.Criteria = code
                filters.Add(filter)
            End If
            'Read multiple
            Dim items As New List(Of navItem_Identifiers_List.Item_Identifiers_List)
            Dim bookmark_key As String = Nothing
            Dim result As navItem_Identifiers_List.Item_Identifiers_List() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Item_No), EventLogEntryType.Information)

                items.AddRange(result)
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return items
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns item variants, filtered by item number and variant code when each is not Nothing, or
    ''' all variants with neither. TimeOut is not applied to this proxy, and no per-batch progress
    ''' is logged.
    ''' </summary>
    Public Shared Function GetItemVariantList(Optional itemNo As String = Nothing,
                                              Optional code As String = Nothing) As List(Of navItem_Variants.Item_Variants)
        Try
            Logg("GetItemVariantList", EventLogEntryType.Information)
            Dim callservice As New navItem_Variants.Item_Variants_Service()
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Item_Variants",
                                                                   "Item_Variants",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navItem_Variants.Item_Variants_Filter)

            ' Each filter is declared inside its own If block, so the two filters are separate
            ' objects even though they share a name.
            If itemNo IsNot Nothing Then
                Dim filter As New navItem_Variants.Item_Variants_Filter
                filter.Field = navItem_Variants.Item_Variants_Fields.Item_No
                filter.Criteria = itemNo
                filters.Add(filter)
            End If
            If code IsNot Nothing Then
                Dim filter As New navItem_Variants.Item_Variants_Filter
                filter.Field = navItem_Variants.Item_Variants_Fields.Code
                filter.Criteria = code
                filters.Add(filter)
            End If


            'Read multiple
            Dim items As New List(Of navItem_Variants.Item_Variants)
            Dim bookmark_key As String = Nothing
            Dim result As navItem_Variants.Item_Variants() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key
                items.AddRange(result)
                'Process batch result
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return items
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Finds the line discounts for an item under one sales code in up to two passes. The first
    ''' pass reads entries with Sales_Type 1, the given Sales_Code, Type 0 and Code = itemNo, and
    ''' keeps the running ones that match the item directly or through its discount group. Only when
    ''' that yields nothing does the second pass read Type 1 entries whose Code is the item's
    ''' discount group. The result is the first non-empty pass, or an empty list.
    ''' </summary>
    Public Shared Function GetSalesLineDiscounts(customerDiscGroup_SalesCode As String, itemNo As String) As List(Of navSales_Line_Discounts.Sales_Line_Discounts)
        Try
            Logg(String.Format("GetSalesLineDiscounts(""{0}"",""{1}"")", itemNo, customerDiscGroup_SalesCode), EventLogEntryType.Information)
            Dim callservice As New navSales_Line_Discounts.Sales_Line_Discounts_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Line_Discounts",
                                                                   "Sales_Line_Discounts",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navSales_Line_Discounts.Sales_Line_Discounts_Filter)

            ' The four filters use the fixed criteria 1 and 0 for the option fields, plus the two
            ' caller values. Each filter gets a new object because the list holds references.
            Dim filter As New navSales_Line_Discounts.Sales_Line_Discounts_Filter
            filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Sales_Type
            filter.Criteria = 1
            filters.Add(filter)

            filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
            filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Sales_Code
            filter.Criteria = customerDiscGroup_SalesCode
            filters.Add(filter)

            filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
            filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Type
            filter.Criteria = 0
            filters.Add(filter)

            filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
            filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Code
            filter.Criteria = itemNo
            filters.Add(filter)

            'Read multiple
            Dim items As New List(Of navSales_Line_Discounts.Sales_Line_Discounts)

            Dim bookmark_key As String = Nothing
            Dim result As navSales_Line_Discounts.Sales_Line_Discounts() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Line_Discount_Percent), EventLogEntryType.Information)

                ' Entries with no ending date skip the date test and go straight to the item or
                ' group check. Others must also end after today.
                For Each discount As navSales_Line_Discounts.Sales_Line_Discounts In result
                    ' Is date empty?
                    If discount.Ending_Date <> "#12:00:00 AM#" Then
                        ' Is date after today
                        If discount.Ending_Date.Date > Date.Now.Date Then
                            ' Is it item discount?
                            If discount.Type = navSales_Line_Discounts.Type.Item And discount.Code = itemNo Then
                                ' And evaluates both sides, but both are plain comparisons, so
                                ' nothing else is called for an item match.
                                items.Add(discount)
                            Else
                                ' Otherwise it may be a discount on the item's discount group
                                Dim item As List(Of navItem_Card.Item_Card) = GetItemList(itemNo)
                                ' Every entry that is not a direct item match triggers its own
                                ' GetItemList call, a full paged read of the item card.
                                ' GetItemList also filters on Blocked = 0, so for a blocked item
                                ' the list is empty and only direct item matches can be kept.
                                If item IsNot Nothing AndAlso item.Count > 0 Then
                                    If item(0).Item_Disc_Group = discount.Code Then
                                        items.Add(discount)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If discount.Type = navSales_Line_Discounts.Type.Item And discount.Code = itemNo Then
                            items.Add(discount)
                        Else
                            ' Otherwise it may be a discount on the item's discount group
                            Dim item As List(Of navItem_Card.Item_Card) = GetItemList(itemNo)
                            If item IsNot Nothing AndAlso item.Count > 0 Then
                                If item(0).Item_Disc_Group = discount.Code Then
                                    items.Add(discount)
                                End If
                            End If
                        End If
                    End If

                Next
                ' The next page resumes after the first pass's last key, independent of how many
                ' entries the date and match checks kept.
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop

            ' The fallback runs only when the first pass kept nothing. One kept discount is enough
            ' to return the first-pass result alone.
            If items.Count = 0 Then
                filters.Clear()

                filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
                filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Sales_Type
                filter.Criteria = 1
                filters.Add(filter)

                filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
                filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Sales_Code
                filter.Criteria = customerDiscGroup_SalesCode
                filters.Add(filter)

                filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
                filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Type
                filter.Criteria = 1
                filters.Add(filter)

                Dim itemlist As List(Of navItem_Card.Item_Card) = GetItemList(itemNo)
                ' itemNo is overwritten with the item's discount group for the Code filter. When
                ' the item is not found, for example because it is blocked, the original item
                ' number is used as the group code instead.
                If itemlist IsNot Nothing AndAlso itemlist.Count > 0 Then itemNo = itemlist(0).Item_Disc_Group

                filter = New navSales_Line_Discounts.Sales_Line_Discounts_Filter
                filter.Field = navSales_Line_Discounts.Sales_Line_Discounts_Fields.Code
                filter.Criteria = itemNo
                filters.Add(filter)

                ' The bookmark is reset so the second read starts at the beginning of the new
                ' filter set rather than after the first pass's last key.
                bookmark_key = Nothing
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
                Do While result.Length > 0
                    bookmark_key = result.Last.Key

                    'Process batch result
                    Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Line_Discount_Percent), EventLogEntryType.Information)

                    ' The second pass keeps an entry on the date test alone. Its filters already
                    ' restrict it to the item's group under the sales code.
                    For Each discount As navSales_Line_Discounts.Sales_Line_Discounts In result
                        ' Is date empty?
                        If discount.Ending_Date <> "#12:00:00 AM#" Then
                            ' Is date after today
                            If discount.Ending_Date.Date > Date.Now.Date Then
                                items.Add(discount)
                            End If
                        Else
                            items.Add(discount)
                        End If
                    Next
                    result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
                Loop
            End If
            Return items
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns the current sales prices for an item through up to three passes, stopping at the
    ''' first pass that yields any price. Pass one reads Sales_Type 3 for the item. Pass two reads
    ''' Sales_Type 1 for the item and salesCode. Pass three reads Sales_Type 2 for the item. Within
    ''' each pass, prices without an ending date are kept, and so are those ending after now.
    ''' </summary>
    Public Shared Function GetSalesPrices(salesCode As String, itemNo As String) As List(Of navSales_Prices.Sales_Prices)
        Try
            Dim items As New List(Of navSales_Prices.Sales_Prices)
            Logg(String.Format("GetSalesPrices(""{0}"",""{1}"")", itemNo, salesCode), EventLogEntryType.Information)
            Dim callservice As New navSales_Prices.Sales_Prices_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Prices",
                                                                   "Sales_Prices",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navSales_Prices.Sales_Prices_Filter)
            Dim filter As New navSales_Prices.Sales_Prices_Filter
            filter.Field = navSales_Prices.Sales_Prices_Fields.Sales_Type
            ' The first pass ignores salesCode and only ties the price to itemNo.
            filter.Criteria = 3
            filters.Add(filter)

            filter = New navSales_Prices.Sales_Prices_Filter
            filter.Field = navSales_Prices.Sales_Prices_Fields.Item_No
            filter.Criteria = itemNo
            filters.Add(filter)

            'Read multiple
            Dim bookmark_key As String = Nothing
            Dim result As navSales_Prices.Sales_Prices() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark (Campaign): {0} - {1}", result.Last.Item_No, result.Last.Unit_Price), EventLogEntryType.Information)


                For Each price As navSales_Prices.Sales_Prices In result
                    ' Is date empty?
                    If price.Ending_Date <> "#12:00:00 AM#" Then
                        ' Is date after today
                        If price.Ending_Date > Date.Now Then
                            items.Add(price)
                        End If
                    Else
                        items.Add(price)
                    End If
                Next
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop

            If items.Count = 0 Then
                ' filters.Clear() empties the list, but the filter variable still refers to the
                ' Item_No filter object of the first pass. That object is reused for Sales_Type,
                ' which is fine since the earlier array is not read again.
                filters.Clear()

                filter.Field = navSales_Prices.Sales_Prices_Fields.Sales_Type
                filter.Criteria = 1
                filters.Add(filter)

                filter = New navSales_Prices.Sales_Prices_Filter
                filter.Field = navSales_Prices.Sales_Prices_Fields.Item_No
                filter.Criteria = itemNo
                filters.Add(filter)

                filter = New navSales_Prices.Sales_Prices_Filter
                filter.Field = navSales_Prices.Sales_Prices_Fields.Sales_Code
                ' salesCode is used only in this second pass.
                filter.Criteria = salesCode
                filters.Add(filter)

                ' The bookmark is reset before each fallback pass, so each one reads its own
                ' filter set from the start.
                bookmark_key = Nothing
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
                Do While result.Length > 0
                    bookmark_key = result.Last.Key

                    'Process batch result
                    Logg(String.Format("Last bookmark (Customer price group): {0} - {1}", result.Last.Item_No, result.Last.Unit_Price), EventLogEntryType.Information)


                    For Each price As navSales_Prices.Sales_Prices In result
                        ' Is date empty?
                        If price.Ending_Date <> "#12:00:00 AM#" Then
                            ' Is date after today
                            If price.Ending_Date > Date.Now Then
                                items.Add(price)
                            End If
                        Else
                            items.Add(price)
                        End If
                    Next
                    result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
                Loop
            End If

            ' The third pass is reached only when both earlier passes kept nothing, and it filters
            ' on the item alone again.
            If items.Count = 0 Then
                filters.Clear()

                filter.Field = navSales_Prices.Sales_Prices_Fields.Sales_Type
                filter.Criteria = 2
                filters.Add(filter)

                filter = New navSales_Prices.Sales_Prices_Filter
                filter.Field = navSales_Prices.Sales_Prices_Fields.Item_No
                filter.Criteria = itemNo
                filters.Add(filter)

                bookmark_key = Nothing
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
                Do While result.Length > 0
                    bookmark_key = result.Last.Key

                    'Process batch result
                    Logg(String.Format("Last bookmark (All customers): {0} - {1}", result.Last.Item_No, result.Last.Unit_Price), EventLogEntryType.Information)

                    For Each price As navSales_Prices.Sales_Prices In result
                        ' Is date empty?
                        If price.Ending_Date <> "#12:00:00 AM#" Then
                            ' Is date after today
                            If price.Ending_Date > Date.Now Then
                                items.Add(price)
                            End If
                        Else
                            items.Add(price)
                        End If
                    Next
                    result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
                Loop
            End If

            Return items
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns every running price for Sales_Type 1 and one sales code, across all items. There are
    ''' no fallback passes, so an unknown code gives an empty list.
    ''' </summary>
    Public Shared Function GetSalesPrices(salesCode As String) As List(Of navSales_Prices.Sales_Prices)
        Try
            Dim items As New List(Of navSales_Prices.Sales_Prices)
            Logg(String.Format("GetSalesPrices(""{0}"")", salesCode), EventLogEntryType.Information)
            Dim callservice As New navSales_Prices.Sales_Prices_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Prices",
                                                                   "Sales_Prices",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navSales_Prices.Sales_Prices_Filter)
            Dim filter As New navSales_Prices.Sales_Prices_Filter
            filter.Field = navSales_Prices.Sales_Prices_Fields.Sales_Type
            filter.Criteria = 1
            filters.Add(filter)

            filter = New navSales_Prices.Sales_Prices_Filter
            filter.Field = navSales_Prices.Sales_Prices_Fields.Sales_Code
            filter.Criteria = salesCode
            filters.Add(filter)

            'Read multiple
            Dim bookmark_key As String = Nothing
            Dim result As navSales_Prices.Sales_Prices() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Item_No, result.Last.Unit_Price), EventLogEntryType.Information)


                For Each price As navSales_Prices.Sales_Prices In result
                    ' Is date empty?
                    If price.Ending_Date <> "#12:00:00 AM#" Then
                        ' Is date after today
                        If price.Ending_Date > Date.Now Then
                            items.Add(price)
                        End If
                    Else
                        items.Add(price)
                    End If
                Next
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return items
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns VAT posting setups, optionally narrowed by VAT identifier and VAT percent, paged by
    ''' FetchSize and optionally dumped to the JSON log per batch.
    ''' </summary>
    Public Shared Function GetVatPostingSetupList(Optional identifier As String = Nothing,
                                                  Optional percent As Double = Nothing) As List(Of navVAT_Posting_Setup.VAT_Posting_Setup)
        Try
            Logg("GetVatPostingSetupList", EventLogEntryType.Information)
            Dim callservice As New navVAT_Posting_Setup.VAT_Posting_Setup_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("VAT_Posting_Setup",
                                                                   "VAT_Posting_Setup",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navVAT_Posting_Setup.VAT_Posting_Setup_Filter)
            If identifier IsNot Nothing Then
                Dim filter As New navVAT_Posting_Setup.VAT_Posting_Setup_Filter
                filter.Field = navVAT_Posting_Setup.VAT_Posting_Setup_Fields.VAT_Identifier
                filter.Criteria = identifier
                filters.Add(filter)
            End If

            ' Nothing for a Double is 0. A percent of 0 therefore counts as not given and adds no
            ' filter, and only non-zero rates filter on VAT_Percent.
            If percent <> Nothing Then
                Dim filter As New navVAT_Posting_Setup.VAT_Posting_Setup_Filter
                filter.Field = navVAT_Posting_Setup.VAT_Posting_Setup_Fields.VAT_Percent
                filter.Criteria = percent
                filters.Add(filter)
            End If

            'Read multiple
            Dim VatSetupList As New List(Of navVAT_Posting_Setup.VAT_Posting_Setup)
            Dim bookmark_key As String = Nothing
            Dim result As navVAT_Posting_Setup.VAT_Posting_Setup() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.VAT_Percent, result.Last.VAT_Prod_Posting_Group), EventLogEntryType.Information)

                ' The stored Json value is converted implicitly to Boolean here, where the item
                ' methods use CBool. A value that cannot convert throws and is rethrown by the
                ' Catch.
                If Core.Tools.GetRegistryValue("Json", False, "Integration\Dynamics NAV", "BelvoDex") Then
                    Dim javaScriptSerializer As New System.Web.Script.Serialization.JavaScriptSerializer With {
                            .MaxJsonLength = Int32.MaxValue,
                            .RecursionLimit = 100
                            }
                    JsonLogg(javaScriptSerializer.Serialize(result), "GetVatPostingSetupList")
                End If

                VatSetupList.AddRange(result)
                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return VatSetupList
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns every general product posting group, unfiltered, with the same per-batch JSON dump
    ''' as the VAT setup list when the Json setting is on.
    ''' </summary>
    Public Shared Function GetProductPostingGroupsList() As List(Of navGen_Product_Posting_Groups.Gen_Product_Posting_Groups)
        Try
            Logg("GetProductPostingGroupsList", EventLogEntryType.Information)
            Dim callservice As New navGen_Product_Posting_Groups.Gen_Product_Posting_Groups_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Gen_Product_Posting_Groups",
                                                                   "Gen_Product_Posting_Groups",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim Filters As New List(Of navGen_Product_Posting_Groups.Gen_Product_Posting_Groups_Filter)

            'Read multiple
            Dim postingGroups As New List(Of navGen_Product_Posting_Groups.Gen_Product_Posting_Groups)
            Dim bookmark_key As String = Nothing
            Dim result As navGen_Product_Posting_Groups.Gen_Product_Posting_Groups() = callservice.ReadMultiple(Filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.Code, result.Last.Description), EventLogEntryType.Information)

                If Core.Tools.GetRegistryValue("Json", False, "Integration\Dynamics NAV", "BelvoDex") Then
                    Dim javaScriptSerializer As New System.Web.Script.Serialization.JavaScriptSerializer With {
                            .MaxJsonLength = Int32.MaxValue,
                            .RecursionLimit = 100
                            }
                    JsonLogg(javaScriptSerializer.Serialize(result), "GetProductPostingGroupsList")
                End If

                postingGroups.AddRange(result)
                result = callservice.ReadMultiple(Filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return postingGroups
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns sales orders, filtered by number, external document number and sell-to customer when
    ''' each argument is not Nothing, or every order with none. number is typed Object, so any value
    ''' is accepted and handed to Criteria as is. DeleteSalesOrder relies on this method to find the
    ''' order it removes.
    ''' </summary>
    Public Shared Function GetSalesOrderList(Optional number As Object = Nothing,
                                             Optional externalDocumentNo As String = Nothing,
                                             Optional customerNo As String = Nothing) As List(Of navSales_Order.Sales_Order)
        Try
            Logg("GetSalesOrderList", EventLogEntryType.Information)
            Dim callservice As New navSales_Order.Sales_Order_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                               "Sales_Order",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navSales_Order.Sales_Order_Filter)
            If number IsNot Nothing Then
                Dim filter As New navSales_Order.Sales_Order_Filter
                filter.Field = navSales_Order.Sales_Order_Fields.No
                filter.Criteria = number
                filters.Add(filter)
            End If

            If externalDocumentNo IsNot Nothing Then
                Dim filter As New navSales_Order.Sales_Order_Filter
                filter.Field = navSales_Order.Sales_Order_Fields.External_Document_No
                filter.Criteria = externalDocumentNo
                filters.Add(filter)
            End If

            If customerNo IsNot Nothing Then
                Dim filter As New navSales_Order.Sales_Order_Filter
                filter.Field = navSales_Order.Sales_Order_Fields.Sell_to_Customer_No
                filter.Criteria = customerNo
                filters.Add(filter)
            End If
            'Read multiple
            Dim orders As New List(Of navSales_Order.Sales_Order)
            Dim bookmark_key As String = Nothing
            Dim result As navSales_Order.Sales_Order() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                Logg(String.Format("Last bookmark: {0} - {1}", result.Last.No, result.Last.Sell_to_Customer_Name), EventLogEntryType.Information)

                orders.AddRange(result)

                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return orders
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a sales invoice in three round trips. Create on an empty invoice makes the document.
    ''' Update then sends the header together with one blank line object per input line. A final
    ''' Update fills those lines. Lines with an empty No become description-only lines. Each line
    ''' must have No, VatProdPostingGroup and LocationCode not Nothing, because their Length is
    ''' read.
    ''' </summary>
    Public Shared Function CreateSalesInvoice(invoice As SalesDocument) As navSales_Invoice.Sales_Invoice
        Try
            Logg("CreateSalesInvoice", EventLogEntryType.Information)
            Dim callservice As New navSales_Invoice.Sales_Invoice_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Invoice",
                                                                   "Sales_Invoice",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theInvoice As New navSales_Invoice.Sales_Invoice()
            ' The header fields are set after Create, so they reach the server only through the
            ' Update that follows.
            callservice.Create(theInvoice)
            With theInvoice
                .Sell_to_Customer_No = invoice.SellToCustomerNo
                .Prices_Including_VAT = invoice.PricesIncludingVAT
                .External_Document_No = invoice.ExternalDocumentNo
                .Document_Date = invoice.DocumentDate
                .Shipment_Date = invoice.RequestedDeliveryDate
                .Posting_Date = invoice.PostingDate
                ' Bug IN ON PREM Versions
                If invoice.SalesPersonCode.Length > 0 And Core.Tools.GetRegistryValue("UseSalesPersonCode", False, "Integration\Dynamics NAV", "BelvoDex") Then
                    ' This is reached only when the invoice has a salesperson code and
                    ' UseSalesPersonCode is on. And evaluates both sides, so SalesPersonCode must
                    ' not be Nothing even when the setting is off.
                    .Salesperson_Code = invoice.SalesPersonCode
                End If
            End With
            ReDim theInvoice.SalesLines(invoice.Lines.Count)
            For i As Integer = 0 To invoice.Lines.Count - 1
                theInvoice.SalesLines(i) = New navSales_Invoice.Sales_Invoice_Line()
            Next
            ' This Update sends the header and the blank lines, so the server holds a line for
            ' each index before the next loop assigns the values.
            callservice.Update(theInvoice)

            For i As Integer = 0 To invoice.Lines.Count - 1
                With theInvoice.SalesLines(i)

                    ' A line with an empty No gets only its Description. Type, quantity, price and
                    ' the posting values are left unset for it.
                    If invoice.Lines(i).No.Length > 0 Then
                        .Type = invoice.Lines(i).Type
                        .No = invoice.Lines(i).No
                        .Quantity = invoice.Lines(i).Quantity
                        .Unit_Price = invoice.Lines(i).UnitPrice
                        .Line_Discount_Percent = invoice.Lines(i).LineDiscountPercent
                        .Unit_of_Measure_Code = invoice.Lines(i).UnitOfMeasureCode

                        ' Empty posting group and location values are skipped, so the server's
                        ' values for those fields stay in place.
                        If invoice.Lines(i).VatProdPostingGroup.Length > 0 Then
                            .VAT_Prod_Posting_Group = invoice.Lines(i).VatProdPostingGroup
                        End If
                        If invoice.Lines(i).LocationCode.Length > 0 Then
                            .Location_Code = invoice.Lines(i).LocationCode
                        End If
                    Else
                        .Description = invoice.Lines(i).Description
                    End If

                    ' The serializer omits a value whose Specified flag is False. PriceExists,
                    ' Line_Discount_Amount and LineDiscExists are therefore left out of the
                    ' request, while Line_Discount_Percent is always sent, including a zero.
                    .PriceExistsSpecified = False
                    .Line_Discount_AmountSpecified = False
                    .Line_Discount_PercentSpecified = True
                    .LineDiscExistsSpecified = False
                End With
            Next

            ' The second Update writes the filled lines, and the invoice object is returned to the
            ' caller.
            callservice.Update(theInvoice)
            Return theInvoice
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a sales invoice over four write stages and one read. Create comes first, then a
    ''' header-and-blank-lines Update, then a line-filling Update. The invoice is then read back and
    ''' a last Update sets a balancing unit price on the final line. Each Update goes through the
    ''' same deadlock retry loop. At least one input line is needed, because the balancing step
    ''' indexes the last line.
    ''' </summary>
    Public Shared Function CreateSalesInvoice2015(invoice As SalesDocument) As navSales_Invoice2015.Sales_Invoice
        Try
            Logg(String.Format("CreateSalesInvoice2015 {0}", invoice.ExternalDocumentNo), EventLogEntryType.Information)
            Dim callservice As New navSales_Invoice2015.Sales_Invoice_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Invoice",
                                                                   "Sales_Invoice",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theInvoice As New navSales_Invoice2015.Sales_Invoice()
            callservice.Create(theInvoice)
            With theInvoice
                .Sell_to_Customer_No = invoice.SellToCustomerNo
                .Prices_Including_VAT = invoice.PricesIncludingVAT
                .External_Document_No = invoice.ExternalDocumentNo
                .Document_Date = invoice.DocumentDate
                .Shipment_Date = invoice.RequestedDeliveryDate
                .Posting_Date = invoice.PostingDate
                ' Bug IN ON PREM Versions
                If invoice.SalesPersonCode.Length > 0 And Core.Tools.GetRegistryValue("UseSalesPersonCode", False, "Integration\Dynamics NAV", "BelvoDex") Then
                    .Salesperson_Code = invoice.SalesPersonCode
                End If
                ' Both shortcut dimensions come from configuration with an empty fallback, so
                ' every invoice from this method gets the same dimension values.
                .Shortcut_Dimension_1_Code = Core.Tools.GetRegistryValue("ShortcutDimension1Code", "", "Integration\Dynamics NAV", "BelvoDex")
                .Shortcut_Dimension_2_Code = Core.Tools.GetRegistryValue("ShortcutDimension2Code", "", "Integration\Dynamics NAV", "BelvoDex")
            End With

            Logg(String.Format("Invoice.Lines.Count={0}", invoice.Lines.Count), EventLogEntryType.Information)
            ReDim theInvoice.SalesLines(invoice.Lines.Count)
            For i As Integer = 0 To invoice.Lines.Count - 1
                theInvoice.SalesLines(i) = New navSales_Invoice2015.Sales_Invoice_Line()
            Next
            Logg("Created salesinvoice lines", EventLogEntryType.Information)
            ' A single counter is reused for the three retry loops and reset to 0 before each one.
            Dim NoOfCounters As Integer = 0
            ' The limit is the registry retry count plus one, so the default of 5 allows 6
            ' attempts with a wait after each deadlock but the last. If every attempt
            ' deadlocks, the last deadlock is rethrown.
            Do While NoOfCounters < NoOfRetriesToUpdateInvoice
                Try
                    callservice.Update(theInvoice)
                    ' Setting the counter to the limit is how a successful Update leaves the loop.
                    NoOfCounters = NoOfRetriesToUpdateInvoice
                Catch ex As Exception
                    ' A deadlock is recognised only by the word "deadlocked" in the exception
                    ' message. Any other failure, and a deadlock on the last attempt, is
                    ' rethrown without waiting.
                    If ex.Message.Contains("deadlocked") AndAlso NoOfCounters < NoOfRetriesToUpdateInvoice - 1 Then
                        Threading.Thread.Sleep(MillisecondsToWaitBeforeRetryToUpdateInvoice)
                        Logg("deadlocked wait...", EventLogEntryType.Information)
                        NoOfCounters += 1
                    Else
                        Throw ex
                    End If
                End Try
            Loop
            Logg("Updated invoice", EventLogEntryType.Information)
            Logg(String.Format("SalesLines.Count={0} before fill the lines", theInvoice.SalesLines.Count), EventLogEntryType.Information)
            For i As Integer = 0 To invoice.Lines.Count - 1
                With theInvoice.SalesLines(i)
                    Logg(String.Format("Fill line {0} with receipt info", i), EventLogEntryType.Information)
                    ' Lines with an empty No get only a Description, and the type, quantity and
                    ' price fields are not set for them.
                    If invoice.Lines(i).No.Length > 0 Then
                        .Type = invoice.Lines(i).Type
                        ' TypeSpecified must be True or the serializer would leave Type out of the
                        ' request.
                        .TypeSpecified = True
                        .No = invoice.Lines(i).No
                        .Description = invoice.Lines(i).Description


                        ' Quantity, unit price and discount are assigned only when non-zero, each
                        ' together with its Specified flag. A zero input leaves that field
                        ' untouched on the line object.
                        If invoice.Lines(i).Quantity <> Decimal.Zero Then
                            .Quantity = invoice.Lines(i).Quantity
                            .QuantitySpecified = True
                        End If
                        If invoice.Lines(i).UnitPrice <> Decimal.Zero Then
                            .Unit_Price = invoice.Lines(i).UnitPrice
                            .Unit_PriceSpecified = True
                        End If
                        If invoice.Lines(i).LineDiscountPercent <> Decimal.Zero Then
                            .Line_Discount_Percent = invoice.Lines(i).LineDiscountPercent
                            .Line_Discount_PercentSpecified = True
                        End If

                        If invoice.Lines(i).LocationCode.Length > 0 Then
                            .Location_Code = invoice.Lines(i).LocationCode
                        Else
                            ' An empty input location is sent as an empty Location_Code rather
                            ' than being skipped as in CreateSalesInvoice.
                            .Location_Code = ""
                        End If

                        ' Unit_of_Measure_Code is copied only when the configured Version is
                        ' exactly "2015". With the default "2013", the line keeps its unit of
                        ' measure.
                        If Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "2015" Then
                            .Unit_of_Measure_Code = invoice.Lines(i).UnitOfMeasureCode
                        End If

                        If invoice.Lines(i).VatProdPostingGroup.Length > 0 Then
                            .VAT_Prod_Posting_Group = invoice.Lines(i).VatProdPostingGroup
                        End If


                    Else
                        .Description = invoice.Lines(i).Description
                    End If
                    ' The serializer omits a value whose Specified flag is False. Clearing these
                    ' flags keeps the totals and the price and discount markers out of the
                    ' request.
                    .Total_Amount_Incl_VATSpecified = False
                    .Total_Amount_Excl_VATSpecified = False
                    .Total_VAT_AmountSpecified = False
                    .PriceExistsSpecified = False
                    .LineDiscExistsSpecified = False
                    If invoice.Lines(i).VariantCode IsNot Nothing Then
                        .Variant_Code = invoice.Lines(i).VariantCode
                    End If
                End With

            Next
            NoOfCounters = 0
            Logg("Lines finished", EventLogEntryType.Information)
            ' This is the second retry loop, restarted from zero so the line update gets the full
            ' number of attempts.
            Do While NoOfCounters < NoOfRetriesToUpdateInvoice
                Try
                    callservice.Update(theInvoice)
                    NoOfCounters = NoOfRetriesToUpdateInvoice
                Catch ex As Exception
                    If ex.Message.Contains("deadlocked") AndAlso NoOfCounters < NoOfRetriesToUpdateInvoice - 1 Then
                        Threading.Thread.Sleep(MillisecondsToWaitBeforeRetryToUpdateInvoice)
                        Logg("deadlocked wait...", EventLogEntryType.Information)
                        NoOfCounters += 1
                    Else
                        Throw ex
                    End If
                End Try
            Loop

            Logg("Update invoice", EventLogEntryType.Information)
            ' The invoice is read back by its number, so Line_Amount holds the server's values
            ' after the two updates rather than the local line objects.
            Dim filters As New List(Of navSales_Invoice2015.Sales_Invoice_Filter)
            Dim filter As New navSales_Invoice2015.Sales_Invoice_Filter
            filter.Field = navSales_Invoice2015.Sales_Invoice_Fields.No
            filter.Criteria = theInvoice.No
            filters.Add(filter)
            Dim items As New List(Of navSales_Invoice2015.Sales_Invoice)
            Dim bookmarkKey As String = Nothing
            Dim result As navSales_Invoice2015.Sales_Invoice() = callservice.ReadMultiple(filters.ToArray(), bookmarkKey, FetchSize)
            Do While result.Length > 0
                bookmarkKey = result.Last.Key
                items.AddRange(result)
                result = callservice.ReadMultiple(filters.ToArray(), bookmarkKey, FetchSize)
            Loop
            ' items(0) throws when the read returns no invoice, and the outer Catch rethrows that.
            theInvoice = items(0)

            Logg(String.Format("SalesLines.Count={0}", theInvoice.SalesLines.Count), EventLogEntryType.Information)
            ' This sums Line_Amount over the input line count and puts minus that sum into the
            ' last line's Unit_Price. Example: three lines with amounts 100, 40 and 0 give 140, so
            ' the last line's unit price becomes -140.
            Dim totalAmount As Decimal = 0
            For i As Integer = 0 To invoice.Lines.Count - 1
                totalAmount += theInvoice.SalesLines(i).Line_Amount
            Next
            ' The last input line is the target. With no input lines, the index is -1 and the
            ' method throws.
            With theInvoice.SalesLines(invoice.Lines.Count - 1)
                .Unit_Price = totalAmount * -1
                .Total_Amount_Incl_VATSpecified = False
                .Total_Amount_Excl_VATSpecified = False
                .Total_VAT_AmountSpecified = False
                .PriceExistsSpecified = False
                .Line_Discount_AmountSpecified = False
                ' Line_Discount_PercentSpecified is False here, unlike in the fill loop, so this
                ' update does not send the discount percent.
                .Line_Discount_PercentSpecified = False
                .LineDiscExistsSpecified = False
            End With

            ' This is the third retry loop. It writes the balancing price with the same deadlock
            ' rule, and the invoice read back is then returned.
            NoOfCounters = 0
            Do While NoOfCounters < NoOfRetriesToUpdateInvoice
                Try
                    callservice.Update(theInvoice)
                    NoOfCounters = NoOfRetriesToUpdateInvoice
                Catch ex As Exception
                    If ex.Message.Contains("deadlocked") AndAlso NoOfCounters < NoOfRetriesToUpdateInvoice - 1 Then
                        Threading.Thread.Sleep(MillisecondsToWaitBeforeRetryToUpdateInvoice)
                        Logg("deadlocked wait...", EventLogEntryType.Information)
                        NoOfCounters += 1
                    Else
                        Throw ex
                    End If
                End Try
            Loop

            Return theInvoice
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns True when at least one sales invoice has the given external document number on the
    ''' given location, otherwise False. Both values are always sent as filters, and all matching
    ''' pages are read before the count is checked.
    ''' </summary>
    Public Shared Function CheckIfSalesInvoiceExistsByExternalDocumentNo(ExternalDocumentNo As String, locationCode As String) As Boolean
        Try
            Logg(String.Format("CheckIfSalesInvoiceExistsByExternalVerNo {0} {1}", ExternalDocumentNo, locationCode), EventLogEntryType.Information)
            Dim callservice As New navSales_Invoice.Sales_Invoice_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Invoice",
                                                                   "Sales_Invoice",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Use external document no
            'Filters → from version 2009
            Dim filters As New List(Of navSales_Invoice.Sales_Invoice_Filter)
            Dim filter As New navSales_Invoice.Sales_Invoice_Filter

            ' Location_Code is filtered along with the external number, so the same external
            ' number on another location does not count.
            filter.Field = navSales_Invoice.Sales_Invoice_Fields.Location_Code
            filter.Criteria = locationCode
            filters.Add(filter)

            filter = New navSales_Invoice.Sales_Invoice_Filter
            filter.Field = navSales_Invoice.Sales_Invoice_Fields.External_Document_No
            filter.Criteria = ExternalDocumentNo
            filters.Add(filter)

            'Read multiple
            Dim items As New List(Of navSales_Invoice.Sales_Invoice)
            Dim bookmark_key As String = Nothing
            Dim result As navSales_Invoice.Sales_Invoice() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                items.AddRange(result)

                Logg(String.Format("Last bookmark: {0}", result.Last.No), EventLogEntryType.Information)

                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop

            ' Any positive count gives True, regardless of how many invoices share the number.
            If items.Count > 0 Then
                Return True

            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns True when at least one sales order has the given external document number on the
    ''' given location, otherwise False. It reads the Sales_Order page with both filters and pages
    ''' through all matches before deciding.
    ''' </summary>
    Public Shared Function CheckIfOrderExistsByExternalDocumentNo(ExternalDocumentNo As String, locationCode As String) As Boolean
        Try
            Logg(String.Format("CheckIfOrderExistsByExternalDocumentNo {0} {1}", ExternalDocumentNo, locationCode), EventLogEntryType.Information)
            Dim callservice As New navSales_Order.Sales_Order_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                                   "Sales_Order",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Use external document no
            'Filters → from version 2009
            Dim filters As New List(Of navSales_Order.Sales_Order_Filter)
            Dim filter As New navSales_Order.Sales_Order_Filter

            ' Both filters are always sent, so an empty locationCode filters on an empty location
            ' rather than on any location.
            filter.Field = navSales_Order.Sales_Order_Fields.Location_Code
            filter.Criteria = locationCode
            filters.Add(filter)

            filter = New navSales_Order.Sales_Order_Filter
            filter.Field = navSales_Order.Sales_Order_Fields.External_Document_No
            filter.Criteria = ExternalDocumentNo
            filters.Add(filter)

            'Read multiple
            Dim items As New List(Of navSales_Order.Sales_Order)
            Dim bookmark_key As String = Nothing
            Dim result As navSales_Order.Sales_Order() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                'Process batch result
                items.AddRange(result)

                Logg(String.Format("Last bookmark: {0}", result.Last.No), EventLogEntryType.Information)

                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop

            If items.Count > 0 Then
                Return True

            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the caller's order object back to the server with a single Update. No field is changed
    ''' here, so the caller must have read the order, including its Key, and made its changes first.
    ''' </summary>
    Public Shared Function UpdateSalesOrder(ByRef salesOrder As navSales_Order.Sales_Order) As Boolean
        Try
            Logg("UpdateSalesOrder", EventLogEntryType.Information)
            Dim callservice As New navSales_Order.Sales_Order_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                               "Sales_Order",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)
            callservice.Update(salesOrder)
        Catch ex As Exception
            Throw ex
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Creates a sales order in three round trips: Create, a header-and-blank-lines Update, then a
    ''' line-filling Update. Unlike the invoice and 2015 order methods, every line gets Type, No,
    ''' quantity, price, discount and Qty_to_Ship, with no description-only branch. Each line's
    ''' VatProdPostingGroup and LocationCode must not be Nothing.
    ''' </summary>
    Public Shared Function CreateSalesOrder(order As SalesDocument) As navSales_Order.Sales_Order
        Try
            Logg("CreateSalesOrder", EventLogEntryType.Information)
            Dim callservice As New navSales_Order.Sales_Order_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                               "Sales_Order",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theOrder As New navSales_Order.Sales_Order()
            callservice.Create(theOrder)
            With theOrder
                .Sell_to_Customer_No = order.SellToCustomerNo
                .Prices_Including_VAT = order.PricesIncludingVAT
                .External_Document_No = order.ExternalDocumentNo
                .Document_Date = order.DocumentDate
                .Requested_Delivery_Date = order.RequestedDeliveryDate
                .Posting_Date = order.PostingDate
            End With
            ReDim theOrder.SalesLines(order.Lines.Count)
            For i As Integer = 0 To order.Lines.Count - 1
                theOrder.SalesLines(i) = New navSales_Order.Sales_Order_Line()
            Next
            ' This Update places the header values and the empty line objects on the server before
            ' the lines are filled.
            callservice.Update(theOrder)

            For i As Integer = 0 To order.Lines.Count - 1
                With theOrder.SalesLines(i)
                    .Type = order.Lines(i).Type
                    .No = order.Lines(i).No
                    .Quantity = order.Lines(i).Quantity
                    .Unit_Price = order.Lines(i).UnitPrice
                    .Line_Discount_Percent = order.Lines(i).LineDiscountPercent
                    ' Qty_to_Ship comes from QuantityToShip, so the shipped quantity can differ
                    ' from the ordered Quantity.
                    .Qty_to_Ship = order.Lines(i).QuantityToShip

                    If order.Lines(i).VatProdPostingGroup.Length > 0 Then
                        .VAT_Prod_Posting_Group = order.Lines(i).VatProdPostingGroup
                    End If

                    If order.Lines(i).LocationCode.Length > 0 Then
                        .Location_Code = order.Lines(i).LocationCode
                    End If

                End With
            Next
            ' The final Update writes the lines, and the order object is returned.
            callservice.Update(theOrder)
            Return theOrder
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a sales order in five round trips. Create comes first. Then the header is saved,
    ''' then the blank lines, then the filled lines. A last Update sets the configured header
    ''' location code. The header starts with an empty location, and the configured one is applied
    ''' only after the lines are saved.
    ''' </summary>
    Public Shared Function CreateSalesOrder2015(order As SalesDocument) As navSales_Order2015.Sales_Order
        Try
            Logg("CreateSalesOrder2015", EventLogEntryType.Information)
            Dim callservice As New navSales_Order2015.Sales_Order_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                               "Sales_Order",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theOrder As New navSales_Order2015.Sales_Order()
            callservice.Create(theOrder)
            With theOrder
                .Sell_to_Customer_No = order.SellToCustomerNo
                .Prices_Including_VAT = order.PricesIncludingVAT
                .External_Document_No = order.ExternalDocumentNo
                .Document_Date = order.DocumentDate
                .Requested_Delivery_Date = order.RequestedDeliveryDate
                .Posting_Date = order.PostingDate
                ' The header location starts empty. The configured LocationCode is written in the
                ' last Update, after the lines.
                .Location_Code = ""
                .Salesperson_Code = order.SalesPersonCode
                ' YourRefrence is stored in Sell_to_Contact in this variant, where the BC365
                ' variant uses Your_Reference.
                .Sell_to_Contact = order.YourRefrence
                .Shortcut_Dimension_1_Code = Core.Tools.GetRegistryValue("ShortcutDimension1Code", "", "Integration\Dynamics NAV", "BelvoDex")
                .Shortcut_Dimension_2_Code = Core.Tools.GetRegistryValue("ShortcutDimension2Code", "", "Integration\Dynamics NAV", "BelvoDex")
            End With
            ' The header is saved before the lines exist, so the customer and dates are on the
            ' server when the lines are added.
            callservice.Update(theOrder)
            ReDim theOrder.SalesLines(order.Lines.Count)
            For i As Integer = 0 To order.Lines.Count - 1
                theOrder.SalesLines(i) = New navSales_Order2015.Sales_Order_Line()
            Next
            callservice.Update(theOrder)

            For i As Integer = 0 To order.Lines.Count - 1
                With theOrder.SalesLines(i)
                    If order.Lines(i).No.Length > 0 Then
                        .Type = order.Lines(i).Type
                        .No = order.Lines(i).No
                        .Quantity = order.Lines(i).Quantity
                        .Unit_Price = order.Lines(i).UnitPrice
                        .Line_Discount_Percent = order.Lines(i).LineDiscountPercent
                        'LocationCode leeg maken en daarna vullen met sitecode uit settings.
                        If order.Lines(i).LocationCode.Length > 0 Then
                            .Location_Code = order.Lines(i).LocationCode
                        Else
                            .Location_Code = ""
                        End If
                        .Qty_to_Ship = order.Lines(i).QuantityToShip
                        ' Both version checks set the same field from the same source. With
                        ' Version "2015" the unit of measure is always copied, whatever
                        ' UseSalesPersonCode holds.
                        If Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "2015" Then
                            If CBool(Core.Tools.GetRegistryValue("UseSalesPersonCode", False, "Integration\Dynamics NAV", "BelvoDex")) Then
                                .Unit_of_Measure_Code = order.Lines(i).UnitOfMeasureCode
                            End If
                        End If
                        If Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "2015" Then
                            .Unit_of_Measure_Code = order.Lines(i).UnitOfMeasureCode
                        End If
                        If order.Lines(i).VatProdPostingGroup.Length > 0 Then
                            .VAT_Prod_Posting_Group = order.Lines(i).VatProdPostingGroup
                        End If

                    Else
                        .Description = order.Lines(i).Description
                    End If
                    .Total_Amount_Incl_VATSpecified = False
                    .Total_Amount_Excl_VATSpecified = False
                    .Total_VAT_AmountSpecified = False
                    .Invoice_Discount_AmountSpecified = False
                    .Allow_Invoice_DiscSpecified = False
                    .Invoice_Disc_PctSpecified = False
                    .Line_Discount_AmountSpecified = False
                    ' Line_Discount_PercentSpecified is True, so the discount percent is always
                    ' sent, while the other flags here keep totals and price markers out of the
                    ' request.
                    .Line_Discount_PercentSpecified = True
                    .SalesPriceExistSpecified = False
                    .SalesLineDiscExistsSpecified = False
                    If order.Lines(i).VariantCode IsNot Nothing Then
                        .Variant_Code = order.Lines(i).VariantCode
                    End If
                End With
            Next
            callservice.Update(theOrder)
            Logg("Saved order " + theOrder.No + " without location code", EventLogEntryType.Information)
            ' The header location is set only now, in its own Update. Lines that had an empty
            ' LocationCode were already saved with an empty Location_Code.
            theOrder.Location_Code = Core.Tools.GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex")
            callservice.Update(theOrder)
            Logg("Saved order " + theOrder.No + " with location code " + Core.Tools.GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex"), EventLogEntryType.Information)
            Return theOrder
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region " BC 365 "
    ''' <summary>
    ''' Creates a BC365 sales order in four round trips: Create, an Update with the header and blank
    ''' lines, an Update with the filled lines, and a final Update that sets the configured header
    ''' location. It follows CreateSalesOrder2015, but YourRefrence goes into Your_Reference, the
    ''' header is not saved on its own, and two line amount fields are kept out of the request.
    ''' </summary>
    Public Shared Function CreateSalesOrderBC365(order As SalesDocument) As navSales_Order_BC365.Sales_Order
        Try
            Logg("CreateSalesOrderBC365", EventLogEntryType.Information)
            Dim callservice As New navSales_Order_BC365.Sales_Order_Service()
            callservice.Timeout = TimeOut
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                               "Sales_Order",
                                                               "Integration\Dynamics NAV\WebServices\Names",
                                                               "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim theOrder As New navSales_Order_BC365.Sales_Order()
            callservice.Create(theOrder)
            With theOrder
                .Sell_to_Customer_No = order.SellToCustomerNo
                .Prices_Including_VAT = order.PricesIncludingVAT
                .External_Document_No = order.ExternalDocumentNo
                .Document_Date = order.DocumentDate
                .Requested_Delivery_Date = order.RequestedDeliveryDate
                .Posting_Date = order.PostingDate
                .Location_Code = ""
                .Salesperson_Code = order.SalesPersonCode
                .Your_Reference = order.YourRefrence
                .Shortcut_Dimension_1_Code = Core.Tools.GetRegistryValue("ShortcutDimension1Code", "", "Integration\Dynamics NAV", "BelvoDex")
                .Shortcut_Dimension_2_Code = Core.Tools.GetRegistryValue("ShortcutDimension2Code", "", "Integration\Dynamics NAV", "BelvoDex")
            End With
            ' The header fields set above go to the server together with the blank lines in the
            ' next Update.
            ReDim theOrder.SalesLines(order.Lines.Count)
            For i As Integer = 0 To order.Lines.Count - 1
                theOrder.SalesLines(i) = New navSales_Order_BC365.Sales_Order_Line()
            Next
            callservice.Update(theOrder)

            For i As Integer = 0 To order.Lines.Count - 1
                With theOrder.SalesLines(i)
                    If order.Lines(i).No.Length > 0 Then
                        .Type = order.Lines(i).Type
                        .No = order.Lines(i).No
                        .Quantity = order.Lines(i).Quantity
                        .Unit_Price = order.Lines(i).UnitPrice
                        .Line_Discount_Percent = order.Lines(i).LineDiscountPercent
                        'LocationCode leeg maken en daarna vullen met sitecode uit settings.
                        If order.Lines(i).LocationCode.Length > 0 Then
                            .Location_Code = order.Lines(i).LocationCode
                        Else
                            .Location_Code = ""
                        End If
                        .Qty_to_Ship = order.Lines(i).QuantityToShip
                        If Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "2015" Then
                            If CBool(Core.Tools.GetRegistryValue("UseSalesPersonCode", False, "Integration\Dynamics NAV", "BelvoDex")) Then
                                .Unit_of_Measure_Code = order.Lines(i).UnitOfMeasureCode
                            End If
                        End If
                        If Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "2015" Then
                            .Unit_of_Measure_Code = order.Lines(i).UnitOfMeasureCode
                        End If
                        If order.Lines(i).VatProdPostingGroup.Length > 0 Then
                            .VAT_Prod_Posting_Group = order.Lines(i).VatProdPostingGroup
                        End If

                    Else
                        .Description = order.Lines(i).Description
                    End If
                    .Total_Amount_Incl_VATSpecified = False
                    .Total_Amount_Excl_VATSpecified = False
                    .Total_VAT_AmountSpecified = False
                    .Invoice_Discount_AmountSpecified = False
                    .Allow_Invoice_DiscSpecified = False
                    .Invoice_Disc_PctSpecified = False
                    .Line_Discount_AmountSpecified = False
                    .Line_Discount_PercentSpecified = True
                    .SalesPriceExistSpecified = False
                    .SalesLineDiscExistsSpecified = False
                    If order.Lines(i).VariantCode IsNot Nothing Then
                        .Variant_Code = order.Lines(i).VariantCode
                    End If

                    ' Clearing these Specified flags keeps both line amounts out of the request,
                    ' so the server keeps its own amounts.
                    .Line_AmountSpecified = False
                    .TotalSalesLine_Line_AmountSpecified = False
                End With
            Next
            callservice.Update(theOrder)
            Logg("Saved order " + theOrder.No + " without location code", EventLogEntryType.Information)
            ' As in the 2015 variant, the configured location reaches the header only after the
            ' lines are saved.
            theOrder.Location_Code = Core.Tools.GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex")
            callservice.Update(theOrder)
            Logg("Saved order " + theOrder.No + " with location code " + Core.Tools.GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex"), EventLogEntryType.Information)
            Return theOrder
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Finds orders by number with GetSalesOrderList and deletes the first match by its Key, then
    ''' returns True.
    ''' </summary>
    Public Shared Function DeleteSalesOrder(number As String) As Boolean
        Try
            Logg("DeleteSalesOrder", EventLogEntryType.Information)
            Dim Orderlist As List(Of navSales_Order.Sales_Order)
            Orderlist = GetSalesOrderList(number)
            If Orderlist.Count > 0 Then
                ' The service and credentials are built only when an order was found, so no Delete
                ' call is made when nothing matches.
                Dim callservice As New navSales_Order.Sales_Order_Service()
                callservice.Timeout = TimeOut
                Dim netcred As New Net.NetworkCredential()
                netcred.UserName = ServerUsername
                netcred.Password = ServerPassword
                netcred.Domain = ServerDomain
                Dim url As String = GetUrl()
                url += String.Format("/Page/{0}", Core.Tools.GetRegistryValue("Sales_Order",
                                                                   "Sales_Order",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
                With callservice
                    .Url = url + GetTenant()
                    .Credentials = netcred
                End With
                Logg(url, EventLogEntryType.Information)

                ' Delete takes the Key from the list just read, not the order number.
                callservice.Delete(Orderlist(0).Key)
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Posts an invoice or an order through the Post_Sales_Doc codeunit. The address uses
    ''' /Codeunit/ instead of /Page/. returnValue.Success and returnValue.Message are passed to the
    ''' codeunit call to receive its outcome. TimeOut is not applied to this proxy.
    ''' </summary>
    Public Shared Function PostSalesDocument(number As String, type As DocumentType) As PostSalesDocResponse
        Try
            Logg(String.Format("PostSalesDocument(""{0}"",{1})", number, type.ToString), EventLogEntryType.Information)
            Dim callservice As New navPost_Sales_Doc.Post_Sales_Doc()
            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Codeunit/{0}", Core.Tools.GetRegistryValue("Post_Sales_Doc",
                                                                   "Post_Sales_Doc",
                                                                   "Integration\Dynamics NAV\WebServices\Names",
                                                                   "BelvoDex"))
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            Dim returnValue As New PostSalesDocResponse
            ' Each DocumentType value selects one codeunit method. A value outside the two enum
            ' members calls nothing and returns an empty response.
            If type = DocumentType.Invoice Then
                callservice.PostSalesInvoice(number, returnValue.Success, returnValue.Message)
            ElseIf type = DocumentType.Order Then
                callservice.PostSalesOrder(number, returnValue.Success, returnValue.Message)
            End If
            Return returnValue
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns item units of measure filtered by item number and unit code. An empty string skips a
    ''' filter, so two empty strings read every unit of measure. Both arguments must not be Nothing,
    ''' since their Length is read. The page name is the fixed literal ItemUnitOfMeasure, with no
    ''' configuration lookup, and TimeOut is not applied.
    ''' </summary>
    Public Shared Function GetListOfItemUnitsOfMeasure(itemNo As String, UnitCode As String) As List(Of navItemUnitOfMeasure.ItemUnitOfMeasure)
        Try
            Logg(String.Format("GetListOfItemUnitsOfMeasure(""{0}"",""{1}"")", itemNo, UnitCode), EventLogEntryType.Information)
            Dim callservice As New navItemUnitOfMeasure.ItemUnitOfMeasure_Service()

            Dim netcred As New Net.NetworkCredential()
            netcred.UserName = ServerUsername
            netcred.Password = ServerPassword
            netcred.Domain = ServerDomain
            Dim url As String = GetUrl()
            url += String.Format("/Page/{0}", "ItemUnitOfMeasure")
            With callservice
                .Url = url + GetTenant()
                .Credentials = netcred
            End With
            Logg(url, EventLogEntryType.Information)

            'Filters → from version 2009
            Dim filters As New List(Of navItemUnitOfMeasure.ItemUnitOfMeasure_Filter)
            Dim filter As navItemUnitOfMeasure.ItemUnitOfMeasure_Filter = Nothing

            ' Empty text skips the filter here, unlike the methods that test for Nothing, so an
            ' empty item number reads all items.
            If itemNo.Length > 0 Then
                filter = New navItemUnitOfMeasure.ItemUnitOfMeasure_Filter
                filter.Field = navItemUnitOfMeasure.ItemUnitOfMeasure_Fields.Item_No
                filter.Criteria = itemNo
                filters.Add(filter)
            End If

            If UnitCode.Length > 0 Then
                filter = New navItemUnitOfMeasure.ItemUnitOfMeasure_Filter
                filter.Field = navItemUnitOfMeasure.ItemUnitOfMeasure_Fields.Code
                filter.Criteria = UnitCode
                filters.Add(filter)
            End If
            'Read multiple
            Dim unitOfMeasures As New List(Of navItemUnitOfMeasure.ItemUnitOfMeasure)
            Dim bookmark_key As String = Nothing
            Dim result As navItemUnitOfMeasure.ItemUnitOfMeasure() = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Do While result.Length > 0
                bookmark_key = result.Last.Key

                unitOfMeasures.AddRange(result)

                'Process batch result
                Logg(String.Format("Last bookmark: Item:{0} - Code:{1} - Qty:{2}", result.Last.Item_No, result.Last.Code, result.Last.Qty_per_Unit_of_Measure), EventLogEntryType.Information)

                result = callservice.ReadMultiple(filters.ToArray(), bookmark_key, FetchSize)
            Loop
            Return unitOfMeasures
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Writes a message only when Initilize has built DebugLog and it is active. With the Textfile
    ''' destination, the message is appended to a daily file when the folder exists. Other
    ''' destinations, and a missing folder, go to the event log. Every failure, such as a file or
    ''' event log that cannot be written, is swallowed, so logging never breaks a service call.
    ''' EventEntryType only affects the event log entries.
    ''' </summary>
    Public Shared Sub Logg(message As String, Optional EventEntryType As EventLogEntryType = EventLogEntryType.Information)
        Try
            ' Before Initilize runs, DebugLog is Nothing and every message is dropped here.
            If DebugLog Is Nothing Then Exit Sub
            If Not DebugLog.Active Then Exit Sub
            If DebugLog.Destination = BelvoDex.Sync.Dynamics.NAV.DebugLog.Destinations.Textfile Then
                If IO.Directory.Exists(DebugLog.Path) Then
                    ' Each line is the time, a tab and the message. All lines for one day go
                    ' to "BelvoDex Sync Center Debug yyyy-MM-dd.log" under the configured path.
                    My.Computer.FileSystem.WriteAllText(DebugLog.Path + String.Format("\BelvoDex Sync Center Debug {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbCrLf, DateTime.Now, vbTab, message), True)
                Else
                    ' A missing folder sends the message to the event log under the source
                    ' "BelvoDex Sync Center" instead of creating the folder.
                    System.Diagnostics.EventLog.WriteEntry("BelvoDex Sync Center", message, EventEntryType)
                End If
            Else
                ' Destinations other than Textfile always use the event log under the fixed
                ' source. Initilize only ever sets Textfile.
                System.Diagnostics.EventLog.WriteEntry("BelvoDex Sync Center", message, EventEntryType)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Selects which codeunit method PostSalesDocument calls. By declaration order, Order is 0 and
    ''' Invoice is 1.
    ''' </summary>
    Public Enum DocumentType
        Order
        Invoice
    End Enum
End Class
