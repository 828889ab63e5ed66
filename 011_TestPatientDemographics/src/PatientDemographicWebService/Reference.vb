' Client proxy for a SOAP demographic service with two operations, one real-time and one batch,
' each sending a request that holds a byte array and returning a response with errors, identifiers
' and a status. Each operation can be called three ways: blocking, as a Begin/End pair, or with an
' event raised when it completes. For the event style, a lazily created callback sends completion
' to a private handler, which wraps the base class's results in typed event args whose Result
' rethrows any failure. The Url and UseDefaultCredentials properties are shadowed so that a
' localhost endpoint on a high port gets default credentials automatically, until the caller sets
' credentials or points the proxy at a non-local URL.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PatientDemographicWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DemographicServicePort", [Namespace]:="http://privalix.com/demographic")>  _
    Partial Public Class DemographicService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the real-time async call, created on first use and reused by
        ''' every later call.
        ''' </summary>
        Private submitRealTimeADTMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private submitBatchADTMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while credentials were turned on automatically for a local URL; it becomes
        ''' true once the caller sets UseDefaultCredentials or the starting URL is not local. While
        ''' false, the Url setter may switch credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This goes through the shadowed Url setter, so the credential check there runs
            ' against the base class's current URL before the configured one is stored.
            Me.Url = My.MySettings.Default.TestPatientDemographics_PatientDemographicWebService_DemographicService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL counts as an explicit choice, so later Url changes
                ' never touch credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The old URL is tested before the assignment below, and the order matters:
                ' credentials are reset only when moving from a local URL to a non-local one while
                ' they were still automatic. Writing MyBase directly keeps the explicit flag
                ' unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property, even of the current value, stops the Url setter
        ''' from overriding credentials.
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
        ''' Raised only for calls started through submitRealTimeADTMessageAsync, not for the
        ''' blocking or Begin/End forms.
        ''' </summary>
        Public Event submitRealTimeADTMessageCompleted As submitRealTimeADTMessageCompletedEventHandler
        
        Public Event submitBatchADTMessageCompleted As submitBatchADTMessageCompletedEventHandler
        
        ''' <summary>
        ''' RPC-style SOAP with an empty action; the return value is read from the response element
        ''' named "result".
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://privalix.com/demographic", ResponseNamespace:="http://privalix.com/demographic")>  _
        Public Function submitRealTimeADTMessage(ByVal request As DemographicRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> DemographicResponse
            ' Invoke returns the response parts as an object array whose first element is the
            ' return value. The late-bound cast relies on Option Strict Off.
            Dim results() As Object = Me.Invoke("submitRealTimeADTMessage", New Object() {request})
            Return CType(results(0),DemographicResponse)
        End Function
        
        ''' <summary>
        ''' Must be paired with EndsubmitRealTimeADTMessage using the IAsyncResult returned here;
        ''' the callback and asyncState are passed to the base class as they are.
        ''' </summary>
        Public Function BeginsubmitRealTimeADTMessage(ByVal request As DemographicRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("submitRealTimeADTMessage", New Object() {request}, callback, asyncState)
        End Function
        
        Public Function EndsubmitRealTimeADTMessage(ByVal asyncResult As System.IAsyncResult) As DemographicResponse
            ' EndInvoke blocks until the call finishes and rethrows any error from the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DemographicResponse)
        End Function
        
        ''' <summary>
        ''' Starts the call with no user state.
        ''' </summary>
        Public Overloads Sub submitRealTimeADTMessageAsync(ByVal request As DemographicRequest)
            Me.submitRealTimeADTMessageAsync(request, Nothing)
        End Sub
        
        Public Overloads Sub submitRealTimeADTMessageAsync(ByVal request As DemographicRequest, ByVal userState As Object)
            If (Me.submitRealTimeADTMessageOperationCompleted Is Nothing) Then
                Me.submitRealTimeADTMessageOperationCompleted = AddressOf Me.OnsubmitRealTimeADTMessageOperationCompleted
            End If
            ' userState comes back unchanged in the completed event args and is the key
            ' CancelAsync uses to find this call.
            Me.InvokeAsync("submitRealTimeADTMessage", New Object() {request}, Me.submitRealTimeADTMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitRealTimeADTMessageOperationCompleted(ByVal arg As Object)
            ' The event's backing field is checked so that a result with no subscribers is dropped
            ' without building event args.
            If (Not (Me.submitRealTimeADTMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, cancellation and user state are copied from the base args; Results is
                ' kept for the typed Result property.
                RaiseEvent submitRealTimeADTMessageCompleted(Me, New submitRealTimeADTMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request and response shapes as the real-time operation; only the SOAP operation
        ''' name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://privalix.com/demographic", ResponseNamespace:="http://privalix.com/demographic")>  _
        Public Function submitBatchADTMessage(ByVal request As DemographicRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> DemographicResponse
            Dim results() As Object = Me.Invoke("submitBatchADTMessage", New Object() {request})
            Return CType(results(0),DemographicResponse)
        End Function
        
        Public Function BeginsubmitBatchADTMessage(ByVal request As DemographicRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("submitBatchADTMessage", New Object() {request}, callback, asyncState)
        End Function
        
        Public Function EndsubmitBatchADTMessage(ByVal asyncResult As System.IAsyncResult) As DemographicResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DemographicResponse)
        End Function
        
        Public Overloads Sub submitBatchADTMessageAsync(ByVal request As DemographicRequest)
            Me.submitBatchADTMessageAsync(request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached callback, so batch completions reach only the batch event.
        ''' </summary>
        Public Overloads Sub submitBatchADTMessageAsync(ByVal request As DemographicRequest, ByVal userState As Object)
            If (Me.submitBatchADTMessageOperationCompleted Is Nothing) Then
                Me.submitBatchADTMessageOperationCompleted = AddressOf Me.OnsubmitBatchADTMessageOperationCompleted
            End If
            Me.InvokeAsync("submitBatchADTMessage", New Object() {request}, Me.submitBatchADTMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitBatchADTMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.submitBatchADTMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitBatchADTMessageCompleted(Me, New submitBatchADTMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending event-style call started with this same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only for an absolute URL whose host is localhost and whose port is 1024 or
        ''' higher; Nothing gives false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw rather than return
            ' false.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.mpi.webservice")>  _
    Partial Public Class DemographicRequest
        
        ''' <summary>
        ''' Raw message bytes, sent as base64 in the SOAP body; Nothing is serialized as a nil
        ''' element.
        ''' </summary>
        Private aDTMessageField() As Byte
        
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property ADTMessage() As Byte()
            Get
                Return Me.aDTMessageField
            End Get
            Set
                Me.aDTMessageField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.mpi.webservice")>  _
    Partial Public Class DemographicResponse
        
        ''' <summary>
        ''' Any of these fields may come back as Nothing, since every element is marked nullable.
        ''' </summary>
        Private errorsField() As String
        
        Private hubTransactionUidField As String
        
        Private messageControlUidField As String
        
        Private statusField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property errors() As String()
            Get
                Return Me.errorsField
            End Get
            Set
                Me.errorsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property hubTransactionUid() As String
            Get
                Return Me.hubTransactionUidField
            End Get
            Set
                Me.hubTransactionUidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property messageControlUid() As String
            Get
                Return Me.messageControlUidField
            End Get
            Set
                Me.messageControlUidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class submitRealTimeADTMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The object array from InvokeCompletedEventArgs; element 0 holds the response.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DemographicResponse
            Get
                ' Throws instead of returning when the call failed, with the error wrapped, or
                ' when it was cancelled. Check Error or Cancelled first to avoid the exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),DemographicResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class submitBatchADTMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the batch call's result array in the same layout as the real-time args.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DemographicResponse
            Get
                ' Same rule as the real-time Result: reading it after a failure or cancellation
                ' throws.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),DemographicResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for submitRealTimeADTMessageCompleted; sender is the proxy instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitRealTimeADTMessageCompletedEventHandler(ByVal sender As Object, ByVal e As submitRealTimeADTMessageCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for submitBatchADTMessageCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitBatchADTMessageCompletedEventHandler(ByVal sender As Object, ByVal e As submitBatchADTMessageCompletedEventArgs)
    
End Namespace
