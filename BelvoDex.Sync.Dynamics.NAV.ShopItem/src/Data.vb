' Reads Dynamics NAV connection and logging settings from the registry into shared fields, then
' uses them to page through shop item cards from a NAV SOAP page service. Initilize must run first
' because it fills the server fields, FetchSize, TimeOut and the DebugLog instance; until then
' Logg writes nothing. GetShopItemList builds its service address from GetUrl, a configurable page
' name and GetTenant, adds filters and reads batches until an empty one returns. Log lines go to a
' daily text file when its folder exists and to the Windows event log otherwise.
Imports System.Linq
Imports System.IO
Imports System.Net
Imports BelvoDex.Core.Tools

Public Class Data
    ''' <summary>
    ''' Connection settings shared by every caller; they stay empty until Initilize loads them.
    ''' </summary>
    Public Shared ServerName As String = ""
    Public Shared ServerPort As String = ""
    Public Shared ServerInstance As String = ""
    Public Shared ServerDomain As String = ""
    Public Shared ServerUsername As String = ""
    Public Shared ServerPassword As String = ""
    Public Shared ServerCompany As String = ""
    Public Shared ServerUseSsl As Boolean = False
    ''' <summary>
    ''' Batch size for each ReadMultiple call; it is 0 until Initilize, whose registry default is
    ''' 1000.
    ''' </summary>
    Public Shared FetchSize As Integer = 0
    Public Shared JournalBatchName As String = "STANDARD"
    Public Shared SendCustomerNo As String = ""
    ''' <summary>
    ''' Service timeout in milliseconds; Initilize replaces 10000 with registry minutes times 60000,
    ''' so the default of 20 gives 1,200,000.
    ''' </summary>
    Public Shared TimeOut As Integer = 10000
    Public Shared DebugLog As DebugLog = Nothing

    Public Shared Function GetUrl() As String
        Try
            Dim Company As String = System.Web.HttpUtility.UrlPathEncode(ServerCompany)

            Dim Url As String = String.Format("http{0}://{1}:{2}/{3}/WS/", IIf(ServerUseSsl, "s", ""), ServerName, ServerPort, ServerInstance)
            Url += Company

            Return Url
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' If the registry read throws, the function returns Nothing, which adds nothing when
    ''' concatenated onto the URL.
    ''' </summary>
    Private Shared Function GetTenant() As String
        Try
            Dim Tenant As String = GetRegistryValue("Tenant", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            Return IIf(Tenant.Length > 0, "?tenant=" & Tenant, "")
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' On a first call, the Logg below writes nothing because DebugLog has not been assigned yet.
    ''' </summary>
    Public Shared Sub Initilize()
        Try
            Logg("Initilize")
            ServerName = GetRegistryValue("Server", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerPort = GetRegistryValue("Port", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerInstance = GetRegistryValue("Instance", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerDomain = GetRegistryValue("Domain", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerUsername = GetRegistryValue("Username", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerPassword = GetRegistryValue("Password", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerCompany = GetRegistryValue("Company", "", "Integration\Dynamics NAV\Connection", "BelvoDex")
            ServerUseSsl = GetRegistryValue("UseSsl", False, "Integration\Dynamics NAV\Connection", "BelvoDex")
            FetchSize = GetRegistryValue("FetchSize", 1000, "Integration\Dynamics NAV\Connection", "BelvoDex")

            Dim DL As New DebugLog
            ' Any nonzero Type turns logging on; JsonLogg checks the same registry value again on
            ' its own.
            DL.Active = GetRegistryValue("Type", 0, "Log", "BelvoDex")
            DL.Destination = DebugLog.Destinations.Textfile
            DL.Path = GetRegistryValue("Path", "C:\", "Log", "BelvoDex")
            DebugLog = DL

            JournalBatchName = GetRegistryValue("JournalBatchName", "STANDARD", "Integration\Dynamics NAV", "BelvoDex")

            ' The registry holds minutes; multiplying by 60000 converts them to the milliseconds
            ' the service expects.
            TimeOut = 1000 * 60 * CInt(GetRegistryValue("Timeout", 20, "Integration\Dynamics NAV\Connection", "BelvoDex"))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Results always exclude blocked items and keep only items flagged as shop items; number and
    ''' lastModifiedDate add further filters only when supplied.
    ''' </summary>
    Public Shared Function GetShopItemList(Optional ByVal number As String = Nothing, Optional ByVal lastModifiedDate As String = Nothing) As List(Of navItem_Card.Shop_Item_Card)
        Logg("GetShopItemList")
        Dim Service As New navItem_Card.Shop_Item_Card_Service
        Service.Timeout = TimeOut

        Dim Network As New NetworkCredential()
        Network.UserName = ServerUsername
        Network.Password = ServerPassword
        Network.Domain = ServerDomain

        ' The page name comes from the registry, so a renamed NAV page needs only a registry
        ' change; it defaults to "Item_Card".
        Dim Url As String = Data.GetUrl + String.Format("/Page/{0}", GetRegistryValue("Item_Card", "Item_Card", "Integration\Dynamics NAV\WebServices\Names", "BelvoDex"))
        With Service
            ' The tenant query is added only to the service address, so the logged Url below
            ' leaves it out.
            .Url = Url + GetTenant()
            .Credentials = Network
        End With
        Logg(Url)

        Dim List As New List(Of navItem_Card.Shop_Item_Card_Filter)

        Dim filter As New navItem_Card.Shop_Item_Card_Filter
        filter.Field = navItem_Card.Shop_Item_Card_Fields.Blocked
        filter.Criteria = False
        List.Add(filter)

        filter = New navItem_Card.Shop_Item_Card_Filter
        filter.Field = navItem_Card.Shop_Item_Card_Fields.Shop_Item
        filter.Criteria = True
        List.Add(filter)

        If Not number Is Nothing Then
            filter = New navItem_Card.Shop_Item_Card_Filter
            filter.Field = navItem_Card.Shop_Item_Card_Fields.No
            filter.Criteria = number
            List.Add(filter)
        End If

        If Not lastModifiedDate Is Nothing Then
            filter = New navItem_Card.Shop_Item_Card_Filter
            filter.Field = navItem_Card.Shop_Item_Card_Fields.Last_Date_Modified
            filter.Criteria = lastModifiedDate
            List.Add(filter)
        End If

        Dim ShopItems As New List(Of navItem_Card.Shop_Item_Card)
        Dim LastKey As String = Nothing
        ' Paging uses a bookmark: LastKey starts as Nothing to read from the beginning, and each
        ' later call resumes after the last record's Key. With FetchSize 1000 and 2500 items, the
        ' calls return 1000, 1000, 500, then an empty batch ends the loop.
        Dim Result As navItem_Card.Shop_Item_Card() = Service.ReadMultiple(List.ToArray, LastKey, Data.FetchSize)
        Do Until Result.Length = 0
            LastKey = Result.Last.Key
            ShopItems.AddRange(Result)
            Logg(String.Format("Last bookmark: {0} - {1}", Result.Last.No, Result.Last.Description))

            ' The Json flag is read again for every batch, so changing it takes effect during a
            ' running read.
            If GetRegistryValue("Json", False, "Integration\Dynamics NAV", "BelvoDex") Then
                Dim serializer As Web.Script.Serialization.JavaScriptSerializer = New Web.Script.Serialization.JavaScriptSerializer
                ' Raising the limit keeps large batches from exceeding the serializer's default
                ' maximum JSON length.
                serializer.MaxJsonLength = Integer.MaxValue
                serializer.RecursionLimit = 100
                JsonLogg(serializer.Serialize(Result), "GetItemList")
            End If

            Result = Service.ReadMultiple(List.ToArray, LastKey, Data.FetchSize)
        Loop

        Return ShopItems
    End Function

    ''' <summary>
    ''' Inserts line breaks after "{" and before "}" and "]" for readability, then appends a
    ''' timestamp, the function name and the text to a daily file. Any failure, including an unset
    ''' DebugLog, is swallowed.
    ''' </summary>
    Private Shared Sub JsonLogg(ByVal json As String, ByVal [function] As String)
        Try
            If GetRegistryValue("Type", 0, "Log", "BelvoDex") = 0 Then
                Return
            End If

            Dim text As String = json
            text = text.Replace("{", "{" & vbCrLf)
            text = text.Replace("}", vbCrLf & "}")
            text = text.Replace("]", vbCrLf & "]")
            My.Computer.FileSystem.WriteAllText(DebugLog.Path & String.Format("\BelvoDex Sync Center Json {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{4}{0}{3}{0}", vbCrLf, System.DateTime.Now, vbTab, text, [function]), True)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' When the configured log folder does not exist, text-file logging falls back to the event
    ''' log. Every exception is swallowed, so logging never stops the sync.
    ''' </summary>
    Public Shared Sub Logg(ByVal message As String, Optional ByVal EventEntryType As System.Diagnostics.EventLogEntryType = EventLogEntryType.Information)
        Try
            If DebugLog Is Nothing Then
                'log was not initilized
                Return
            End If

            If Not DebugLog.Active Then
                Return
            End If

            If DebugLog.Destination = DebugLog.Destinations.Textfile Then
                'Logg to textlog
                If IO.Directory.Exists(DebugLog.Path) Then
                    My.Computer.FileSystem.WriteAllText(DebugLog.Path & String.Format("\BelvoDex Sync Center Debug {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbCrLf, System.DateTime.Now, vbTab, message), True)
                Else
                    EventLog.WriteEntry("BelvoDex Sync Center", message, EventEntryType)
                End If
            Else
                'Logg to eventlog
                EventLog.WriteEntry("BelvoDex Sync Center", message, EventEntryType)
            End If
        Catch
        End Try
    End Sub

End Class

''' <summary>
''' Settings holder read by Logg and JsonLogg; Initilize fills Active and Path from the registry and
''' always picks Textfile as the destination.
''' </summary>
Public Class DebugLog
    Public Enum Destinations
        EventLog = 0
        Textfile = 1
    End Enum
    Public Property Active As Boolean = False
    Public Property Path As String = ""
    Public Property Destination As Destinations = Destinations.EventLog
End Class
