Imports System.IO
Imports System.Net
Imports System.Text
Imports TestAbnReq.OrderWebService

''' <summary>
''' Start of the ABN / requisition test: submits an HL7 order file to the hub's order service,
''' prints the reply, then asks for the order's ABN and REQ documents and writes each one's data
''' to a file named after its type (ABN.pdf, REQ.pdf) in the current folder.
''' </summary>
Module modTestAbnReq

    Private Const USAGE As String = "Usage: TestAbnReq <hub base URL> <user> <password> <HL7 order file>"

    ' the documents asked for with the order
    Private ReadOnly DOCUMENT_TYPES As String() = {"ABN", "REQ"}

    Sub Main(ByVal args As String())
        If args.Length < 4 Then
            Console.WriteLine(USAGE)
            Return
        End If

        Dim objService As New OrderService()
        objService.Url = args(0).TrimEnd("/"c) & "/orders/service"
        objService.Credentials = New NetworkCredential(args(1), args(2))
        ' The credentials go with the first request instead of waiting for a 401 challenge.
        objService.PreAuthenticate = True

        ' HL7 segments are CR-separated, whatever line ends the file has.
        Dim aryMessage As Byte() = Encoding.UTF8.GetBytes(File.ReadAllText(args(3)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr))

        Try
            ' make call to web service
            Dim objServiceReply As OrderResponse = objService.submitOrder(New Order With {.hl7Order = aryMessage})
            Console.WriteLine("Status: <{0}>.", objServiceReply.status)
            Console.WriteLine("Message Control Id: <{0}>.", objServiceReply.messageControlId)
            Console.WriteLine("Order Transaction Uid: <{0}>.", objServiceReply.orderTransactionUid)
            Console.WriteLine("Response Message: <{0}>.", objServiceReply.responseMsg)
            ' The service may leave validationErrors Nothing when there is nothing to report.
            If objServiceReply.validationErrors IsNot Nothing Then
                For Each strValidateReply As String In objServiceReply.validationErrors
                    Console.WriteLine("Validation Error: <{0}>.", strValidateReply)
                Next
            End If

            ' ask for the order's documents
            Dim objRequest As New OrderSupportServiceRequest With {.hl7Order = aryMessage, .orderSupportRequests = DOCUMENT_TYPES}
            Dim objDocsReply As OrderSupportServiceResponse = objService.getOrderDocuments(objRequest)
            Console.WriteLine("Documents: <{0}> <{1}>.", objDocsReply.status, objDocsReply.responseMsg)
            If objDocsReply.orderSupportDocuments IsNot Nothing Then
                For Each objDocument As OrderSupportDocument In objDocsReply.orderSupportDocuments
                    If objDocument.documentData IsNot Nothing Then
                        File.WriteAllBytes(objDocument.documentType & ".pdf", objDocument.documentData)
                    End If
                    Console.WriteLine("Document {0}: <{1}> <{2}>.", objDocument.documentType, objDocument.requestStatus, objDocument.responseMessage)
                Next
            End If
        Catch SoapExc As System.Web.Services.Protocols.SoapException
            Console.WriteLine(SoapExc.Detail.InnerText.Replace(vbLf, vbCrLf))
        Catch WebExc As WebException
            Console.WriteLine("Failed to call the order service: {0}", WebExc.Message)
        End Try
    End Sub

End Module
