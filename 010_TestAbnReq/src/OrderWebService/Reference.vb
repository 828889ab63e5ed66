' Provides a SOAP RPC/encoded client for an order service, plus the encoded data types it sends
' and receives. OrderService takes its endpoint from application settings and offers three
' operations, each as a blocking call and as an event-based asynchronous call. Every async call
' goes through InvokeAsync with a cached callback, which turns the finished call into a typed
' completed event. The Url and UseDefaultCredentials properties share a flag, so that Windows
' credentials switched on automatically for a localhost endpoint are switched off again when the
' URL moves elsewhere.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OrderWebService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.orders.webservice"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(OrderSupportServiceRequest))>  _
    Partial Public Class Order
        
        ''' <summary>
        ''' Order bytes, SOAP-encoded as base64. With IsNullable, a Nothing value is sent as an
        ''' explicit nil element rather than left out.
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
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.orders.support")>  _
    Partial Public Class OrderSupportDocument
        
        Private documentDataField() As Byte
        
        Private documentTypeField As String
        
        Private requestStatusField As String
        
        Private responseMessageField As String
        
        ''' <summary>
        ''' This property has no SoapElement attribute and its type is a value type, so it is always
        ''' sent and is never nil.
        ''' </summary>
        Private successField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property documentData() As Byte()
            Get
                Return Me.documentDataField
            End Get
            Set
                Me.documentDataField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property documentType() As String
            Get
                Return Me.documentTypeField
            End Get
            Set
                Me.documentTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property requestStatus() As String
            Get
                Return Me.requestStatusField
            End Get
            Set
                Me.requestStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseMessage() As String
            Get
                Return Me.responseMessageField
            End Get
            Set
                Me.responseMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                Me.successField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.framework.webservices")>  _
    Partial Public Class ResponseProperty
        
        ''' <summary>
        ''' Name/value pair inside a hub response. Each string may be nil on the wire.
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OrderServicePort", [Namespace]:="http://medplus.com/orders"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ResponseProperty)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(BaseHubServiceResponse)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(OrderSupportDocument))>  _
    Partial Public Class OrderService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callbacks are created on the first async call of each operation and then reused, so
        ''' repeated calls do not allocate new delegates.
        ''' </summary>
        Private submitOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private validateOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getOrderDocumentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether the credential choice belongs to the caller. It is False only after the
        ''' constructor has switched on default credentials by itself for a local endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowing Url setter. The base URL is still empty
            ' at that point, so the local check on the old URL returns False and the value is
            ' simply stored.
            Me.Url = My.MySettings.Default.TestAbnReq_OrderWebService_OrderService
            ' For example, a settings URL on host localhost at port 8080 takes the first branch. A
            ' remote host, or localhost on port 80, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing setter, which sets the flag to True.
                ' The next line must come after it and reset the flag to False; in the other order
                ' the automatic choice would look explicit, and a later Url change would keep the
                ' credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local start counts as an explicit choice, so the Url setter never changes
                ' credentials on this object.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows only hides the base member. Code that sets Url through a reference typed as
        ''' SoapHttpClientProtocol skips the credential logic below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Trace: the object was built for localhost:8080, so the flag is False. Setting a
                ' remote URL then turns default credentials off. If the caller had set
                ' UseDefaultCredentials at any point, the flag is True and nothing changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Sets the base property directly, so the flag stays False and a later URL
                    ' change is still handled the same way.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' After this, URL changes never override the caller's choice, even if the value
                ' set matches the automatic one.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event submitOrderCompleted As submitOrderCompletedEventHandler
        
        '''<remarks/>
        Public Event validateOrderCompleted As validateOrderCompletedEventHandler
        
        '''<remarks/>
        Public Event getOrderDocumentsCompleted As getOrderDocumentsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/orders", ResponseNamespace:="http://medplus.com/orders")>  _
        Public Function submitOrder(ByVal order As Order) As <System.Xml.Serialization.SoapElementAttribute("result")> OrderResponse
            ' The string must match this method's name, because the base class uses it to find
            ' this method's SOAP RPC metadata. A rename without changing the string breaks the
            ' call. A SOAP fault from the server is thrown as SoapException.
            Dim results() As Object = Me.Invoke("submitOrder", New Object() {order})
            ' The RPC result element is the only return value, so it sits at index 0.
            Return CType(results(0),OrderResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitOrderAsync(ByVal order As Order)
            Me.submitOrderAsync(order, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitOrderAsync(ByVal order As Order, ByVal userState As Object)
            If (Me.submitOrderOperationCompleted Is Nothing) Then
                Me.submitOrderOperationCompleted = AddressOf Me.OnsubmitOrderOperationCompleted
            End If
            ' Returns at once. When the call finishes, the cached callback receives an
            ' InvokeCompletedEventArgs holding results, error, cancel flag and userState.
            Me.InvokeAsync("submitOrder", New Object() {order}, Me.submitOrderOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitOrderOperationCompleted(ByVal arg As Object)
            ' The hidden backing field of the event is Nothing when no handler is attached. In
            ' that case no event arguments are built and the outcome, including any error, is
            ' discarded.
            If (Not (Me.submitOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitOrderCompleted(Me, New submitOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/orders", ResponseNamespace:="http://medplus.com/orders")>  _
        Public Function validateOrder(ByVal order As Order) As <System.Xml.Serialization.SoapElementAttribute("result")> OrderResponse
            ' Same wire shape as submitOrder: an Order goes in and an OrderResponse comes back.
            ' Only the operation name differs.
            Dim results() As Object = Me.Invoke("validateOrder", New Object() {order})
            Return CType(results(0),OrderResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub validateOrderAsync(ByVal order As Order)
            Me.validateOrderAsync(order, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub validateOrderAsync(ByVal order As Order, ByVal userState As Object)
            ' Lazily binds the callback once, as the submitOrder path does.
            If (Me.validateOrderOperationCompleted Is Nothing) Then
                Me.validateOrderOperationCompleted = AddressOf Me.OnvalidateOrderOperationCompleted
            End If
            Me.InvokeAsync("validateOrder", New Object() {order}, Me.validateOrderOperationCompleted, userState)
        End Sub
        
        Private Sub OnvalidateOrderOperationCompleted(ByVal arg As Object)
            If (Not (Me.validateOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validateOrderCompleted(Me, New validateOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://medplus.com/orders", ResponseNamespace:="http://medplus.com/orders")>  _
        Public Function getOrderDocuments(ByVal request As OrderSupportServiceRequest) As <System.Xml.Serialization.SoapElementAttribute("result")> OrderSupportServiceResponse
            ' Returns the document response. The operation name string must match this method's
            ' name, for the same reason as in submitOrder.
            Dim results() As Object = Me.Invoke("getOrderDocuments", New Object() {request})
            Return CType(results(0),OrderSupportServiceResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getOrderDocumentsAsync(ByVal request As OrderSupportServiceRequest)
            Me.getOrderDocumentsAsync(request, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getOrderDocumentsAsync(ByVal request As OrderSupportServiceRequest, ByVal userState As Object)
            If (Me.getOrderDocumentsOperationCompleted Is Nothing) Then
                Me.getOrderDocumentsOperationCompleted = AddressOf Me.OngetOrderDocumentsOperationCompleted
            End If
            Me.InvokeAsync("getOrderDocuments", New Object() {request}, Me.getOrderDocumentsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetOrderDocumentsOperationCompleted(ByVal arg As Object)
            ' As with the other operations, the event fires only when a handler is attached.
            If (Not (Me.getOrderDocumentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getOrderDocumentsCompleted(Me, New getOrderDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with this userState. Its completed event then
            ' reports Cancelled, and reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local: host localhost, compared without regard to
        ''' case, on a port of 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A missing URL counts as non-local, so no Uri is built from it.
                Return false
            End If
            ' The Uri constructor throws UriFormatException for relative or malformed strings, and
            ' that exception reaches the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
End Namespace
