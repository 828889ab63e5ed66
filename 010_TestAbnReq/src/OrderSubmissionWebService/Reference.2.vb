Option Compare Text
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
    ''' These delegates are separate types from the same-named ones in OrderWebService. Handlers
    ''' declared against one namespace cannot be attached where the other is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getOrderDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As getOrderDocumentsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitOrderCompletedEventHandler(ByVal sender As Object, ByVal e As submitOrderCompletedEventArgs)
    
End Namespace

Namespace OrderWebService
    
    ''' <summary>
    ''' Base of the response hierarchy. The two SoapInclude entries let the SOAP serializer accept
    ''' OrderResponse and OrderSupportServiceResponse wherever this base type is declared. Without
    ''' them, a reply carrying a derived xsi:type fails to deserialize.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(OrderSupportServiceResponse)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(OrderResponse)),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapType(Namespace:="java:com.medplus.serviceHub.framework.webservices")>  _
    Public Class BaseHubServiceResponse
        
        Private responseCodeField As String
        
        Private responseMsgField As String
        
        Private responsePropertiesField() As ResponseProperty
        
        Private statusField As String
        
        ''' <summary>
        ''' IsNullable makes a null value travel as an xsi:nil element rather than being left out,
        ''' so a missing code reads back as Nothing.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseCode() As String
            Get
                Return Me.responseCodeField
            End Get
            Set
                Me.responseCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseMsg() As String
            Get
                Return Me.responseMsgField
            End Get
            Set
                Me.responseMsgField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Can come back as Nothing when the service sends nil, so callers must check before
        ''' iterating.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property responseProperties() As ResponseProperty()
            Get
                Return Me.responsePropertiesField
            End Get
            Set
                Me.responsePropertiesField = value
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
    
    ''' <summary>
    ''' The SoapType namespace has to match the one the service puts on the wire. Changing it breaks
    ''' the mapping between the XML and this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(OrderSupportServiceResponse)),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapType(Namespace:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class OrderResponse
        Inherits BaseHubServiceResponse
        
        Private messageControlIdField As String
        
        Private orderTransactionUidField As String
        
        ''' <summary>
        ''' Can be Nothing as well as empty, so both cases need handling.
        ''' </summary>
        Private validationErrorsField() As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property messageControlId() As String
            Get
                Return Me.messageControlIdField
            End Get
            Set
                Me.messageControlIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property orderTransactionUid() As String
            Get
                Return Me.orderTransactionUidField
            End Get
            Set
                Me.orderTransactionUidField = value
            End Set
        End Property
        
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
    
    ''' <summary>
    ''' Carries everything OrderResponse does, plus the retrieved documents.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapType(Namespace:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class OrderSupportServiceResponse
        Inherits OrderResponse
        
        ''' <summary>
        ''' Nothing when the service sends nil, so check before indexing.
        ''' </summary>
        Private orderSupportDocumentsField() As OrderSupportDocument
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property orderSupportDocuments() As OrderSupportDocument()
            Get
                Return Me.orderSupportDocumentsField
            End Get
            Set
                Me.orderSupportDocumentsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Extends Order with the list of requested support items. The array may be Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapType(Namespace:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class OrderSupportServiceRequest
        Inherits Order
        
        Private orderSupportRequestsField() As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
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
    ''' Completion data for the asynchronous submit call. Only code in this assembly can create it,
    ''' through the Friend constructor.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array is kept as given, and its first slot holds the reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As OrderResponse
            Get
                ' Throws if the call failed or was cancelled, before results is touched. On
                ' failure results may not hold a reply, so this check must stay ahead of the
                ' index.
                Me.RaiseExceptionIfNecessary
                ' A Nothing reply casts to Nothing. Any other object that is not an OrderResponse
                ' raises InvalidCastException.
                Return CType(Me.results(0),OrderResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class validateOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same rules as the submit result: the exception check runs first, then the first slot is
        ''' cast.
        ''' </summary>
        Public ReadOnly Property Result() As OrderResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),OrderResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getOrderDocumentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The cast is to OrderSupportServiceResponse. A reply of a plainer response type raises
        ''' InvalidCastException here.
        ''' </summary>
        Public ReadOnly Property Result() As OrderSupportServiceResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),OrderSupportServiceResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handlers run when the asynchronous call completes. Read e.Result only after checking e.Error
    ''' and e.Cancelled, because Result throws in either case.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitOrderCompletedEventHandler(ByVal sender As Object, ByVal e As submitOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub validateOrderCompletedEventHandler(ByVal sender As Object, ByVal e As validateOrderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getOrderDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As getOrderDocumentsCompletedEventArgs)
    
End Namespace
