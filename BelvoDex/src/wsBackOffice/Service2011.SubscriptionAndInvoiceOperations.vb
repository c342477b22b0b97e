' Client-side SOAP calls to a back-office web service covering app end dates, license counts and
' add-ons, campaign codes, invoice fees, invoice creation and resending, due dates, license
' reopening, payments, invoice addresses, client record updates and bulk email. Most operations
' come as a set: a blocking function, a short async overload, a full async overload and a private
' completion handler. The blocking function calls Invoke with the operation name and a boxed
' argument array, then casts element 0 of the reply. The full async overload creates and caches a
' per-operation callback delegate on this proxy instance, then starts InvokeAsync. When the reply
' arrives, the completion handler wraps it in operation-specific event args and raises the
' matching event, but only if a handler is attached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs when an async DeleteApp call finishes, through the callback delegate given to
        ''' InvokeAsync. Its arg carries the reply's Results, any Error, the Cancelled flag and the
        ''' caller's userState.
        ''' </summary>
        Private Sub OnDeleteAppOperationCompleted(ByVal arg As Object)
            ' DeleteAppCompletedEvent is the hidden delegate field that VB keeps for the
            ' DeleteAppCompleted event. Nothing means no handler is attached, so the reply is
            ' dropped without building event args.
            If (Not (Me.DeleteAppCompletedEvent) Is Nothing) Then
                ' The parameter is typed Object to fit the SendOrPostCallback signature. The base
                ' class always passes an InvokeCompletedEventArgs here, so the cast holds for
                ' calls started through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed on, and the event args type reads the return
                ' value from it. Error is non-Nothing when the call failed, whether from a SOAP
                ' fault or a transport problem, so handlers should check it before reading any
                ' result.
                RaiseEvent DeleteAppCompleted(Me, New DeleteAppCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With literal use and wrapped style, the request body is one element named after the
        ''' operation, with one child element per VB parameter, in the request namespace. Renaming a
        ''' parameter therefore renames its element on the wire, and the server can no longer match
        ''' it. The first string is sent as the SOAPAction header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/SetAppEndDate", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetAppEndDate(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String, ByVal endDate As Date) As Boolean
            ' Invoke finds this call's SOAP metadata by the .NET method name, so the string must
            ' match this function's name exactly. The array must follow the declared parameter
            ' order. endDate goes out as an xsd:dateTime, and the call blocks until the reply or
            ' an exception, such as a SoapException for a server fault.
            Dim results() As Object = Me.Invoke("SetAppEndDate", New Object() {auth, licenseKey, appKey, endDate})
            ' Element 0 of results is the operation's return value. A reply of true becomes a
            ' boxed True, and CType unboxes it. Under VB conversion rules, a Nothing element would
            ' become False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completion event cannot tell this call apart from
        ''' other SetAppEndDate calls by its state.
        ''' </summary>
        Public Overloads Sub SetAppEndDateAsync(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String, ByVal endDate As Date)
            Me.SetAppEndDateAsync(auth, licenseKey, appKey, endDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is returned unchanged in the completion event args. It is also the key the
        ''' base class CancelAsync uses to cancel this specific pending call.
        ''' </summary>
        Public Overloads Sub SetAppEndDateAsync(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String, ByVal endDate As Date, ByVal userState As Object)
            ' The callback delegate is created once per proxy instance, on the first async call,
            ' and every later SetAppEndDate async call reuses it.
            If (Me.SetAppEndDateOperationCompleted Is Nothing) Then
                Me.SetAppEndDateOperationCompleted = AddressOf Me.OnSetAppEndDateOperationCompleted
            End If
            ' Returns at once. The base class captures the caller's synchronization context, so
            ' the completion handler, and with it the event, runs on that context, such as a UI
            ' thread. The name string also finds the attribute metadata of the blocking
            ' SetAppEndDate function, which must keep its name.
            Me.InvokeAsync("SetAppEndDate", New Object() {auth, licenseKey, appKey, endDate}, Me.SetAppEndDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetAppEndDateOperationCompleted(ByVal arg As Object)
            ' Skips all work when no SetAppEndDateCompleted handler is attached. A call started
            ' with no subscriber still reaches the server, but its outcome, including any error,
            ' is never surfaced.
            If (Not (Me.SetAppEndDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' SetAppEndDateCompletedEventArgs receives the raw results. Its own code is
                ' responsible for extracting the Boolean from element 0.
                RaiseEvent SetAppEndDateCompleted(Me, New SetAppEndDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding. auth is the only argument, so the request body holds just
        ''' one child element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/GetLicenseCount", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicenseCount(ByVal auth As String) As Integer
            ' Sends only the auth string, so the count returned depends solely on the identity it
            ' carries.
            Dim results() As Object = Me.Invoke("GetLicenseCount", New Object() {auth})
            ' A reply element of 5 arrives as a boxed Integer 5 in results(0), and CType returns
            ' 5. A Nothing element would yield 0 under VB conversion rules, which looks the same
            ' as a genuine zero count.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Short form of the async call. It forwards with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub GetLicenseCountAsync(ByVal auth As String)
            Me.GetLicenseCountAsync(auth, Nothing)
        End Sub
        
        Public Overloads Sub GetLicenseCountAsync(ByVal auth As String, ByVal userState As Object)
            ' Lazily caches the GetLicenseCount callback so repeated async calls do not allocate a
            ' new delegate each time.
            If (Me.GetLicenseCountOperationCompleted Is Nothing) Then
                Me.GetLicenseCountOperationCompleted = AddressOf Me.OnGetLicenseCountOperationCompleted
            End If
            ' The argument array has to match the blocking GetLicenseCount signature, because both
            ' paths share that method's serialization metadata.
            Me.InvokeAsync("GetLicenseCount", New Object() {auth}, Me.GetLicenseCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLicenseCountOperationCompleted(ByVal arg As Object)
            ' No GetLicenseCountCompleted subscriber means the count is discarded.
            If (Not (Me.GetLicenseCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied straight from the base
                ' class's completion args.
                RaiseEvent GetLicenseCountCompleted(Me, New GetLicenseCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/GetSubscriptionAddOn", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSubscriptionAddOn(ByVal auth As String, ByVal licenseKey As String) As System.Data.DataTable
            ' licenseKey goes second, matching the declared parameter order. Swapping the two
            ' strings would compile but send each value in the other's element.
            Dim results() As Object = Me.Invoke("GetSubscriptionAddOn", New Object() {auth, licenseKey})
            ' This is a reference cast, not a conversion. If the reply carries no table, the
            ' function returns Nothing, and callers must check before reading Rows. A returned
            ' DataTable is serialized with its schema, so column types survive the round trip.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetSubscriptionAddOnAsync(ByVal auth As String, ByVal licenseKey As String)
            ' Convenience overload with no state object.
            Me.GetSubscriptionAddOnAsync(auth, licenseKey, Nothing)
        End Sub
        
        Public Overloads Sub GetSubscriptionAddOnAsync(ByVal auth As String, ByVal licenseKey As String, ByVal userState As Object)
            ' The GetSubscriptionAddOn callback is assigned only once, so it stays the same
            ' delegate for the life of this proxy.
            If (Me.GetSubscriptionAddOnOperationCompleted Is Nothing) Then
                Me.GetSubscriptionAddOnOperationCompleted = AddressOf Me.OnGetSubscriptionAddOnOperationCompleted
            End If
            ' The DataTable reply is delivered through GetSubscriptionAddOnCompletedEventArgs
            ' rather than returned.
            Me.InvokeAsync("GetSubscriptionAddOn", New Object() {auth, licenseKey}, Me.GetSubscriptionAddOnOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSubscriptionAddOnOperationCompleted(ByVal arg As Object)
            ' The hidden field for the GetSubscriptionAddOnCompleted event is checked before any
            ' work is done.
            If (Not (Me.GetSubscriptionAddOnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSubscriptionAddOnCompleted(Me, New GetSubscriptionAddOnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction and element names use the spelling GetCampainCode, which the server
        ''' operation name must match character for character.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/GetCampainCode", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCampainCode(ByVal auth As String, ByVal code As String, ByVal months As Integer) As System.Data.DataTable
            ' months is an Integer serialized as xsd:int, so 12 is sent as a months element with
            ' the text 12. code and months reach the server as separate elements, not as one
            ' combined string.
            Dim results() As Object = Me.Invoke("GetCampainCode", New Object() {auth, code, months})
            ' Returns Nothing if the service sends back no table, for example when the code has no
            ' match, if the server signals that case this way.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetCampainCodeAsync(ByVal auth As String, ByVal code As String, ByVal months As Integer)
            ' Passes Nothing as the user state.
            Me.GetCampainCodeAsync(auth, code, months, Nothing)
        End Sub
        
        Public Overloads Sub GetCampainCodeAsync(ByVal auth As String, ByVal code As String, ByVal months As Integer, ByVal userState As Object)
            ' Lazy, one-time creation of the GetCampainCode completion delegate.
            If (Me.GetCampainCodeOperationCompleted Is Nothing) Then
                Me.GetCampainCodeOperationCompleted = AddressOf Me.OnGetCampainCodeOperationCompleted
            End If
            ' Uses the same three-element argument order as the blocking GetCampainCode call.
            Me.InvokeAsync("GetCampainCode", New Object() {auth, code, months}, Me.GetCampainCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCampainCodeOperationCompleted(ByVal arg As Object)
            ' Raises the event only for attached handlers.
            If (Not (Me.GetCampainCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCampainCodeCompleted(Me, New GetCampainCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/GetInvoiceFees", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetInvoiceFees(ByVal auth As String, ByVal licenseKey As String) As System.Data.DataTable
            ' Sends auth and licenseKey, and blocks until the fee table or a fault comes back.
            Dim results() As Object = Me.Invoke("GetInvoiceFees", New Object() {auth, licenseKey})
            ' As with the other table replies, the cast leaves Nothing as Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetInvoiceFeesAsync(ByVal auth As String, ByVal licenseKey As String)
            ' Overload that omits userState.
            Me.GetInvoiceFeesAsync(auth, licenseKey, Nothing)
        End Sub
        
        Public Overloads Sub GetInvoiceFeesAsync(ByVal auth As String, ByVal licenseKey As String, ByVal userState As Object)
            ' Caches the GetInvoiceFees callback on first use.
            If (Me.GetInvoiceFeesOperationCompleted Is Nothing) Then
                Me.GetInvoiceFeesOperationCompleted = AddressOf Me.OnGetInvoiceFeesOperationCompleted
            End If
            ' The reply table is handed to subscribers through GetInvoiceFeesCompletedEventArgs on
            ' the caller's captured context.
            Me.InvokeAsync("GetInvoiceFees", New Object() {auth, licenseKey}, Me.GetInvoiceFeesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetInvoiceFeesOperationCompleted(ByVal arg As Object)
            ' With no GetInvoiceFeesCompleted subscriber, the reply, including any error, is
            ' ignored.
            If (Not (Me.GetInvoiceFeesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetInvoiceFeesCompleted(Me, New GetInvoiceFeesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/CreateSubscriptionInvoice3", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateSubscriptionInvoice3(ByVal auth As String, ByVal dataSet As System.Data.DataSet) As Integer
            ' The entire DataSet, with its tables and schema, is serialized into the request body.
            ' A large set means a correspondingly large request, all sent in this single blocking
            ' call.
            Dim results() As Object = Me.Invoke("CreateSubscriptionInvoice3", New Object() {auth, dataSet})
            ' The Integer reply is read from element 0. A Nothing element converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CreateSubscriptionInvoice3Async(ByVal auth As String, ByVal dataSet As System.Data.DataSet)
            ' Starts the invoice creation without a state object.
            Me.CreateSubscriptionInvoice3Async(auth, dataSet, Nothing)
        End Sub
        
        Public Overloads Sub CreateSubscriptionInvoice3Async(ByVal auth As String, ByVal dataSet As System.Data.DataSet, ByVal userState As Object)
            ' Creates the CreateSubscriptionInvoice3 callback delegate once and reuses it.
            If (Me.CreateSubscriptionInvoice3OperationCompleted Is Nothing) Then
                Me.CreateSubscriptionInvoice3OperationCompleted = AddressOf Me.OnCreateSubscriptionInvoice3OperationCompleted
            End If
            ' The DataSet is only serialized when the request is sent, so changing it after this
            ' call returns may affect what the server receives.
            Me.InvokeAsync("CreateSubscriptionInvoice3", New Object() {auth, dataSet}, Me.CreateSubscriptionInvoice3OperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateSubscriptionInvoice3OperationCompleted(ByVal arg As Object)
            ' Skips raising when nothing listens for CreateSubscriptionInvoice3Completed.
            If (Not (Me.CreateSubscriptionInvoice3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateSubscriptionInvoice3Completed(Me, New CreateSubscriptionInvoice3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/ResendInvoice", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ResendInvoice(ByVal auth As String, ByVal id As Integer)
            ' Invoke's return array is ignored because this operation has no return value. Success
            ' is known only by the absence of an exception.
            Me.Invoke("ResendInvoice", New Object() {auth, id})
        End Sub
        
        Public Overloads Sub ResendInvoiceAsync(ByVal auth As String, ByVal id As Integer)
            ' Resends without a user state.
            Me.ResendInvoiceAsync(auth, id, Nothing)
        End Sub
        
        Public Overloads Sub ResendInvoiceAsync(ByVal auth As String, ByVal id As Integer, ByVal userState As Object)
            ' Caches the ResendInvoice completion delegate.
            If (Me.ResendInvoiceOperationCompleted Is Nothing) Then
                Me.ResendInvoiceOperationCompleted = AddressOf Me.OnResendInvoiceOperationCompleted
            End If
            ' The integer id is sent as the second element, after auth.
            Me.InvokeAsync("ResendInvoice", New Object() {auth, id}, Me.ResendInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnResendInvoiceOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field of the ResendInvoiceCompleted event.
            If (Not (Me.ResendInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs and drops invokeArgs.Results, because the
                ' operation returns nothing. Handlers can inspect only Error, Cancelled and
                ' UserState.
                RaiseEvent ResendInvoiceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/CheckDueDate", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDueDate(ByVal auth As String) As Boolean
            ' Takes only auth and returns the server's Boolean verdict.
            Dim results() As Object = Me.Invoke("CheckDueDate", New Object() {auth})
            ' A true reply becomes True. A Nothing element would read as False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CheckDueDateAsync(ByVal auth As String)
            ' Passes no user state.
            Me.CheckDueDateAsync(auth, Nothing)
        End Sub
        
        Public Overloads Sub CheckDueDateAsync(ByVal auth As String, ByVal userState As Object)
            ' The CheckDueDate callback is created lazily, once per instance.
            If (Me.CheckDueDateOperationCompleted Is Nothing) Then
                Me.CheckDueDateOperationCompleted = AddressOf Me.OnCheckDueDateOperationCompleted
            End If
            ' The argument array matches the single-parameter blocking CheckDueDate function.
            Me.InvokeAsync("CheckDueDate", New Object() {auth}, Me.CheckDueDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDueDateOperationCompleted(ByVal arg As Object)
            ' Raises CheckDueDateCompleted only when it has subscribers.
            If (Not (Me.CheckDueDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDueDateCompleted(Me, New CheckDueDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/GetClosedLicenseInvoiceUrl", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClosedLicenseInvoiceUrl(ByVal auth As String, ByVal licenseKey As String) As String
            ' Blocks until the service returns the invoice location text for the given licenseKey.
            Dim results() As Object = Me.Invoke("GetClosedLicenseInvoiceUrl", New Object() {auth, licenseKey})
            ' The string is returned as received. A Nothing element stays Nothing, so callers
            ' should check it before using the value as a link.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetClosedLicenseInvoiceUrlAsync(ByVal auth As String, ByVal licenseKey As String)
            ' Overload that passes no user state.
            Me.GetClosedLicenseInvoiceUrlAsync(auth, licenseKey, Nothing)
        End Sub
        
        Public Overloads Sub GetClosedLicenseInvoiceUrlAsync(ByVal auth As String, ByVal licenseKey As String, ByVal userState As Object)
            ' Caches the GetClosedLicenseInvoiceUrl callback.
            If (Me.GetClosedLicenseInvoiceUrlOperationCompleted Is Nothing) Then
                Me.GetClosedLicenseInvoiceUrlOperationCompleted = AddressOf Me.OnGetClosedLicenseInvoiceUrlOperationCompleted
            End If
            ' The string reply is delivered through GetClosedLicenseInvoiceUrlCompletedEventArgs.
            Me.InvokeAsync("GetClosedLicenseInvoiceUrl", New Object() {auth, licenseKey}, Me.GetClosedLicenseInvoiceUrlOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetClosedLicenseInvoiceUrlOperationCompleted(ByVal arg As Object)
            ' No subscriber means the reply is dropped.
            If (Not (Me.GetClosedLicenseInvoiceUrlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClosedLicenseInvoiceUrlCompleted(Me, New GetClosedLicenseInvoiceUrlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/OpenLicense", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenLicense(ByVal auth As String, ByVal ocrNumber As Long) As Integer
            ' ocrNumber is a Long serialized as xsd:long. A value such as 12345678901, which is
            ' above Integer's maximum of 2147483647, fits without overflow.
            Dim results() As Object = Me.Invoke("OpenLicense", New Object() {auth, ocrNumber})
            ' The Integer result is read from element 0. A Nothing element gives 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub OpenLicenseAsync(ByVal auth As String, ByVal ocrNumber As Long)
            ' Starts OpenLicense with no state object.
            Me.OpenLicenseAsync(auth, ocrNumber, Nothing)
        End Sub
        
        Public Overloads Sub OpenLicenseAsync(ByVal auth As String, ByVal ocrNumber As Long, ByVal userState As Object)
            ' One-time creation of the OpenLicense completion delegate.
            If (Me.OpenLicenseOperationCompleted Is Nothing) Then
                Me.OpenLicenseOperationCompleted = AddressOf Me.OnOpenLicenseOperationCompleted
            End If
            ' ocrNumber stays boxed as a Long in the array, so it keeps its 64-bit width on the
            ' wire.
            Me.InvokeAsync("OpenLicense", New Object() {auth, ocrNumber}, Me.OpenLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpenLicenseOperationCompleted(ByVal arg As Object)
            ' Fires OpenLicenseCompleted only if it is handled.
            If (Not (Me.OpenLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OpenLicenseCompleted(Me, New OpenLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/SetPayment", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPayment(ByVal auth As String, ByVal ocrNumber As Long, ByVal payDate As Date, ByVal amount As Decimal) As Boolean
            ' amount is a Decimal, so a payment of 199.95 is sent exactly as 199.95, with no
            ' binary floating-point rounding. payDate is sent as xsd:dateTime.
            Dim results() As Object = Me.Invoke("SetPayment", New Object() {auth, ocrNumber, payDate, amount})
            ' A Boolean reply is read from element 0. A Nothing element would become False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetPaymentAsync(ByVal auth As String, ByVal ocrNumber As Long, ByVal payDate As Date, ByVal amount As Decimal)
            ' Overload with no user state.
            Me.SetPaymentAsync(auth, ocrNumber, payDate, amount, Nothing)
        End Sub
        
        Public Overloads Sub SetPaymentAsync(ByVal auth As String, ByVal ocrNumber As Long, ByVal payDate As Date, ByVal amount As Decimal, ByVal userState As Object)
            ' Caches the SetPayment callback on first use.
            If (Me.SetPaymentOperationCompleted Is Nothing) Then
                Me.SetPaymentOperationCompleted = AddressOf Me.OnSetPaymentOperationCompleted
            End If
            ' Keeps the same four-argument order as the blocking SetPayment call: auth, ocrNumber,
            ' payDate, amount.
            Me.InvokeAsync("SetPayment", New Object() {auth, ocrNumber, payDate, amount}, Me.SetPaymentOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPaymentOperationCompleted(ByVal arg As Object)
            ' Raises SetPaymentCompleted only for attached handlers.
            If (Not (Me.SetPaymentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetPaymentCompleted(Me, New SetPaymentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/GetLastInvoiceAddress", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastInvoiceAddress(ByVal auth As String, ByVal corporateNumber As String) As String
            ' corporateNumber is sent as a string, so leading zeros or separators reach the server
            ' unchanged.
            Dim results() As Object = Me.Invoke("GetLastInvoiceAddress", New Object() {auth, corporateNumber})
            ' Returns the string reply as is, and Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetLastInvoiceAddressAsync(ByVal auth As String, ByVal corporateNumber As String)
            ' Passes Nothing as the user state.
            Me.GetLastInvoiceAddressAsync(auth, corporateNumber, Nothing)
        End Sub
        
        Public Overloads Sub GetLastInvoiceAddressAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal userState As Object)
            ' Lazily creates the GetLastInvoiceAddress callback.
            If (Me.GetLastInvoiceAddressOperationCompleted Is Nothing) Then
                Me.GetLastInvoiceAddressOperationCompleted = AddressOf Me.OnGetLastInvoiceAddressOperationCompleted
            End If
            ' The two arguments follow the blocking method's order.
            Me.InvokeAsync("GetLastInvoiceAddress", New Object() {auth, corporateNumber}, Me.GetLastInvoiceAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLastInvoiceAddressOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field of the GetLastInvoiceAddressCompleted event before doing any
            ' work.
            If (Not (Me.GetLastInvoiceAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastInvoiceAddressCompleted(Me, New GetLastInvoiceAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/CheckIfThereIsUnpaidInvoice", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckIfThereIsUnpaidInvoice(ByVal auth As String, ByVal corporateNumber As String) As String
            ' The reply is a String, not a Boolean. Callers must interpret the text themselves
            ' rather than test it as a flag.
            Dim results() As Object = Me.Invoke("CheckIfThereIsUnpaidInvoice", New Object() {auth, corporateNumber})
            ' Returns the raw string from element 0.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckIfThereIsUnpaidInvoiceAsync(ByVal auth As String, ByVal corporateNumber As String)
            ' Overload with no user state.
            Me.CheckIfThereIsUnpaidInvoiceAsync(auth, corporateNumber, Nothing)
        End Sub
        
        Public Overloads Sub CheckIfThereIsUnpaidInvoiceAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal userState As Object)
            ' The CheckIfThereIsUnpaidInvoice callback is created once and cached.
            If (Me.CheckIfThereIsUnpaidInvoiceOperationCompleted Is Nothing) Then
                Me.CheckIfThereIsUnpaidInvoiceOperationCompleted = AddressOf Me.OnCheckIfThereIsUnpaidInvoiceOperationCompleted
            End If
            ' Sends auth and corporateNumber in declared order.
            Me.InvokeAsync("CheckIfThereIsUnpaidInvoice", New Object() {auth, corporateNumber}, Me.CheckIfThereIsUnpaidInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckIfThereIsUnpaidInvoiceOperationCompleted(ByVal arg As Object)
            ' Skips raising when nothing is subscribed.
            If (Not (Me.CheckIfThereIsUnpaidInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckIfThereIsUnpaidInvoiceCompleted(Me, New CheckIfThereIsUnpaidInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/UpdateClient3", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateClient3(ByVal auth As String, ByVal name As String, ByVal address As String, ByVal zipcode As String, ByVal city As String, ByVal country As String, ByVal phone As String, ByVal orgNumber As String, ByVal licenseKey As String, ByVal computerName As String, ByVal controlBoxId As String, ByVal cashierId As Integer, ByVal version As String, ByVal email As String) As Boolean
            ' The array has 14 elements in declared order. Most are strings of the same type, so a
            ' misplaced one would still compile but land in the wrong element. cashierId is the
            ' only Integer.
            Dim results() As Object = Me.Invoke("UpdateClient3", New Object() {auth, name, address, zipcode, city, country, phone, orgNumber, licenseKey, computerName, controlBoxId, cashierId, version, email})
            ' A Boolean reply is read from element 0.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateClient3Async(ByVal auth As String, ByVal name As String, ByVal address As String, ByVal zipcode As String, ByVal city As String, ByVal country As String, ByVal phone As String, ByVal orgNumber As String, ByVal licenseKey As String, ByVal computerName As String, ByVal controlBoxId As String, ByVal cashierId As Integer, ByVal version As String, ByVal email As String)
            ' Forwards all 14 values plus Nothing as userState.
            Me.UpdateClient3Async(auth, name, address, zipcode, city, country, phone, orgNumber, licenseKey, computerName, controlBoxId, cashierId, version, email, Nothing)
        End Sub
        
        Public Overloads Sub UpdateClient3Async(ByVal auth As String, ByVal name As String, ByVal address As String, ByVal zipcode As String, ByVal city As String, ByVal country As String, ByVal phone As String, ByVal orgNumber As String, ByVal licenseKey As String, ByVal computerName As String, ByVal controlBoxId As String, ByVal cashierId As Integer, ByVal version As String, ByVal email As String, ByVal userState As Object)
            ' Caches the UpdateClient3 completion delegate.
            If (Me.UpdateClient3OperationCompleted Is Nothing) Then
                Me.UpdateClient3OperationCompleted = AddressOf Me.OnUpdateClient3OperationCompleted
            End If
            ' Must keep exactly the argument order of the blocking UpdateClient3 function, because
            ' the two paths share its serialization metadata.
            Me.InvokeAsync("UpdateClient3", New Object() {auth, name, address, zipcode, city, country, phone, orgNumber, licenseKey, computerName, controlBoxId, cashierId, version, email}, Me.UpdateClient3OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateClient3OperationCompleted(ByVal arg As Object)
            ' Raises UpdateClient3Completed only for subscribers.
            If (Not (Me.UpdateClient3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateClient3Completed(Me, New UpdateClient3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/UpdateClient4", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateClient4(ByVal auth As String, ByVal name As String, ByVal address As String, ByVal zipcode As String, ByVal city As String, ByVal country As String, ByVal phone As String, ByVal orgNumber As String, ByVal licenseKey As String, ByVal computerName As String, ByVal controlBoxId As String, ByVal cashierId As Integer, ByVal version As String, ByVal email As String, ByVal frameworkVersion As String) As Boolean
            ' Same 14 values as UpdateClient3, with frameworkVersion as a 15th element. It is a
            ' separate server operation, so the two cannot share one argument array.
            Dim results() As Object = Me.Invoke("UpdateClient4", New Object() {auth, name, address, zipcode, city, country, phone, orgNumber, licenseKey, computerName, controlBoxId, cashierId, version, email, frameworkVersion})
            ' A Boolean reply is read from element 0. A Nothing element converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateClient4Async(ByVal auth As String, ByVal name As String, ByVal address As String, ByVal zipcode As String, ByVal city As String, ByVal country As String, ByVal phone As String, ByVal orgNumber As String, ByVal licenseKey As String, ByVal computerName As String, ByVal controlBoxId As String, ByVal cashierId As Integer, ByVal version As String, ByVal email As String, ByVal frameworkVersion As String)
            ' Forwards all 15 values and a Nothing user state.
            Me.UpdateClient4Async(auth, name, address, zipcode, city, country, phone, orgNumber, licenseKey, computerName, controlBoxId, cashierId, version, email, frameworkVersion, Nothing)
        End Sub
        
        Public Overloads Sub UpdateClient4Async(ByVal auth As String, ByVal name As String, ByVal address As String, ByVal zipcode As String, ByVal city As String, ByVal country As String, ByVal phone As String, ByVal orgNumber As String, ByVal licenseKey As String, ByVal computerName As String, ByVal controlBoxId As String, ByVal cashierId As Integer, ByVal version As String, ByVal email As String, ByVal frameworkVersion As String, ByVal userState As Object)
            ' Lazy one-time creation of the UpdateClient4 callback.
            If (Me.UpdateClient4OperationCompleted Is Nothing) Then
                Me.UpdateClient4OperationCompleted = AddressOf Me.OnUpdateClient4OperationCompleted
            End If
            ' frameworkVersion must stay last, matching its position in the blocking UpdateClient4
            ' signature.
            Me.InvokeAsync("UpdateClient4", New Object() {auth, name, address, zipcode, city, country, phone, orgNumber, licenseKey, computerName, controlBoxId, cashierId, version, email, frameworkVersion}, Me.UpdateClient4OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateClient4OperationCompleted(ByVal arg As Object)
            ' Raises UpdateClient4Completed only if a handler is attached.
            If (Not (Me.UpdateClient4CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateClient4Completed(Me, New UpdateClient4CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.vendor.example/SendEmailToAll", RequestNamespace:="https://secure.vendor.example/", ResponseNamespace:="https://secure.vendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendEmailToAll(ByVal auth As String, ByVal subject As String, ByVal message As String) As Boolean
            ' Sends subject and message as separate string elements, then blocks until the service
            ' reports the outcome.
            Dim results() As Object = Me.Invoke("SendEmailToAll", New Object() {auth, subject, message})
            ' A Boolean reply is read from element 0. A Nothing element would read as False.
            Return CType(results(0),Boolean)
        End Function
        
    End Class
    
End Namespace
