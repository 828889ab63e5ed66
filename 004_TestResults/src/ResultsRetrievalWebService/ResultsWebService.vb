' Acts as a SOAP client for a remote lab results service that offers three operations:
' acknowledging received results for an order code, listing provider accounts, and fetching result
' reports as XML strings. Each operation has a blocking method and asynchronous overloads. The
' blocking method sends the request through the base protocol's Invoke and reads any out value
' from the returned array. The asynchronous overloads call InvokeAsync and later raise a matching
' completion event. The three callback fields are the only per-operation state; each is created on
' first asynchronous use and reused after that. Credentials travel in a SOAP header bound to the
' soapCredentials member, which is sent with acknowledgements and filled from the responses of the
' two fetch calls.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ResultsRetrievalWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="resultsWebService", [Namespace]:="http://lab.results.example/resultsservice")>  _
    Partial Public Class ResultsWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached delegate handed to InvokeAsync for acknowledgements; it stays Nothing until the
        ''' first asynchronous acknowledgement and is then reused by every later one.
        ''' </summary>
        Private acknowledgeResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazily created, reused callback as the field above, for provider account requests.
        ''' </summary>
        Private getProviderAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for asynchronous results requests, set once on first use.
        ''' </summary>
        Private getResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        <System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, so a deployment can point elsewhere
            ' without code changes; callers may still overwrite Url after construction.
            Me.Url = Global.TestResults.My.MySettings.Default.TestResults_ResultsRetrievalWebService_ResultsWebService
        End Sub
        
        '''<remarks/>
        Public Event acknowledgeResultsCompleted As acknowledgeResultsCompletedEventHandler
        
        '''<remarks/>
        Public Event getProviderAccountsCompleted As getProviderAccountsCompletedEventHandler
        
        '''<remarks/>
        Public Event getResultsCompleted As getResultsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("soapCredentials"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://lab.results.example/resultsservice/acknowledgeResults", RequestNamespace:="http://lab.results.example/resultsservice", ResponseNamespace:="http://lab.results.example/resultsservice", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub acknowledgeResults(ByVal received As String, ByVal orderCode As String)
            ' Blocks until the service replies; the two arguments are serialized in this order as
            ' wrapped request elements, and a SOAP fault surfaces here as an exception rather than
            ' a return value.
            Me.Invoke("acknowledgeResults", New Object() {received, orderCode})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub acknowledgeResultsAsync(ByVal received As String, ByVal orderCode As String)
            ' Passing Nothing as userState means the completion event cannot tell this call apart
            ' from others by its state object.
            Me.acknowledgeResultsAsync(received, orderCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub acknowledgeResultsAsync(ByVal received As String, ByVal orderCode As String, ByVal userState As Object)
            If (Me.acknowledgeResultsOperationCompleted Is Nothing) Then
                ' Bound only once, so every acknowledgement shares one delegate instance.
                Me.acknowledgeResultsOperationCompleted = AddressOf Me.OnacknowledgeResultsOperationCompleted
            End If
            ' Returns at once; the base class calls the cached delegate when the reply, an error
            ' or a cancellation arrives.
            Me.InvokeAsync("acknowledgeResults", New Object() {received, orderCode}, Me.acknowledgeResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OnacknowledgeResultsOperationCompleted(ByVal arg As Object)
            ' VB keeps the event's handler list in a hidden field named with an Event suffix; when
            ' no handler is attached, the outcome, including any error, is dropped without notice.
            If (Not (Me.acknowledgeResultsCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback this argument type, so the cast yields the
                ' results array, error, cancel flag and userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent acknowledgeResultsCompleted(Me, New acknowledgeResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("soapCredentials", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://lab.results.example/resultsservice/getProviderAccounts", RequestNamespace:="http://lab.results.example/resultsservice", ResponseNamespace:="http://lab.results.example/resultsservice", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub getProviderAccounts(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef options As ProviderAccount())
            ' New Object(-1) {} has an upper bound of -1, so zero request parameters are sent.
            Dim results() As Object = Me.Invoke("getProviderAccounts", New Object(-1) {})
            ' Because the method returns nothing, the first slot of the response array holds the
            ' out value; an element marked nil gives Nothing, so callers must check before
            ' iterating.
            options = CType(results(0),ProviderAccount())
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync()
            Me.getProviderAccountsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync(ByVal userState As Object)
            If (Me.getProviderAccountsOperationCompleted Is Nothing) Then
                Me.getProviderAccountsOperationCompleted = AddressOf Me.OngetProviderAccountsOperationCompleted
            End If
            ' Sends the same empty parameter array as the blocking call.
            Me.InvokeAsync("getProviderAccounts", New Object(-1) {}, Me.getProviderAccountsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetProviderAccountsOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the account list fetched in the background is discarded.
            If (Not (Me.getProviderAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getProviderAccountsCompleted(Me, New getProviderAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("soapCredentials", Direction:=System.Web.Services.Protocols.SoapHeaderDirection.Out),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://lab.results.example/resultsservice/getResults", RequestNamespace:="http://lab.results.example/resultsservice", ResponseNamespace:="http://lab.results.example/resultsservice", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub getResults(ByVal requestCode As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByRef xmlReports() As String)
            ' Only requestCode goes out; the reports come back through the ByRef array.
            Dim results() As Object = Me.Invoke("getResults", New Object() {requestCode})
            ' Each string is one XML report as sent by the service; a nil response element leaves
            ' xmlReports as Nothing.
            xmlReports = CType(results(0),String())
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResultsAsync(ByVal requestCode As String)
            Me.getResultsAsync(requestCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResultsAsync(ByVal requestCode As String, ByVal userState As Object)
            If (Me.getResultsOperationCompleted Is Nothing) Then
                Me.getResultsOperationCompleted = AddressOf Me.OngetResultsOperationCompleted
            End If
            ' The request code is packed the same way as in the blocking call, so both paths send
            ' identical messages.
            Me.InvokeAsync("getResults", New Object() {requestCode}, Me.getResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResultsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed on unchanged, so handlers can match
                ' the reply to the call that started it.
                RaiseEvent getResultsCompleted(Me, New getResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call that was started with this userState; its
            ' completion event still fires, flagged as cancelled.
            MyBase.CancelAsync(userState)
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub acknowledgeResultsCompletedEventHandler(ByVal sender As Object, ByVal e As acknowledgeResultsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getProviderAccountsCompletedEventHandler(ByVal sender As Object, ByVal e As getProviderAccountsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getResultsCompletedEventArgs)
    
End Namespace
