' Defines the XML-serializable order-support request and the completion arguments and handler
' delegates for asynchronous submitOrder and getOrderDocuments calls. Each completion argument
' object keeps the call's raw result array, and its Result property first checks the stored error
' and cancellation state, then casts the first element to the expected response type. Handlers
' receive these arguments together with the sender.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/orders")>  _
Public Class orderSupportServiceRequest
    Inherits orderRequest
    
    ''' <summary>
    ''' The property stores and returns this same array reference, so later changes a caller makes
    ''' to the array appear when the request is serialized.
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class submitOrderCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' The base class keeps the exception, cancelled flag and user state, and the results array is
    ''' kept as given for Result to read later.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As orderResponse
        Get
            ' Throws if the call failed or was cancelled, so Result cannot return a value from an
            ' unsuccessful call.
            Me.RaiseExceptionIfNecessary
            ' Only the first element is read; an empty array throws IndexOutOfRangeException, a
            ' Nothing element yields Nothing, and any other type throws InvalidCastException.
            Return CType(Me.results(0),orderResponse)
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
    
    '''<remarks/>
    Public ReadOnly Property Result() As orderSupportServiceResponse
        Get
            ' As with submitOrder, a failed or cancelled call throws here instead of returning a
            ' response.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),orderSupportServiceResponse)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
Public Delegate Sub submitOrderCompletedEventHandler(ByVal sender As Object, ByVal e As submitOrderCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
Public Delegate Sub getOrderDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As getOrderDocumentsCompletedEventArgs)
