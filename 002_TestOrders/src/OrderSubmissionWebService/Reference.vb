' Declares two event handler delegates, each receiving the raising object and its own typed
' arguments object; Option Strict Off lets code here use implicit narrowing conversions and late
' binding.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace OrderSubmissionWebService
    
    ''' <summary>
    ''' Handlers for order submission completion read their results from the
    ''' submitOrderCompletedEventArgs parameter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub submitOrderCompletedEventHandler(ByVal sender As Object, ByVal e As submitOrderCompletedEventArgs)
    
    ''' <summary>
    ''' Handlers for order document retrieval take getOrderDocumentsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getOrderDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As getOrderDocumentsCompletedEventArgs)
    
End Namespace
