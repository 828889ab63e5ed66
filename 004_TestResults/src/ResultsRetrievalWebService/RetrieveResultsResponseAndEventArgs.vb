' Defines the XML shapes of a results-retrieval service response and the event arguments delivered
' when its asynchronous calls complete. retrieveResultsResponse is the root: it holds repeated
' result elements, each result holds an hl7Message and repeated resultDocument elements, and each
' resultDocument holds one resultInfo. XmlSerializer reads and writes these types only through
' their public properties, so the attributes, not the field names, decide element names and
' layout. Each of the three completed-event-args classes stores the raw return array and exposes
' its first element as a retrieveResultsResponse.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ResultsRetrievalWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://DorleLor.com/results")>  _
    Partial Public Class resultInfo
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so whether arrivalDate appears in the XML is
        ''' tracked by the flag below rather than by this field's value.
        ''' </summary>
        Private arrivalDateField As Date
        
        ''' <summary>
        ''' Backs arrivalDateSpecified; while it is False, arrivalDate is left out when the object
        ''' is written.
        ''' </summary>
        Private arrivalDateFieldSpecified As Boolean
        
        Private messageControlIdField As String
        
        Private providerAcctIdField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property arrivalDate() As Date
            Get
                Return Me.arrivalDateField
            End Get
            Set
                ' Setting a date here does not set arrivalDateSpecified, so code that builds this
                ' object must set that flag too or the date is silently dropped on write.
                Me.arrivalDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property arrivalDateSpecified() As Boolean
            Get
                ' XmlSerializer pairs a property named XSpecified with property X and omits X on
                ' write while this returns False; XmlIgnore keeps the flag itself out of the XML.
                Return Me.arrivalDateFieldSpecified
            End Get
            Set
                ' XmlSerializer sets this to True when it reads XML that contains arrivalDate, so
                ' after a read it tells whether the date was actually present.
                Me.arrivalDateFieldSpecified = value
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
        Public Property providerAcctId() As String
            Get
                Return Me.providerAcctIdField
            End Get
            Set
                Me.providerAcctIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://DorleLor.com/results")>  _
    Partial Public Class resultDocument
        
        ''' <summary>
        ''' Carried as base64 text because of the base64Binary data type on documentData; a Nothing
        ''' array omits the element.
        ''' </summary>
        Private documentDataField() As Byte
        
        Private documentIdField As String
        
        Private fileMimeTypeField As String
        
        Private fileNameField As String
        
        ''' <summary>
        ''' A single nested element, unlike the repeated documents of result; Nothing means no
        ''' resultInfo element is written.
        ''' </summary>
        Private resultInfoField As resultInfo
        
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
        Public Property documentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fileMimeType() As String
            Get
                Return Me.fileMimeTypeField
            End Get
            Set
                Me.fileMimeTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultInfo() As resultInfo
            Get
                Return Me.resultInfoField
            End Get
            Set
                Me.resultInfoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://DorleLor.com/results")>  _
    Partial Public Class result
        
        ''' <summary>
        ''' Written under the element name HL7Message, taken from the property, not from the
        ''' hl7Message type name.
        ''' </summary>
        Private hL7MessageField As hl7Message
        
        ''' <summary>
        ''' Each array entry becomes its own documents element directly inside result, with no
        ''' wrapper element; because IsNullable is set, a Nothing entry is written as an empty
        ''' element marked xsi:nil instead of being dropped.
        ''' </summary>
        Private documentsField() As resultDocument
        
        Private resultIdField As String
        
        Private resultTypeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property HL7Message() As hl7Message
            Get
                Return Me.hL7MessageField
            End Get
            Set
                Me.hL7MessageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("documents", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property documents() As resultDocument()
            Get
                Return Me.documentsField
            End Get
            Set
                Me.documentsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultId() As String
            Get
                Return Me.resultIdField
            End Get
            Set
                Me.resultIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultType() As String
            Get
                Return Me.resultTypeField
            End Get
            Set
                Me.resultTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://DorleLor.com/results")>  _
    Partial Public Class retrieveResultsResponse
        
        ''' <summary>
        ''' Response type returned by all three operations of RetrieveResultsService. errorMessages,
        ''' providerAccounts and results are each repeated elements without a wrapper, and Nothing
        ''' entries are written as xsi:nil.
        ''' </summary>
        Private errorMessagesField() As String
        
        ''' <summary>
        ''' Follows the same Specified rule as arrivalDate: isMore is written only when
        ''' isMoreSpecified is True, so a False isMore and a missing isMore are different states.
        ''' </summary>
        Private isMoreField As Boolean
        
        Private isMoreFieldSpecified As Boolean
        
        Private providerAccountsField() As providerAccount
        
        Private requestIdField As String
        
        Private resultsField() As result
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("errorMessages", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property errorMessages() As String()
            Get
                Return Me.errorMessagesField
            End Get
            Set
                Me.errorMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isMore() As Boolean
            Get
                ' After reading XML that has no isMore element this returns False, so check
                ' isMoreSpecified before trusting it.
                Return Me.isMoreField
            End Get
            Set
                ' As with arrivalDate, setting isMore alone does not make it serialize;
                ' isMoreSpecified must be set as well.
                Me.isMoreField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isMoreSpecified() As Boolean
            Get
                Return Me.isMoreFieldSpecified
            End Get
            Set
                Me.isMoreFieldSpecified = value
            End Set
        End Property
        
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
        <System.Xml.Serialization.XmlElementAttribute("results", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property results() As result()
            Get
                Return Me.resultsField
            End Get
            Set
                Me.resultsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class getResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values handed back by the completed call; Result reads only index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to this assembly; exception and cancelled go to the base
        ''' class, which Result consults before touching the array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As retrieveResultsResponse
            Get
                ' Throws when the call failed or was cancelled: AsyncCompletedEventArgs wraps a
                ' stored error in a TargetInvocationException and raises InvalidOperationException
                ' on cancellation, so a completion handler should check Error and Cancelled before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element yields Nothing, an empty array throws
                ' IndexOutOfRangeException, and an element of any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),retrieveResultsResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class getProviderAccountsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As retrieveResultsResponse
            Get
                ' Same guard-then-cast as getResultsCompletedEventArgs.Result: the error and
                ' cancellation check runs before element 0 is cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),retrieveResultsResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class acknowledgeResultsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As retrieveResultsResponse
            Get
                ' Identical to the other two Result getters, so the three event args classes
                ' differ only in their type name.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),retrieveResultsResponse)
            End Get
        End Property
    End Class
    
End Namespace
