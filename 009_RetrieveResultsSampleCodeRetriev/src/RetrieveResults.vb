' Defines the XML message shapes for a results service and the argument objects handed back when
' its calls finish asynchronously. A retrieveResultsRequest or ackResultsRequest carries provider
' accounts, name/value parameters and a service-type string; the acknowledgement adds the HL7
' messages being confirmed. XmlSerializer writes each object as elements under the type namespace
' shared by every class here, with child elements left unqualified. A retrieveResultsResponse
' comes back holding result objects, each able to carry an HL7 message and documents described by
' resultInfo. Each CompletedEventArgs class wraps a finished call for a handler of the matching
' delegate, and its Result getter rethrows any failure before returning the response.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

''' <summary>
''' XmlType puts this type in the namespace shared by every contract class in the file, so both
''' sides must use the same one or deserialization finds no matching elements. DebuggerStepThrough
''' makes the debugger skip these accessors, and Serializable lets binary formatters copy the
''' private fields.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class retrieveResultsRequest

    ''' <summary>
    ''' Backing array for providerAccounts; Nothing means no providerAccounts elements are written
    ''' at all.
    ''' </summary>
    Private providerAccountsField() As providerAccount

    Private requestParametersField() As requestParameter

    Private resultServiceTypeField As String

    ''' <summary>
    ''' With XmlElement on an array there is no wrapper element: two accounts become two sibling
    ''' providerAccounts elements. IsNullable lets a Nothing entry inside the array be written as an
    ''' xsi:nil element instead of being dropped, which keeps entry positions intact.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("providerAccounts", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property providerAccounts() As providerAccount()
        Get
            Return Me.providerAccountsField
        End Get
        Set
            Me.providerAccountsField = value
        End Set
    End Property

    ''' <summary>
    ''' Flattened the same way as providerAccounts, one requestParameters element per array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("requestParameters", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property requestParameters() As requestParameter()
        Get
            Return Me.requestParametersField
        End Get
        Set
            Me.requestParametersField = value
        End Set
    End Property

    ''' <summary>
    ''' Unqualified form means the element name carries no namespace prefix even though the
    ''' enclosing type has one.
    ''' </summary>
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

''' <summary>
''' Pairs an account name with a provider name; it appears both in a retrieve request and, echoed
''' back, in retrieveResultsResponse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class providerAccount

    Private providerAccountNameField As String

    Private providerNameField As String

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property providerAccountName() As String
        Get
            Return Me.providerAccountNameField
        End Get
        Set
            Me.providerAccountNameField = value
        End Set
    End Property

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

''' <summary>
''' Acknowledgement request: ackMessages lists the HL7 messages being confirmed and requestId ties
''' the acknowledgement to an earlier response, alongside the same parameter and service-type fields
''' used for retrieval.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class ackResultsRequest

    Private ackMessagesField() As hl7Message

    ''' <summary>
    ''' Serialized as a plain string, compared nowhere in this file; Option Compare Text does not
    ''' affect how XmlSerializer matches element names, which stays case-sensitive.
    ''' </summary>
    Private requestIdField As String

    Private requestParametersField() As requestParameter

    Private resultServiceTypeField As String

    ''' <summary>
    ''' Flattened array: each hl7Message becomes its own ackMessages element containing controlId
    ''' and message.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("ackMessages", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property ackMessages() As hl7Message()
        Get
            Return Me.ackMessagesField
        End Get
        Set
            Me.ackMessagesField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property requestId() As String
        Get
            Return Me.requestIdField
        End Get
        Set
            Me.requestIdField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("requestParameters", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property requestParameters() As requestParameter()
        Get
            Return Me.requestParametersField
        End Get
        Set
            Me.requestParametersField = value
        End Set
    End Property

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

''' <summary>
''' One HL7 message as raw bytes plus its control id, used both inside results and in
''' acknowledgements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class hl7Message

    Private controlIdField As String

    Private messageField() As Byte

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property controlId() As String
        Get
            Return Me.controlIdField
        End Get
        Set
            Me.controlIdField = value
        End Set
    End Property

    ''' <summary>
    ''' The base64Binary data type makes the serializer write the bytes as base64 text, so 3 bytes
    ''' become 4 characters and 4 bytes become 8. A Nothing array writes no message element.
    ''' </summary>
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

''' <summary>
''' Free-form name/value pair; nothing here validates either string or rejects duplicate names.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class requestParameter

    Private parameterNameField As String

    Private parameterValueField As String

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property parameterName() As String
        Get
            Return Me.parameterNameField
        End Get
        Set
            Me.parameterNameField = value
        End Set
    End Property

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

''' <summary>
''' Metadata for a document: when it arrived, which message control id it belongs to and which
''' provider account received it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class resultInfo

    ''' <summary>
    ''' Date is a value type and can never be Nothing, so the serializer relies on
    ''' arrivalDateSpecified to know whether the element exists.
    ''' </summary>
    Private arrivalDateField As Date

    Private arrivalDateFieldSpecified As Boolean

    Private messageControlIdField As String

    Private providerAcctIdField As String

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property arrivalDate() As Date
        Get
            Return Me.arrivalDateField
        End Get
        Set
            Me.arrivalDateField = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the XmlSerializer Specified convention: when False the arrivalDate element is
    ''' omitted on write even if a date is set, and on read it becomes True only when the element
    ''' was present. Setting arrivalDate alone is not enough to send it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property arrivalDateSpecified() As Boolean
        Get
            Return Me.arrivalDateFieldSpecified
        End Get
        Set
            Me.arrivalDateFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property messageControlId() As String
        Get
            Return Me.messageControlIdField
        End Get
        Set
            Me.messageControlIdField = value
        End Set
    End Property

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

''' <summary>
''' One attached file: raw bytes plus id, file name, MIME type and the resultInfo describing where
''' it came from.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class resultDocument

    Private documentDataField() As Byte

    Private documentIdField As String

    Private fileMimeTypeField As String

    Private fileNameField As String

    Private resultInfoField As resultInfo

    ''' <summary>
    ''' Also base64 text on the wire, so the XML grows by about a third over the raw file size.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
    Public Property documentData() As Byte()
        Get
            Return Me.documentDataField
        End Get
        Set
            Me.documentDataField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property documentId() As String
        Get
            Return Me.documentIdField
        End Get
        Set
            Me.documentIdField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property fileMimeType() As String
        Get
            Return Me.fileMimeTypeField
        End Get
        Set
            Me.fileMimeTypeField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property fileName() As String
        Get
            Return Me.fileNameField
        End Get
        Set
            Me.fileNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Nested element of type resultInfo; when Nothing the element is simply left out.
    ''' </summary>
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

''' <summary>
''' One result: an optional HL7 message, any number of documents, and id and type strings.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class result

    Private documentsField() As resultDocument

    Private hL7MessageField As hl7Message

    Private resultIdField As String

    Private resultTypeField As String

    ''' <summary>
    ''' Flattened like other arrays: each resultDocument appears as a separate documents element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("documents", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property documents() As resultDocument()
        Get
            Return Me.documentsField
        End Get
        Set
            Me.documentsField = value
        End Set
    End Property

    ''' <summary>
    ''' No element name is given, so the element is named after the property, HL7Message, matched
    ''' case-sensitively when read.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property HL7Message() As hl7Message
        Get
            Return Me.hL7MessageField
        End Get
        Set
            Me.hL7MessageField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property resultId() As String
        Get
            Return Me.resultIdField
        End Get
        Set
            Me.resultIdField = value
        End Set
    End Property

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

''' <summary>
''' Reply to a retrieval: error strings, the results found, the echoed provider accounts and a
''' requestId that an ackResultsRequest can send back.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://privalix.com/results")>  _
Public Class retrieveResultsResponse

    Private errorMessagesField() As String

    Private isMoreField As Boolean

    Private isMoreFieldSpecified As Boolean

    Private providerAccountsField() As providerAccount

    Private requestIdField As String

    Private resultsField() As result

    ''' <summary>
    ''' One errorMessages element per string; a Nothing entry is written as nil rather than skipped.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("errorMessages", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property errorMessages() As String()
        Get
            Return Me.errorMessagesField
        End Get
        Set
            Me.errorMessagesField = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean is a value type, so a False here cannot by itself be told apart from an absent
    ''' element; isMoreSpecified carries that difference.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property isMore() As Boolean
        Get
            Return Me.isMoreField
        End Get
        Set
            Me.isMoreField = value
        End Set
    End Property

    ''' <summary>
    ''' Same Specified convention as arrivalDateSpecified: with isMore True but this False, the
    ''' isMore element is not written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property isMoreSpecified() As Boolean
        Get
            Return Me.isMoreFieldSpecified
        End Get
        Set
            Me.isMoreFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("providerAccounts", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public Property providerAccounts() As providerAccount()
        Get
            Return Me.providerAccountsField
        End Get
        Set
            Me.providerAccountsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property requestId() As String
        Get
            Return Me.requestIdField
        End Get
        Set
            Me.requestIdField = value
        End Set
    End Property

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

''' <summary>
''' Wraps the outcome of a finished getResults call for handlers of getResultsCompletedEventHandler.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class getResultsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Holds the call's return values; the response is expected at index 0.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' Friend keeps creation inside this assembly. The base class stores the exception, cancel flag
    ''' and caller state that RaiseExceptionIfNecessary checks later.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As retrieveResultsResponse
        Get
            ' Throws before the cast if the call was cancelled or failed, so a handler reading
            ' Result after an error gets the exception instead of a Nothing or stale response.
            Me.RaiseExceptionIfNecessary
            ' CType converts the first stored value; with a Nothing array or an empty one this
            ' line throws instead of returning.
            Return CType(Me.results(0),retrieveResultsResponse)
        End Get
    End Property
End Class

''' <summary>
''' Wraps a finished acknowledgeResults call for acknowledgeResultsCompletedEventHandler; its Result
''' is typed as retrieveResultsResponse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class acknowledgeResultsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <summary>
    ''' Same pattern as getResultsCompletedEventArgs.Result: rethrow any stored failure, then cast
    ''' element 0.
    ''' </summary>
    Public ReadOnly Property Result() As retrieveResultsResponse
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),retrieveResultsResponse)
        End Get
    End Property
End Class

''' <summary>
''' Wraps a finished getProviderAccounts call; its Result is also a retrieveResultsResponse, whose
''' providerAccounts array carries the accounts.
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
    ''' Reading Result on a cancelled or failed call raises the stored exception rather than
    ''' returning.
    ''' </summary>
    Public ReadOnly Property Result() As retrieveResultsResponse
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),retrieveResultsResponse)
        End Get
    End Property
End Class

''' <summary>
''' Signature a handler must have to receive acknowledgeResults completion, with the sender and the
''' typed arguments.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
Public Delegate Sub acknowledgeResultsCompletedEventHandler(ByVal sender As Object, ByVal e As acknowledgeResultsCompletedEventArgs)

''' <summary>
''' Handler signature for getProviderAccounts completion.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
Public Delegate Sub getProviderAccountsCompletedEventHandler(ByVal sender As Object, ByVal e As getProviderAccountsCompletedEventArgs)

''' <summary>
''' Handler signature for getResults completion; e.Result yields the retrieveResultsResponse or
''' throws the call's error.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
Public Delegate Sub getResultsCompletedEventHandler(ByVal sender As Object, ByVal e As getResultsCompletedEventArgs)
