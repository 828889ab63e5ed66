' SOAP client for a results-retrieval web service with three operations: getResults,
' getProviderAccounts and acknowledgeResults. Each operation is offered three ways: a blocking
' call, a Begin/End pair, and an Async method that raises a Completed event. All three paths pass
' the operation name and an object array of arguments to the SoapHttpClientProtocol base, and cast
' the first returned object to retrieveResultsResponse. The shadowed Url and UseDefaultCredentials
' properties share a flag, so default credentials switched on for a localhost endpoint are
' switched off when the Url moves elsewhere, unless the caller chose them. The other classes are
' the XML-serialized request payloads: provider accounts, name/value parameters and
' acknowledgement messages with binary bodies.
Option Strict On
Option Explicit On


Namespace ResultsRetrievalWebService
    
    ''' <summary>
    ''' The binding attribute ties every operation below to one named SOAP binding, and each method
    ''' uses document/literal wrapped messages in the same XML namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RetrieveResultsPortTypePortBinding", [Namespace]:="http://QuanumSolutions.com/results")>  _
    Public Class RetrieveResultsService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' These completion callbacks start empty and are created on the first Async call of their
        ''' operation, then reused for later calls.
        ''' </summary>
        Private getResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getProviderAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private acknowledgeResultsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether the credential mode was chosen on purpose; the Url setter only undoes
        ''' default credentials while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, and the assignment runs through the
            ' shadowing Url setter below.
            Me.Url = Global.TestResults.My.MySettings.Default.TestResults_ResultsRetrievalWebService_RetrieveResultsService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any non-local endpoint the flag is set, so later Url changes never touch the
                ' credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes to the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The check above reads MyBase.Url before this line replaces it, so it compares
                ' the old endpoint against the new one.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even of the current value, pins the caller's choice so the Url
                ' setter stops adjusting credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getResultsCompleted As getResultsCompletedEventHandler
        
        '''<remarks/>
        Public Event getProviderAccountsCompleted As getProviderAccountsCompletedEventHandler
        
        '''<remarks/>
        Public Event acknowledgeResultsCompleted As acknowledgeResultsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://QuanumSolutions.com/results", ResponseNamespace:="http://QuanumSolutions.com/results", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getResults(ByVal RetrieveResultsRequest As retrieveResultsRequest) As <System.Xml.Serialization.XmlElementAttribute("Results")> retrieveResultsResponse
            ' Sends the request as the single wrapped argument and blocks until the reply arrives.
            ' The base class returns an array whose first element is the deserialized response.
            Dim results() As Object = Me.Invoke("getResults", New Object() {RetrieveResultsRequest})
            Return CType(results(0),retrieveResultsResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetResults(ByVal RetrieveResultsRequest As retrieveResultsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the call without blocking; the caller must pass the returned IAsyncResult to
            ' EndgetResults to get the response or any error.
            Return Me.BeginInvoke("getResults", New Object() {RetrieveResultsRequest}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetResults(ByVal asyncResult As System.IAsyncResult) As retrieveResultsResponse
            ' EndInvoke waits for completion if needed and rethrows a failure from the call here
            ' rather than in BegingetResults.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),retrieveResultsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getResultsAsync(ByVal RetrieveResultsRequest As retrieveResultsRequest)
            ' Same as the two-argument overload with no user state.
            Me.getResultsAsync(RetrieveResultsRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getResultsAsync(ByVal RetrieveResultsRequest As retrieveResultsRequest, ByVal userState As Object)
            ' Creates the completion delegate once per instance so repeated calls share it.
            If (Me.getResultsOperationCompleted Is Nothing) Then
                Me.getResultsOperationCompleted = AddressOf Me.OngetResultsOperationCompleted
            End If
            ' userState is handed back in the completion event and is the token CancelAsync uses
            ' to cancel this particular call.
            Me.InvokeAsync("getResults", New Object() {RetrieveResultsRequest}, Me.getResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetResultsOperationCompleted(ByVal arg As Object)
            ' getResultsCompletedEvent is the backing delegate of the getResultsCompleted event;
            ' with no subscribers the outcome of the call is simply dropped.
            If (Not (Me.getResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation reach the handler as properties of the event arguments,
                ' not as exceptions, together with the raw results array.
                RaiseEvent getResultsCompleted(Me, New getResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://QuanumSolutions.com/results", ResponseNamespace:="http://QuanumSolutions.com/results", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getProviderAccounts() As <System.Xml.Serialization.XmlElementAttribute("ProviderAccounts")> retrieveResultsResponse
            ' New Object(-1) {} is an empty argument array, because this operation takes no
            ' parameters.
            Dim results() As Object = Me.Invoke("getProviderAccounts", New Object(-1) {})
            Return CType(results(0),retrieveResultsResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetProviderAccounts(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same Begin/End pattern as getResults, with no request argument.
            Return Me.BeginInvoke("getProviderAccounts", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetProviderAccounts(ByVal asyncResult As System.IAsyncResult) As retrieveResultsResponse
            ' The reply is cast to retrieveResultsResponse, the type the other two operations also
            ' return.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),retrieveResultsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync()
            ' Same as the one-argument overload with no user state.
            Me.getProviderAccountsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getProviderAccountsAsync(ByVal userState As Object)
            ' Created lazily and reused, like the getResults callback.
            If (Me.getProviderAccountsOperationCompleted Is Nothing) Then
                Me.getProviderAccountsOperationCompleted = AddressOf Me.OngetProviderAccountsOperationCompleted
            End If
            Me.InvokeAsync("getProviderAccounts", New Object(-1) {}, Me.getProviderAccountsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetProviderAccountsOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached to getProviderAccountsCompleted.
            If (Not (Me.getProviderAccountsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getProviderAccountsCompleted(Me, New getProviderAccountsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://QuanumSolutions.com/results", ResponseNamespace:="http://QuanumSolutions.com/results", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function acknowledgeResults(ByVal RetrieveResultsAcknowledge As ackResultsRequest) As <System.Xml.Serialization.XmlElementAttribute("AckResult")> retrieveResultsResponse
            ' Sends the acknowledgement payload as the single argument and blocks for the reply.
            Dim results() As Object = Me.Invoke("acknowledgeResults", New Object() {RetrieveResultsAcknowledge})
            Return CType(results(0),retrieveResultsResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginacknowledgeResults(ByVal RetrieveResultsAcknowledge As ackResultsRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndacknowledgeResults to collect the reply or the error.
            Return Me.BeginInvoke("acknowledgeResults", New Object() {RetrieveResultsAcknowledge}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndacknowledgeResults(ByVal asyncResult As System.IAsyncResult) As retrieveResultsResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),retrieveResultsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub acknowledgeResultsAsync(ByVal RetrieveResultsAcknowledge As ackResultsRequest)
            ' Same as the two-argument overload with no user state.
            Me.acknowledgeResultsAsync(RetrieveResultsAcknowledge, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub acknowledgeResultsAsync(ByVal RetrieveResultsAcknowledge As ackResultsRequest, ByVal userState As Object)
            If (Me.acknowledgeResultsOperationCompleted Is Nothing) Then
                Me.acknowledgeResultsOperationCompleted = AddressOf Me.OnacknowledgeResultsOperationCompleted
            End If
            ' userState identifies this call to CancelAsync and comes back in the completion
            ' event.
            Me.InvokeAsync("acknowledgeResults", New Object() {RetrieveResultsAcknowledge}, Me.acknowledgeResultsOperationCompleted, userState)
        End Sub
        
        Private Sub OnacknowledgeResultsOperationCompleted(ByVal arg As Object)
            ' Without subscribers the acknowledgement's outcome is not reported anywhere.
            If (Not (Me.acknowledgeResultsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent acknowledgeResultsCompleted(Me, New acknowledgeResultsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending Async call started with the same userState object; Begin/End and
            ' blocking calls are not tracked this way.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local only when its host is localhost and its port is 1024 or higher. A
        ''' null URL reports False without parsing, and a string the Uri constructor rejects throws
        ''' instead of returning False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/results")>  _
    Public Class retrieveResultsRequest
        
        ''' <summary>
        ''' Each array item is written as its own providerAccounts element with no wrapper element.
        ''' A null array writes no elements, and a null item is written as a nil element because
        ''' IsNullable is True.
        ''' </summary>
        Private providerAccountsField() As providerAccount
        
        ''' <summary>
        ''' Name/value pairs, serialized item by item under the same nullable rules as
        ''' providerAccounts.
        ''' </summary>
        Private requestParametersField() As requestParameter
        
        ''' <summary>
        ''' Plain string element; when it is Nothing, no element is written.
        ''' </summary>
        Private resultServiceTypeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("providerAccounts", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property providerAccounts() As providerAccount()
            Get
                Return Me.providerAccountsField
            End Get
            Set
                Me.providerAccountsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("requestParameters", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property requestParameters() As requestParameter()
            Get
                Return Me.requestParametersField
            End Get
            Set
                Me.requestParametersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultServiceType() As String
            Get
                Return Me.resultServiceTypeField
            End Get
            Set
                Me.resultServiceTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/results")>  _
    Public Class providerAccount
        
        ''' <summary>
        ''' Both strings are written as unqualified child elements in declaration order, and either
        ''' is omitted when it is Nothing.
        ''' </summary>
        Private providerAccountNameField As String
        
        Private providerNameField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property providerAccountName() As String
            Get
                Return Me.providerAccountNameField
            End Get
            Set
                Me.providerAccountNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property providerName() As String
            Get
                Return Me.providerNameField
            End Get
            Set
                Me.providerNameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/results")>  _
    Public Class ackResultsRequest
        
        ''' <summary>
        ''' Messages being acknowledged, each written as a separate ackMessages element; null items
        ''' are written as nil.
        ''' </summary>
        Private ackMessagesField() As hl7Message
        
        ''' <summary>
        ''' Sent as an unqualified string element alongside the messages.
        ''' </summary>
        Private requestIdField As String
        
        ''' <summary>
        ''' Same nullable per-item serialization as the parameters in retrieveResultsRequest.
        ''' </summary>
        Private requestParametersField() As requestParameter
        
        ''' <summary>
        ''' Serialized the same way as resultServiceType on retrieveResultsRequest.
        ''' </summary>
        Private resultServiceTypeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ackMessages", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property ackMessages() As hl7Message()
            Get
                Return Me.ackMessagesField
            End Get
            Set
                Me.ackMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property requestId() As String
            Get
                Return Me.requestIdField
            End Get
            Set
                Me.requestIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("requestParameters", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property requestParameters() As requestParameter()
            Get
                Return Me.requestParametersField
            End Get
            Set
                Me.requestParametersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultServiceType() As String
            Get
                Return Me.resultServiceTypeField
            End Get
            Set
                Me.resultServiceTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/results")>  _
    Public Class hl7Message
        
        ''' <summary>
        ''' Paired with the message body; omitted from the XML when Nothing.
        ''' </summary>
        Private controlIdField As String
        
        ''' <summary>
        ''' The bytes travel as base64 text in the XML, so the property holds raw bytes and the
        ''' serializer does the encoding both ways.
        ''' </summary>
        Private messageField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property controlId() As String
            Get
                Return Me.controlIdField
            End Get
            Set
                Me.controlIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property message() As Byte()
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://QuanumSolutions.com/results")>  _
    Public Class requestParameter
        
        ''' <summary>
        ''' One name/value pair; both values are strings, so callers must format any other type
        ''' themselves before setting them.
        ''' </summary>
        Private parameterNameField As String
        
        ''' <summary>
        ''' Omitted from the XML when Nothing, the same as parameterName.
        ''' </summary>
        Private parameterValueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property parameterName() As String
            Get
                Return Me.parameterNameField
            End Get
            Set
                Me.parameterNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property parameterValue() As String
            Get
                Return Me.parameterValueField
            End Get
            Set
                Me.parameterValueField = value
            End Set
        End Property
    End Class
    
End Namespace
