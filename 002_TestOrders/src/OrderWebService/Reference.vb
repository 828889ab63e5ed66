' Client proxy for a SOAP order service over HTTP, offering two operations, submitOrder and
' validateOrder, each callable synchronously, as a Begin/End pair, or as an event-raising Async
' call. An Order carries raw hl7Order bytes, and both operations return an OrderResponse, which
' adds transaction identifiers and validation errors to the code, message, status and name/value
' properties of BaseHubServiceResponse. The client keeps its endpoint URL and its
' default-credentials flag in step: a localhost URL on a port of 1024 or above turns default
' credentials on, unless the caller has set them explicitly. Moving such a client to a non-local
' URL turns them off again. Async calls finish through a cached callback that wraps the
' framework's completion data in typed event args, whose Result rethrows any call error.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OrderWebService
    
    ''' <summary>
    ''' SoapInclude makes the serializer aware of BaseHubServiceResponse and ResponseProperty, so
    ''' the base fields and the property array of an OrderResponse can be read from the SOAP
    ''' encoding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OrderServicePort", [Namespace]:="http://medplus.com/orders"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(BaseHubServiceResponse)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ResponseProperty))>  _
    Public Class OrderService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first submitOrderAsync call and reused for every later one, so repeated
        ''' async calls do not allocate a new delegate.
        ''' </summary>
        Private submitOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private validateOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' While this is false, the Url setter may switch default credentials off. Once any code
        ''' sets UseDefaultCredentials through this class, it becomes true and the Url setter stops
        ''' touching credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowing Url property, so the setter's credential check runs
            ' before the base URL is stored.
            Me.Url = My.MySettings.Default.TestOrders_OrderWebService_OrderService
            ' Example: a URL on localhost with port 8080 counts as local, so default credentials
            ' go on and the flag stays false. A remote host, or localhost on port 80, leaves
            ' credentials alone and sets the flag, which disables the automatic switch-off.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            else
                Me.useDefaultCredentialsSetExplicitly = true
            end if
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, the caller never set
                ' credentials, and the new URL is not local. Moving from localhost:8080 to a
                ' remote host therefore turns default credentials off.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly rather than the shadowing one, so the
                    ' explicit-set flag stays false and later URL changes keep being checked.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored only after the check, because the check needs the previous URL in
                ' MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows hides the base property only for callers holding an OrderService reference. Code
        ''' that reaches it through a SoapHttpClientProtocol-typed variable bypasses the flag update
        ''' below.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment marks the choice as explicit, even one that repeats the current
                ' value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event submitOrderCompleted As submitOrderCompletedEventHandler
        
        '''<remarks/>
        Public Event validateOrderCompleted As validateOrderCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/orders", ResponseNamespace:="http://medplus.com/orders")>  _
        Public Function submitOrder(ByVal order As Order) As <System.Xml.Serialization.SoapElementAttribute("result")> OrderResponse
            ' Invoke sends the order as the single argument and blocks for the reply. Element 0 of
            ' the returned array is the deserialized result element, cast to OrderResponse, and a
            ' nil result comes back as Nothing.
            Dim results() As Object = Me.Invoke("submitOrder", New Object() {order})
            Return CType(results(0),OrderResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginsubmitOrder(ByVal order As Order, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The returned IAsyncResult must later be passed to EndsubmitOrder, which surfaces any
            ' error and unwraps the response.
            Return Me.BeginInvoke("submitOrder", New Object() {order}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsubmitOrder(ByVal asyncResult As System.IAsyncResult) As OrderResponse
            ' Completes the call started by BeginsubmitOrder and unpacks element 0 the same way as
            ' the synchronous call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),OrderResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitOrderAsync(ByVal order As Order)
            ' Passes Nothing as user state, so handlers and CancelAsync have no object to tell
            ' this call apart from others.
            Me.submitOrderAsync(order, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitOrderAsync(ByVal order As Order, ByVal userState As Object)
            If (Me.submitOrderOperationCompleted Is Nothing) Then
                Me.submitOrderOperationCompleted = AddressOf Me.OnsubmitOrderOperationCompleted
            End If
            ' Completion is delivered to OnsubmitOrderOperationCompleted, which raises
            ' submitOrderCompleted with the userState handed back unchanged.
            Me.InvokeAsync("submitOrder", New Object() {order}, Me.submitOrderOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitOrderOperationCompleted(ByVal arg As Object)
            ' Tests the event's hidden backing field, so when no handler is attached the
            ' completion is dropped and no args are built.
            If (Not (Me.submitOrderCompletedEvent) Is Nothing) Then
                ' The framework passes an InvokeCompletedEventArgs as the plain Object argument.
                ' Its Results, Error, Cancelled and UserState are copied into the typed args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitOrderCompleted(Me, New submitOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/orders", ResponseNamespace:="http://medplus.com/orders")>  _
        Public Function validateOrder(ByVal order As Order) As <System.Xml.Serialization.SoapElementAttribute("result")> OrderResponse
            ' Same shape as submitOrder but for the validateOrder operation. The reply is also an
            ' OrderResponse, whose validationErrors field is where the service can report
            ' problems.
            Dim results() As Object = Me.Invoke("validateOrder", New Object() {order})
            Return CType(results(0),OrderResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginvalidateOrder(ByVal order As Order, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pairs with EndvalidateOrder in the same way that BeginsubmitOrder pairs with
            ' EndsubmitOrder.
            Return Me.BeginInvoke("validateOrder", New Object() {order}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndvalidateOrder(ByVal asyncResult As System.IAsyncResult) As OrderResponse
            ' Reads element 0 of the finished call's results as the OrderResponse.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),OrderResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub validateOrderAsync(ByVal order As Order)
            Me.validateOrderAsync(order, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub validateOrderAsync(ByVal order As Order, ByVal userState As Object)
            ' Lazily caches the completion callback, just as submitOrderAsync does with its own
            ' field.
            If (Me.validateOrderOperationCompleted Is Nothing) Then
                Me.validateOrderOperationCompleted = AddressOf Me.OnvalidateOrderOperationCompleted
            End If
            Me.InvokeAsync("validateOrder", New Object() {order}, Me.validateOrderOperationCompleted, userState)
        End Sub
        
        Private Sub OnvalidateOrderOperationCompleted(ByVal arg As Object)
            ' No validateOrderCompleted handler means the completion data is discarded.
            If (Not (Me.validateOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validateOrderCompleted(Me, New validateOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class. The userState passed here must be the same object given
            ' to the Async overload whose call is to be cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local only when its host equals "localhost", ignoring case, and its port
        ''' is 1024 or above. Null or empty input returns false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, so such a value fails
            ' here rather than being stored.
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class Order
        
        ''' <summary>
        ''' Sent as base64 text in the SOAP body, and may be nil.
        ''' </summary>
        Private hl7OrderField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property hl7Order() As Byte()
            Get
                Return Me.hl7OrderField
            End Get
            Set
                Me.hl7OrderField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.framework.webservices")>  _
    Public Class ResponseProperty
        
        ''' <summary>
        ''' Each ResponseProperty is one name/value pair, and both parts may be nil.
        ''' </summary>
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
     System.Xml.Serialization.SoapIncludeAttribute(GetType(OrderResponse)),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.framework.webservices")>  _
    Public Class BaseHubServiceResponse
        
        ''' <summary>
        ''' Base response fields shared by every OrderResponse. Each one may be nil, so callers must
        ''' check for Nothing before use.
        ''' </summary>
        Private responseCodeField As String
        
        Private responseMsgField As String
        
        ''' <summary>
        ''' May be Nothing rather than an empty array when the reply carries no properties.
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class OrderResponse
        Inherits BaseHubServiceResponse
        
        ''' <summary>
        ''' Fields specific to order replies, added on top of the inherited code, message and
        ''' status.
        ''' </summary>
        Private messageControlIdField As String
        
        Private orderTransactionUidField As String
        
        ''' <summary>
        ''' A list of validation messages. It may be Nothing when none are returned.
        ''' </summary>
        Private validationErrorsField() As String
        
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
        Public Property orderTransactionUid() As String
            Get
                Return Me.orderTransactionUidField
            End Get
            Set
                Me.orderTransactionUidField = value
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
    Public Class submitOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the framework's result array. Element 0 is the OrderResponse, and it is read only
        ''' through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly (here the completion handler) constructs these
        ''' args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As OrderResponse
            Get
                ' Throws if the call failed or was cancelled, so Result never hands back a partial
                ' response. Check Error or Cancelled first to avoid the exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),OrderResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class validateOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the validateOrder result array, whose element 0 is read by Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As OrderResponse
            Get
                ' Rethrows the stored error, or signals cancellation, before any cast of element 0
                ' is attempted.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),OrderResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitOrderCompletedEventHandler(ByVal sender As Object, ByVal e As submitOrderCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub validateOrderCompletedEventHandler(ByVal sender As Object, ByVal e As validateOrderCompletedEventArgs)
    
End Namespace
