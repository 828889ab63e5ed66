' Submits one radiology result to a SOAP RPC service and maps the reply onto typed objects. The
' caller fills a RadiologyResult with HL7 bytes, and RadiologyResultService serializes it with
' SOAP encoding, posts it to the configured endpoint and reads a RadiologyResultResponse back.
' Synchronous calls return that response directly. Asynchronous calls go through InvokeAsync, a
' lazily created callback and the submitRadiologyResultCompleted event, whose args unwrap the same
' result slot. The constructor and the Url and UseDefaultCredentials setters share
' useDefaultCredentialsSetExplicitly, so default credentials switched on automatically for a
' localhost endpoint are switched off again when the URL moves to another host, unless the caller
' set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RadiologyResultSubmitService
    
    ''' <summary>
    ''' The SoapInclude entries register the response base type and the property type with the SOAP
    ''' serializer, so encoded reply elements typed as them can be read into objects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RadiologyResultServicePort", [Namespace]:="http://privalix.com/radiology/result"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(BaseHubServiceResponse)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(ResponseProperty))>  _
    Public Class RadiologyResultService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The callback handed to InvokeAsync is built on the first asynchronous call and reused by
        ''' every later one.
        ''' </summary>
        Private submitRadiologyResultOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This flag is true once the caller has set UseDefaultCredentials or the constructor found
        ''' a non-local URL. While it is false, the Url setter may switch default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowing Url setter. The base URL is still Nothing
            ' then, so IsLocalFileSystemWebService returns false for it, the setter's condition
            ' fails and the value is only stored.
            Me.Url = My.MySettings.Default.TestRadiologyResults_RadiologyResultSubmitService_RadiologyResultService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base member only through this type. Setting Url through a
        ''' SoapHttpClientProtocol reference skips the credential adjustment below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The base property is written directly so the flag stays false and the
                    ' setting is still treated as automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any explicit assignment, even to false, marks the choice as the caller's, so
                ' later Url changes leave it alone.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event submitRadiologyResultCompleted As submitRadiologyResultCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://privalix.com/radiology/result", ResponseNamespace:="http://privalix.com/radiology/" &  _
            "result")>  _
        Public Function submitRadiologyResult(ByVal radiologyResult As RadiologyResult) As <System.Xml.Serialization.SoapElementAttribute("result")> RadiologyResultResponse
            ' Invoke blocks until the reply arrives and raises a SoapException for a SOAP fault.
            ' Element 0 holds the element named "result", which is cast to the response type.
            Dim results() As Object = Me.Invoke("submitRadiologyResult", New Object() {radiologyResult})
            Return CType(results(0),RadiologyResultResponse)
        End Function
        
        Public Overloads Sub submitRadiologyResultAsync(ByVal radiologyResult As RadiologyResult)
            Me.submitRadiologyResultAsync(radiologyResult, Nothing)
        End Sub
        
        Public Overloads Sub submitRadiologyResultAsync(ByVal radiologyResult As RadiologyResult, ByVal userState As Object)
            ' The callback is created lazily so repeated async calls share one delegate instance.
            If (Me.submitRadiologyResultOperationCompleted Is Nothing) Then
                Me.submitRadiologyResultOperationCompleted = AddressOf Me.OnsubmitRadiologyResultOperationCompleted
            End If
            ' userState is returned in the completion args and is also the key CancelAsync uses,
            ' so concurrent calls need distinct states to be told apart.
            Me.InvokeAsync("submitRadiologyResult", New Object() {radiologyResult}, Me.submitRadiologyResultOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitRadiologyResultOperationCompleted(ByVal arg As Object)
            ' submitRadiologyResultCompletedEvent is the backing field Visual Basic creates for
            ' the event. Checking it skips building args when nobody has subscribed.
            If (Not (Me.submitRadiologyResultCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failure and cancellation travel in Error and Cancelled rather than being thrown
                ' here. They surface only when a handler reads Result.
                RaiseEvent submitRadiologyResultCompleted(Me, New submitRadiologyResultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed non-empty string makes the Uri constructor throw a
            ' UriFormatException here.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.radiology.webservice")>  _
    Public Class RadiologyResult
        
        ''' <summary>
        ''' Holds the raw HL7 message bytes, which are sent as base64 text and may be Nothing.
        ''' </summary>
        Private hl7RadiologyResultField() As Byte
        
        <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property hl7RadiologyResult() As Byte()
            Get
                Return Me.hl7RadiologyResultField
            End Get
            Set
                Me.hl7RadiologyResultField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.framework.webservices")>  _
    Public Class ResponseProperty
        
        ''' <summary>
        ''' Together with propertyValueField this forms one name/value pair from a reply's
        ''' responseProperties array.
        ''' </summary>
        Private propertyNameField As String
        
        Private propertyValueField As String
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property propertyName() As String
            Get
                Return Me.propertyNameField
            End Get
            Set
                Me.propertyNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property propertyValue() As String
            Get
                Return Me.propertyValueField
            End Get
            Set
                Me.propertyValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.framework.webservices"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(RadiologyResultResponse))>  _
    Public Class BaseHubServiceResponse
        
        Private responseCodeField As String
        
        Private responseMsgField As String
        
        ''' <summary>
        ''' Extra name/value details of the reply, each entry a ResponseProperty; Nothing when the
        ''' service sends none.
        ''' </summary>
        Private responsePropertiesField() As ResponseProperty
        
        Private statusField As String
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="java:com.privalix.serviceHub.radiology.webservice")>  _
    Public Class RadiologyResultResponse
        Inherits BaseHubServiceResponse
        
        ''' <summary>
        ''' Identifier the service returns for the submitted message.
        ''' </summary>
        Private messageControlIdField As String
        
        ''' <summary>
        ''' Messages describing why the submitted HL7 content was rejected, if the service reports
        ''' any.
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
        Public Property validationErrors() As String()
            Get
                Return Me.validationErrorsField
            End Get
            Set
                Me.validationErrorsField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub submitRadiologyResultCompletedEventHandler(ByVal sender As Object, ByVal e As submitRadiologyResultCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitRadiologyResultCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array from the SOAP call; index 0 carries the response object.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly, here the completion handler,
        ''' creates these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As RadiologyResultResponse
            Get
                ' When the call failed this throws a TargetInvocationException wrapping Error, and
                ' when it was cancelled it throws an InvalidOperationException, so a handler must
                ' check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RadiologyResultResponse)
            End Get
        End Property
    End Class
    
End Namespace
