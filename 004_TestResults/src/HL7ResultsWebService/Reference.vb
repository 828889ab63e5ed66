' Wraps a remote SOAP results service behind ResultsService, which inherits SoapHttpClientProtocol
' and exposes each remote operation in three forms: a blocking call through Invoke, a Begin/End
' pair through BeginInvoke and EndInvoke, and an event-based *Async call whose completion runs
' through a cached SendOrPostCallback and raises a matching Completed event. The classes below the
' client are the SOAP-encoded payloads. ResultsRequest goes out, and HL7ResultsResponse,
' HL7Message and ProviderAccount (with its nested Provider) come back. The getMore and acknowledge
' operations take a requestId string, and HL7ResultsResponse returns a value of that kind. Url and
' UseDefaultCredentials are shadowed so a flag can record whether credentials were chosen by the
' caller.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace HL7ResultsWebService
    
    ''' <summary>
    ''' The binding attribute ties every RPC method below to one named port. The two SoapInclude
    ''' attributes register HL7Message and ProviderAccount with the SOAP serializer so that arrays
    ''' of them can be written and read in requests and responses. DebuggerStepThrough makes the
    ''' debugger step over this class's code, so breakpoints belong in the calling code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ResultsServicePort", [Namespace]:="http://medplus.com/resultsHub/observations"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(HL7Message)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ProviderAccount))>  _
    Public Class ResultsService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these seven callback fields starts as Nothing and is filled the first time its
        ''' *Async method runs. One delegate per operation is then reused for every later call on
        ''' the same instance.
        ''' </summary>
        Private getResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getMoreResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private acknowledgeResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getHL7ResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getMoreHL7ResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private acknowledgeHL7ResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getProviderAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Ends up False only when the constructor found a localhost URL and turned default
        ''' credentials on by itself. Any later assignment through the UseDefaultCredentials
        ''' property sets it to True. The Url setter reads it to decide whether it may undo that
        ''' automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This is the default endpoint: an HTTPS address on port 443. Callers can point the
            ' proxy elsewhere by assigning Url after construction.
            Me.Url = "https://shubservices.questemr.com:443/resultsHub/observations/hl7"
            ' Default Windows credentials are switched on automatically only for a localhost
            ' endpoint on port 1024 or above. The default URL above is not a localhost address, so
            ' the Else branch runs and the flag starts as True.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides, so this logic runs only when the proxy is used through a
        ''' ResultsService reference. A call made through a SoapHttpClientProtocol-typed variable
        ''' reaches the base Url directly and skips the credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the current
                ' URL is local, the caller never set UseDefaultCredentials, and the new URL is not
                ' local. For example, if the proxy was built while pointing at localhost:8080 and
                ' is then moved to a remote host, credentials go from True to False. The base URL
                ' is checked before it is replaced, which is why the assignment comes last.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also shadowed, so it only takes effect through a ResultsService reference.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that writes the value already held.
                ' After that, the Url setter never changes credentials again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The completion callback passed to InvokeAsync is posted to the synchronization context
        ''' that was current when the *Async method was called. These events therefore fire on that
        ''' context, for example the UI thread in a forms application.
        ''' </summary>
        Public Event getResultsCompleted As getResultsCompletedEventHandler
        
        Public Event getMoreResultsCompleted As getMoreResultsCompletedEventHandler
        
        Public Event acknowledgeResultsCompleted As acknowledgeResultsCompletedEventHandler
        
        Public Event getHL7ResultsCompleted As getHL7ResultsCompletedEventHandler
        
        Public Event getMoreHL7ResultsCompleted As getMoreHL7ResultsCompletedEventHandler
        
        Public Event acknowledgeHL7ResultsCompleted As acknowledgeHL7ResultsCompletedEventHandler
        
        Public Event getProviderAccountsCompleted As getProviderAccountsCompletedEventHandler
        
        ''' <summary>
        ''' RPC-style SOAP with an empty SOAPAction header. Request and response elements use the
        ''' namespace given here, and the return value is read from an element named "result".
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getResults(ByVal resultsRequest As ResultsRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> ResultsResponse
            ' Invoke serializes the argument array in the order given, sends the request and
            ' blocks until the reply arrives. It returns the return value at index 0, followed by
            ' any out values. A SOAP fault or transport failure surfaces as an exception from this
            ' call.
            Dim results() As Object = Me.Invoke("getResults", New Object() {resultsRequest})
            Return CType(results(0),ResultsResponse)
        End Function
        
        ''' <summary>
        ''' The returned IAsyncResult must later be passed to EndgetResults to collect the response.
        ''' asyncState comes back unchanged as its AsyncState.
        ''' </summary>
        Public Function BegingetResults(ByVal resultsRequest As ResultsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getResults", New Object() {resultsRequest}, callback, asyncState)
        End Function
        
        Public Function EndgetResults(ByVal asyncResult As System.IAsyncResult) As ResultsResponse
            ' EndInvoke waits if the call has not finished yet. It rethrows any error from the
            ' call here rather than in the callback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ResultsResponse)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState means the call cannot be singled out later by CancelAsync.
        ''' </summary>
        Public Overloads Sub getResultsAsync(ByVal resultsRequest As ResultsRequest)
            Me.getResultsAsync(resultsRequest, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState travels with the request and is handed back in the completion event args. That
        ''' lets a caller tell overlapping calls apart and cancel one of them through CancelAsync.
        ''' </summary>
        Public Overloads Sub getResultsAsync(ByVal resultsRequest As ResultsRequest, ByVal userState As Object)
            If (Me.getResultsOperationCompleted Is Nothing) Then
                Me.getResultsOperationCompleted = AddressOf Me.OngetResultsOperationCompleted
            End If
            Me.InvokeAsync("getResults", New Object() {resultsRequest}, Me.getResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResultsOperationCompleted(ByVal arg As Object)
            ' getResultsCompletedEvent is the hidden delegate field that Visual Basic creates
            ' behind the event. When no handler is attached it is Nothing, and the finished call's
            ' result or error is discarded without notice.
            If (Not (Me.getResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The InvokeCompletedEventArgs built by the base class are repackaged into the
                ' operation-specific args. Results, Error, Cancelled and UserState are passed on
                ' unchanged.
                RaiseEvent getResultsCompleted(Me, New getResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same RPC pattern as getResults, but the only argument is the requestId string, and it
        ''' returns a ResultsResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getMoreResults(ByVal requestId As String) As <System.Xml.Serialization.SoapElementAttribute("result")> ResultsResponse
            Dim results() As Object = Me.Invoke("getMoreResults", New Object() {requestId})
            Return CType(results(0),ResultsResponse)
        End Function
        
        ''' <summary>
        ''' Must be paired with EndgetMoreResults on the same instance to obtain the response or its
        ''' error.
        ''' </summary>
        Public Function BegingetMoreResults(ByVal requestId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getMoreResults", New Object() {requestId}, callback, asyncState)
        End Function
        
        Public Function EndgetMoreResults(ByVal asyncResult As System.IAsyncResult) As ResultsResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ResultsResponse)
        End Function
        
        Public Overloads Sub getMoreResultsAsync(ByVal requestId As String)
            Me.getMoreResultsAsync(requestId, Nothing)
        End Sub
        
        Public Overloads Sub getMoreResultsAsync(ByVal requestId As String, ByVal userState As Object)
            ' The completion delegate is created lazily here, exactly as in getResultsAsync.
            If (Me.getMoreResultsOperationCompleted Is Nothing) Then
                Me.getMoreResultsOperationCompleted = AddressOf Me.OngetMoreResultsOperationCompleted
            End If
            Me.InvokeAsync("getMoreResults", New Object() {requestId}, Me.getMoreResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetMoreResultsOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the result of this call is dropped.
            If (Not (Me.getMoreResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getMoreResultsCompleted(Me, New getMoreResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation has no return value, so the object array from Invoke is ignored. Faults
        ''' still surface as exceptions. The string array is sent as the second RPC parameter, after
        ''' requestId.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Sub acknowledgeResults(ByVal requestId As String, ByVal acknowledgeMessages() As String)
            Me.Invoke("acknowledgeResults", New Object() {requestId, acknowledgeMessages})
        End Sub
        
        Public Function BeginacknowledgeResults(ByVal requestId As String, ByVal acknowledgeMessages() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("acknowledgeResults", New Object() {requestId, acknowledgeMessages}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Called only to observe completion and to rethrow any failure. There is nothing to
        ''' return.
        ''' </summary>
        Public Sub EndacknowledgeResults(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub acknowledgeResultsAsync(ByVal requestId As String, ByVal acknowledgeMessages() As String)
            Me.acknowledgeResultsAsync(requestId, acknowledgeMessages, Nothing)
        End Sub
        
        ''' <summary>
        ''' The requestId and message array are captured in the argument array when the call starts.
        ''' Changing the caller's array afterwards does not alter what is sent.
        ''' </summary>
        Public Overloads Sub acknowledgeResultsAsync(ByVal requestId As String, ByVal acknowledgeMessages() As String, ByVal userState As Object)
            If (Me.acknowledgeResultsOperationCompleted Is Nothing) Then
                Me.acknowledgeResultsOperationCompleted = AddressOf Me.OnacknowledgeResultsOperationCompleted
            End If
            Me.InvokeAsync("acknowledgeResults", New Object() {requestId, acknowledgeMessages}, Me.acknowledgeResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OnacknowledgeResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.acknowledgeResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Because the operation returns nothing, the plain AsyncCompletedEventArgs carries
                ' only the error, cancellation state and userState.
                RaiseEvent acknowledgeResultsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same ResultsRequest as getResults but returns HL7ResultsResponse, whose
        ''' messages are HL7Message objects carrying a control id and raw bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getHL7Results(ByVal resultsRequest As ResultsRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> HL7ResultsResponse
            Dim results() As Object = Me.Invoke("getHL7Results", New Object() {resultsRequest})
            Return CType(results(0),HL7ResultsResponse)
        End Function
        
        ''' <summary>
        ''' Begin half of the HL7 retrieval, paired with EndgetHL7Results.
        ''' </summary>
        Public Function BegingetHL7Results(ByVal resultsRequest As ResultsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getHL7Results", New Object() {resultsRequest}, callback, asyncState)
        End Function
        
        Public Function EndgetHL7Results(ByVal asyncResult As System.IAsyncResult) As HL7ResultsResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),HL7ResultsResponse)
        End Function
        
        Public Overloads Sub getHL7ResultsAsync(ByVal resultsRequest As ResultsRequest)
            Me.getHL7ResultsAsync(resultsRequest, Nothing)
        End Sub
        
        Public Overloads Sub getHL7ResultsAsync(ByVal resultsRequest As ResultsRequest, ByVal userState As Object)
            ' The completion delegate is created lazily here, exactly as for the other operations.
            If (Me.getHL7ResultsOperationCompleted Is Nothing) Then
                Me.getHL7ResultsOperationCompleted = AddressOf Me.OngetHL7ResultsOperationCompleted
            End If
            Me.InvokeAsync("getHL7Results", New Object() {resultsRequest}, Me.getHL7ResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetHL7ResultsOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the completed HL7ResultsResponse is discarded.
            If (Not (Me.getHL7ResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getHL7ResultsCompleted(Me, New getHL7ResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a requestId string, the same kind of value HL7ResultsResponse returns in its
        ''' requestId property, and answers with another HL7ResultsResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getMoreHL7Results(ByVal requestId As String) As <System.Xml.Serialization.SoapElementAttribute("result")> HL7ResultsResponse
            Dim results() As Object = Me.Invoke("getMoreHL7Results", New Object() {requestId})
            Return CType(results(0),HL7ResultsResponse)
        End Function
        
        Public Function BegingetMoreHL7Results(ByVal requestId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getMoreHL7Results", New Object() {requestId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The cast assumes the reply parsed as HL7ResultsResponse. A reply with no result element
        ''' yields Nothing.
        ''' </summary>
        Public Function EndgetMoreHL7Results(ByVal asyncResult As System.IAsyncResult) As HL7ResultsResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),HL7ResultsResponse)
        End Function
        
        Public Overloads Sub getMoreHL7ResultsAsync(ByVal requestId As String)
            Me.getMoreHL7ResultsAsync(requestId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is built once per instance and shared by all getMoreHL7Results
        ''' calls made through this method.
        ''' </summary>
        Public Overloads Sub getMoreHL7ResultsAsync(ByVal requestId As String, ByVal userState As Object)
            If (Me.getMoreHL7ResultsOperationCompleted Is Nothing) Then
                Me.getMoreHL7ResultsOperationCompleted = AddressOf Me.OngetMoreHL7ResultsOperationCompleted
            End If
            Me.InvokeAsync("getMoreHL7Results", New Object() {requestId}, Me.getMoreHL7ResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetMoreHL7ResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getMoreHL7ResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getMoreHL7ResultsCompleted(Me, New getMoreHL7ResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends HL7Message objects rather than strings. This is why the class-level SoapInclude
        ''' registers HL7Message with the serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Sub acknowledgeHL7Results(ByVal requestId As String, ByVal acknowledgeMessages() As HL7Message)
            Me.Invoke("acknowledgeHL7Results", New Object() {requestId, acknowledgeMessages})
        End Sub
        
        Public Function BeginacknowledgeHL7Results(ByVal requestId As String, ByVal acknowledgeMessages() As HL7Message, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("acknowledgeHL7Results", New Object() {requestId, acknowledgeMessages}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the asynchronous acknowledgement and rethrows any fault it produced.
        ''' </summary>
        Public Sub EndacknowledgeHL7Results(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub acknowledgeHL7ResultsAsync(ByVal requestId As String, ByVal acknowledgeMessages() As HL7Message)
            Me.acknowledgeHL7ResultsAsync(requestId, acknowledgeMessages, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState given here is what CancelAsync must receive in order to cancel this
        ''' particular acknowledgement.
        ''' </summary>
        Public Overloads Sub acknowledgeHL7ResultsAsync(ByVal requestId As String, ByVal acknowledgeMessages() As HL7Message, ByVal userState As Object)
            If (Me.acknowledgeHL7ResultsOperationCompleted Is Nothing) Then
                Me.acknowledgeHL7ResultsOperationCompleted = AddressOf Me.OnacknowledgeHL7ResultsOperationCompleted
            End If
            Me.InvokeAsync("acknowledgeHL7Results", New Object() {requestId, acknowledgeMessages}, Me.acknowledgeHL7ResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OnacknowledgeHL7ResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.acknowledgeHL7ResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with acknowledgeResults, only error, cancellation and userState are reported.
                RaiseEvent acknowledgeHL7ResultsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation with no parameters. It returns an array of ProviderAccount, which the
        ''' class-level SoapInclude makes serializable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getProviderAccounts() As <System.Xml.Serialization.SoapElementAttribute("result")> ProviderAccount()
            ' In Visual Basic, New Object(-1) {} creates an empty array, so the RPC request
            ' carries no parameter elements.
            Dim results() As Object = Me.Invoke("getProviderAccounts", New Object(-1) {})
            ' If the reply contains no accounts element, results(0) is Nothing and Nothing is
            ' returned rather than an empty array.
            Return CType(results(0),ProviderAccount())
        End Function
        
        Public Function BegingetProviderAccounts(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getProviderAccounts", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetProviderAccounts(ByVal asyncResult As System.IAsyncResult) As ProviderAccount()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ProviderAccount())
        End Function
        
        Public Overloads Sub getProviderAccountsAsync()
            Me.getProviderAccountsAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState is optional here too. Nothing leaves the call impossible to target
        ''' individually with CancelAsync.
        ''' </summary>
        Public Overloads Sub getProviderAccountsAsync(ByVal userState As Object)
            If (Me.getProviderAccountsOperationCompleted Is Nothing) Then
                Me.getProviderAccountsOperationCompleted = AddressOf Me.OngetProviderAccountsOperationCompleted
            End If
            Me.InvokeAsync("getProviderAccounts", New Object(-1) {}, Me.getProviderAccountsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetProviderAccountsOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the account list from this call is lost.
            If (Not (Me.getProviderAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getProviderAccountsCompleted(Me, New getProviderAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which aborts the pending InvokeAsync call registered under
        ''' this userState. That operation's Completed event then reports Cancelled as True.
        ''' Begin/End calls are not affected.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local for credential purposes. Nothing or an empty
        ''' string gives False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException.
            ' That exception propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' The criteria object passed to getResults and getHL7Results. The SoapType attribute fixes the
    ''' XML namespace its fields are encoded under, which the server must recognise.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Public Class ResultsRequest
        
        ''' <summary>
        ''' The dates are plain strings that are sent exactly as set. No format is checked or
        ''' converted on the client.
        ''' </summary>
        Private endDateField As String
        
        ''' <summary>
        ''' Nullable, so leaving it Nothing sends an explicit nil element instead of a zero.
        ''' </summary>
        Private maxMessagesField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' When Nothing, this is encoded as nil rather than as an empty array, because the property
        ''' is marked IsNullable.
        ''' </summary>
        Private providerAccountIdsField() As String
        
        ''' <summary>
        ''' The two Boolean flags cannot be nil. They are always sent, defaulting to False when the
        ''' caller never sets them.
        ''' </summary>
        Private retrieveFinalsOnlyField As Boolean
        
        Private retrieveObsoleteResultsField As Boolean
        
        Private startDateField As String
        
        ''' <summary>
        ''' IsNullable makes a Nothing date appear on the wire as a nil element rather than being
        ''' left out.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property endDate() As String
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property maxMessages() As System.Nullable(Of Integer)
            Get
                Return Me.maxMessagesField
            End Get
            Set
                Me.maxMessagesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property providerAccountIds() As String()
            Get
                Return Me.providerAccountIdsField
            End Get
            Set
                Me.providerAccountIdsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not marked nullable, so this is always serialized, with False as its default value.
        ''' </summary>
        Public Property retrieveFinalsOnly() As Boolean
            Get
                Return Me.retrieveFinalsOnlyField
            End Get
            Set
                Me.retrieveFinalsOnlyField = value
            End Set
        End Property
        
        Public Property retrieveObsoleteResults() As Boolean
            Get
                Return Me.retrieveObsoleteResultsField
            End Get
            Set
                Me.retrieveObsoleteResultsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property startDate() As String
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carried inside ProviderAccount.provider. It holds two nullable strings and no other logic.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Public Class Provider
        
        Private descriptionField As String
        
        Private nameField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One element of the array returned by getProviderAccounts. It nests a Provider object, and
    ''' each string field may come back as Nothing when the server sends nil.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Public Class ProviderAccount
        
        Private accountIdField As String
        
        Private accountNameField As String
        
        Private descriptionField As String
        
        Private descriptiveNameField As String
        
        Private internalIdField As String
        
        ''' <summary>
        ''' May be Nothing when the response omits the nested provider, so callers should check it
        ''' before reading its fields.
        ''' </summary>
        Private providerField As Provider
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property accountId() As String
            Get
                Return Me.accountIdField
            End Get
            Set
                Me.accountIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property accountName() As String
            Get
                Return Me.accountNameField
            End Get
            Set
                Me.accountNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property descriptiveName() As String
            Get
                Return Me.descriptiveNameField
            End Get
            Set
                Me.descriptiveNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property provider() As Provider
            Get
                Return Me.providerField
            End Get
            Set
                Me.providerField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a control id string with message content. It appears both in HL7ResultsResponse and in
    ''' the array sent back through acknowledgeHL7Results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Public Class HL7Message
        
        Private controlIdField As String
        
        ''' <summary>
        ''' Holds raw bytes. Turning them into text, and choosing the encoding to do it, is left to
        ''' the caller.
        ''' </summary>
        Private messageField() As Byte
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property controlId() As String
            Get
                Return Me.controlIdField
            End Get
            Set
                Me.controlIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes the serializer base64-encode these bytes on the way out and
        ''' decode them on the way in. Callers only ever see the decoded bytes.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property message() As Byte()
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The reply type of getHL7Results and getMoreHL7Results. It bundles the returned messages with
    ''' a requestId string and a nullable isMore flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Public Class HL7ResultsResponse
        
        ''' <summary>
        ''' May be Nothing as well as empty when the reply carries no messages, so loops over it
        ''' need a null check.
        ''' </summary>
        Private hL7MessagesField() As HL7Message
        
        ''' <summary>
        ''' Has three states: True, False, or Nothing when the server sends nil. Reading .Value
        ''' without checking HasValue throws InvalidOperationException when it is Nothing, while
        ''' GetValueOrDefault treats a missing value as False.
        ''' </summary>
        Private isMoreField As System.Nullable(Of Boolean)
        
        ''' <summary>
        ''' This string has the same type as the requestId parameter of getMoreHL7Results and
        ''' acknowledgeHL7Results, so it can be passed straight into either call.
        ''' </summary>
        Private requestIdField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property HL7Messages() As HL7Message()
            Get
                Return Me.hL7MessagesField
            End Get
            Set
                Me.hL7MessagesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property isMore() As System.Nullable(Of Boolean)
            Get
                Return Me.isMoreField
            End Get
            Set
                Me.isMoreField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property requestId() As String
            Get
                Return Me.requestIdField
            End Get
            Set
                Me.requestIdField = value
            End Set
        End Property
    End Class
    
End Namespace
