' Defines the XML-serializable message types for an order web service, together with the event
' arguments that hand back results from asynchronous calls. A request carries an HL7 order as raw
' bytes, and a support-service request adds a list of requested items. Responses form a chain:
' baseHubServiceResponse holds the status, code, message and name/value properties; orderResponse
' adds the acknowledgement, identifiers and validation errors; orderSupportServiceResponse adds
' the returned documents. The XmlInclude lists on the base classes let the serializer write a
' derived instance where the base type is declared, marking it with xsi:type. The two
' event-argument classes unwrap the first element of a finished call's result array as the typed
' response.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OrderSubmissionWebService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderSupportServiceRequest))>  _
    Partial Public Class orderRequest
        
        ''' <summary>
        ''' Raw HL7 order bytes, written as base64 text in an unqualified hl7Order element. When the
        ''' field is Nothing, the element is left out of the message.
        ''' </summary>
        Private hl7OrderField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property hl7Order() As Byte()
            Get
                Return Me.hl7OrderField
            End Get
            Set
                ' Only the array reference is stored, so later changes the caller makes to the
                ' same array show up when the object is serialized.
                Me.hl7OrderField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders")>  _
    Partial Public Class orderSupportDocument
        
        ''' <summary>
        ''' Bytes of one returned document, carried as base64 text. The document's kind is given
        ''' only by documentType beside it.
        ''' </summary>
        Private documentDataField() As Byte
        
        Private documentTypeField As String
        
        Private requestStatusField As String
        
        Private responseMessageField As String
        
        ''' <summary>
        ''' Because Boolean is a value type, the element is always written, even when False. When it
        ''' is absent on read, the field keeps its default of False.
        ''' </summary>
        Private successField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property documentData() As Byte()
            Get
                Return Me.documentDataField
            End Get
            Set
                Me.documentDataField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property documentType() As String
            Get
                Return Me.documentTypeField
            End Get
            Set
                Me.documentTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property requestStatus() As String
            Get
                Return Me.requestStatusField
            End Get
            Set
                Me.requestStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseMessage() As String
            Get
                Return Me.responseMessageField
            End Get
            Set
                Me.responseMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                ' A document with success False can still carry requestStatus and responseMessage
                ' strings explaining the outcome.
                Me.successField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders")>  _
    Partial Public Class responseProperty
        
        ''' <summary>
        ''' One name/value pair from a response's properties list. Both values are kept as plain
        ''' strings with no parsing or validation.
        ''' </summary>
        Private propertyNameField As String
        
        Private propertyValueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property propertyName() As String
            Get
                Return Me.propertyNameField
            End Get
            Set
                Me.propertyNameField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderSupportServiceResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderResponse))>  _
    Partial Public Class baseHubServiceResponse
        
        ''' <summary>
        ''' Status, code and message are stored exactly as received. No code here checks them
        ''' against a fixed set, so callers compare the strings themselves.
        ''' </summary>
        Private responseCodeField As String
        
        Private responseMsgField As String
        
        ''' <summary>
        ''' Because XmlElement sits on an array, each entry is its own repeated responseProperties
        ''' element directly under the response, with no wrapping list element. IsNullable lets a
        ''' Nothing entry be written as an xsi:nil element instead of being dropped.
        ''' </summary>
        Private responsePropertiesField() As responseProperty
        
        Private statusField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseCode() As String
            Get
                Return Me.responseCodeField
            End Get
            Set
                Me.responseCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseMsg() As String
            Get
                Return Me.responseMsgField
            End Get
            Set
                Me.responseMsgField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("responseProperties", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property responseProperties() As responseProperty()
            Get
                Return Me.responsePropertiesField
            End Get
            Set
                Me.responsePropertiesField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderSupportServiceResponse))>  _
    Partial Public Class orderResponse
        Inherits baseHubServiceResponse
        
        ''' <summary>
        ''' HL7 acknowledgement bytes returned for the submitted order, decoded from base64.
        ''' </summary>
        Private hl7OrderAckField() As Byte
        
        Private messageControlIdField As String
        
        Private orderTransactionUidField As String
        
        ''' <summary>
        ''' Each validation error arrives as a separate repeated validationErrors element. With
        ''' IsNullable, a Nothing entry is sent as nil, so the count of entries is kept.
        ''' </summary>
        Private validationErrorsField() As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property hl7OrderAck() As Byte()
            Get
                Return Me.hl7OrderAckField
            End Get
            Set
                Me.hl7OrderAckField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageControlId() As String
            Get
                Return Me.messageControlIdField
            End Get
            Set
                Me.messageControlIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property orderTransactionUid() As String
            Get
                Return Me.orderTransactionUidField
            End Get
            Set
                Me.orderTransactionUidField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders")>  _
    Partial Public Class orderSupportServiceResponse
        Inherits orderResponse
        
        ''' <summary>
        ''' Documents returned for the support request, one repeated element per entry. The type
        ''' inherits every orderResponse and baseHubServiceResponse field as well.
        ''' </summary>
        Private orderSupportDocumentsField() As orderSupportDocument
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://medplus.com/orders")>  _
    Partial Public Class orderSupportServiceRequest
        Inherits orderRequest
        
        ''' <summary>
        ''' Names of the support items asked for, sent as repeated orderSupportRequests elements
        ''' next to the inherited hl7Order bytes.
        ''' </summary>
        Private orderSupportRequestsField() As String
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class submitOrderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Decoded return values of the finished SOAP call, as the client protocol supplies them.
        ''' Only index 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend so that only code in this assembly can build it. The error, cancel flag
        ''' and user state go to AsyncCompletedEventArgs, which uses them in Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As orderResponse
            Get
                ' Throws TargetInvocationException, with the call's error as the inner exception,
                ' if the call failed, or InvalidOperationException if it was cancelled. As a
                ' result, results(0) is read only after a successful call.
                Me.RaiseExceptionIfNecessary
                ' The cast throws InvalidCastException if element 0 is not an orderResponse. An
                ' orderSupportServiceResponse passes the cast because it inherits orderResponse.
                Return CType(Me.results(0),orderResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getOrderDocumentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the result array as given; nothing is checked until Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As orderSupportServiceResponse
            Get
                ' Same guard as submitOrder: a failed or cancelled call throws here before the
                ' array is touched.
                Me.RaiseExceptionIfNecessary
                ' Only an orderSupportServiceResponse, or a subclass of it, passes this cast. A
                ' plain orderResponse in slot 0 would throw InvalidCastException.
                Return CType(Me.results(0),orderSupportServiceResponse)
            End Get
        End Property
    End Class
End Namespace
