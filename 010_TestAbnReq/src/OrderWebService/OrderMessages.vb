' Defines the SOAP-encoded message types that XmlSerializer maps to and from the XML of a remote
' order service. BaseHubServiceResponse holds the status, code, message and property list that are
' common to replies. OrderResponse adds order tracking and validation errors, and
' OrderSupportServiceResponse adds support documents on top of that. OrderSupportServiceRequest
' adds a list of support requests on top of Order. Each class is a plain property bag: getters and
' setters only store and return the backing field, with no validation or copying, so callers share
' any array they assign.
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
    ''' The SoapInclude entries let the serializer recognize both derived response classes when a
    ''' value is declared as this base type. A new subclass needs its own entry here, or it cannot
    ''' be serialized through a base-typed reference. The SoapType namespace must match the type
    ''' namespace the remote service uses, or elements will not bind when read.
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
        
        ''' <summary>
        ''' Holds the reply's extra properties. It may be Nothing, so check it before iterating.
        ''' </summary>
        Private responsePropertiesField() As ResponseProperty
        
        Private statusField As String
        
        ''' <summary>
        ''' IsNullable:=true makes a Nothing value serialize as an element marked xsi:nil instead of
        ''' leaving the element out. Every property in these classes carries the same setting.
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
    ''' Including OrderSupportServiceResponse lets an instance of it be written where the declared
    ''' type is OrderResponse. This SoapType namespace differs from the base class's, so each level
    ''' of the hierarchy is qualified separately.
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
        ''' Holds validation messages as plain strings. It can be Nothing rather than an empty
        ''' array, so check it before iterating.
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
    ''' This is the third level of the response chain, so a value of this type also exposes every
    ''' field of OrderResponse and BaseHubServiceResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapType(Namespace:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class OrderSupportServiceResponse
        Inherits OrderResponse
        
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
    ''' On the request side this class derives from Order, so all of Order's serialized members are
    ''' sent along with orderSupportRequests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapType(Namespace:="java:com.medplus.serviceHub.orders.webservice")>  _
    Public Class OrderSupportServiceRequest
        Inherits Order
        
        Private orderSupportRequestsField() As String
        
        ''' <summary>
        ''' Each string is sent as a separate array item. A Nothing array is written as nil rather
        ''' than as an empty array.
        ''' </summary>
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
    
End Namespace
