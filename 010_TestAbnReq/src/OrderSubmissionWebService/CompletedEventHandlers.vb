' Declares handler signatures for completion events of the asynchronous getOrderDocuments and
' submitOrder service calls.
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
    ''' Each handler receives the object that raised the event and a completion args object matching
    ''' its call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getOrderDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As getOrderDocumentsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitOrderCompletedEventHandler(ByVal sender As Object, ByVal e As submitOrderCompletedEventArgs)
    
End Namespace
