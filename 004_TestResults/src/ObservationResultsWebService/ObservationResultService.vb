' Implements a SOAP client for an observation-results web service, together with the serializable
' types it sends and receives. Each remote operation is offered in three forms: a blocking call, a
' Begin/End pair, and an Async method that reports back through an event. A response's requestId
' is a string, the same kind of value that getMoreResults takes and that an Acknowledgment
' carries. The Url and UseDefaultCredentials properties share a flag. It records whether the
' caller chose the credential setting, so that moving away from a local endpoint switches default
' credentials off only if the constructor turned them on.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ObservationResultsWebService
    
    ''' <summary>
    ''' Proxy for the four remote operations, all sent in RPC style with SOAP encoding. The
    ''' SoapInclude attributes register the exchanged types with the serializer so it can recognise
    ''' them when they appear in encoded messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ObservationResultServicePort", [Namespace]:="http://medplus.com/observation"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(AcknowledgedResult)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ObservationResultDocument)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ProviderAccount)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ObservationResult))>  _
    Public Class ObservationResultService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates are created on the first Async call of each operation and reused
        ''' after that, so repeated calls do not allocate a new delegate each time.
        ''' </summary>
        Private getResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getMoreResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private acknowledgeResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getProviderAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays False only when the constructor found a local endpoint and switched default
        ''' credentials on by itself. Any assignment through the UseDefaultCredentials property sets
        ''' it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from application settings through the shadowing Url setter. If that
        ''' setting is not an absolute URI, the New Uri call in IsLocalFileSystemWebService throws
        ''' here, during construction.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.TestResults_ObservationResultsWebService_ObservationResultService
            ' Example: a setting whose host is localhost and whose port is 8080 passes both tests.
            ' Default credentials are then turned on and marked as not chosen by the caller, which
            ' lets a later Url change undo them.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base property so that changing the endpoint can adjust credentials first,
        ''' before the new address is stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old URL is local, the caller never set
                ' credentials, and the new URL is not local. Example: moving from localhost on
                ' port 8080 to a remote host clears default credentials, but moving between two
                ' local ports keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase on purpose, because the shadowing setter would mark
                    ' the choice as explicit and stop later automatic adjustments.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here counts as an explicit choice, and from then on Url changes leave the
        ''' credential setting alone.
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
        
        ''' <summary>
        ''' Raised only for calls started with getResultsAsync, through the cached completion
        ''' delegate. InvokeAsync posts that delegate to the synchronization context captured when
        ''' the call began, for example a UI thread.
        ''' </summary>
        Public Event getResultsCompleted As getResultsCompletedEventHandler
        
        Public Event getMoreResultsCompleted As getMoreResultsCompletedEventHandler
        
        Public Event acknowledgeResultsCompleted As acknowledgeResultsCompletedEventHandler
        
        Public Event getProviderAccountsCompleted As getProviderAccountsCompletedEventHandler
        
        ''' <summary>
        ''' Blocks until the reply arrives. Invoke serializes the request, and a SOAP fault comes
        ''' back as an exception. The first element of the returned array is the decoded return
        ''' value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/observation", ResponseNamespace:="http://medplus.com/observation")>  _
        Public Function getResults(ByVal resultRequest As ObservationResultRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> ObservationResultResponse
            Dim results() As Object = Me.Invoke("getResults", New Object() {resultRequest})
            Return CType(results(0),ObservationResultResponse)
        End Function
        
        ''' <summary>
        ''' Begins the same call without blocking. The IAsyncResult returned here must later be
        ''' passed to EndgetResults to obtain the response or the error.
        ''' </summary>
        Public Function BegingetResults(ByVal resultRequest As ObservationResultRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getResults", New Object() {resultRequest}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Any fault or transport error from the call started by BegingetResults is raised here,
        ''' not in the callback.
        ''' </summary>
        Public Function EndgetResults(ByVal asyncResult As System.IAsyncResult) As ObservationResultResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ObservationResultResponse)
        End Function
        
        Public Overloads Sub getResultsAsync(ByVal resultRequest As ObservationResultRequest)
            Me.getResultsAsync(resultRequest, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState identifies this call in the completion event and is the key that CancelAsync
        ''' uses. Passing Nothing, as the one-argument overload does, leaves that call without a
        ''' distinct key.
        ''' </summary>
        Public Overloads Sub getResultsAsync(ByVal resultRequest As ObservationResultRequest, ByVal userState As Object)
            If (Me.getResultsOperationCompleted Is Nothing) Then
                Me.getResultsOperationCompleted = AddressOf Me.OngetResultsOperationCompleted
            End If
            Me.InvokeAsync("getResults", New Object() {resultRequest}, Me.getResultsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' getResultsCompletedEvent is the hidden field Visual Basic creates for the event. With no
        ''' subscribers the outcome, including any error, is dropped silently.
        ''' </summary>
        Private Sub OngetResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is wrapped without being read, so an error or cancellation
                ' only surfaces when a handler reads Result.
                RaiseEvent getResultsCompleted(Me, New getResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/observation", ResponseNamespace:="http://medplus.com/observation")>  _
        Public Function getMoreResults(ByVal requestId As String) As <System.Xml.Serialization.SoapElementAttribute("result")> ObservationResultResponse
            Dim results() As Object = Me.Invoke("getMoreResults", New Object() {requestId})
            Return CType(results(0),ObservationResultResponse)
        End Function
        
        ''' <summary>
        ''' Same Begin/End contract as BegingetResults. The IAsyncResult must be handed to
        ''' EndgetMoreResults.
        ''' </summary>
        Public Function BegingetMoreResults(ByVal requestId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getMoreResults", New Object() {requestId}, callback, asyncState)
        End Function
        
        Public Function EndgetMoreResults(ByVal asyncResult As System.IAsyncResult) As ObservationResultResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ObservationResultResponse)
        End Function
        
        Public Overloads Sub getMoreResultsAsync(ByVal requestId As String)
            Me.getMoreResultsAsync(requestId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup and userState rules as getResultsAsync.
        ''' </summary>
        Public Overloads Sub getMoreResultsAsync(ByVal requestId As String, ByVal userState As Object)
            If (Me.getMoreResultsOperationCompleted Is Nothing) Then
                Me.getMoreResultsOperationCompleted = AddressOf Me.OngetMoreResultsOperationCompleted
            End If
            Me.InvokeAsync("getMoreResults", New Object() {requestId}, Me.getMoreResultsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Mirrors OngetResultsOperationCompleted. Nothing is raised when no handler is attached.
        ''' </summary>
        Private Sub OngetMoreResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getMoreResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getMoreResultsCompleted(Me, New getMoreResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/observation", ResponseNamespace:="http://medplus.com/observation")>  _
        Public Sub acknowledgeResults(ByVal ack As Acknowledgment)
            Me.Invoke("acknowledgeResults", New Object() {ack})
        End Sub
        
        Public Function BeginacknowledgeResults(ByVal ack As Acknowledgment, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("acknowledgeResults", New Object() {ack}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Still must be called to complete the operation and surface any fault, even though
        ''' nothing is returned.
        ''' </summary>
        Public Sub EndacknowledgeResults(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub acknowledgeResultsAsync(ByVal ack As Acknowledgment)
            Me.acknowledgeResultsAsync(ack, Nothing)
        End Sub
        
        Public Overloads Sub acknowledgeResultsAsync(ByVal ack As Acknowledgment, ByVal userState As Object)
            If (Me.acknowledgeResultsOperationCompleted Is Nothing) Then
                Me.acknowledgeResultsOperationCompleted = AddressOf Me.OnacknowledgeResultsOperationCompleted
            End If
            Me.InvokeAsync("acknowledgeResults", New Object() {ack}, Me.acknowledgeResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OnacknowledgeResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.acknowledgeResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs because there is no result to carry.
                ' Handlers learn of failure from Error and Cancelled.
                RaiseEvent acknowledgeResultsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/observation", ResponseNamespace:="http://medplus.com/observation")>  _
        Public Function getProviderAccounts() As <System.Xml.Serialization.SoapElementAttribute("result")> ProviderAccount()
            ' New Object(-1) {} is a zero-length array, since -1 is the upper bound. The operation
            ' takes no parameters.
            Dim results() As Object = Me.Invoke("getProviderAccounts", New Object(-1) {})
            Return CType(results(0),ProviderAccount())
        End Function
        
        Public Function BegingetProviderAccounts(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getProviderAccounts", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The cast expects an array of ProviderAccount as the single return value. If the service
        ''' returns a nil array, the result is Nothing.
        ''' </summary>
        Public Function EndgetProviderAccounts(ByVal asyncResult As System.IAsyncResult) As ProviderAccount()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ProviderAccount())
        End Function
        
        Public Overloads Sub getProviderAccountsAsync()
            Me.getProviderAccountsAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other Async methods. Only userState is passed because
        ''' there are no request parameters.
        ''' </summary>
        Public Overloads Sub getProviderAccountsAsync(ByVal userState As Object)
            If (Me.getProviderAccountsOperationCompleted Is Nothing) Then
                Me.getProviderAccountsOperationCompleted = AddressOf Me.OngetProviderAccountsOperationCompleted
            End If
            Me.InvokeAsync("getProviderAccounts", New Object(-1) {}, Me.getProviderAccountsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetProviderAccountsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getProviderAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getProviderAccountsCompleted(Me, New getProviderAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Exposes the base class's cancellation publicly. Cancelling a pending Async call with
        ''' this userState makes its completion event report Cancelled as True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as local only when its host is localhost, compared without case, and
        ''' its port is 1024 or higher. Example: localhost on port 8080 gives True, while localhost
        ''' on port 80 or a loopback IP address gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the empty string return False early, before New Uri could throw on them.
            ' The empty check uses Is, which compares references rather than contents.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes this constructor throw, and the exception
            ' reaches whichever caller triggered the check.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request body for getResults. Dates travel as plain strings and are not parsed or checked on
    ''' this side.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class ObservationResultRequest
        
        Private endDateField As String
        
        ''' <summary>
        ''' Nullable so that Nothing can be sent as a nil element, which the IsNullable attribute
        ''' allows, instead of a number.
        ''' </summary>
        Private maxMessagesField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' Holds the same ProviderAccount type that getProviderAccounts returns, so a caller can
        ''' pass accounts from that call straight back in.
        ''' </summary>
        Private providerAccountsField() As ProviderAccount
        
        ''' <summary>
        ''' Plain Boolean, so it is always serialized. It defaults to False when not set.
        ''' </summary>
        Private retrieveFinalsOnlyField As Boolean
        
        Private startDateField As String
        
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
        Public Property providerAccounts() As ProviderAccount()
            Get
                Return Me.providerAccountsField
            End Get
            Set
                Me.providerAccountsField = value
            End Set
        End Property
        
        Public Property retrieveFinalsOnly() As Boolean
            Get
                Return Me.retrieveFinalsOnlyField
            End Get
            Set
                Me.retrieveFinalsOnlyField = value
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
    ''' Account record both returned by getProviderAccounts and sent inside a request. It carries
    ''' only the two name strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class ProviderAccount
        
        Private providerAccountNameField As String
        
        Private providerNameField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property providerAccountName() As String
            Get
                Return Me.providerAccountNameField
            End Get
            Set
                Me.providerAccountNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property providerName() As String
            Get
                Return Me.providerNameField
            End Get
            Set
                Me.providerNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Per-result entry inside an Acknowledgment. resultId holds the same kind of string as
    ''' ObservationResult.resultId, and documentIds holds the same kind as
    ''' ObservationResultDocument.documentId.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class AcknowledgedResult
        
        ''' <summary>
        ''' Free-form string. Nothing here restricts the values or checks that rejectionReason
        ''' accompanies any particular code.
        ''' </summary>
        Private ackCodeField As String
        
        Private documentIdsField() As String
        
        Private rejectionReasonField As String
        
        Private resultIdField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ackCode() As String
            Get
                Return Me.ackCodeField
            End Get
            Set
                Me.ackCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property documentIds() As String()
            Get
                Return Me.documentIdsField
            End Get
            Set
                Me.documentIdsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property rejectionReason() As String
            Get
                Return Me.rejectionReasonField
            End Get
            Set
                Me.rejectionReasonField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property resultId() As String
            Get
                Return Me.resultIdField
            End Get
            Set
                Me.resultIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Body of acknowledgeResults. It pairs a requestId string with the entries being acknowledged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class Acknowledgment
        
        Private acknowledgedResultsField() As AcknowledgedResult
        
        Private requestIdField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property acknowledgedResults() As AcknowledgedResult()
            Get
                Return Me.acknowledgedResultsField
            End Get
            Set
                Me.acknowledgedResultsField = value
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
    
    ''' <summary>
    ''' Attachment belonging to an observation result. Its contents travel inline, not as a
    ''' reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class ObservationResultDocument
        
        ''' <summary>
        ''' Serialized as base64 text, so the whole file is held in memory both here and in the SOAP
        ''' message.
        ''' </summary>
        Private documentDataField() As Byte
        
        Private documentIdField As String
        
        Private fileMimeTypeField As String
        
        Private fileNameField As String
        
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property documentData() As Byte()
            Get
                Return Me.documentDataField
            End Get
            Set
                Me.documentDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property documentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileMimeType() As String
            Get
                Return Me.fileMimeTypeField
            End Get
            Set
                Me.fileMimeTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Single result inside a response. It holds the raw message bytes and any attached documents.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class ObservationResult
        
        ''' <summary>
        ''' Raw bytes sent as base64. Turning them into text is left to the caller, because no
        ''' character encoding is applied here.
        ''' </summary>
        Private hL7MessageField() As Byte
        
        Private documentsField() As ObservationResultDocument
        
        Private observationResultTypeField As String
        
        Private resultIdField As String
        
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property HL7Message() As Byte()
            Get
                Return Me.hL7MessageField
            End Get
            Set
                Me.hL7MessageField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property documents() As ObservationResultDocument()
            Get
                Return Me.documentsField
            End Get
            Set
                Me.documentsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property observationResultType() As String
            Get
                Return Me.observationResultTypeField
            End Get
            Set
                Me.observationResultTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property resultId() As String
            Get
                Return Me.resultIdField
            End Get
            Set
                Me.resultIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to both getResults and getMoreResults. Its requestId string is the value those
    ''' follow-up calls and Acknowledgment take.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice.observation")>  _
    Public Class ObservationResultResponse
        
        ''' <summary>
        ''' Nullable, so Nothing (a nil or missing element) is a third state separate from False and
        ''' must be handled by callers.
        ''' </summary>
        Private isMoreField As System.Nullable(Of Boolean)
        
        Private observationResultsField() As ObservationResult
        
        Private requestIdField As String
        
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
        Public Property observationResults() As ObservationResult()
            Get
                Return Me.observationResultsField
            End Get
            Set
                Me.observationResultsField = value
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
    
    ''' <summary>
    ''' Event data for getResultsAsync. It keeps the raw results array and reads it only when Result
    ''' is accessed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ObservationResultResponse
            Get
                ' Throws if the call failed or was cancelled, so the index below is reached only
                ' on success. Handlers should check Error or Cancelled first to avoid the
                ' exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ObservationResultResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as getResultsCompletedEventArgs, used for getMoreResultsAsync.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getMoreResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ObservationResultResponse
            Get
                ' Rethrows a failure or cancellation before the results array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ObservationResultResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for getProviderAccountsAsync. Its Result is an array of accounts rather than a
    ''' response object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getProviderAccountsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ProviderAccount()
            Get
                ' Cancellation or error surfaces here as an exception. A successful call whose
                ' reply holds a nil array yields Nothing instead.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ProviderAccount())
            End Get
        End Property
    End Class
End Namespace
