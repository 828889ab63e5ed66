' Defines a SOAP-over-HTTP client for an order service with two operations, submitting an order
' and fetching order documents, plus the XML-serializable request and response types they carry.
' Each operation can be called synchronously, through a Begin/End pair built on IAsyncResult, or
' through an event-based Async method that later raises a completed event. A request goes out as
' the single wrapped parameter, and the reply comes back as the first element of a results array
' cast to the response type. The constructor, the Url setter and the UseDefaultCredentials setter
' share one flag. Through it, default credentials switched on automatically for a localhost
' endpoint are switched off again when the URL moves elsewhere, unless a caller set them
' explicitly. The response types form the chain baseHubServiceResponse, orderResponse,
' orderSupportServiceResponse, and XmlInclude attributes let the serializer recognize the derived
' types where a base type is declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OrderSubmissionWebService
    
    ''' <summary>
    ''' Client proxy whose Invoke, BeginInvoke and InvokeAsync calls come from
    ''' SoapHttpClientProtocol; the binding attribute ties the methods below to the named port
    ''' binding and its XML namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OrderSubmissionPortTypePortBinding", [Namespace]:="http://QuanumSolutions.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(baseHubServiceResponse))>  _
    Public Class OrderSubmissionService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for submitOrderAsync, created on first use and reused for every
        ''' later call.
        ''' </summary>
        Private submitOrderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for getOrderDocumentsAsync, created and reused the same way.
        ''' </summary>
        Private getOrderDocumentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were turned on automatically for a localhost
        ''' endpoint; once true, the Url setter never changes credentials again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The endpoint comes from application settings, so the same build can target another
        ''' server through configuration alone.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url property below, so its credential rule runs even
            ' here.
            Me.Url = My.MySettings.Default.TestOrders_OrderSubmissionWebService_OrderSubmissionService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Any non-local endpoint marks credentials as explicitly chosen, so later Url
                ' changes leave UseDefaultCredentials as it is; only the field is set, not the
                ' base credential value.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving away from an automatically credentialed local
        ''' endpoint can drop those credentials.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, credentials were set
                ' automatically, and the new URL is not local. Example: built with localhost:8080,
                ' then given a URL on another host, the client stops sending default credentials
                ' there.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays false; going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the caller made a choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Setting either True or False counts as explicit, so afterwards the Url setter
                ' never overrides the caller's value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from OnsubmitOrderOperationCompleted after submitOrderAsync finishes, whether it
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Public Event submitOrderCompleted As submitOrderCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OngetOrderDocumentsOperationCompleted after getOrderDocumentsAsync finishes.
        ''' </summary>
        Public Event getOrderDocumentsCompleted As getOrderDocumentsCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal with wrapped parameters: the request is sent as an element named after
        ''' the operation in the orders namespace, with an empty SOAPAction, and the return value is
        ''' read from a child element named Result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://QuanumSolutions.com/orders", ResponseNamespace:="http://QuanumSolutions.com/orders", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function submitOrder(ByVal SubmitOrderRequest As orderRequest) As <System.Xml.Serialization.XmlElementAttribute("Result")> orderResponse
            ' Invoke serializes the request, blocks until the HTTP reply arrives and throws a
            ' SoapException if the service returns a fault.
            Dim results() As Object = Me.Invoke("submitOrder", New Object() {SubmitOrderRequest})
            ' The first element of results holds the deserialized Result element; if the reply
            ' carried none, the cast yields Nothing.
            Return CType(results(0),orderResponse)
        End Function
        
        ''' <summary>
        ''' Starts the call without blocking; callback runs when it completes, and the returned
        ''' IAsyncResult must later be passed to EndsubmitOrder to obtain the response or the error.
        ''' </summary>
        Public Function BeginsubmitOrder(ByVal SubmitOrderRequest As orderRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("submitOrder", New Object() {SubmitOrderRequest}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke waits if the call is still running and rethrows any failure here rather than
        ''' in the callback.
        ''' </summary>
        Public Function EndsubmitOrder(ByVal asyncResult As System.IAsyncResult) As orderResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),orderResponse)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so a call started this way cannot be singled out later with
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub submitOrderAsync(ByVal SubmitOrderRequest As orderRequest)
            Me.submitOrderAsync(SubmitOrderRequest, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the key CancelAsync uses to find this call and is returned unchanged in the
        ''' completed event args.
        ''' </summary>
        Public Overloads Sub submitOrderAsync(ByVal SubmitOrderRequest As orderRequest, ByVal userState As Object)
            ' The delegate is built on the first call only; every later call reuses the same
            ' instance.
            If (Me.submitOrderOperationCompleted Is Nothing) Then
                Me.submitOrderOperationCompleted = AddressOf Me.OnsubmitOrderOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so the completion
            ' callback and therefore the event run on that context, for example the UI thread.
            Me.InvokeAsync("submitOrder", New Object() {SubmitOrderRequest}, Me.submitOrderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives an InvokeCompletedEventArgs from InvokeAsync and converts it into the typed
        ''' event args.
        ''' </summary>
        Private Sub OnsubmitOrderOperationCompleted(ByVal arg As Object)
            ' With no subscribers the event is not raised, and the result or error of the call is
            ' dropped.
            If (Not (Me.submitOrderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, error, cancellation and userState are passed through unchanged; reading
                ' Result on the new args throws if the call failed or was cancelled.
                RaiseEvent submitOrderCompleted(Me, New submitOrderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding as submitOrder; the reply's Result element is deserialized
        ''' as orderSupportServiceResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://QuanumSolutions.com/orders", ResponseNamespace:="http://QuanumSolutions.com/orders", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getOrderDocuments(ByVal getOrderDocumentsRequest As orderSupportServiceRequest) As <System.Xml.Serialization.XmlElementAttribute("Result")> orderSupportServiceResponse
            ' Blocks until the reply arrives; a SOAP fault surfaces as a SoapException thrown
            ' here.
            Dim results() As Object = Me.Invoke("getOrderDocuments", New Object() {getOrderDocumentsRequest})
            Return CType(results(0),orderSupportServiceResponse)
        End Function
        
        ''' <summary>
        ''' Begin half of the IAsyncResult pattern; must be matched by EndgetOrderDocuments with the
        ''' returned IAsyncResult.
        ''' </summary>
        Public Function BegingetOrderDocuments(ByVal getOrderDocumentsRequest As orderSupportServiceRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getOrderDocuments", New Object() {getOrderDocumentsRequest}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for completion if needed and rethrows any failure from the call.
        ''' </summary>
        Public Function EndgetOrderDocuments(ByVal asyncResult As System.IAsyncResult) As orderSupportServiceResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),orderSupportServiceResponse)
        End Function
        
        ''' <summary>
        ''' Uses Nothing as userState, so a call started this way cannot be singled out later by
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub getOrderDocumentsAsync(ByVal getOrderDocumentsRequest As orderSupportServiceRequest)
            Me.getOrderDocumentsAsync(getOrderDocumentsRequest, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is created once and reused, and completion is marshalled to the context
        ''' captured here.
        ''' </summary>
        Public Overloads Sub getOrderDocumentsAsync(ByVal getOrderDocumentsRequest As orderSupportServiceRequest, ByVal userState As Object)
            If (Me.getOrderDocumentsOperationCompleted Is Nothing) Then
                Me.getOrderDocumentsOperationCompleted = AddressOf Me.OngetOrderDocumentsOperationCompleted
            End If
            Me.InvokeAsync("getOrderDocuments", New Object() {getOrderDocumentsRequest}, Me.getOrderDocumentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the untyped completion argument into getOrderDocumentsCompletedEventArgs when
        ''' handlers are attached; otherwise the outcome is dropped.
        ''' </summary>
        Private Sub OngetOrderDocumentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getOrderDocumentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getOrderDocumentsCompleted(Me, New getOrderDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending Async call registered under userState; it only forwards to the base
        ''' method.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL counts as not local, so the constructor and Url setter leave
            ' credentials unchanged.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes the Uri constructor throw
            ' UriFormatException, which then escapes from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request body for submitOrder; the XmlInclude lets an orderSupportServiceRequest be
    ''' serialized where orderRequest is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderSupportServiceRequest))>  _
    Public Class orderRequest
        
        ''' <summary>
        ''' Sent as base64Binary text; when the value is Nothing the element is left out of the
        ''' request.
        ''' </summary>
        Private hl7OrderField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property hl7Order() As Byte()
            Get
                Return Me.hl7OrderField
            End Get
            Set
                Me.hl7OrderField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of orderSupportServiceResponse.orderSupportDocuments, holding base64 document
    ''' bytes with their type, status, message and success flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders")>  _
    Public Class orderSupportDocument
        
        Private documentDataField() As Byte
        
        Private documentTypeField As String
        
        Private requestStatusField As String
        
        Private responseMessageField As String
        
        ''' <summary>
        ''' A Boolean is always serialized, and it reads back as False when the reply omits the
        ''' element.
        ''' </summary>
        Private successField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property documentData() As Byte()
            Get
                Return Me.documentDataField
            End Get
            Set
                Me.documentDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property documentType() As String
            Get
                Return Me.documentTypeField
            End Get
            Set
                Me.documentTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property requestStatus() As String
            Get
                Return Me.requestStatusField
            End Get
            Set
                Me.requestStatusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseMessage() As String
            Get
                Return Me.responseMessageField
            End Get
            Set
                Me.responseMessageField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                Me.successField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Name/value pair carried in the responseProperties list of baseHubServiceResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders")>  _
    Public Class responseProperty
        
        Private propertyNameField As String
        
        Private propertyValueField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property propertyName() As String
            Get
                Return Me.propertyNameField
            End Get
            Set
                Me.propertyNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property propertyValue() As String
            Get
                Return Me.propertyValueField
            End Get
            Set
                Me.propertyValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Fields shared by every response; the XmlInclude attributes let the serializer produce either
    ''' derived response type from an xsi:type in the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderSupportServiceResponse))>  _
    Public Class baseHubServiceResponse
        
        Private responseCodeField As String
        
        Private responseMsgField As String
        
        ''' <summary>
        ''' Each item is a separate responseProperties element with no wrapping element around the
        ''' list.
        ''' </summary>
        Private responsePropertiesField() As responseProperty
        
        Private statusField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseCode() As String
            Get
                Return Me.responseCodeField
            End Get
            Set
                Me.responseCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseMsg() As String
            Get
                Return Me.responseMsgField
            End Get
            Set
                Me.responseMsgField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable makes a Nothing item appear as an element with xsi:nil rather than being
        ''' skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseProperties", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property responseProperties() As responseProperty()
            Get
                Return Me.responsePropertiesField
            End Get
            Set
                Me.responsePropertiesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result of submitOrder, adding acknowledgement bytes, a message control id, a transaction uid
    ''' and validation errors to the base fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderSupportServiceResponse))>  _
    Public Class orderResponse
        Inherits baseHubServiceResponse
        
        ''' <summary>
        ''' Carried as base64Binary, like the hl7Order bytes of the request.
        ''' </summary>
        Private hl7OrderAckField() As Byte
        
        Private messageControlIdField As String
        
        Private orderTransactionUidField As String
        
        ''' <summary>
        ''' Serialized as repeated validationErrors elements with no wrapper, and a Nothing entry is
        ''' written as nil.
        ''' </summary>
        Private validationErrorsField() As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property hl7OrderAck() As Byte()
            Get
                Return Me.hl7OrderAckField
            End Get
            Set
                Me.hl7OrderAckField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageControlId() As String
            Get
                Return Me.messageControlIdField
            End Get
            Set
                Me.messageControlIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property orderTransactionUid() As String
            Get
                Return Me.orderTransactionUidField
            End Get
            Set
                Me.orderTransactionUidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("validationErrors", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property validationErrors() As String()
            Get
                Return Me.validationErrorsField
            End Get
            Set
                Me.validationErrorsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result of getOrderDocuments; it inherits every orderResponse field and adds the document
    ''' list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders")>  _
    Public Class orderSupportServiceResponse
        Inherits orderResponse
        
        ''' <summary>
        ''' Flat list of orderSupportDocuments elements, each deserialized as an
        ''' orderSupportDocument.
        ''' </summary>
        Private orderSupportDocumentsField() As orderSupportDocument
        
        <System.Xml.Serialization.XmlElementAttribute("orderSupportDocuments", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property orderSupportDocuments() As orderSupportDocument()
            Get
                Return Me.orderSupportDocumentsField
            End Get
            Set
                Me.orderSupportDocumentsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request for getOrderDocuments; it inherits the hl7Order bytes and adds a list of request
    ''' strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/orders")>  _
    Public Class orderSupportServiceRequest
        Inherits orderRequest
        
        ''' <summary>
        ''' Sent as repeated orderSupportRequests elements, and a Nothing entry is written as nil.
        ''' </summary>
        Private orderSupportRequestsField() As String
        
        <System.Xml.Serialization.XmlElementAttribute("orderSupportRequests", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property orderSupportRequests() As String()
            Get
                Return Me.orderSupportRequestsField
            End Get
            Set
                Me.orderSupportRequestsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Event args for submitOrderCompleted, carrying the raw results array beside the standard
    ''' error, cancelled and userState values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as OnsubmitOrderOperationCompleted, creates
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As orderResponse
            Get
                ' Throws InvalidOperationException if the call was cancelled, or a
                ' TargetInvocationException wrapping Error if it failed, so handlers should check
                ' Cancelled and Error before reading Result.
                Me.RaiseExceptionIfNecessary
                ' On success the first element is the deserialized orderResponse, cast the same
                ' way as in the synchronous submitOrder.
                Return CType(Me.results(0),orderResponse)
            End Get
        End Property
    End Class
    
End Namespace
