' Declares the completion-callback delegate types for the event-based asynchronous calls of the
' HL7ResultsWebService SOAP client, one per operation. Each takes the sender and an event-args
' object. Both acknowledge handlers take the plain AsyncCompletedEventArgs because those
' operations return no data; the others take a per-operation args type that carries the result.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace HL7ResultsWebService
    
    ''' <summary>
    ''' Every delegate here has the same shape, sender first and then the args, and a handler method
    ''' must match it exactly to attach to an event of this delegate type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getHL7ResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getHL7ResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getMoreHL7ResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getMoreHL7ResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub acknowledgeHL7ResultsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getProviderAccountsCompletedEventHandler(ByVal sender As Object, ByVal e As getProviderAccountsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getMoreResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getMoreResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub acknowledgeResultsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
End Namespace
