' Provides a SOAP client for a document routing service: routeDocument sends a request holding a
' byte payload and returns a routing response, and getProviderAccounts returns an array of
' provider accounts. Each operation has a blocking form, which calls Invoke and casts the first
' element of the returned object array. It also has an async form, which calls InvokeAsync with a
' cached callback that raises a typed completion event. The Url and UseDefaultCredentials
' properties share one flag, so default credentials switched on for a localhost endpoint are
' turned off when the endpoint moves elsewhere, unless a caller has set them. The remaining
' classes are the serializable message shapes, and Option Compare Text makes the = operator on
' strings in this file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DocumentRoutingWebService
    
    ''' <summary>
    ''' SoapInclude registers the account, property and base response types with the serializer, so
    ''' it can read those types in RPC-encoded messages whose declared types do not name them
    ''' directly; the binding attribute fixes the port name and namespace each call is sent under.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ProviderAccount)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ResponseProperty)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(BaseHubServiceResponse)),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DocumentRoutingServicePort", [Namespace]:="http://hubservices.privalix.com/document/routing")>  _
    Public Class DocumentRoutingService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Stays Nothing until the first async routeDocument call, which creates the delegate once;
        ''' later calls reuse the same instance.
        ''' </summary>
        Private routeDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getProviderAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials were chosen on purpose, either by a caller through the shadowed
        ''' property or because the constructor found a non-local endpoint; while false, the Url
        ''' setter may turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Assigning Me.Url goes through the shadowed setter, so the settings value is subject
            ' to the same credential rule as any later change.
            MyBase.New
            ' The endpoint comes from application settings. Pointing the tool at another server is
            ' a settings change, and it passes through the Url rule below.
            Me.Url = My.MySettings.Default.TestUpload_DocumentRoutingService_DocumentRoutingService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the previous line, because assigning through the shadowed
                ' UseDefaultCredentials setter has just set the flag to True; without this reset a
                ' later move off localhost would keep the default credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Marks a non-local starting endpoint as settled, so the Url setter never touches
                ' credentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides: the credential rule runs only when the object is used through
        ''' this class, and assigning Url through a SoapHttpClientProtocol reference skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit flag stays False and a
                    ' later move back to localhost does not count as a caller's choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored in every case; only the credential change depends on
                ' the test above.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment through this property, even of the current value, stops the Url
                ' setter from changing credentials afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event routeDocumentCompleted As routeDocumentCompletedEventHandler
        
        '''<remarks/>
        Public Event getProviderAccountsCompleted As getProviderAccountsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://hubservices.privalix.com/document/routing", ResponseNamespace:="http://hubservices.privalix.com/document/routing")>  _
        Public Function routeDocument(ByVal documentRoutingRequest As DocumentRoutingRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> DocumentRoutingResponse
            ' Invoke serializes the request as the single RPC parameter and blocks until the reply
            ' arrives; a SOAP fault comes back as a thrown exception, not as a response object.
            Dim results() As Object = Me.Invoke("routeDocument", New Object() {documentRoutingRequest})
            ' Element 0 of the results array holds the value the service returns as "result".
            Return CType(results(0),DocumentRoutingResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub routeDocumentAsync(ByVal documentRoutingRequest As DocumentRoutingRequest)
            ' Passes Nothing as user state, so no caller token reaches the completion event.
            Me.routeDocumentAsync(documentRoutingRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub routeDocumentAsync(ByVal documentRoutingRequest As DocumentRoutingRequest, ByVal userState As Object)
            ' Lazily creates the completion delegate on first use.
            If (Me.routeDocumentOperationCompleted Is Nothing) Then
                Me.routeDocumentOperationCompleted = AddressOf Me.OnrouteDocumentOperationCompleted
            End If
            ' Returns at once; the callback receives an InvokeCompletedEventArgs carrying the
            ' results, any error, the cancelled flag and the user state.
            Me.InvokeAsync("routeDocument", New Object() {documentRoutingRequest}, Me.routeDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnrouteDocumentOperationCompleted(ByVal arg As Object)
            ' routeDocumentCompletedEvent is the backing field that Visual Basic declares for the
            ' event; it is Nothing when no handler is attached, so a completion with no
            ' subscribers is dropped.
            If (Not (Me.routeDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors are not thrown here; they travel inside the event args and surface when a
                ' handler reads Result.
                RaiseEvent routeDocumentCompleted(Me, New routeDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://hubservices.privalix.com/document/routing", ResponseNamespace:="http://hubservices.privalix.com/document/routing")>  _
        Public Function getProviderAccounts() As <System.Xml.Serialization.SoapElementAttribute("result")> ProviderAccount()
            ' New Object(-1) {} is an empty array, because the operation takes no parameters.
            Dim results() As Object = Me.Invoke("getProviderAccounts", New Object(-1) {})
            ' The cast yields the whole account array; the service may return zero accounts or
            ' Nothing.
            Return CType(results(0),ProviderAccount())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync()
            Me.getProviderAccountsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync(ByVal userState As Object)
            If (Me.getProviderAccountsOperationCompleted Is Nothing) Then
                Me.getProviderAccountsOperationCompleted = AddressOf Me.OngetProviderAccountsOperationCompleted
            End If
            ' Same pattern as routeDocumentAsync, with an empty argument array.
            Me.InvokeAsync("getProviderAccounts", New Object(-1) {}, Me.getProviderAccountsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetProviderAccountsOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached, as for routeDocument.
            If (Not (Me.getProviderAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getProviderAccountsCompleted(Me, New getProviderAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The base class matches cancellation to pending calls by their userState object, so
            ' only calls started with that same object are cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' An endpoint counts as local only if its host is named localhost and its port is 1024 or
        ''' higher; a null or empty string counts as not local.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The System.Uri constructor throws UriFormatException for a relative or malformed
            ' address, so an invalid Url fails here, in both the constructor and the setter.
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.document.routing.webservice")>  _
    Public Class DocumentRoutingRequest
        
        ''' <summary>
        ''' Sent as base64 text on the wire; IsNullable allows a request with no payload to be
        ''' serialized.
        ''' </summary>
        Private binaryRequestField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property binaryRequest() As Byte()
            Get
                Return Me.binaryRequestField
            End Get
            Set
                Me.binaryRequestField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.document.routing.webservice")>  _
    Public Class Provider
        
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.document.routing.webservice")>  _
    Public Class ProviderAccount
        
        Private accountIdField As String
        
        Private accountNameField As String
        
        Private descriptionField As String
        
        Private descriptiveNameField As String
        
        Private internalIdField As String
        
        ''' <summary>
        ''' Nested object carrying the provider's own name and description alongside the account
        ''' fields.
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.framework.webservices")>  _
    Public Class ResponseProperty
        
        Private propertyNameField As String
        
        Private propertyValueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property propertyName() As String
            Get
                Return Me.propertyNameField
            End Get
            Set
                Me.propertyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property propertyValue() As String
            Get
                Return Me.propertyValueField
            End Get
            Set
                Me.propertyValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(DocumentRoutingResponse)),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.framework.webservices")>  _
    Public Class BaseHubServiceResponse
        
        ''' <summary>
        ''' The response fields are all plain strings; nothing in this client interprets code,
        ''' message or status values.
        ''' </summary>
        Private responseCodeField As String
        
        Private responseMsgField As String
        
        ''' <summary>
        ''' May be Nothing when the service sends no properties, so callers should check before
        ''' looping.
        ''' </summary>
        Private responsePropertiesField() As ResponseProperty
        
        Private statusField As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseCode() As String
            Get
                Return Me.responseCodeField
            End Get
            Set
                Me.responseCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseMsg() As String
            Get
                Return Me.responseMsgField
            End Get
            Set
                Me.responseMsgField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseProperties() As ResponseProperty()
            Get
                Return Me.responsePropertiesField
            End Get
            Set
                Me.responsePropertiesField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.document.routing.webservice")>  _
    Public Class DocumentRoutingResponse
        Inherits BaseHubServiceResponse
        
        ''' <summary>
        ''' Extends the base response, so a routing reply carries both the shared code, message,
        ''' status and property fields and these routing-specific ones.
        ''' </summary>
        Private transactionUidField As String
        
        ''' <summary>
        ''' Validation messages arrive as plain strings; the array can be Nothing as well as empty.
        ''' </summary>
        Private validationErrorsField() As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property transactionUid() As String
            Get
                Return Me.transactionUidField
            End Get
            Set
                Me.transactionUidField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property validationErrors() As String()
            Get
                Return Me.validationErrorsField
            End Get
            Set
                Me.validationErrorsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class routeDocumentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only the client's completion callback builds these args, passing the raw
        ''' results array from InvokeAsync.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As DocumentRoutingResponse
            Get
                ' RaiseExceptionIfNecessary throws when the call was cancelled or failed, wrapping
                ' the error, so the cast below runs only for a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),DocumentRoutingResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        
        '''<remarks/>
        Public ReadOnly Property Result() As ProviderAccount()
            Get
                ' Same guard as routeDocumentCompletedEventArgs: a failed or cancelled call throws
                ' before results is indexed.
                Me.RaiseExceptionIfNecessary
                ' Returns the account array exactly as deserialized; it can be Nothing if the
                ' service sent no accounts.
                Return CType(Me.results(0),ProviderAccount())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub routeDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As routeDocumentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getProviderAccountsCompletedEventHandler(ByVal sender As Object, ByVal e As getProviderAccountsCompletedEventArgs)
    
End Namespace
