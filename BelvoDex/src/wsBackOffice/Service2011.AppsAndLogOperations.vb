' Client-side calls to a remote SOAP back-office service: bulk and single email sending,
' maintenance, several application listings, terminal, user and exception logging, software
' version lookups, an exception-table upload and a display fetch. Each operation follows one
' pattern. A blocking function packs its arguments into an object array in declaration order,
' hands it to Invoke under the operation name, and casts the first returned element. An
' asynchronous pair sends the same array through InvokeAsync, and its full overload lazily stores
' a completion delegate in a per-operation field. That callback turns the framework's completion
' arguments into a typed event raised on this proxy instance.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub SendEmailToAllAsync(ByVal auth As String, ByVal subject As String, ByVal message As String)
            ' This overload passes Nothing as the state object. Completions of several concurrent
            ' SendEmailToAll calls therefore cannot be told apart by their UserState, so callers
            ' that issue more than one at a time should use the overload that takes userState.
            Me.SendEmailToAllAsync(auth, subject, message, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendEmailToAllAsync(ByVal auth As String, ByVal subject As String, ByVal message As String, ByVal userState As Object)
            ' The completion delegate is created only on the first asynchronous call and cached in
            ' this field, so later calls reuse the same delegate instead of allocating a new one
            ' each time.
            If (Me.SendEmailToAllOperationCompleted Is Nothing) Then
                ' AddressOf on an instance method binds this proxy object, so completions always
                ' come back to the instance that started the request and raise its events, not
                ' another proxy's.
                Me.SendEmailToAllOperationCompleted = AddressOf Me.OnSendEmailToAllOperationCompleted
            End If
            ' InvokeAsync returns at once and the response is handled later by the cached
            ' callback. The array is serialized positionally into the wrapped request element, so
            ' its order must match the web method's parameter order exactly: auth, subject, then
            ' message.
            Me.InvokeAsync("SendEmailToAll", New Object() {auth, subject, message}, Me.SendEmailToAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the framework's completion object once the SendEmailToAll request finishes,
        ''' fails or is cancelled. InvokeAsync posts it through the asynchronous context captured
        ''' when the call started, so in a UI application the handler typically runs on the thread
        ''' that made the call.
        ''' </summary>
        Private Sub OnSendEmailToAllOperationCompleted(ByVal arg As Object)
            ' The backing field of the SendEmailToAllCompleted event is tested first so that no
            ' event-arguments object is built when nobody has subscribed. RaiseEvent alone would
            ' simply do nothing in that case; the check only saves the allocation.
            If (Not (Me.SendEmailToAllCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast
                ' succeeds for every completion it delivers. Passing any other object to this
                ' method would throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. When the
                ' call failed, Error carries the exception and Results holds no usable return
                ' value, so handlers should check Error and Cancelled before reading a result.
                RaiseEvent SendEmailToAllCompleted(Me, New SendEmailToAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/SendOneEmailMessage", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendOneEmailMessage(ByVal auth As String, ByVal subject As String, ByVal msg As String, ByVal recipent As String) As Boolean
            ' Invoke blocks the calling thread until the response arrives. A server-side fault
            ' surfaces here as a SoapException and a transport failure as a WebException, not as a
            ' False return. The array order is auth, subject, msg, recipent.
            Dim results() As Object = Me.Invoke("SendOneEmailMessage", New Object() {auth, subject, msg, recipent})
            ' results(0) holds the deserialized return value of the operation. CType unboxes it to
            ' Boolean; under Visual Basic conversion rules, an element of Nothing would become
            ' False rather than throwing.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendOneEmailMessageAsync(ByVal auth As String, ByVal subject As String, ByVal msg As String, ByVal recipent As String)
            ' Forwards with a userState of Nothing. The four message arguments keep the same order
            ' as in the blocking call.
            Me.SendOneEmailMessageAsync(auth, subject, msg, recipent, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendOneEmailMessageAsync(ByVal auth As String, ByVal subject As String, ByVal msg As String, ByVal recipent As String, ByVal userState As Object)
            ' The delegate is cached exactly as for SendEmailToAll but in its own field, so each
            ' operation's completions are routed only to its own callback.
            If (Me.SendOneEmailMessageOperationCompleted Is Nothing) Then
                Me.SendOneEmailMessageOperationCompleted = AddressOf Me.OnSendOneEmailMessageOperationCompleted
            End If
            ' The arguments go in the same positional order as for SendOneEmailMessage. Because
            ' subject, msg and recipent are all strings, swapping two of them here would still
            ' compile and would send the wrong value in that slot.
            Me.InvokeAsync("SendOneEmailMessage", New Object() {auth, subject, msg, recipent}, Me.SendOneEmailMessageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per SendOneEmailMessageAsync call when that request ends, regardless of
        ''' success, fault or cancellation.
        ''' </summary>
        Private Sub OnSendOneEmailMessageOperationCompleted(ByVal arg As Object)
            ' Handlers attached after the request was started still receive this event, because
            ' the subscriber check happens only when the response arrives, not when the call is
            ' made.
            If (Not (Me.SendOneEmailMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments are built from the raw Results array. Its first element is
                ' the Boolean reply only when Error is Nothing and Cancelled is False.
                RaiseEvent SendOneEmailMessageCompleted(Me, New SendOneEmailMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/Maintenance", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Maintenance(ByVal auth As String) As Boolean
            ' The request carries a single element, the auth string, wrapped in an element named
            ' after the operation.
            Dim results() As Object = Me.Invoke("Maintenance", New Object() {auth})
            ' The Boolean reply is the only element of results, because this operation declares no
            ' out or ByRef parameters.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MaintenanceAsync(ByVal auth As String)
            ' Forwards with a userState of Nothing. Overlapping maintenance requests started
            ' through this overload share the same empty state.
            Me.MaintenanceAsync(auth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MaintenanceAsync(ByVal auth As String, ByVal userState As Object)
            ' The completion delegate is cached in the per-operation field, so repeated
            ' MaintenanceAsync calls reuse it.
            If (Me.MaintenanceOperationCompleted Is Nothing) Then
                Me.MaintenanceOperationCompleted = AddressOf Me.OnMaintenanceOperationCompleted
            End If
            ' The one-element array matches the blocking Maintenance call. Both paths send an
            ' identical request and differ only in how the reply is delivered.
            Me.InvokeAsync("Maintenance", New Object() {auth}, Me.MaintenanceOperationCompleted, userState)
        End Sub
        
        Private Sub OnMaintenanceOperationCompleted(ByVal arg As Object)
            If (Not (Me.MaintenanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion in MaintenanceCompletedEventArgs so subscribers get the
                ' same sender and state they would see from any other operation in this class.
                RaiseEvent MaintenanceCompleted(Me, New MaintenanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetApps", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetApps(ByVal auth As String) As System.Data.DataTable
            ' The DataTable travels as XML, schema plus data, and is rebuilt on this side by the
            ' XML serializer before Invoke returns.
            Dim results() As Object = Me.Invoke("GetApps", New Object() {auth})
            ' CType only casts the reference here. If the service returns no table, the result
            ' stays Nothing rather than becoming an empty table, so callers should test for
            ' Nothing before reading Rows.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAppsAsync(ByVal auth As String)
            ' Forwards with a userState of Nothing.
            Me.GetAppsAsync(auth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppsAsync(ByVal auth As String, ByVal userState As Object)
            ' The delegate is created once and cached in this field for every later GetAppsAsync
            ' call.
            If (Me.GetAppsOperationCompleted Is Nothing) Then
                Me.GetAppsOperationCompleted = AddressOf Me.OnGetAppsOperationCompleted
            End If
            ' The operation name passed to Invoke and InvokeAsync must equal the name of the proxy
            ' method that carries the SOAP attribute. The framework looks up that method's
            ' metadata by this string, so renaming the method without changing the string breaks
            ' the call at run time.
            Me.InvokeAsync("GetApps", New Object() {auth}, Me.GetAppsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataTable sits in invokeArgs.Results as its first element and is handed to
                ' subscribers through GetAppsCompletedEventArgs. It is absent when Error is set.
                RaiseEvent GetAppsCompleted(Me, New GetAppsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetAppStoreApps", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAppStoreApps(ByVal auth As String) As System.Data.DataTable
            ' Same single-auth request shape as GetApps; only the operation name differs.
            Dim results() As Object = Me.Invoke("GetAppStoreApps", New Object() {auth})
            ' The cast yields Nothing, not an empty table, when the service sends no table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAppStoreAppsAsync(ByVal auth As String)
            ' Forwards with a userState of Nothing.
            Me.GetAppStoreAppsAsync(auth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppStoreAppsAsync(ByVal auth As String, ByVal userState As Object)
            ' Each operation keeps its own cached delegate, so GetAppStoreApps completions never
            ' reach the GetApps handlers.
            If (Me.GetAppStoreAppsOperationCompleted Is Nothing) Then
                Me.GetAppStoreAppsOperationCompleted = AddressOf Me.OnGetAppStoreAppsOperationCompleted
            End If
            ' The operation name string selects both the SOAP action and the response shape, and
            ' the reply is read as a DataTable.
            Me.InvokeAsync("GetAppStoreApps", New Object() {auth}, Me.GetAppStoreAppsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppStoreAppsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppStoreAppsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four completion values into the typed arguments for
                ' GetAppStoreAppsCompleted subscribers.
                RaiseEvent GetAppStoreAppsCompleted(Me, New GetAppStoreAppsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetAppStoreAllApps", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAppStoreAllApps(ByVal auth As String) As System.Data.DataTable
            ' Again only the auth string is sent. The returned table's columns are defined by the
            ' service, so nothing in this method checks its shape.
            Dim results() As Object = Me.Invoke("GetAppStoreAllApps", New Object() {auth})
            ' Reference cast of the rebuilt table; a missing table stays Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAppStoreAllAppsAsync(ByVal auth As String)
            ' Forwards with a userState of Nothing.
            Me.GetAppStoreAllAppsAsync(auth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAppStoreAllAppsAsync(ByVal auth As String, ByVal userState As Object)
            ' The completion delegate is created lazily and kept for reuse.
            If (Me.GetAppStoreAllAppsOperationCompleted Is Nothing) Then
                Me.GetAppStoreAllAppsOperationCompleted = AddressOf Me.OnGetAppStoreAllAppsOperationCompleted
            End If
            ' The array must stay in the same order as in the blocking GetAppStoreAllApps call.
            Me.InvokeAsync("GetAppStoreAllApps", New Object() {auth}, Me.GetAppStoreAllAppsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppStoreAllAppsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppStoreAllAppsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers should check Error before reading the table from the typed
                ' arguments.
                RaiseEvent GetAppStoreAllAppsCompleted(Me, New GetAppStoreAllAppsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetAllApps", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllApps(ByVal auth As String) As System.Data.DataTable
            ' Fourth table-returning operation in this group with the same single auth argument.
            Dim results() As Object = Me.Invoke("GetAllApps", New Object() {auth})
            ' Callers must test the result for Nothing before use.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAllAppsAsync(ByVal auth As String)
            ' Forwards with a userState of Nothing.
            Me.GetAllAppsAsync(auth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAllAppsAsync(ByVal auth As String, ByVal userState As Object)
            ' The delegate is cached so that repeated GetAllAppsAsync calls do not allocate a new
            ' one.
            If (Me.GetAllAppsOperationCompleted Is Nothing) Then
                Me.GetAllAppsOperationCompleted = AddressOf Me.OnGetAllAppsOperationCompleted
            End If
            ' Sends the same one-element request as the blocking GetAllApps.
            Me.InvokeAsync("GetAllApps", New Object() {auth}, Me.GetAllAppsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllAppsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllAppsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes UserState through untouched, so a caller that started several
                ' GetAllAppsAsync calls can match each reply to its request.
                RaiseEvent GetAllAppsCompleted(Me, New GetAllAppsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/LogTerminalId", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogTerminalId(ByVal auth As String, ByVal type As String, ByVal terminalId As Long, ByVal corporatenumber As String, ByVal companyName As String) As Boolean
            ' terminalId is a Long, boxed as Int64 in the array and written as a 64-bit integer.
            ' For example, LogTerminalId("a", "t", 42, "c", "n") sends 42 as the third element,
            ' between type and corporatenumber.
            Dim results() As Object = Me.Invoke("LogTerminalId", New Object() {auth, type, terminalId, corporatenumber, companyName})
            ' Unboxes the service's Boolean acknowledgement.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogTerminalIdAsync(ByVal auth As String, ByVal type As String, ByVal terminalId As Long, ByVal corporatenumber As String, ByVal companyName As String)
            ' Forwards all five values plus a userState of Nothing.
            Me.LogTerminalIdAsync(auth, type, terminalId, corporatenumber, companyName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogTerminalIdAsync(ByVal auth As String, ByVal type As String, ByVal terminalId As Long, ByVal corporatenumber As String, ByVal companyName As String, ByVal userState As Object)
            ' Lazily creates and caches the completion delegate for LogTerminalId.
            If (Me.LogTerminalIdOperationCompleted Is Nothing) Then
                Me.LogTerminalIdOperationCompleted = AddressOf Me.OnLogTerminalIdOperationCompleted
            End If
            ' Keeps the positional order auth, type, terminalId, corporatenumber, companyName,
            ' matching the blocking call.
            Me.InvokeAsync("LogTerminalId", New Object() {auth, type, terminalId, corporatenumber, companyName}, Me.LogTerminalIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogTerminalIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogTerminalIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LogTerminalIdCompleted with the unchanged completion data.
                RaiseEvent LogTerminalIdCompleted(Me, New LogTerminalIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/LogUser", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogUser(ByVal auth As String, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String) As Boolean
            ' Seven string arguments are sent in the order auth, corporateNumber, userName,
            ' message, companyName, address, city. Because all seven are strings, a swapped pair
            ' would compile and be sent in the wrong slot without complaint.
            Dim results() As Object = Me.Invoke("LogUser", New Object() {auth, corporateNumber, userName, message, companyName, address, city})
            ' Unboxes the service's Boolean reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogUserAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String)
            ' Forwards with a userState of Nothing.
            Me.LogUserAsync(auth, corporateNumber, userName, message, companyName, address, city, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogUserAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal userState As Object)
            ' Caches the completion delegate for LogUser on first use.
            If (Me.LogUserOperationCompleted Is Nothing) Then
                Me.LogUserOperationCompleted = AddressOf Me.OnLogUserOperationCompleted
            End If
            ' Must mirror the seven-element order of the blocking LogUser call.
            Me.InvokeAsync("LogUser", New Object() {auth, corporateNumber, userName, message, companyName, address, city}, Me.LogUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive LogUserCompletedEventArgs built from the raw completion
                ' values.
                RaiseEvent LogUserCompleted(Me, New LogUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/LogUser2", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogUser2(ByVal auth As String, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal cashId As Long) As Boolean
            ' Same seven strings as LogUser, plus cashId as an eighth element. cashId is boxed as
            ' a Long and written as a 64-bit integer.
            Dim results() As Object = Me.Invoke("LogUser2", New Object() {auth, corporateNumber, userName, message, companyName, address, city, cashId})
            ' Unboxes the service's Boolean reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogUser2Async(ByVal auth As String, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal cashId As Long)
            ' Forwards all eight values plus a userState of Nothing.
            Me.LogUser2Async(auth, corporateNumber, userName, message, companyName, address, city, cashId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogUser2Async(ByVal auth As String, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal cashId As Long, ByVal userState As Object)
            ' LogUser2 has its own cached delegate, separate from LogUser's.
            If (Me.LogUser2OperationCompleted Is Nothing) Then
                Me.LogUser2OperationCompleted = AddressOf Me.OnLogUser2OperationCompleted
            End If
            ' cashId must remain last. Moving it would shift a Long into a string slot, and
            ' serialization would then misplace or reject the values.
            Me.InvokeAsync("LogUser2", New Object() {auth, corporateNumber, userName, message, companyName, address, city, cashId}, Me.LogUser2OperationCompleted, userState)
        End Sub
        
        Private Sub OnLogUser2OperationCompleted(ByVal arg As Object)
            If (Not (Me.LogUser2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LogUser2Completed with the unchanged completion data.
                RaiseEvent LogUser2Completed(Me, New LogUser2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/LogException", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogException(ByVal auth As String, ByVal message As String, ByVal innerException As String, ByVal stackTrace As String, ByVal extraInfo As String, ByVal corporateNumber As String, ByVal userName As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal licenseKey As String) As Boolean
            ' Eleven string arguments: five describe the exception (auth through extraInfo), then
            ' come corporateNumber, userName, companyName, address, city and finally licenseKey. A
            ' null string is sent in its position like any other value.
            Dim results() As Object = Me.Invoke("LogException", New Object() {auth, message, innerException, stackTrace, extraInfo, corporateNumber, userName, companyName, address, city, licenseKey})
            ' Unboxes the service's Boolean reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogExceptionAsync(ByVal auth As String, ByVal message As String, ByVal innerException As String, ByVal stackTrace As String, ByVal extraInfo As String, ByVal corporateNumber As String, ByVal userName As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal licenseKey As String)
            ' Forwards all eleven values plus a userState of Nothing.
            Me.LogExceptionAsync(auth, message, innerException, stackTrace, extraInfo, corporateNumber, userName, companyName, address, city, licenseKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogExceptionAsync(ByVal auth As String, ByVal message As String, ByVal innerException As String, ByVal stackTrace As String, ByVal extraInfo As String, ByVal corporateNumber As String, ByVal userName As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal licenseKey As String, ByVal userState As Object)
            ' Caches the completion delegate for LogException.
            If (Me.LogExceptionOperationCompleted Is Nothing) Then
                Me.LogExceptionOperationCompleted = AddressOf Me.OnLogExceptionOperationCompleted
            End If
            ' The array order must match LogException exactly; with eleven strings, the compiler
            ' cannot detect a swapped pair.
            Me.InvokeAsync("LogException", New Object() {auth, message, innerException, stackTrace, extraInfo, corporateNumber, userName, companyName, address, city, licenseKey}, Me.LogExceptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogExceptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogExceptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LogExceptionCompleted with the unchanged completion data.
                RaiseEvent LogExceptionCompleted(Me, New LogExceptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetSoftwareVersion3", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoftwareVersion3(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer) As System.Data.DataTable
            ' Unlike most operations here, no auth string is sent, only three Integers. For
            ' example, GetSoftwareVersion3(2, 1, 7) sends the array {2, 1, 7} as 32-bit integers
            ' in that order.
            Dim results() As Object = Me.Invoke("GetSoftwareVersion3", New Object() {major, minor, build})
            ' The service's answer arrives as a DataTable, or Nothing when none is returned.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion3Async(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
            ' Forwards with a userState of Nothing.
            Me.GetSoftwareVersion3Async(major, minor, build, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion3Async(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal userState As Object)
            ' Caches the completion delegate for GetSoftwareVersion3.
            If (Me.GetSoftwareVersion3OperationCompleted Is Nothing) Then
                Me.GetSoftwareVersion3OperationCompleted = AddressOf Me.OnGetSoftwareVersion3OperationCompleted
            End If
            ' Sends the same three-integer request as the blocking call.
            Me.InvokeAsync("GetSoftwareVersion3", New Object() {major, minor, build}, Me.GetSoftwareVersion3OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSoftwareVersion3OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSoftwareVersion3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetSoftwareVersion3Completed with the unchanged completion data.
                RaiseEvent GetSoftwareVersion3Completed(Me, New GetSoftwareVersion3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetSoftwareVersion4", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoftwareVersion4(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal licenseKey As String) As System.Data.DataTable
            ' Extends the GetSoftwareVersion3 request with licenseKey as a fourth element after
            ' major, minor and build.
            Dim results() As Object = Me.Invoke("GetSoftwareVersion4", New Object() {major, minor, build, licenseKey})
            ' Reference cast of the deserialized table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion4Async(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal licenseKey As String)
            ' Forwards with a userState of Nothing.
            Me.GetSoftwareVersion4Async(major, minor, build, licenseKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion4Async(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal licenseKey As String, ByVal userState As Object)
            ' Caches the completion delegate for GetSoftwareVersion4.
            If (Me.GetSoftwareVersion4OperationCompleted Is Nothing) Then
                Me.GetSoftwareVersion4OperationCompleted = AddressOf Me.OnGetSoftwareVersion4OperationCompleted
            End If
            ' Keeps licenseKey in fourth position, matching the blocking call.
            Me.InvokeAsync("GetSoftwareVersion4", New Object() {major, minor, build, licenseKey}, Me.GetSoftwareVersion4OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSoftwareVersion4OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSoftwareVersion4CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetSoftwareVersion4Completed with the unchanged completion data.
                RaiseEvent GetSoftwareVersion4Completed(Me, New GetSoftwareVersion4CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetSoftwareVersion5", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoftwareVersion5(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal licenseKey As String, ByVal email As String) As System.Data.DataTable
            ' Adds email as a fifth element after licenseKey. All positions match the
            ' GetSoftwareVersion4 layout up to that point.
            Dim results() As Object = Me.Invoke("GetSoftwareVersion5", New Object() {major, minor, build, licenseKey, email})
            ' Reference cast of the deserialized table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion5Async(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal licenseKey As String, ByVal email As String)
            ' Forwards with a userState of Nothing.
            Me.GetSoftwareVersion5Async(major, minor, build, licenseKey, email, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion5Async(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal licenseKey As String, ByVal email As String, ByVal userState As Object)
            ' Caches the completion delegate for GetSoftwareVersion5.
            If (Me.GetSoftwareVersion5OperationCompleted Is Nothing) Then
                Me.GetSoftwareVersion5OperationCompleted = AddressOf Me.OnGetSoftwareVersion5OperationCompleted
            End If
            ' Same five-element order as the blocking GetSoftwareVersion5.
            Me.InvokeAsync("GetSoftwareVersion5", New Object() {major, minor, build, licenseKey, email}, Me.GetSoftwareVersion5OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSoftwareVersion5OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSoftwareVersion5CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetSoftwareVersion5Completed with the unchanged completion data.
                RaiseEvent GetSoftwareVersion5Completed(Me, New GetSoftwareVersion5CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/GetSoftwareVersion6", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSoftwareVersion6(ByVal info As SoftwareInfo) As System.Data.DataTable
            ' Sends one SoftwareInfo object, which the XML serializer writes as a single nested
            ' element, instead of separate version arguments.
            Dim results() As Object = Me.Invoke("GetSoftwareVersion6", New Object() {info})
            ' Reference cast of the deserialized table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion6Async(ByVal info As SoftwareInfo)
            ' Forwards with a userState of Nothing.
            Me.GetSoftwareVersion6Async(info, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSoftwareVersion6Async(ByVal info As SoftwareInfo, ByVal userState As Object)
            ' Caches the completion delegate for GetSoftwareVersion6.
            If (Me.GetSoftwareVersion6OperationCompleted Is Nothing) Then
                Me.GetSoftwareVersion6OperationCompleted = AddressOf Me.OnGetSoftwareVersion6OperationCompleted
            End If
            ' The info object is serialized when the request is written, so changes made to it
            ' after this call returns may or may not be sent.
            Me.InvokeAsync("GetSoftwareVersion6", New Object() {info}, Me.GetSoftwareVersion6OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSoftwareVersion6OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSoftwareVersion6CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetSoftwareVersion6Completed with the unchanged completion data.
                RaiseEvent GetSoftwareVersion6Completed(Me, New GetSoftwareVersion6CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/Exception", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Exception(ByVal auth As String, ByVal logTable As System.Data.DataTable) As Boolean
            ' logTable is serialized with its schema. A DataTable without a TableName cannot be
            ' serialized, so this call throws before sending anything if the caller left the name
            ' empty.
            Dim results() As Object = Me.Invoke("Exception", New Object() {auth, logTable})
            ' Unboxes the service's Boolean reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExceptionAsync(ByVal auth As String, ByVal logTable As System.Data.DataTable)
            ' Forwards with a userState of Nothing.
            Me.ExceptionAsync(auth, logTable, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExceptionAsync(ByVal auth As String, ByVal logTable As System.Data.DataTable, ByVal userState As Object)
            ' Caches the completion delegate for the Exception operation.
            If (Me.ExceptionOperationCompleted Is Nothing) Then
                Me.ExceptionOperationCompleted = AddressOf Me.OnExceptionOperationCompleted
            End If
            ' Serialization of logTable happens during this request too, so the same TableName
            ' requirement applies to the asynchronous path.
            Me.InvokeAsync("Exception", New Object() {auth, logTable}, Me.ExceptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnExceptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExceptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ExceptionCompleted with the unchanged completion data.
                RaiseEvent ExceptionCompleted(Me, New ExceptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.backoffice.example/ExternalDisplayFetch", RequestNamespace:="https://secure.backoffice.example/", ResponseNamespace:="https://secure.backoffice.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExternalDisplayFetch(ByVal auth As String, ByVal corporateNumber As String) As ExternalDisplay()
            ' Sends auth and corporateNumber, and receives an array of ExternalDisplay objects
            ' deserialized from the response.
            Dim results() As Object = Me.Invoke("ExternalDisplayFetch", New Object() {auth, corporateNumber})
            ' CType casts the whole array reference; it does not copy or convert the individual
            ' elements.
            Return CType(results(0),ExternalDisplay())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExternalDisplayFetchAsync(ByVal auth As String, ByVal corporateNumber As String)
            ' Forwards with a userState of Nothing.
            Me.ExternalDisplayFetchAsync(auth, corporateNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExternalDisplayFetchAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal userState As Object)
            ' Caches the completion delegate for ExternalDisplayFetch on first use.
            If (Me.ExternalDisplayFetchOperationCompleted Is Nothing) Then
                Me.ExternalDisplayFetchOperationCompleted = AddressOf Me.OnExternalDisplayFetchOperationCompleted
            End If
            ' Sends the same two-element request as the blocking ExternalDisplayFetch, in the
            ' order auth then corporateNumber.
            Me.InvokeAsync("ExternalDisplayFetch", New Object() {auth, corporateNumber}, Me.ExternalDisplayFetchOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
