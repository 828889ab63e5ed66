Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace HL7ResultsWebService
    
    ''' <summary>
    ''' Data class for a SOAP-encoded response. Each property carries SoapElement IsNullable, so a
    ''' nil element in the reply becomes Nothing, and Nothing is written back out as a nil element
    ''' rather than being left out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.medplus.serviceHub.results.webservice")>  _
    Public Class ResultsResponse
        
        ''' <summary>
        ''' HL7 messages as strings, unlike ObservationResult, which carries each message as base64
        ''' bytes.
        ''' </summary>
        Private hL7MessagesField() As String
        
        ''' <summary>
        ''' Nullable like ObservationResultResponse.isMore: Nothing means the element was missing or
        ''' nil, not False.
        ''' </summary>
        Private isMoreField As System.Nullable(Of Boolean)
        
        ''' <summary>
        ''' Set straight from the reply element; a missing or nil element leaves it Nothing, so
        ''' callers must check before using it.
        ''' </summary>
        Private requestIdField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property HL7Messages() As String()
            Get
                ' Returns the stored array itself, not a copy, so changing an element through the
                ' result also changes this object.
                Return Me.hL7MessagesField
            End Get
            Set
                Me.hL7MessagesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable lets Nothing travel as a nil element, keeping it apart from an explicit
        ''' False.
        ''' </summary>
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
    ''' Event data for a finished asynchronous call. The Error, Cancelled and UserState properties
    ''' come from AsyncCompletedEventArgs, and the raw reply values are held here for Result to
    ''' read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values, kept exactly as passed in and never copied; Result reads only entry 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. Exception, cancelled and
        ''' userState are passed to the base class, which exposes them as Error, Cancelled and
        ''' UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result throws when the call failed or was cancelled, so check Error and
        ''' Cancelled first. Entry 0 of results holds the single return value.
        ''' </summary>
        Public ReadOnly Property Result() As ResultsResponse
            Get
                ' If the call was cancelled, this throws InvalidOperationException. If it failed,
                ' it throws TargetInvocationException with Error as the inner exception. Otherwise
                ' it returns and the value is read.
                Me.RaiseExceptionIfNecessary
                ' Option Strict is Off, so the cast is checked at run time. A Nothing entry gives
                ' Nothing, and an entry of another type throws InvalidCastException.
                Return CType(Me.results(0),ResultsResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape and same Result type as getResultsCompletedEventArgs; only the event that carries
    ''' it differs.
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
        
        ''' <summary>
        ''' Reading this after a failed or cancelled call throws instead of returning Nothing, so
        ''' check Error and Cancelled first.
        ''' </summary>
        Public ReadOnly Property Result() As ResultsResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResultsResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as the classes above, but Result is cast to HL7ResultsResponse instead of
    ''' ResultsResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getHL7ResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same rule as the other Result properties: check Error and Cancelled before reading it.
        ''' </summary>
        Public ReadOnly Property Result() As HL7ResultsResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),HL7ResultsResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as getHL7ResultsCompletedEventArgs, with Result again typed as
    ''' HL7ResultsResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getMoreHL7ResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As HL7ResultsResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' Cast at run time; an entry that is not HL7ResultsResponse throws
                ' InvalidCastException here.
                Return CType(Me.results(0),HL7ResultsResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Unlike the other argument classes, Result here gives back a whole array of ProviderAccount
    ''' rather than a single response object.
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
        
        ''' <summary>
        ''' Check Error and Cancelled before reading it. The array itself may be Nothing if the
        ''' service returned nil.
        ''' </summary>
        Public ReadOnly Property Result() As ProviderAccount()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts the array object as a whole and converts no element. The stored array must
                ' already have ProviderAccount elements, or InvalidCastException is thrown.
                Return CType(Me.results(0),ProviderAccount())
            End Get
        End Property
    End Class
End Namespace
