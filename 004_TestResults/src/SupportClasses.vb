' Client-side helpers around the results service: a display wrapper for provider accounts, a
' builder that turns received HL7 message strings into ACK messages, and a serializable holder
' pairing a control ID with raw message bytes. genHL7AckMessages reads only the first segment of
' each input and returns one CommonHl7Message per input, in input order.
Imports TestResults.ResultsRetrievalWebService
Imports System.Text
Imports System.Xml.Serialization


''' <summary>
''' Display wrapper for a provider account. The parameterless constructor starts every field as
''' an empty string rather than Nothing.
''' </summary>
Public Class DisplayableProviderAccount
    Private idValue As String
    Private nameValue As String
    Private providerValue As String

    Public Sub New()
        MyBase.New()
        idValue = ""
        nameValue = ""
        providerValue = ""
    End Sub

    Public Sub New(ByVal accountId As String, ByVal accountName As String, ByVal provider As String)
        MyBase.New()
        idValue = accountId
        nameValue = accountName
        providerValue = provider
    End Sub

    ''' <summary>
    ''' Only the name and provider are copied, so ID stays empty; a Nothing argument throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal providerAccount As providerAccount)
        MyBase.New()
        idValue = ""
        nameValue = providerAccount.providerAccountName
        providerValue = providerAccount.providerName
    End Sub

    Public Property ID() As String
        Get
            Return idValue
        End Get
        Set(ByVal Value As String)
            idValue = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return nameValue
        End Get
        Set(ByVal Value As String)
            nameValue = Value
        End Set
    End Property

    Public Property Provider() As String
        Get
            Return providerValue
        End Get
        Set(ByVal Value As String)
            providerValue = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim ret As String
        ret = ""
        ' VB treats a Nothing string as equal to "", so the Id part is skipped in both cases; e.g.
        ' ID "", Name "Lab", Provider "X" gives "Name=<Lab> Provider=<X>".
        If idValue <> "" Then
            ret = ret & "Id=<" & ID & "> "
        End If
        ret = ret & "Name=<" & Name & "> "
        ret = ret & "Provider=<" & Provider & ">"
        Return ret
    End Function
End Class

''' <summary>
''' An example of how ack messages could be generated.  It is ENTIRELY client specific.
''' </summary>
Public Class MyResultsAckGenerator

    Public Function genHL7AckMessages(ByVal asHL7Messages() As String) As CommonHl7Message()
        ' Sized to the input so nCount stays in range; an empty input gives an empty result, and a
        ' Nothing input throws here on Length.
        Dim oHL7Messages(0 To asHL7Messages.Length - 1) As CommonHl7Message
        Dim sMshParts() As String
        Dim vArray(7)
        Dim sAckHeader As String
        Dim bAckHeader() As Byte
        Dim nCount As Integer
        Dim sHL7Message As String
        Dim oHL7Message As CommonHl7Message


        Randomize()

        nCount = 0

        For Each sHL7Message In asHL7Messages
            oHL7Message = New CommonHl7Message


            ' Splits the segment before the first carriage return on |; because MSH.1 is the
            ' separator itself, index n holds MSH.(n+1), and fewer than 12 parts throws
            ' IndexOutOfRangeException.
            sMshParts = Split(Split(sHL7Message, vbCr)(0), "|")


            ' Sender and receiver swap: the original receiving application and facility become the
            ' ACK's sending pair, and MSH.3 and MSH.4 become its receiving pair.
            vArray(0) = sMshParts(4)        ' MSH.5
            vArray(1) = sMshParts(5)        ' MSH.6
            vArray(2) = sMshParts(2)        ' MSH.3
            vArray(3) = sMshParts(3)        ' MSH.4

            vArray(4) = Date.Now()

            ' Random ACK control number from 1000 up to 10000999; the ##### format still prints
            ' every digit, so it can exceed five characters.
            vArray(5) = Int(10000000 * Rnd() + 1000)
            vArray(6) = sMshParts(11)        ' MSH.12
            ' MSH.10, the original control ID, echoed in MSA.2 and the MSA text so the sender can
            ' match the ACK.
            vArray(7) = sMshParts(9)

            sAckHeader = String.Format("MSH|^~\&|{0}|{1}|{2}|{3}|{4:yyyyMMddHHmm}||ACK|{5:#####}|D|{6}" & vbCr & "MSA|CA|{7}|MSA03 TXT OK {7}" & vbCr, vArray)

            bAckHeader = System.Text.Encoding.UTF8.GetBytes(sAckHeader)
            oHL7Message.message = bAckHeader
            ' Keyed by the original control ID, not by the ACK's own random number.
            oHL7Message.controlId = sMshParts(9)

            oHL7Messages(nCount) = oHL7Message
            nCount = nCount + 1
        Next

        Return oHL7Messages
    End Function

End Class

Public Class CommonHl7Message
    Private controlIdField As String
    Private messageField() As Byte

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property controlId() As String
        Get
            Return controlIdField
        End Get
        Set(ByVal value As String)
            controlIdField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")> _
    Public Property message() As Byte()
        Get
            Return messageField
        End Get
        Set(ByVal value() As Byte)
            messageField = Value
        End Set
    End Property
End Class
