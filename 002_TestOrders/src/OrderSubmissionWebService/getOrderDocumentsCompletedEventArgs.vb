' Carries the outcome of an asynchronous getOrderDocuments call: the constructor stores the raw
' results array along with any error and the cancellation flag, and Result later checks these
' before casting the first element to orderSupportServiceResponse.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OrderSubmissionWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getOrderDocumentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As orderSupportServiceResponse
            Get
                ' Rethrows a stored error or reports cancellation first, so a failed or cancelled
                ' call never yields a cast value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),orderSupportServiceResponse)
            End Get
        End Property
    End Class
    
End Namespace
