' A SOAP client proxy for a printable-results service: PrintableResultsService sends four
' RPC-encoded operations over HTTP, and the other classes are the serializable request and
' response shapes plus the event-args that carry asynchronous outcomes. Each operation can be
' called three ways: a blocking call through Invoke, a Begin/End pair over IAsyncResult, or an
' Async overload. The Async overload routes completion through a lazily cached SendOrPostCallback
' to a private handler, which raises the matching Completed event. The constructor reads the
' endpoint from application settings. The shadowed Url and UseDefaultCredentials properties share
' one flag, so default credentials are switched on for a localhost endpoint and switched off again
' when the proxy moves away from it, unless the caller chose them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PrintableResultsWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PrintableResultsServicePort", [Namespace]:="http://medplus.com/resultsHub/observations"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(Global.TestResults.PrintableResultsWebService.ProviderAccount))>  _
    Partial Public Class PrintableResultsService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync for getProviderAccounts; it stays Nothing
        ''' until the first getProviderAccountsAsync call creates it, and is then reused by every
        ''' later call on this instance.
        ''' </summary>
        Private getProviderAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created completion callback, for getResults.
        ''' </summary>
        Private getResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created completion callback, for getMoreResults.
        ''' </summary>
        Private getMoreResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created completion callback, for acknowledgeResults.
        ''' </summary>
        Private acknowledgeResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials, or when the constructor's
        ''' endpoint is not a local one. While it is False, the Url setter may switch default
        ''' credentials off again. Starts False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter, not the base property directly;
            ' the endpoint address comes from application settings, so pointing at another server
            ' needs no code change.
            Me.Url = My.MySettings.Default.TestResults_PrintableResultsWebService_PrintableResultsService
            ' A localhost endpoint on port 1024 or above gets the process's default credentials
            ' without the caller asking.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above: the shadowed UseDefaultCredentials setter has
                ' just set the flag to True, and resetting it marks the value as automatic so that
                ' a later move to a non-local Url can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag is fixed at True from the start, so the Url
                ' setter never touches UseDefaultCredentials on this instance unless the caller
                ' later changes things.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This uses Shadows, not Overrides. Code that holds this instance typed as
        ''' SoapHttpClientProtocol sets the base Url directly and skips the credential logic below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False; going through
                    ' Me.UseDefaultCredentials would record the value as the caller's explicit
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, True or False, marks the setting as chosen by the caller, after which
        ''' the Url setter leaves it alone.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getProviderAccountsCompleted As getProviderAccountsCompletedEventHandler
        
        '''<remarks/>
        Public Event getResultsCompleted As getResultsCompletedEventHandler
        
        '''<remarks/>
        Public Event getMoreResultsCompleted As getMoreResultsCompletedEventHandler
        
        '''<remarks/>
        Public Event acknowledgeResultsCompleted As acknowledgeResultsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getProviderAccounts() As <System.Xml.Serialization.SoapElementAttribute("result")> ProviderAccount()
            ' Invoke looks up the SOAP description of the named method, sends the request and
            ' blocks until the reply arrives; New Object(-1) {} is an empty argument array because
            ' this operation has no parameters. A SOAP fault surfaces as a SoapException thrown
            ' from here.
            Dim results() As Object = Me.Invoke("getProviderAccounts", New Object(-1) {})
            ' Index 0 of the returned array holds the return value. A nil result element comes
            ' back as Nothing, so callers must handle a missing array as well as an empty one.
            Return CType(results(0),ProviderAccount())
        End Function
        
        '''<remarks/>
        Public Function BegingetProviderAccounts(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same call without blocking. The callback runs when it finishes, and
            ' asyncState is handed back through the IAsyncResult. Each Begin call needs a matching
            ' EndgetProviderAccounts to obtain the result or the exception.
            Return Me.BeginInvoke("getProviderAccounts", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetProviderAccounts(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.SoapElementAttribute("result")> ProviderAccount()
            ' EndInvoke waits if the call is still running and rethrows any failure of the
            ' request, so errors appear here and not in the Begin method.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ProviderAccount())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync()
            ' Sends no user state. Two overlapping calls through this overload share that same
            ' state, and the base class rejects the second one while the first is still pending.
            Me.getProviderAccountsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync(ByVal userState As Object)
            ' Built only on first use, so repeated async calls share one delegate instance.
            If (Me.getProviderAccountsOperationCompleted Is Nothing) Then
                Me.getProviderAccountsOperationCompleted = AddressOf Me.OngetProviderAccountsOperationCompleted
            End If
            ' InvokeAsync captures the current synchronization context and posts the completion
            ' callback to it, so a call started on a UI thread raises its Completed event on that
            ' thread.
            Me.InvokeAsync("getProviderAccounts", New Object(-1) {}, Me.getProviderAccountsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs that InvokeAsync posted, copies it into the typed
        ''' args and raises the public event.
        ''' </summary>
        Private Sub OngetProviderAccountsOperationCompleted(ByVal arg As Object)
            ' getProviderAccountsCompletedEvent is the hidden backing field of the event. When no
            ' handler is attached it is Nothing, and the completion, including any error it
            ' carries, is dropped without notice.
            If (Not (Me.getProviderAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged; a stored error
                ' is only rethrown when a handler reads Result.
                RaiseEvent getProviderAccountsCompleted(Me, New getProviderAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getResults(ByVal resultsRequest As ResultsRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> PrintableResultsResponse
            ' The request object is the single RPC parameter and is serialized with SOAP encoding
            ' into the ResultsRequest shape below; fields left Nothing that are marked IsNullable
            ' go out as nil elements.
            Dim results() As Object = Me.Invoke("getResults", New Object() {resultsRequest})
            ' The reply is cast to PrintableResultsResponse; a nil result yields Nothing rather
            ' than an exception.
            Return CType(results(0),PrintableResultsResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetResults(ByVal resultsRequest As ResultsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form; the request object is captured now, so changing it before
            ' EndgetResults affects nothing already sent only if serialization has already
            ' happened, which this code does not control.
            Return Me.BeginInvoke("getResults", New Object() {resultsRequest}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetResults(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.SoapElementAttribute("result")> PrintableResultsResponse
            ' Rethrows any failure of the call started by BegingetResults.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),PrintableResultsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResultsAsync(ByVal resultsRequest As ResultsRequest)
            Me.getResultsAsync(resultsRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResultsAsync(ByVal resultsRequest As ResultsRequest, ByVal userState As Object)
            ' Built on first use and then shared by every later getResultsAsync call.
            If (Me.getResultsOperationCompleted Is Nothing) Then
                Me.getResultsOperationCompleted = AddressOf Me.OngetResultsOperationCompleted
            End If
            ' The same userState object must not be reused for two calls pending at once; it is
            ' also the key CancelAsync uses.
            Me.InvokeAsync("getResults", New Object() {resultsRequest}, Me.getResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResultsOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the finished call's response or error is discarded.
            If (Not (Me.getResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Packs the outcome into getResultsCompletedEventArgs, whose Result property gives
                ' the PrintableResultsResponse.
                RaiseEvent getResultsCompleted(Me, New getResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Function getMoreResults(ByVal requestId As String) As <System.Xml.Serialization.SoapElementAttribute("result")> PrintableResultsResponse
            ' requestId is sent as a plain string; nothing in this class checks it against an
            ' earlier response.
            Dim results() As Object = Me.Invoke("getMoreResults", New Object() {requestId})
            Return CType(results(0),PrintableResultsResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetMoreResults(ByVal requestId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of getMoreResults; finish it with EndgetMoreResults.
            Return Me.BeginInvoke("getMoreResults", New Object() {requestId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetMoreResults(ByVal asyncResult As System.IAsyncResult) As <System.Xml.Serialization.SoapElementAttribute("result")> PrintableResultsResponse
            ' Rethrows any failure of the call and otherwise returns the response at index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),PrintableResultsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getMoreResultsAsync(ByVal requestId As String)
            Me.getMoreResultsAsync(requestId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getMoreResultsAsync(ByVal requestId As String, ByVal userState As Object)
            ' Created on first use and then reused.
            If (Me.getMoreResultsOperationCompleted Is Nothing) Then
                Me.getMoreResultsOperationCompleted = AddressOf Me.OngetMoreResultsOperationCompleted
            End If
            ' Same dispatch as the other Async overloads: the completion is posted to the captured
            ' context and handled by OngetMoreResultsOperationCompleted.
            Me.InvokeAsync("getMoreResults", New Object() {requestId}, Me.getMoreResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetMoreResultsOperationCompleted(ByVal arg As Object)
            ' Skips raising when no handler is attached.
            If (Not (Me.getMoreResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' getMoreResults answers with the same PrintableResultsResponse type as
                ' getResults, so handlers for both events can share processing code.
                RaiseEvent getMoreResultsCompleted(Me, New getMoreResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/resultsHub/observations", ResponseNamespace:="http://medplus.com/resultsHub/observations")>  _
        Public Sub acknowledgeResults(ByVal requestId As String, ByVal result As ResultInfo, ByVal rejectionReason As String)
            ' The array order must match this method's parameter order, because Invoke binds the
            ' values to the SOAP parameters by position. No return value is read, but a SOAP fault
            ' still throws.
            Me.Invoke("acknowledgeResults", New Object() {requestId, result, rejectionReason})
        End Sub
        
        '''<remarks/>
        Public Function BeginacknowledgeResults(ByVal requestId As String, ByVal result As ResultInfo, ByVal rejectionReason As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form; the three values go in the same order as in the blocking call.
            Return Me.BeginInvoke("acknowledgeResults", New Object() {requestId, result, rejectionReason}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndacknowledgeResults(ByVal asyncResult As System.IAsyncResult)
            ' EndInvoke is still needed even though there is no result, because it is the only
            ' place a failure of the Begin call is reported.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub acknowledgeResultsAsync(ByVal requestId As String, ByVal result As ResultInfo, ByVal rejectionReason As String)
            Me.acknowledgeResultsAsync(requestId, result, rejectionReason, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub acknowledgeResultsAsync(ByVal requestId As String, ByVal result As ResultInfo, ByVal rejectionReason As String, ByVal userState As Object)
            ' Created on first use and then reused.
            If (Me.acknowledgeResultsOperationCompleted Is Nothing) Then
                Me.acknowledgeResultsOperationCompleted = AddressOf Me.OnacknowledgeResultsOperationCompleted
            End If
            ' A pending call can be cancelled through CancelAsync with the same userState object.
            Me.InvokeAsync("acknowledgeResults", New Object() {requestId, result, rejectionReason}, Me.acknowledgeResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OnacknowledgeResultsOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, a failed acknowledgement goes unreported.
            If (Not (Me.acknowledgeResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs because there are no results to carry,
                ' which is why this event's delegate takes that base type.
                RaiseEvent acknowledgeResultsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels a pending Async call that was started with the same userState object. The
            ' cancelled call still raises its Completed event with Cancelled set to True, and
            ' reading Result on those args throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as a local server: the host must be localhost,
        ''' compared ignoring case, on port 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string returns False before a Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException,
            ' which propagates out of the Url setter and the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Partial Public Class ProviderAccount
        
        ''' <summary>
        ''' Backing field of accountId. Every field of this class round-trips through SOAP encoding,
        ''' may be Nothing and is then sent as a nil element.
        ''' </summary>
        Private accountIdField As String
        
        Private accountNameField As String
        
        Private descriptionField As String
        
        Private descriptiveNameField As String
        
        Private internalIdField As String
        
        ''' <summary>
        ''' Nested Provider object, serialized as its own encoded element; it is Nothing when the
        ''' reply leaves it nil.
        ''' </summary>
        Private providerField As Provider
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property accountId() As String
            Get
                Return Me.accountIdField
            End Get
            Set
                Me.accountIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property accountName() As String
            Get
                Return Me.accountNameField
            End Get
            Set
                Me.accountNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property descriptiveName() As String
            Get
                Return Me.descriptiveNameField
            End Get
            Set
                Me.descriptiveNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Partial Public Class Provider
        
        ''' <summary>
        ''' Plain string holders with no checks on assignment; either may be Nothing.
        ''' </summary>
        Private descriptionField As String
        
        Private nameField As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.printable")>  _
    Partial Public Class ResultInfo
        
        ''' <summary>
        ''' Nullable, so a nil arrival date reads as Nothing rather than as a default Date value;
        ''' check HasValue before reading Value.
        ''' </summary>
        Private arrivalDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Sent and received as an opaque string that this class never parses.
        ''' </summary>
        Private messageControlIdField As String
        
        Private providerAcctIdField As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property arrivalDate() As System.Nullable(Of Date)
            Get
                Return Me.arrivalDateField
            End Get
            Set
                Me.arrivalDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property messageControlId() As String
            Get
                Return Me.messageControlIdField
            End Get
            Set
                Me.messageControlIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property providerAcctId() As String
            Get
                Return Me.providerAcctIdField
            End Get
            Set
                Me.providerAcctIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.printable")>  _
    Partial Public Class PrintableResultsResponse
        
        Private fileMimeTypeField As String
        
        Private fileNameField As String
        
        ''' <summary>
        ''' Nullable, so a nil element reads as Nothing rather than False. Code that tests If isMore
        ''' must treat HasValue = False as its own case.
        ''' </summary>
        Private isMoreField As System.Nullable(Of Boolean)
        
        ''' <summary>
        ''' Opaque string; it has the same type as the requestId argument of getMoreResults and
        ''' acknowledgeResults.
        ''' </summary>
        Private requestIdField As String
        
        ''' <summary>
        ''' Declared as base64Binary, so the bytes travel as base64 text in the SOAP body and are
        ''' decoded into this array. A nil element leaves it Nothing, which is not the same as an
        ''' empty array.
        ''' </summary>
        Private resultDataField() As Byte
        
        ''' <summary>
        ''' Same ResultInfo type that acknowledgeResults takes as its result argument.
        ''' </summary>
        Private resultInfoField As ResultInfo
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileMimeType() As String
            Get
                Return Me.fileMimeTypeField
            End Get
            Set
                Me.fileMimeTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property isMore() As System.Nullable(Of Boolean)
            Get
                Return Me.isMoreField
            End Get
            Set
                Me.isMoreField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property requestId() As String
            Get
                Return Me.requestIdField
            End Get
            Set
                Me.requestIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property resultData() As Byte()
            Get
                Return Me.resultDataField
            End Get
            Set
                Me.resultDataField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property resultInfo() As ResultInfo
            Get
                Return Me.resultInfoField
            End Get
            Set
                Me.resultInfoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Partial Public Class ResultsRequest
        
        ''' <summary>
        ''' startDate and endDate are strings, so the client enforces no date format and sends
        ''' whatever text is set.
        ''' </summary>
        Private endDateField As String
        
        ''' <summary>
        ''' Nullable, so leaving it unset sends a nil element rather than zero.
        ''' </summary>
        Private maxMessagesField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' When this is Nothing a nil element is sent; an empty array is sent as an empty array.
        ''' </summary>
        Private providerAccountIdsField() As String
        
        ''' <summary>
        ''' A plain Boolean without IsNullable, so it is always sent, and a new request sends False.
        ''' </summary>
        Private retrieveFinalsOnlyField As Boolean
        
        ''' <summary>
        ''' Also a plain Boolean that is always sent, False unless set.
        ''' </summary>
        Private retrieveObsoleteResultsField As Boolean
        
        Private startDateField As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property endDate() As String
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property maxMessages() As System.Nullable(Of Integer)
            Get
                Return Me.maxMessagesField
            End Get
            Set
                Me.maxMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property providerAccountIds() As String()
            Get
                Return Me.providerAccountIdsField
            End Get
            Set
                Me.providerAccountIdsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property retrieveFinalsOnly() As Boolean
            Get
                Return Me.retrieveFinalsOnlyField
            End Get
            Set
                Me.retrieveFinalsOnlyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property retrieveObsoleteResults() As Boolean
            Get
                Return Me.retrieveObsoleteResultsField
            End Get
            Set
                Me.retrieveObsoleteResultsField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getProviderAccountsCompletedEventHandler(ByVal sender As Object, ByVal e As getProviderAccountsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class getProviderAccountsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The Results array from InvokeCompletedEventArgs; index 0 holds the return value, and it
        ''' may be Nothing after an error or a cancel.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion handler, can build
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ProviderAccount()
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException that wraps Error,
                ' or an InvalidOperationException if the call was cancelled, so Result never hands
                ' back data from a failed call.
                Me.RaiseExceptionIfNecessary
                ' The cast yields Nothing when the reply's result element was nil.
                Return CType(Me.results(0),ProviderAccount())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class getResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Base class keeps the error, the cancel flag and the user state; this class keeps only
        ''' the raw results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As PrintableResultsResponse
            Get
                ' Throws for a failed or cancelled getResults call before results(0) is touched.
                Me.RaiseExceptionIfNecessary
                ' Casts the return value to PrintableResultsResponse; Nothing if the reply carried
                ' a nil result.
                Return CType(Me.results(0),PrintableResultsResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getMoreResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getMoreResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class getMoreResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same layout as the getResults args: the base class holds the outcome and this class
        ''' holds the raw results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As PrintableResultsResponse
            Get
                ' Throws for a failed or cancelled getMoreResults call before results(0) is
                ' touched.
                Me.RaiseExceptionIfNecessary
                ' Returns the reply cast to PrintableResultsResponse, or Nothing when the result
                ' was nil.
                Return CType(Me.results(0),PrintableResultsResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub acknowledgeResultsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
End Namespace
