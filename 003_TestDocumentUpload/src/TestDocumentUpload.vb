Option Compare Text

Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Convert
Imports System.Xml
Imports System.Web.Services
Imports TestDocumentUpload.DocumentRoutingWebService

Public Class TestDocumentUpload

    <STAThread()> Public Shared Sub Main()
        Application.Run(New TestDocumentUpload())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Const PRODUCTION_URL As String = "https://services.hub.example/"
    Private Const DOC_UPLOAD_PATH As String = "document/routing/service"
    Private Const TRANS_UPLOAD_PATH As String = "document/routing/simple/simple"

    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."
    Private Const MISSING_REQUIRED_FIELD_TO_GENERATE_MESSAGES As String = "Must select a provider account and file to generate messages."

    'This is the raw XML SOAP message that is to be posted to the WS
    Private Const SOAP_MSG As String = "<soapenv:Envelope xmlns:xsi=" & CHR(34) & "http://www.w3.org/2001/XMLSchema-instance" & CHR(34) & " xmlns:xsd=" & CHR(34) & "http://www.w3.org/2001/XMLSchema" & CHR(34) & " xmlns:soapenv=" & CHR(34) & "http://schemas.xmlsoap.org/soap/envelope/" & CHR(34) & " xmlns:rout=" & CHR(34) & "http://services.hub.example/document/routing" & CHR(34) & ">" & _
        CHR(13) & "    <soapenv:Header/>" & _
        CHR(13) & "    <soapenv:Body>" & _
        CHR(13) & "        <rout:routeDocument soapenv:encodingStyle=" & CHR(34) & "http://schemas.xmlsoap.org/soap/encoding/" & CHR(34) & ">" & _
        CHR(13) & "            <documentRoutingRequest xsi:type=" & CHR(34) & "java:DocumentRoutingRequest" & CHR(34) & " xmlns:java=" & CHR(34) & "java:com.privalix.serviceHub.document.routing.webservice" & CHR(34) & ">" & _
        CHR(13) & "                <binaryRequest xsi:type=" & CHR(34) & "xsd:base64Binary" & CHR(34) & ">{0}</binaryRequest>" & _
        CHR(13) & "            </documentRoutingRequest>" & _
        CHR(13) & "        </rout:routeDocument>" & _
        CHR(13) & "    </soapenv:Body>" & _
        CHR(13) & "</soapenv:Envelope>"

    Private Const DOC_UPLOAD_XML = "<?xml version=" & CHR(34) & "1.0" & CHR(34) & " encoding=" & CHR(34) & "UTF-8" & CHR(34) & "?>" &
                CHR(13) & "<clinicalDocument xmlns=" & CHR(34) & "http://www.hub.example/data/clinicalDoc" & CHR(34) &
                " xmlns:xsi=" & CHR(34) & "http://www.w3.org/2001/XMLSchema-instance" & CHR(34) &
                " xsi:schemaLocation=" & CHR(34) & "http://www.hub.example/data/clinicalDoc ClinicalDocument.xsd " & CHR(34) & ">" & _
                CHR(13) & "    <docHeader>" & _
                CHR(13) & "        <org>" & _
                CHR(13) & "            <accountNumber>{0}</accountNumber>" & _
                CHR(13) & "            <orgIdentifier>{1}</orgIdentifier>" & _
                CHR(13) & "        </org>" & _
                CHR(13) & "        <document>" & _
                CHR(13) & "            <documentId>{2}</documentId>" & _
                CHR(13) & "            <documentType>UploadFile</documentType>" & _
                CHR(13) & "            <documentDateTime>" & _
                CHR(13) & "                <datePart>{3}</datePart>" & _
                CHR(13) & "                <timePart>{4}</timePart>" & _
                CHR(13) & "            </documentDateTime>" & _
                CHR(13) & "        </document>" & _
                CHR(13) & "    </docHeader>" & _
                CHR(13) & "    <uploadFile>" & _
                CHR(13) & "        <fileName>{5}</fileName>" & _
                CHR(13) & "        <fileContent>{6}</fileContent>" & _
                CHR(13) & "    </uploadFile>" & _
                CHR(13) & "</clinicalDocument>"

    Private providerAccountNumber As String = ""
    Private providerAccountName As String = ""
    Private documentId As String = ""
    Private documentDate As String = ""
    Private documentTime As String = ""
    Private fileName As String = ""
    Private encodedFileContents As String = ""
    Private docXml As String = ""
    Private encodedDocXml As String = ""

    Private oldUrlValue As String = ""

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' Set the cursor to hour glass
        Me.Cursor = Cursors.WaitCursor

        Try
            If cboWebServiceURL.Text.Substring(cboWebServiceURL.Text.Length - 1, 1) <> "/" Then
                cboWebServiceURL.Text = cboWebServiceURL.Text + "/"
            End If
            If cboWebServiceURL.Text = PRODUCTION_URL Then
                If MsgBox("You are going to be accessing the production system.  Are you sure you want to do this?", MsgBoxStyle.YesNo, "Test Upload") = MsgBoxResult.No Then
                    Me.Cursor = Cursors.Default
                    Return
                End If
            End If
            Dim requestStartTime As Long = Now.Ticks
            txtResults.Text = ""
            If tabContent.SelectedTab Is tabPageDocument Then
                sendDocument()
            Else
                sendTranscription()
            End If
            Dim requestEndTime As Long = Now.Ticks
            txtResults.Text += "Request Time: " & ((requestEndTime - requestStartTime) / TimeSpan.TicksPerMillisecond).ToString & " ms."
        Catch ex As WebException
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect or the provided credentials are not valid.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.hub.example/" & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case Else
                    MsgBox("Error Sending Result" & vbCrLf & "Details: " & ex.Message, , "Upload Client")
            End Select
        Catch ex As Exception
            MsgBox("Error Sending Result" & vbCrLf & "Details: " & ex.Message, , "Upload Client")
        End Try

        ' Set the cursor to default
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub sendDocument()

        If providerAccountName.Length = 0 Or fileName.Length = 0 Then
            MsgBox("Must select a provider account and specify a file before sending.", MsgBoxStyle.Exclamation, "Document Send Error")
            Return
        End If

        ' Get the url
        Dim theURL As String = cboWebServiceURL.Text + DOC_UPLOAD_PATH

        ' Create instance of the service
        Dim theService As New DocumentRoutingService()

        'Add security credentials to the web service request
        theService.Credentials = New NetworkCredential(txtUsername.Text, txtPassword.Text)

        ' Set the URL
        theService.Url = theURL

        'Create a request object
        Dim theRequest As New DocumentRoutingRequest()

        'Add document XML to the request
        theRequest.binaryRequest = System.Text.Encoding.Default.GetBytes(docXml)

        ' Call the service
        Dim theResponse As DocumentRoutingResponse
        theResponse = theService.routeDocument(theRequest)

        ' Show the result
        txtResults.Text = "Transaction UID: " + theResponse.transactionUid + vbCrLf
        txtResults.Text += "Response Code: " + theResponse.responseCode + vbCrLf
        txtResults.Text += "Response Message: " + theResponse.responseMsg + vbCrLf
        txtResults.Text += "Status: " + theResponse.status + vbCrLf
    End Sub

    Private Sub btnChooseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFile.Click
        Try
            ofdDocToUpload.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
            ofdDocToUpload.FilterIndex = 1
            ofdDocToUpload.RestoreDirectory = True
            Dim result As DialogResult = ofdDocToUpload.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                txtBoxFileName.Text = ofdDocToUpload.FileName
                Dim fileStream As Stream
                fileStream = ofdDocToUpload.OpenFile()
                If fileStream IsNot Nothing Then
                    Dim reader As StreamReader = New StreamReader(fileStream)
                    Dim fileContents As String = reader.ReadToEnd()
                    reader.Close()
                    fileStream.Close()
                    documentId = "000000" + Int(Rnd() * 1000000).ToString
                    documentId = documentId.Substring(documentId.Length - 6)
                    Dim fileDate As Date = FileDateTime(ofdDocToUpload.FileName)
                    documentDate = fileDate.Year.ToString + "-"
                    If fileDate.Month < 10 Then documentDate += "0"
                    documentDate += fileDate.Month.ToString + "-"
                    If fileDate.Day < 10 Then documentDate += "0"
                    documentDate += fileDate.Day.ToString
                    If fileDate.Hour < 10 Then
                        documentTime = "0" + fileDate.Hour.ToString + ":"
                    Else
                        documentTime = fileDate.Hour.ToString + ":"
                    End If
                    If fileDate.Minute < 10 Then
                        documentTime += "0" + fileDate.Minute.ToString + ":"
                    Else
                        documentTime += fileDate.Minute.ToString + ":"
                    End If
                    If fileDate.Second < 10 Then
                        documentTime += "0" + fileDate.Second.ToString
                    Else
                        documentTime += fileDate.Second.ToString
                    End If
                    fileName = ofdDocToUpload.SafeFileName
                    Dim fileContentsBytes As Byte() = Encoding.Default.GetBytes(fileContents)
                    encodedFileContents = Convert.ToBase64String(fileContentsBytes)
                    updateMessages()
                End If
            End If
        Catch ex As Exception
            MsgBox("Error opening Choose File dialog", , "Upload Client")
        End Try

    End Sub

    Private Sub btnGetProviderAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetProviderAccounts.Click
        If Not cboWebServiceURL.Text.EndsWith("/") Then
            cboWebServiceURL.Text = cboWebServiceURL.Text + "/"
        End If
        GetProviderAccounts()
    End Sub

    Private Sub GetProviderAccounts()

        ' Set the cursor to hour glass
        Me.Cursor = Cursors.WaitCursor

        Try
            lstProviderAccts.Items.Clear()
            ClearResults()

            Dim theService As DocumentRoutingService = New DocumentRoutingService()
            theService.Url = cboWebServiceURL.Text + DOC_UPLOAD_PATH

            'Add security credentials to the web service request
            theService.Credentials = New NetworkCredential(txtUsername.Text, txtPassword.Text)
            theService.PreAuthenticate = False

            'Executes get on the provider account endpoint
            Dim theAccountInfo As ProviderAccount() = theService.getProviderAccounts()

            If Not theAccountInfo Is Nothing Then
                ' Get account info and write it to the form.
                For Each account As ProviderAccount In theAccountInfo
                    Dim accountName As String = account.accountName
                    Dim accountNumber As String = account.accountId
                    Dim providerName As String = account.provider.name
                    Dim accountListEntry As String = "Id=<" + accountNumber + "> Name=<" + accountName + "> Provider=<" + providerName + ">"
                    lstProviderAccts.Items.Add(accountListEntry)
                Next
            End If

            'Moved this snippet here to make sure when there are no provider accounts in the list box
            'And it gets refreshed it tell the user there are no accounts
            lstProviderAccts.Update()

            lstProviderAccts.ClearSelected()
            providerAccountName = ""
            providerAccountNumber = ""
            updateMessages()
        Catch ex As WebException
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.hub.example/" & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case Else
                    MsgBox("Error getting Provider Accounts list" & vbCrLf & "Details: " & ex.Message, , "Processing Error")
            End Select
        Catch ex As Exception
            MsgBox("Error getting Provider Accounts list:" & vbCrLf & ex.Message, , "Upload Client")
        End Try

        ' Set the cursor to default
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lstProviderAccts_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles lstProviderAccts.SelectedValueChanged
        If lstProviderAccts.SelectedItem IsNot Nothing Then
            Dim selectedItemString As String = lstProviderAccts.SelectedItem.ToString
            Dim accountParts As String() = selectedItemString.Split(">")
            providerAccountNumber = accountParts(0).Split("<")(1)
            providerAccountName = accountParts(1).Split("<")(1)
            updateMessages()
        End If
    End Sub

    Private Sub updateMessages()
      If providerAccountNumber <> "" And providerAccountName <> "" And encodedFileContents <> "" Then
        docXml = String.Format(DOC_UPLOAD_XML, providerAccountNumber, providerAccountName, documentId, documentDate, documentTime, fileName, encodedFileContents)
        txtBoxClinicalDocXml.Text = Replace(docXml, vbCrLf, Chr(13)) 'Clean up way the message is displayed in the textbox
        txtBoxClinicalDocXml.Text = Replace(docXml, Chr(13), vbCrLf) 'Clean up way the message is displayed in the textbox
        Dim docXmlBytes As Byte() = Encoding.Default.GetBytes(docXml)
        encodedDocXml = Convert.ToBase64String(docXmlBytes)

        Dim soapMsg As String = String.Format(SOAP_MSG, encodedDocXml)
        txtBoxDocSoapMsg.Text = Replace(soapMsg, vbCrLf, Chr(13)) 'Clean up way the message is displayed in the textbox
        txtBoxDocSoapMsg.Text = Replace(soapMsg, Chr(13), vbCrLf) 'Clean up way the message is displayed in the textbox
      Else
        txtBoxClinicalDocXml.Text = MISSING_REQUIRED_FIELD_TO_GENERATE_MESSAGES
        txtBoxDocSoapMsg.Text = MISSING_REQUIRED_FIELD_TO_GENERATE_MESSAGES
      End If
    End Sub


    Private Sub sendTranscription()
        Try

            'Create request to send to the web service
            Dim request As WebRequest = WebRequest.Create(cboWebServiceURL.Text + TRANS_UPLOAD_PATH)

            'Convert the POST value into a byte array and define some of the request information
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes("document=" + WebUtility.UrlEncode(txtBoxTranscriptionMsg.Text))
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length

            'Add security credentials to the web service request
            request.Credentials = New NetworkCredential(txtUsername.Text, txtPassword.Text)

            'Load the POST data into the request body
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            'Send the request to the web service
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)

            'Read the response from the service response sent back
            Dim reader As New StreamReader(response.GetResponseStream)
            Dim responseFromServer As String = reader.ReadToEnd
            reader.Close()
            txtResults.Text = "Response Code: " + response.StatusCode.ToString + vbCrLf

            ' Write results to screen
            responseFromServer = Replace(responseFromServer, vbCrLf, Chr(10)) 'reformat returned results
            txtResults.Text += Replace(responseFromServer, Chr(10), vbCrLf) + vbCrLf 'reformat returned results

        Catch ex As WebException
            txtResults.Text = "Error sending." & vbCrLf
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.hub.example/" & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
                Case Else
                    MsgBox("Problem in connecting to the server." & vbCrLf & "Details: " & ex.Message, , "Upload Client")
            End Select
        End Try

    End Sub

    Private Sub btnSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveTranscription.Click
        Try
            sfdSaveTranscriptionXml.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
            sfdSaveTranscriptionXml.FilterIndex = 1
            sfdSaveTranscriptionXml.RestoreDirectory = True
            Dim result As DialogResult = sfdSaveTranscriptionXml.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                Dim fileStream As Stream
                fileStream = sfdSaveTranscriptionXml.OpenFile()
                If fileStream IsNot Nothing Then
                    Dim writer As StreamWriter = New StreamWriter(fileStream)
                    Dim transXml As String = Replace(txtBoxTranscriptionMsg.Text, vbCrLf, Chr(13)) 'Clean up way the transcription xml is formated on the form
                    Try
                        writer.Write(transXml)
                    Finally
                        writer.Close()
                        fileStream.Close()
                    End Try
                End If
            End If
        Catch ex As Exception
            MsgBox("Error opening Save File dialog", , "Upload Client")
        End Try
    End Sub

    Private Sub btnLoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadTranscription.Click
        Try
            ofdTranscriptionXml.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
            ofdTranscriptionXml.FilterIndex = 1
            ofdTranscriptionXml.RestoreDirectory = True
            Dim result As DialogResult = ofdTranscriptionXml.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                Dim fileStream As Stream
                fileStream = ofdTranscriptionXml.OpenFile()
                If fileStream IsNot Nothing Then
                    Dim reader As StreamReader = New StreamReader(fileStream)
                    txtBoxTranscriptionMsg.Text = reader.ReadToEnd()
                    reader.Close()
                    fileStream.Close()
                    txtBoxTranscriptionMsg.Text = Replace(txtBoxTranscriptionMsg.Text, vbCrLf, Chr(13))
                    txtBoxTranscriptionMsg.Text = Replace(txtBoxTranscriptionMsg.Text, Chr(13), vbCrLf)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error opening Open File dialog", , "Upload Client")
        End Try
    End Sub

    Private Sub ClearResults()
        txtResults.Visible = True
        txtResults.Text = ""
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub cboWebServiceURL_LostFocus(sender As Object, e As System.EventArgs) Handles cboWebServiceURL.LostFocus
        If Not cboWebServiceURL.Text.EndsWith("/") Then
            cboWebServiceURL.Text = cboWebServiceURL.Text + "/"
        End If
        If oldUrlValue <> cboWebServiceURL.Text And tabContent.SelectedTab Is tabPageDocument And lstProviderAccts.Items.Count > 0 Then
            lstProviderAccts.ClearSelected()
            Dim nItems As Integer = lstProviderAccts.Items.Count
            For idx As Integer = 0 To nItems - 1
                lstProviderAccts.Items.RemoveAt(0)
            Next
            providerAccountName = ""
            providerAccountNumber = ""
            updateMessages()
        End If
        oldUrlValue = cboWebServiceURL.Text
    End Sub

End Class
