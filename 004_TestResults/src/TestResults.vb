Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.WebServiceBindingAttribute
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Net
Imports System.Configuration
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Security.Cryptography
Imports TestResults.ResultsRetrievalWebService
Imports Newtonsoft.Json
Imports RestSharp

Partial Class TestResults
    Dim provAcctId As String
    Dim controlId As String
    ''' <summary>
    ''' The index matches the position in lstGetResults (HL7) or the root position in TreeView1
    ''' (observation). Retrieval parsers, responseAck and responseResultsPDF all resize it.
    ''' </summary>
    Dim asHL7Messages() As String
    Dim asResultIds() As String
    Dim HL7MessagesToAck() As String
    Dim asFileNames() As String
    Dim asPDFs()() As Byte
    ''' <summary>
    ''' Set by the last retrieval and overwritten by responseAck. It is sent as requestId in every
    ''' acknowledgement.
    ''' </summary>
    Dim RequestID As String
    ''' <summary>
    ''' Holds the last JAX-WS PDF or observation response, used to find PDFs for display and
    ''' printable acknowledgement. HL7 retrievals leave it unchanged.
    ''' </summary>
    Dim uResJaxWS As Global.TestResults.ResultsRetrievalWebService.retrieveResultsResponse
    ''' <summary>
    ''' Set after a retrieval and cleared by ClearResults and at the start of an acknowledgement.
    ''' Only the JAX-WS path checks it before retrieving.
    ''' </summary>
    Dim bResultsNeedAcked As Boolean = False

    ''' <summary>
    ''' Compared with the box text only after a trailing "/" has been ensured, so both constants
    ''' keep their trailing "/".
    ''' </summary>
    Private Const PRODUCTION_URL As String = "https://services.labhub-one.example/"
    Private Const PRODUCTION_URL_WELTEDOR As String = "https://services.labhub-two.example/"
    ''' <summary>
    ''' These are compared with WebException.Message by exact text. Any other wording falls through
    ''' to Case Else.
    ''' </summary>
    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub btnGetResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetResults.Click

        Me.Cursor = Cursors.WaitCursor

        ''''''''''''''''''''''''''''''
        ' Only check if results need acked if we're using JAX-WS service
        ' as JAX-RS service doesn't treat dups as an error
        ''''''''''''''''''''''''''''''
        If (Me.IsJaxWsWebService AndAlso Me.bResultsNeedAcked) Then
            Dim bStatus As MsgBoxResult
            bStatus = MsgBox("No results have been acknowledged.  If you choose to Get Results again, you will get the same results.  Continue?", _
                             MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If bStatus = MsgBoxResult.No Then
                ''''''''''''''''''''''''''''''
                ' Set cursor back to original and exit
                ''''''''''''''''''''''''''''''
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' ClearResults also sets bResultsNeedAcked back to False, so it has to run after the
        ' unacknowledged-results prompt above has read that flag.
        ClearResults()

        ' Service paths are appended without a leading "/", so the base must end in one. It must
        ' also end in one before the production comparison below.
        If Not cboWebServiceURL.Text.EndsWith("/") Then
            cboWebServiceURL.Text = cboWebServiceURL.Text & "/"
        End If
        ' This is an exact, case-sensitive match against the two constants, so only those forms of
        ' the URL trigger the confirmation.
        If cboWebServiceURL.Text = PRODUCTION_URL Or cboWebServiceURL.Text = PRODUCTION_URL_WELTEDOR Then
            If MsgBox("You are going to be accessing the production system.  Are you sure you want to do this?", MsgBoxStyle.YesNo, "Test Results") = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Return
            End If
        End If

        ' The tests compare exact item texts. If neither matches, nothing is retrieved and no
        ' message appears.
        Try
            If Me.IsJaxWsWebService Then
                ProcessResultRetrievalServiceCall()
            ElseIf Me.IsJaxRsWebService Then
                ProcessJaxRsResultRetrievalServiceCall()
            End If
        Catch ex As Exception
            MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Processing Error")
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnGetProviderAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetProviderAccounts.Click
        If Not cboWebServiceURL.Text.EndsWith("/") Then
            cboWebServiceURL.Text = cboWebServiceURL.Text & "/"
        End If

        ' The trailing "/" is ensured first because the refresh appends service paths to this
        ' base.
        GetProviderAccounts()
    End Sub

    ''' <summary>
    ''' Must match the item text in cboWebServiceSelection exactly; renaming the item breaks this
    ''' test.
    ''' </summary>
    Private Function IsJaxWsWebService() As Boolean
        Return (cboWebServiceSelection.Text = "Results Retrieval (JAX-WS)")
    End Function

    Private Function IsJaxRsWebService() As Boolean
        Return (cboWebServiceSelection.Text = "Results Retrieval (JAX-RS)")
    End Function

    ''' <summary>
    ''' A new token is requested for every service call; nothing is cached. An empty string comes
    ''' back when no access_token string appears, and the caller then sends "Bearer " alone. A
    ''' non-JSON body makes the reader throw to the caller.
    ''' </summary>
    Private Function GetAccessToken() As String

        Dim client As RestClient = New RestClient(Me.cboWebServiceURL.Text)
        Dim request As RestRequest = New RestRequest("hub-authorization-server/oauth2/token", DataFormat.None)

        ' The client id and secret go into the form body as typed, without URL-encoding, so "&",
        ' "=" or "+" in them change the parameters the server receives.
        Dim parameters As String = "grant_type=client_credentials&client_id=" & Me.txtUserName.Text & _
                                   "&client_secret=" & Me.txtPassword.Text
        request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        ' The "r" format does not convert local time, so ToUniversalTime must come first for the
        ' GMT suffix it writes to be true.
        request.AddHeader("Date", Now.ToUniversalTime().ToString("r"))
        ' An unnamed RequestBody parameter posts this string as the raw body.
        request.AddParameter("", parameters, ParameterType.RequestBody)

        Dim response As IRestResponse = client.Post(request)
        Dim jReader As JsonTextReader = New JsonTextReader(New StringReader(response.Content))

        Dim currentProp As String = ""
        Dim accessToken As String = ""

        ' The reader walks the whole document, so any string value whose nearest preceding
        ' property name is access_token is taken, and the last one wins.
        While jReader.Read()
            Select Case jReader.TokenType
                Case JsonToken.PropertyName
                    currentProp = jReader.Value.ToString()
                Case JsonToken.String
                    If currentProp = "access_token" Then
                        accessToken = jReader.Value.ToString()
                    End If
            End Select
        End While

        Return accessToken

    End Function

    ''' <summary>
    ''' Refreshes the provider account list from the selected service and clears any shown results
    ''' first.
    ''' </summary>
    Private Sub GetProviderAccounts()

        ''''''''''''''''''''''''''''''
        ' Set cursor to the wait cursor, so user knows something is going on.
        ''''''''''''''''''''''''''''''
        Me.Cursor = Cursors.WaitCursor

        Try
            ''''''''''''''''''''''''''''''
            ' Initialize the list box and message area
            ''''''''''''''''''''''''''''''
            lstProviderAccts.Items.Clear()
            ClearResults()

            ''''''''''''''''''''''''''''''
            ' C r e a t e   th e   S e r v i c e   O b j e c t
            '
            ' Quick recap of the major components since we will use them in this procedure.
            '
            ' 1. The WebService contains properties that allow you to specify a URI
            '    for the web service that will be invoked.
            ' 2. The WebService proxy is generated from the service description
            '    when the web reference is added to the project.
            ' 3. The invocation of the web service is done with the same code 
            '    you would call a local procedure with.  You create an object
            '    variable and then call one of the defined procedures.
            ''''''''''''''''''''''''''''''

            If Me.IsJaxWsWebService Then

                '''''''''''''''''''''''''''''''
                ' Query by using JAX-WS Web Service
                '''''''''''''''''''''''''''''''

                Dim ResultsRetrievalService As New MyService()

                ' Set the URI to the web service location, ie. the web service implementation.
                ResultsRetrievalService.Url = cboWebServiceURL.Text & "hub-ws-resource-server/oauth2/results/retrieval/service"
                ResultsRetrievalService.setToken(GetAccessToken())

                Dim uRes As Global.TestResults.ResultsRetrievalWebService.retrieveResultsResponse

                '    Invoke the service
                '    Note that even though the service is invoked like a local method call,
                '    SOAP is formatting and transmitting all the parameters, and then
                '    receiving and parsing the results.  The programmer does not have to be
                '    concerned with these details.
                uRes = ResultsRetrievalService.getProviderAccounts()

                ''''''''''''''''''''''''''''''
                ' P R O C E S S    T H E    R E S U L T S
                ' 
                ' In this client you are only interested in the providerAccount array, which contains
                ' the list of provider accounts retrieved from the service.
                ''''''''''''''''''''''''''''''
                If uRes Is Nothing Then
                Else
                    ' The JAX-WS refresh adds DisplayableProviderAccount objects, which
                    ' ProcessResultRetrievalServiceCall casts back. The JAX-RS refresh adds
                    ' strings instead, and switching the service empties the list.
                    Dim providerAccountList() As Global.TestResults.ResultsRetrievalWebService.providerAccount = uRes.providerAccounts

                    If Not providerAccountList Is Nothing Then
                        ' loop through and process each provider account
                        ' just add it to the display in the list box in this case
                        Dim providerAccount As Global.TestResults.ResultsRetrievalWebService.providerAccount
                        For Each providerAccount In providerAccountList
                            ''''''''''''''''''''''''''''''
                            ' You can write your processing logic here.
                            ''''''''''''''''''''''''''''''
                            Dim DisplayablePA As DisplayableProviderAccount = New DisplayableProviderAccount(providerAccount)
                            ' The list shows each account through DisplayableProviderAccount,
                            ' which is also what later requests read back.
                            lstProviderAccts.Items.Add(DisplayablePA)
                        Next
                    End If
                End If
            ElseIf Me.IsJaxRsWebService Then

                '''''''''''''''''''''''''''''''
                ' Query using JAX-RS Web Service
                '''''''''''''''''''''''''''''''

                Dim request As WebRequest = WebRequest.Create(cboWebServiceURL.Text & "hub-resource-server/oauth2/result/getProviderAccounts")
                request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & GetAccessToken())
                request.Method = "POST"
                request.ContentType = "application/json"

                ' GetResponse throws WebException for error status codes, which the handler below
                ' reports by message text.
                Dim response As HttpWebResponse = request.GetResponse()
                responseProviderAccounts(response)

            End If

            ' Forces a repaint now, before the cursor is reset below.
            lstProviderAccts.Update()

        Catch exwebservice As System.Net.WebException

            Select Case exwebservice.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL Is incorrect Or you Do Not have permission To access this service.  Only the base Of the URL should be entered.  For example, In the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case Else
                    MsgBox("Error getting Provider Accounts list" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
            End Select

        Catch ex As Exception
            MsgBox("Error getting Provider Accounts list:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

        ''''''''''''''''''''''''''''''
        ' Set cursor to the default, so user knows you are done waiting.
        ''''''''''''''''''''''''''''''
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Turns a JSON provider-account reply into list strings of the form "Name=&lt;...&gt;
    ''' Provider=&lt;...&gt;", which ProcessJaxRsResultRetrievalServiceCall parses back. The
    ''' response is closed even if parsing throws.
    ''' </summary>
    Private Sub responseProviderAccounts(response As HttpWebResponse)
        Dim replyText As String = ""

        Try
            ' Read the all of the data from the response stream
            Dim responseStream As StreamReader = New StreamReader(response.GetResponseStream())
            Dim allData As String = responseStream.ReadToEnd()

            ''''''''''''''''''''''''''''''
            ' Use the JsonTextReader to parse the data
            ''''''''''''''''''''''''''''''
            Dim jReader As JsonTextReader = New JsonTextReader(New StringReader(allData))
            Dim currentProp As String
            While jReader.Read()
                ' After a PropertyName the next token is read as its value. For an object or array
                ' value, Value is Nothing and the reader carries on into the nested properties.
                If jReader.TokenType.ToString().StartsWith("PropertyName") Then
                    ' save what the property name is
                    currentProp = jReader.Value.ToString()

                    ' Read the next thing -- which would be the property value
                    jReader.Read()

                    ' providerAccountName starts a new line and providerName finishes it and adds
                    ' it to the list. Each account therefore needs its name before its provider.
                    ' Other properties in between are appended to that account's text.
                    If currentProp = "providerAccountName" Then
                        ' This gets the provider account name
                        replyText = "Name=<"
                        replyText += jReader.Value.ToString()
                        replyText += ">"
                    ElseIf currentProp = "providerName" Then
                        replyText += " Provider=<"
                        replyText = replyText & jReader.Value.ToString() & ">" & vbCrLf
                        lstProviderAccts.Items.Add(replyText)
                    Else
                        ' Properties before the first providerAccountName, or after a
                        ' providerName, collect in replyText and are dropped when the next
                        ' providerAccountName resets it.
                        replyText = replyText & currentProp & " : "
                        If jReader.Value Is Nothing Then
                            replyText += "null" & vbCrLf
                        Else
                            replyText = replyText & jReader.Value.ToString() & vbCrLf
                        End If
                    End If
                End If
            End While

        Finally
            response.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Parses an HL7 REST response into asHL7Messages and lstGetResults and stores RequestID. The
    ''' return value is written to the form caption by the caller.
    ''' </summary>
    Private Function responseResultsHL7(response As HttpWebResponse) As String
        Dim replyText As String = ""

        Try
            Dim responseStream As StreamReader = New StreamReader(response.GetResponseStream())
            Dim allData As String = responseStream.ReadToEnd()

            ''''''''''''''''''''''''''''''
            ' Use the JsonTextReader to parse the data
            ''''''''''''''''''''''''''''''
            Dim jReader As JsonTextReader = New JsonTextReader(New StringReader(allData))
            Dim currentProp As String
            Dim iResultCount As Integer = 0
            Dim bHL7Exists As Boolean = False
            Dim sErrorMsg As String = ""
            Dim listHL7Messages As List(Of String) = New List(Of String)
            While jReader.Read()
                If jReader.TokenType.ToString().StartsWith("PropertyName") Then
                    ' save what the property name is
                    currentProp = jReader.Value.ToString()

                    ' Read the next thing -- which would be the property value
                    jReader.Read()

                    ' Nested properties are visited too, because the reader walks the whole
                    ' document. Any property named requestId at any depth overwrites RequestID,
                    ' and the last one wins.
                    If currentProp = "requestId" Then
                        ' This gets the request identifier
                        If Not jReader.Value Is Nothing Then
                            RequestID = jReader.Value.ToString()
                        End If
                    ElseIf currentProp = "hl7Message" Then
                        ' Only the presence of the key matters; its value is not read.
                        bHL7Exists = True
                    ElseIf currentProp = "message" Then
                        replyText = currentProp & " : "

                        ''''''''''''''''''''''''''''''
                        ' The "message" itself is base64 encoded.  So Base64 decode it.
                        Dim newByte() As Byte = System.Convert.FromBase64String(jReader.Value.ToString())
                        listHL7Messages.Add(System.Text.Encoding.UTF8.GetString(newByte))
                        ' Messages are Base64-decoded and then read as UTF-8. The count is taken
                        ' from decoded messages, not from controlId entries.
                        iResultCount += 1

                        ''''''''''''''''''''''''''''''
                        ' Other logic can be added here to display the individual fields within
                        '  the HL7 messages, ie. OBX messages.  However, best practice is to display
                        ' 'message' and then allow the physician the ability to select the message
                        ' from the list, which is what we do in this example GUI.
                        ''''''''''''''''''''''''''''''

                    ElseIf currentProp = "controlId" Then
                        replyText += currentProp & " : "
                        ' DisplayMessage uses the list position to index asHL7Messages. This
                        ' relies on each result's controlId and message arriving in the same
                        ' order.
                        lstGetResults.Items.Add("Control ID = " & jReader.Value.ToString() & vbCrLf)
                    ElseIf currentProp = "errorMessages" Then
                        ' Check to see if we actually got an error message
                        If jReader.TokenType.ToString().StartsWith("StartArray") Then

                            ' Read the next thing -- which would be
                            ' the property value
                            jReader.Read()

                            ' read the error message
                            If Not jReader.Value Is Nothing Then
                                sErrorMsg = jReader.Value.ToString()
                            End If

                        End If
                    End If

                End If
            End While

            ' The array gets iResultCount + 1 slots (for example 3 messages give indices 0..3).
            ' The loop fills 0..Count-1, and the last slot stays Nothing.
            ReDim asHL7Messages(iResultCount)
            For ndx As Integer = 0 To (listHL7Messages.Count - 1)
                asHL7Messages(ndx) = listHL7Messages.Item(ndx)
            Next

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            ' If we got an error, display it.  If not, display results returned.
            ''''''''''''''''''''''''''''''
            If sErrorMsg <> "" Then
                MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & sErrorMsg, MsgBoxStyle.OkOnly, "Processing Error")
            ElseIf Not bHL7Exists Then
                ' if no error message was returned, but also didn't find any messages, let user know no messages were found
                MsgBox("No results found")
            End If

            lblNumGetResults.Text = iResultCount
            lstGetResults.Update()

        Finally
            response.Close()
        End Try


        Return replyText

    End Function

    ''' <summary>
    ''' Returns the response's requestId. The caller stores it in RequestID, whereas the HL7 and PDF
    ''' parsers assign RequestID themselves.
    ''' </summary>
    Private Function responseResultsObservation(response As HttpWebResponse, maxMessages As String) As String
        Dim sRequestId As String = ""

        Try
            ' Read the all of the data from the response stream
            Dim responseStream As StreamReader = New StreamReader(response.GetResponseStream())
            Dim allData As String = responseStream.ReadToEnd()

            ''''''''''''''''''''''''''''''
            ' Use the JsonTextReader to parse the data
            ''''''''''''''''''''''''''''''
            Dim jReader As JsonTextReader = New JsonTextReader(New StringReader(allData))
            Dim bIsMore As Boolean = False
            Dim currentProp As String
            Dim iDocCount As Integer = 0
            Dim iResultCount As Integer = 0
            Dim listHL7Messages As List(Of String) = New List(Of String)
            Dim listResultIds As List(Of String) = New List(Of String)
            Dim listPDFs As List(Of String) = New List(Of String)
            Dim bHL7Exists As Boolean = False
            Dim sErrorMsg As String = ""
            Dim iMaxMsgs As Integer

            Dim docList() As Documents

            Try
                iMaxMsgs = Convert.ToInt32(maxMessages)
            Catch e As System.OverflowException
                Console.WriteLine("{0} is outside the range of the Int32 type.",
                                maxMessages)
            Catch e As System.FormatException
                Console.WriteLine("The {0} value '{1}' is not in a recognizable format.",
                                    maxMessages.GetType().Name, maxMessages)
            End Try

            ' If maxMessages does not convert, iMaxMsgs stays 0 and both arrays get a single slot.
            ' With "50", each gets 51 slots, indices 0..50.
            ReDim asFileNames(iMaxMsgs), asPDFs(iMaxMsgs)

            Dim iIndex As Integer = 0
            While jReader.Read()
                If jReader.TokenType.ToString().StartsWith("PropertyName") Then
                    ' save what the property name is
                    currentProp = jReader.Value.ToString()

                    ' Read the next thing -- which would be the property value
                    jReader.Read()

                    If currentProp = "documents" Then
                        ' iIndex counts "documents" properties, one per result. So iIndex - 1 is
                        ' the zero-based position of the current result, valid only while every
                        ' result carries a documents key and no more than iMaxMsgs + 1 of them
                        ' arrive.
                        iIndex += 1
                    ElseIf currentProp = "resultId" Then
                        If Not jReader.Value Is Nothing Then
                            listResultIds.Add(jReader.Value.ToString())
                        End If
                    ElseIf currentProp = "hl7Message" Then
                        bHL7Exists = True
                    ElseIf currentProp = "requestId" Then
                        ' This gets the request identifier
                        If Not jReader.Value Is Nothing Then
                            sRequestId = jReader.Value.ToString()
                        End If
                    ElseIf currentProp = "documentId" Then
                        ReDim Preserve docList(iDocCount)
                        ' messIndex ties the document id to the result at that position. The tree
                        ' loop below matches it against ndx.
                        docList(iDocCount).messIndex = iIndex - 1
                        docList(iDocCount).doc = jReader.Value.ToString()
                        iDocCount += 1
                    ElseIf currentProp = "message" Then
                        ''''''''''''''''''''''''''''''
                        ' The "message" itself is base64 encoded.  So Base64 decode it.
                        Dim newByte() As Byte = System.Convert.FromBase64String(jReader.Value.ToString())
                        listHL7Messages.Add(System.Text.Encoding.UTF8.GetString(newByte))
                        ''''''''''''''''''''''''''''''
                        iResultCount += 1
                    ElseIf currentProp = "fileName" Then
                        If Not jReader.Value Is Nothing Then
                            ' A fileName before any "documents" key gives index -1 and throws. A
                            ' later document of the same result replaces the earlier one in this
                            ' slot.
                            asFileNames(iIndex - 1) = jReader.Value.ToString()
                        End If
                    ElseIf currentProp = "documentData" Then
                        If Not jReader.Value Is Nothing Then
                            asPDFs(iIndex - 1) = System.Convert.FromBase64String(jReader.Value.ToString())
                        End If
                    ElseIf currentProp = "isMore" Then
                        ' A JSON true arrives as a Boolean and is converted back through its text
                        ' "True".
                        bIsMore = jReader.Value.ToString()
                        If bIsMore.Equals("True") Then
                            bIsMore = True
                        End If
                    ElseIf currentProp = "errorMessages" Then
                        ' Check to see if we actually got an error message
                        If jReader.TokenType.ToString().StartsWith("StartArray") Then

                            ' Read the next thing -- which would be
                            ' the property value
                            jReader.Read()

                            ' read the error message
                            If Not jReader.Value Is Nothing Then
                                sErrorMsg = jReader.Value.ToString()
                            End If

                        End If

                    End If


                End If
            End While

            ' With no messages, ReDim to -1 leaves both arrays empty, which VB allows, and the
            ' loop below does not run.
            ReDim asResultIds(iResultCount - 1), asHL7Messages(iResultCount - 1)

            For ndx As Integer = 0 To (listHL7Messages.Count - 1)
                asHL7Messages(ndx) = listHL7Messages.Item(ndx)
                asResultIds(ndx) = listHL7Messages.Item(ndx)
                Dim TreeNodeRes As New TreeNode
                ' Requires one resultId per message, in the same order. Fewer resultIds than
                ' messages throws ArgumentOutOfRangeException here.
                TreeNodeRes.Text = "Result ID = " & listResultIds.Item(ndx)
                asResultIds(ndx) = listResultIds.Item(ndx)
                If Not docList Is Nothing Then
                    For Each elem In docList
                        If ndx = elem.messIndex Then
                            If Not elem.doc Is Nothing Then
                                TreeNodeRes.Nodes.Add("PDF Document ID = " & elem.doc)
                            End If
                        End If
                    Next
                End If
                ' Root node position equals ndx, which btnAckResults_Click and DisplayMessage rely
                ' on to find the message and result id.
                TreeView1.Nodes.Add(TreeNodeRes)
            Next

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            ' If we got an error, display it.  If not, display results returned.
            ''''''''''''''''''''''''''''''
            If sErrorMsg <> "" Then
                MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & sErrorMsg, MsgBoxStyle.OkOnly, "Processing Error")
            ElseIf Not bHL7Exists Then
                ' if no error message was returned, but also didn't find any messages, let user know no messages were found
                MsgBox("No results found")
            End If
            ' The count shown is the number of decoded messages, matching the root nodes added.
            lblNumGetResults.Text = listHL7Messages.Count
            TreeView1.ExpandAll()
            TreeView1.Update()
            ' The need-to-acknowledge flag that follows is set even when the response held an
            ' error or no results.
            lblMoreAvailable.Visible = bIsMore

            ' Let the system know there's results that haven't been ack'd
            bResultsNeedAcked = True

        Finally
            response.Close()
        End Try

        Return sRequestId

    End Function

    ''' <summary>
    ''' Parses a printable (PDF) REST response into asFileNames and asPDFs, lists the control ids,
    ''' and stores RequestID and controlId for acknowledgement.
    ''' </summary>
    Private Function responseResultsPDF(response As HttpWebResponse) As String
        Dim replyText As String = ""

        Try
            Dim responseStream As StreamReader = New StreamReader(response.GetResponseStream())
            Dim allData As String = responseStream.ReadToEnd()

            ''''''''''''''''''''''''''''''
            ' Use the JsonTextReader to parse the data
            ''''''''''''''''''''''''''''''

            Dim jReader As JsonTextReader = New JsonTextReader(New StringReader(allData))
            Dim currentProp As String
            Dim iResultCount As Integer = 0
            Dim iDocument As Integer = 0
            ' The fixed size is 51 slots, indices 0..50. A "documents" count reaching 52 throws
            ' IndexOutOfRangeException. Resizing asHL7Messages here also drops any HL7 messages
            ' held from earlier.
            ReDim asHL7Messages(50), asFileNames(50), asPDFs(50)
            Dim bHL7Exists As Boolean = False
            Dim sErrorMsg As String = ""
            While jReader.Read()
                If jReader.TokenType.ToString().StartsWith("PropertyName") Then
                    ' save what the property name is
                    currentProp = jReader.Value.ToString()

                    ' Read the next thing -- which would be the property value
                    jReader.Read()

                    If currentProp = "documents" Then
                        ' The slot number advances once per "documents" property, so fileName and
                        ' documentData land in the slot of the result that owns them.
                        iDocument += 1
                        If jReader.TokenType <> JsonToken.Null Then
                            bHL7Exists = True
                        End If
                    ElseIf currentProp = "requestId" Then
                        ' This gets the request identifier
                        If Not jReader.Value Is Nothing Then
                            RequestID = jReader.Value.ToString()
                        End If
                    ElseIf currentProp = "fileName" Then
                        If Not jReader.Value Is Nothing Then
                            asFileNames(iDocument - 1) = jReader.Value.ToString()
                        End If
                    ElseIf currentProp = "documentData" Then
                        If Not jReader.Value Is Nothing Then
                            asPDFs(iDocument - 1) = System.Convert.FromBase64String(jReader.Value.ToString())
                        End If
                    ElseIf currentProp = "messageControlId" Then
                        If Not jReader.Value Is Nothing Then
                            ' Only the last messageControlId is kept in the field, and
                            ' AckPrintableResults sends that one.
                            controlId = jReader.Value.ToString()
                            lstGetResults.Items.Add("Control ID = " & jReader.Value.ToString() & vbCrLf)
                            iResultCount += 1
                        End If
                    ElseIf currentProp = "providerAcctId" Then
                        provAcctId = jReader.Value.ToString()
                    ElseIf currentProp = "errorMessages" Then
                        ' Check to see if we actually got an error message
                        If jReader.TokenType.ToString().StartsWith("StartArray") Then

                            ' Read the next thing -- which would be
                            ' the property value
                            jReader.Read()

                            ' read the error message
                            If Not jReader.Value Is Nothing Then
                                sErrorMsg = jReader.Value.ToString()
                            End If

                        End If
                    End If

                End If

            End While

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            ' If we got an error, display it.  If not, display results returned.
            ''''''''''''''''''''''''''''''
            If sErrorMsg <> "" Then
                MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & sErrorMsg, MsgBoxStyle.OkOnly, "Processing Error")
            ElseIf Not bHL7Exists Then
                ' if no error message was returned, but also didn't find any messages, let user know no messages were found
                MsgBox("No results found")
            End If
            ' The count shown is the number of control ids listed, not the number of documents.
            lblNumGetResults.Text = iResultCount
            lstGetResults.Update()

        Finally
            response.Close()
        End Try

        Return replyText

    End Function

    ''' <summary>
    ''' Parses a REST acknowledgement reply. Its messages replace asHL7Messages and its control ids
    ''' are appended to the list.
    ''' </summary>
    Private Function responseAck(response As HttpWebResponse) As String
        Dim replyText As String = ""

        Try
            Dim responseStream As StreamReader = New StreamReader(response.GetResponseStream())
            Dim allData As String = responseStream.ReadToEnd()

            ''''''''''''''''''''''''''''''
            ' Use the JsonTextReader to parse the data
            ''''''''''''''''''''''''''''''

            Dim jReader As JsonTextReader = New JsonTextReader(New StringReader(allData))
            Dim currentProp As String
            Dim iIndex As Integer = 0
            ' This replaces the retrieved messages. Until the next retrieval, DisplayMessage and
            ' further acknowledgements index into the acknowledgement reply instead. Only 101
            ' slots (0..100) exist, and a 102nd message throws IndexOutOfRangeException.
            ReDim asHL7Messages(100)
            While jReader.Read()
                If jReader.TokenType.ToString().StartsWith("PropertyName") Then
                    ' save what the property name is
                    currentProp = jReader.Value.ToString()

                    ' Read the next thing -- which would be the property value
                    jReader.Read()

                    ' This also overwrites the RequestID field, so after an acknowledgement it
                    ' holds the reply's request id, not the retrieval's.
                    If currentProp = "requestId" Then
                        ' This gets the request identifier
                        RequestID = jReader.Value.ToString()
                    ElseIf currentProp = "message" Then
                        replyText = currentProp & " : "
                        Dim newByte() As Byte = System.Convert.FromBase64String(jReader.Value.ToString())
                        asHL7Messages(iIndex) = System.Text.Encoding.UTF8.GetString(newByte)
                        iIndex += 1
                    ElseIf currentProp = "controlId" Then
                        replyText += currentProp & " : "
                        ' Control IDs from the reply are appended after the entries already in the
                        ' list, which is not cleared here.
                        lstGetResults.Items.Add("Control ID = " & jReader.Value.ToString() & vbCrLf)
                    End If

                End If

            End While

            ' The count shown is the number of messages in the acknowledgement reply.
            lblNumGetResults.Text = iIndex
            lstGetResults.Update()

        Finally
            response.Close()
        End Try

        Return replyText

    End Function

    ''' <summary>
    ''' Values are pasted in without JSON escaping, so a quote or backslash in any of them produces
    ''' invalid JSON. The loop is driven by provider, and providerAccount must be at least as long.
    ''' Example for "hl7", one account A/P and "100":
    ''' {"resultServiceType":"hl7","providerAccounts":[{"providerAccountName":"A","providerName":"P"}],"requestParameters":[{"parameterName":"maxMessages","parameterValue":"100"}]}.
    ''' </summary>
    Private Function buildRetrievalJSON(resultType As String, provider As String(), providerAccount As String(), maxMessages As String) As Byte()
        Dim requestString As String = "{"
        requestString += """"
        requestString += "resultServiceType"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += resultType
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "providerAccounts"
        requestString += """"
        requestString += ":["
        Dim iCount As Integer = 0
        ' Empty arrays (no accounts checked) give "providerAccounts":[].
        For Each prov In provider
            If iCount >= 1 Then
                requestString += ","
            End If
            requestString += "{"
            requestString += """"
            requestString += "providerAccountName"
            requestString += """"
            requestString += ":"
            requestString += """"
            requestString += providerAccount(iCount)
            requestString += """"
            requestString += ","
            requestString += """"
            requestString += "providerName"
            requestString += """"
            requestString += ":"
            requestString += """"
            requestString += prov
            requestString += """"
            requestString += "}"
            iCount += 1
        Next
        requestString += "]"
        requestString += ","
        requestString += """"
        requestString += "requestParameters"
        requestString += """"
        requestString += ":"
        requestString += "[{"
        requestString += """"
        requestString += "parameterName"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += "maxMessages"
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "parameterValue"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += maxMessages
        requestString += """"
        requestString += "}]"
        requestString += "}"

        ' The bytes use the system ANSI code page. submitViaRest sets Content-Length from this
        ' byte count, so the two always agree even when a character takes more than one byte.
        Return System.Text.Encoding.Default.GetBytes(requestString)
    End Function

    ''' <summary>
    ''' Builds the REST acknowledgement body: the type, the request id, and one entry per ack with
    ''' the message bytes in Base64 and the control id.
    ''' </summary>
    Private Function buildAckRequestJSON(requestId As String, hl7Data As ResultsRetrievalWebService.hl7Message(), resultType As String) As Byte()
        Dim requestString As String = "{"

        requestString += """"
        requestString += "resultServiceType"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += resultType
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "requestId"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += requestId
        requestString += """"
        requestString += ","

        requestString += """"
        requestString += "ackMessages"
        requestString += """"
        requestString += ":["

        Dim itemHL7Data As ResultsRetrievalWebService.hl7Message
        Dim sControlId As String
        Dim by As Byte()
        Dim sEncodedMessage As String
        Dim iCount As Integer = 0
        For Each itemHL7Data In hl7Data
            sControlId = itemHL7Data.controlId
            by = itemHL7Data.message
            ''''''''''''''''''''''''''''''
            ' On the consuming side, we get the control ID from the HL7 Data that is returned by the service.
            ' We find the matching message based on control ID.

            ''''''''''''''''''''''''''''''

            ''''''''''''''''''''''''''''''
            ' Write the next request
            ''''''''''''''''''''''''''''''
            sEncodedMessage = System.Convert.ToBase64String(by)

            If iCount >= 1 Then
                requestString += ","
            End If
            requestString += "{"
            requestString += """"
            requestString += "message"
            requestString += """"
            requestString += ":"
            requestString += """"
            ' Base64 text holds only letters, digits, "+", "/" and "=", so it needs no JSON
            ' escaping. For example, the bytes of "MSH|" become "TVNIfA==".
            requestString += sEncodedMessage
            requestString += """"
            requestString += ","
            requestString += """"
            requestString += "controlId"
            requestString += """"
            requestString += ":"
            requestString += """"
            ' The control id is inserted without escaping too, though unlike the Base64 message
            ' above it may hold characters that need it.
            requestString += sControlId
            requestString += """"
            requestString += "}"

            iCount += 1
        Next
        requestString += "]"
        requestString += "}"

        Return System.Text.Encoding.Default.GetBytes(requestString)

    End Function

    ''' <summary>
    ''' The service type is fixed to "printable" and the body always carries exactly two parameters,
    ''' messageControlId then providerAcctId.
    ''' </summary>
    Private Function buildAckRequestPdfJSON(requestId As String, controlId As String, provAcctId As String) As Byte()
        Dim resultType As String = "printable"

        Dim requestString As String = "{"
        requestString += """"
        requestString += "resultServiceType"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += resultType
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "requestId"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += requestId
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "requestParameters"
        requestString += """"
        ' Each parameter is matched to its value by name.
        requestString += ":[{"
        requestString += """"
        requestString += "parameterName"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += "messageControlId"
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "parameterValue"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += controlId
        requestString += """"
        requestString += "}"
        requestString += ","
        requestString += "{"
        requestString += """"
        requestString += "parameterName"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += "providerAcctId"
        requestString += """"
        requestString += ","
        requestString += """"
        requestString += "parameterValue"
        requestString += """"
        requestString += ":"
        requestString += """"
        requestString += provAcctId
        requestString += """"
        requestString += "}"
        requestString += "]}"

        Return System.Text.Encoding.Default.GetBytes(requestString)

    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each SelectedIndex assignment below fires its SelectedIndexChanged handler. The defaults are
    ''' JAX-RS, Observation (max 50, tree shown) and "New Results" (date pickers hidden), and the
    ''' service and result-type handlers clear the results area.
    ''' </summary>
    Private Sub TestResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set default selections for each drop down box.
        If cboWebServiceURL.Items.Count > 0 Then
            cboWebServiceURL.SelectedIndex = 0
        End If

        If cboWebServiceSelection.Items.Count > 0 Then
            cboWebServiceSelection.SelectedIndex = 0
        End If

        If cboResultsType.Items.Count > 0 Then
            cboResultsType.SelectedIndex = 0
        End If

        If cboSearchType.Items.Count > 0 Then
            ' Index 1 is "New Results". Index 0 would show the date pickers.
            cboSearchType.SelectedIndex = 1
        End If
    End Sub

    Private Sub cboResultsType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboResultsType.SelectedIndexChanged

        ''''''''''''''''''''''''''''''
        ' Based on type of results selected, change the display so we show only
        ' the proper options for the selected type of message
        ''''''''''''''''''''''''''''''
        Try
            If cboResultsType.SelectedItem = "HL7" Then
                lblMaxMessages.Visible = True
                txtMaxMsgs.Visible = True
                txtMaxMsgs.Text = "100"
                TreeView1.Visible = False
                lstGetResults.Visible = True
            ElseIf cboResultsType.SelectedItem = "PDF" Then
                lblMaxMessages.Visible = False
                ' The box is hidden but its text is still sent as maxMessages by the JAX-RS
                ' request, holding whatever value the previous type left there.
                txtMaxMsgs.Visible = False
                TreeView1.Visible = False
                lstGetResults.Visible = True
            Else
                lblMaxMessages.Visible = True
                txtMaxMsgs.Visible = True
                txtMaxMsgs.Text = "50"
                ' The tree sits at the same location as lstGetResults and in front of it, so in
                ' Observation mode it covers the list.
                TreeView1.Visible = True
                lstGetResults.Visible = True
            End If

            ' Switching type discards the shown results and clears the unacknowledged flag, so no
            ' prompt follows.
            ClearResults()

        Catch ex As Exception
            MsgBox("Error changing Results Type selection:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    Private Sub cboSearchType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSearchType.SelectedIndexChanged

        ''''''''''''''''''''''''''''''
        ' Based on the type of search to be done, display the proper fields
        ''''''''''''''''''''''''''''''
        Try
            ' Only the date-picker visibility changes here.
            If cboSearchType.SelectedItem = "Date Range" Then
                lblStartDate.Visible = True
                lblEndDate.Visible = True
                dtStartDate.Visible = True
                dtEndDate.Visible = True

            Else
                lblStartDate.Visible = False
                lblEndDate.Visible = False
                dtStartDate.Visible = False
                dtEndDate.Visible = False
            End If

        Catch ex As Exception
            MsgBox("Error changing Search Type selection:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    Private Sub AckJaxWSHL7Results(HL7MessagesToAck() As String, ResultIdsToAck() As String, requestType As String)

        ''''''''''''''''''''''''''''''
        ' We now have an array of presumably HL7 messages.  Generate the array of ack requests
        Dim ackGen As New MyResultsAckGenerator
        Dim AckReq As New ResultsRetrievalWebService.ackResultsRequest
        Dim ackMessage As CommonHl7Message
        ' Under "observation", ResultIdsToAck is read by the same position as the generated acks.
        ' It must hold at least as many ids, in the same order as HL7MessagesToAck. Under "hl7" it
        ' is never read, so callers pass Nothing.
        Dim ackMessages() As CommonHl7Message = ackGen.genHL7AckMessages(HL7MessagesToAck)
        'This will be an array of hl7Message
        Dim AckReqHl7Messages(ackMessages.Length - 1) As ResultsRetrievalWebService.hl7Message
        Dim AckReqItem As ResultsRetrievalWebService.hl7Message
        Dim ndx As Integer = 0
        For Each ackMessage In ackMessages
            AckReqItem = New ResultsRetrievalWebService.hl7Message
            If requestType = "observation" Then
                ' If the request is to ack an observation, we have to remember the result ID
                AckReqItem.controlId = ResultIdsToAck(ndx)
            Else
                ' Otherwise we ack an HL7 message.  The present code doesn't check whether the original ack
                ' checked the message control, so we don't bother looking for the message control ID either.
                ' although that would be required for bulk acceptance
                AckReqItem.controlId = ackMessage.controlId
            End If
            AckReqItem.message = ackMessage.message
            AckReqHl7Messages(ndx) = AckReqItem
            ndx += 1
        Next

        '' Fill in the rest of the request 
        AckReq.resultServiceType = requestType
        ' RequestID must be the id of the retrieval these messages came from. A later retrieval or
        ' responseAck replaces it.
        AckReq.requestId = Me.RequestID
        AckReq.ackMessages = AckReqHl7Messages

        ''''''''''''''''''''''''''''''
        ' Create the web service object
        Dim ResultsRetrievalService As New MyService()

        ' Set the URI to the web service location, ie. the web service implementation.
        ResultsRetrievalService.Url = cboWebServiceURL.Text & "hub-ws-resource-server/oauth2/results/retrieval/service"
        ' A fresh token is taken for this acknowledgement.
        ResultsRetrievalService.setToken(GetAccessToken())

        Try
            ' Every exception of the call below is handled inside this method, so the caller cannot
            ' tell success from failure and shows its count message either way.
            Dim ackRes As Global.TestResults.ResultsRetrievalWebService.retrieveResultsResponse
            ''''''''''''''''''''''''''''''
            '    Invoke the service
            '    Note that even though the service is invoked like a local method call,
            '    SOAP is formatting and transmitting all the parameters, and then
            '    receiving and parsing the results.  The programmer does not have to be
            '    concerned with these details.
            ackRes = ResultsRetrievalService.acknowledgeResults(AckReq)

            ''''''''''''''''''''''''''''''
            '    Process the reply
            '    There are several components to a reply.  First is the ack or message.
            '    In the case of a successful call, an acknowledgement is returned that
            '    must be acknowledged.  In the case of an error, an error response is
            '    returned.  Both can have SOAP fault conditions or just message responses
            If ackRes.errorMessages Is Nothing Then
                ' Everything is OK
            ElseIf ackRes.errorMessages(0) Is Nothing Then
                ' Everything is OK
            Else
                ' Got an error
                MsgBox("*** Error acknowledging results ***" & vbCrLf & "Message: <" & ackRes.errorMessages(0) & ">", _
                            MsgBoxStyle.Exclamation, "Processing Error ")
            End If


        Catch exsoap As System.Web.Services.Protocols.SoapException

            MsgBox("*** SOAP Exception on acknowledgeResults ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                MsgBoxStyle.Exclamation, "Processing Error ")

            ''''''''''''''''''''''''''''''
            ' Set cursor to the default, so user knows you are done waiting.
            ''''''''''''''''''''''''''''''
            Me.Cursor = Cursors.Default

            Exit Sub

        Catch exwebservice As System.Net.WebException

            Select Case exwebservice.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case Else
                    MsgBox("Error Acknowledging HL7 Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
            End Select

        Catch ex As Exception

            MsgBox("*** General Exception on acknowledgeResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                MsgBoxStyle.Exclamation, "Processing Error")

            ''''''''''''''''''''''''''''''
            ' Set cursor to the default, so user knows you are done waiting.
            ''''''''''''''''''''''''''''''
            Me.Cursor = Cursors.Default

            Exit Sub

        End Try

    End Sub

    Private Sub AckJaxRSHL7Results(HL7MessagesToAck() As String, ResultIdsToAck() As String, requestType As String)

        ''''''''''''''''''''''''''''''
        ' We now have an array of presumably HL7 messages.  Generate the array of ack requests
        Dim ackGen As New MyResultsAckGenerator
        Dim AckReq As New ResultsRetrievalWebService.ackResultsRequest
        Dim ackMessage As CommonHl7Message
        Dim ackMessages() As CommonHl7Message = ackGen.genHL7AckMessages(HL7MessagesToAck)
        'This will be an array of hl7Message
        Dim AckReqHl7Messages(ackMessages.Length - 1) As ResultsRetrievalWebService.hl7Message
        Dim AckReqItem As ResultsRetrievalWebService.hl7Message
        Dim ndx As Integer = 0
        ' The type sent in the JSON body comes from the loop. With an empty ack array it keeps the
        ' default "hl7" whatever requestType is.
        Dim ackType As String = "hl7"
        For Each ackMessage In ackMessages
            AckReqItem = New ResultsRetrievalWebService.hl7Message
            If requestType = "observation" Then
                ' If the request is to ack an observation, we have to remember the result ID
                AckReqItem.controlId = ResultIdsToAck(ndx)
                ackType = "observation"
            Else
                ' Otherwise we ack an HL7 message.  The present code doesn't check whether the original ack
                ' checked the message control, so we don't bother looking for the message control ID either.
                ' although that would be required for bulk acceptance
                AckReqItem.controlId = ackMessage.controlId
                ackType = "hl7"
            End If
            AckReqItem.message = ackMessage.message
            AckReqHl7Messages(ndx) = AckReqItem
            ndx += 1
        Next

        '' Fill in the rest of the request 
        AckReq.resultServiceType = requestType
        AckReq.requestId = Me.RequestID
        AckReq.ackMessages = AckReqHl7Messages

        ' The token is fetched before the body is written, and this request is used only once.
        Dim request As WebRequest = WebRequest.Create(cboWebServiceURL.Text & "hub-resource-server/oauth2/result/acknowledgeResults")
        request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & GetAccessToken())
        request.Method = "POST"
        request.ContentType = "application/json"

        ' The body is written outside the Try. A failure opening or writing the request stream
        ' propagates to btnAckResults_Click's handler rather than the ones below.
        submitViaRest(buildAckRequestJSON(RequestID, AckReqHl7Messages, ackType), request)

        Try
            Dim response As HttpWebResponse = request.GetResponse()

            ' The form caption is replaced with responseAck's return value.
            Me.Text = responseAck(response) & vbCrLf

        Catch exsoap As System.Web.Services.Protocols.SoapException

            MsgBox("*** SOAP Exception on acknowledgeResults ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                MsgBoxStyle.Exclamation, "Processing Error ")

            ''''''''''''''''''''''''''''''
            ' Set cursor to the default, so user knows you are done waiting.
            ''''''''''''''''''''''''''''''
            Me.Cursor = Cursors.Default

            Exit Sub

        Catch exwebservice As System.Net.WebException

            Select Case exwebservice.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case Else
                    MsgBox("Error Acknowledging HL7 Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
            End Select

        Catch ex As Exception

            MsgBox("*** General Exception on acknowledgeResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                MsgBoxStyle.Exclamation, "Processing Error")

            ''''''''''''''''''''''''''''''
            ' Set cursor to the default, so user knows you are done waiting.
            ''''''''''''''''''''''''''''''
            Me.Cursor = Cursors.Default

            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Used for PDF results. JAX-WS acknowledges the stored response's first document. JAX-RS sends
    ''' the last parsed control id with provAcctId.
    ''' </summary>
    Private Sub AckPrintableResults()

        Try

            If (Me.IsJaxWsWebService) Then

                ''''''''''''''''''''''''''''''
                ' First generate the ack request
                Dim ackReq As New ResultsRetrievalWebService.ackResultsRequest
                ackReq.resultServiceType = "printable"
                ackReq.requestId = Me.RequestID

                ' This always has 2 request parameters
                Dim reqParams(1) As ResultsRetrievalWebService.requestParameter
                reqParams(0) = New ResultsRetrievalWebService.requestParameter
                reqParams(0).parameterName = "providerAcctId"
                ' Only the first document of the first stored result is acknowledged, whichever
                ' list item is checked. This needs uResJaxWS from an earlier JAX-WS PDF or
                ' observation retrieval, otherwise the general handler below reports the
                ' exception.
                reqParams(0).parameterValue = Me.uResJaxWS.results(0).documents(0).resultInfo.providerAcctId
                reqParams(1) = New ResultsRetrievalWebService.requestParameter
                reqParams(1).parameterName = "messageControlId"
                reqParams(1).parameterValue = Me.uResJaxWS.results(0).documents(0).resultInfo.messageControlId

                ackReq.requestParameters = reqParams

                ''''''''''''''''''''''''''''''
                ' Create the web service object
                Dim ResultsRetrievalService As New MyService()

                ' Set the URI to the web service location, ie. the web service implementation.
                ResultsRetrievalService.Url = cboWebServiceURL.Text & "hub-ws-resource-server/oauth2/results/retrieval/service"
                ' A fresh token is taken for this acknowledgement.
                ResultsRetrievalService.setToken(GetAccessToken())

                Dim ackRes As Global.TestResults.ResultsRetrievalWebService.retrieveResultsResponse

                '''''''''''''''''''''''''
                '    Invoke the service
                '    Note that even though the service is invoked like a local method call,
                '    SOAP is formatting and transmitting all the parameters, and then
                '    receiving and parsing the results.  The programmer does not have to be
                '    concerned with these details.
                ackRes = ResultsRetrievalService.acknowledgeResults(ackReq)

                '''''''''''''''''''''''''''
                '    Process the reply
                '    There are several components to a reply.  First is the ack or message.
                '    In the case of a successful call, an acknowledgement is returned that
                '    must be acknowledged.  In the case of an error, an error response is
                '    returned.  Both can have SOAP fault conditions or just message responses
                If ackRes.errorMessages Is Nothing Then
                    ' Everything is OK
                ElseIf ackRes.errorMessages(0) Is Nothing Then
                    ' Everything is OK
                Else
                    ' Got an error
                    MsgBox("*** Error acknowledging results ***" & vbCrLf & "Message: <" & ackRes.errorMessages(0) & ">", _
                                MsgBoxStyle.Exclamation, "Processing Error ")
                End If

            ElseIf Me.IsJaxRsWebService Then

                Dim request As WebRequest = WebRequest.Create(cboWebServiceURL.Text & "hub-resource-server/oauth2/result/acknowledgeResults")
                request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & GetAccessToken())
                request.Method = "POST"
                request.ContentType = "application/json"

                ' controlId holds the last messageControlId parsed by responseResultsPDF, and
                ' RequestID the last request id seen.
                submitViaRest(buildAckRequestPdfJSON(RequestID, controlId, provAcctId), request)

                Dim response As HttpWebResponse = request.GetResponse()

                Me.Text = responseAck(response) & vbCrLf

            End If

        Catch exsoap As System.Web.Services.Protocols.SoapException

            MsgBox("*** SOAP Exception on acknowledgeResults ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                MsgBoxStyle.Exclamation, "Processing Error ")

            Me.Cursor = Cursors.Default

            Exit Sub

        Catch exwebservice As System.Net.WebException

            Select Case exwebservice.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                Case Else
                    MsgBox("Error Acknowleding PDF Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
            End Select

        Catch ex As Exception

            MsgBox("*** General Exception on acknowledgePrintableResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                MsgBoxStyle.Exclamation, "Processing Error ")

            Me.Cursor = Cursors.Default

            Exit Sub

        End Try

    End Sub

    Private Function encodePayload(payload As Byte()) As Byte()

        ' The payload is encoded as a whole; no line breaks are inserted.
        Dim encodedMessage As String = System.Convert.ToBase64String(payload)

        ' Base64 output is pure ASCII, so Encoding.Default yields the same bytes as ASCII would. n
        ' input bytes become 4 × ceiling(n / 3) characters; for example, 10 bytes give 16.
        Return System.Text.Encoding.Default.GetBytes(encodedMessage)

    End Function

    ''' <summary>
    ''' ContentLength has to be set before GetRequestStream is called, and exactly that many bytes
    ''' written. Closing the stream in Finally completes the body before the caller's GetResponse.
    ''' </summary>
    Private Sub submitViaRest(encodedMessage As Byte(), request As WebRequest)

        '   - *Content-Length*: Length of the request stream in bytes.
        '     This value is set to content length of the message to be sent.
        request.ContentLength = encodedMessage.Length

        ''''''''''''''''''''''''''''
        ' Write the message to the request stream
        ''''''''''''''''''''''''''''
        Dim requestStream As Stream = request.GetRequestStream()

        Try
            requestStream.Write(encodedMessage, 0, encodedMessage.Length)
        Finally
            requestStream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the selected HL7 or observation message as text, or writes the selected PDF to disk
    ''' and opens it. All exceptions end in a message box here.
    ''' </summary>
    Private Sub DisplayMessage()

        Try
            ''''''''''''''''''''''''''''''
            ' Based on the type of message requested, the text box will contain one of the following.
            ''''''''''''''''''''''''''''''
            If cboResultsType.SelectedItem = "HL7" Then
                ''''''''''''''''''''''''''''''''''''''''''
                ' If this is an HL7 message, replace all \r with \r\n so display method works
                ' Set so box is in view, ie. where the start of the message is
                ' Set the view to only show text box
                ''''''''''''''''''''''''''''''''''''''''''

                txtHL7.Text = Replace(asHL7Messages(lstGetResults.SelectedIndex), Chr(13), vbCrLf, 1, -1, CompareMethod.Binary)
                ' The HL7 branch indexes by the list's selected position. With no selection the
                ' index is -1 and the handler below reports the exception.
                txtHL7.Select(0, 0)
                txtHL7.Visible = True


            ElseIf cboResultsType.SelectedItem = "PDF" Then
                ''''''''''''''''''''''''''''''''''''''''''
                ' if it is a printable message, write it out to a PDF and open it.
                ' Hide the text box while the PDF is shown.
                ''''''''''''''''''''''''''''''''''''''''''
                Dim fileName As String
                Dim doc() As Byte
                If Me.IsJaxWsWebService Then
                    ' In PDF mode the first document is shown whichever list entry is selected.
                    doc = Me.uResJaxWS.results(0).documents(0).documentData
                Else
                    doc = Me.asPDFs(0)
                End If
                ' GetFileName drops any directory part of the name sent by the service. The file
                ' is written to the current working directory, and the millisecond timestamp gives
                ' each click its own name.
                fileName = Path.GetFileName(If(Me.IsJaxWsWebService, Me.uResJaxWS.results(0).documents(0).fileName, Me.asFileNames(0))) & "_" & Date.Now.ToString("yyyy-MM-dd-HH-mm-ss-fff") & ".pdf"
                Dim fStream As New System.IO.FileStream(fileName, IO.FileMode.OpenOrCreate)
                Dim binW As New System.IO.BinaryWriter(fStream)
                Try
                    binW.Write(doc)
                Finally
                    binW.Close()
                    ' OpenOrCreate writes from the start of the file, and the timestamp in the
                    ' name keeps each write to a new file.
                    fStream.Close()
                End Try

                txtHL7.Visible = False

                ' Open the written PDF file
                ' This opens the file with whatever program the shell associates with .pdf.
                Process.Start(fileName)


            ElseIf Me.TreeView1.SelectedNode.Text.StartsWith("Result") = True Then
                ''''''''''''''''''''''''''''''
                ' Must be an observation.  For observations, need to pull from the hl7 messages first
                txtHL7.Text = Replace(asHL7Messages(Me.TreeView1.SelectedNode.Index), Chr(13), vbCrLf, 1, -1, CompareMethod.Binary)
                ' Routing depends on the node text prefixes "Result" and "PDF" set by the tree
                ' builders. Renaming those labels breaks this dispatch. The tree branches are
                ' reached only in Observation mode, since the HL7 and PDF tests come first.
                txtHL7.Select(0, 0)
                txtHL7.Visible = True

            ElseIf Me.TreeView1.SelectedNode.Text.StartsWith("PDF") = True Then
                ''''''''''''''''''''''''''''''
                ' If the PDF sub-node of an observation was clicked, (Want to be able to click a PDF to display it too),
                ' then pull the PDF from the object.  If the PDF sub node is selected, the parent observation has to be 
                ' selected as well.
                Dim fileName As String
                Dim doc() As Byte
                If Me.IsJaxWsWebService Then
                    ' Under JAX-WS, child position equals position in the result's documents
                    ' array, because ProcessJaxWSObservationResponse adds one child per document
                    ' in order.
                    doc = Me.uResJaxWS.results(Me.TreeView1.SelectedNode.Parent.Index).documents(Me.TreeView1.SelectedNode.Index).documentData
                Else
                    ' Under JAX-RS, one PDF is held per result, the last one parsed, so every
                    ' child of a result opens the same file.
                    doc = Me.asPDFs(Me.TreeView1.SelectedNode.Parent.Index)
                End If
                fileName = Path.GetFileName(If(Me.IsJaxWsWebService, Me.uResJaxWS.results(Me.TreeView1.SelectedNode.Parent.Index).documents(Me.TreeView1.SelectedNode.Index).fileName, Me.asFileNames(Me.TreeView1.SelectedNode.Parent.Index))) & "_" & Date.Now.ToString("yyyy-MM-dd-HH-mm-ss-fff") & ".pdf"
                Dim fStream As New System.IO.FileStream(fileName, IO.FileMode.OpenOrCreate)
                Dim binW As New System.IO.BinaryWriter(fStream)
                Try
                    binW.Write(doc)
                Finally
                    binW.Close()
                    fStream.Close()
                End Try

                txtHL7.Visible = False

                ' Open the written PDF file
                Process.Start(fileName)

            Else
                MsgBox("Error: Unknown selected message type")
            End If

        Catch ex As Exception
            MsgBox("Error displaying message:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try
    End Sub

    ''' <summary>
    ''' Every check or uncheck, including those made by the Select All and Clear All loops,
    ''' redisplays a message through DisplayMessage. An exception there, such as no selected index,
    ''' is reported by DisplayMessage itself.
    ''' </summary>
    Private Sub lstGetResults_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstGetResults.ItemCheck

        Dim iCheckedCount As Integer

        Try
            ''''''''''''''''''''''''''''''
            ' Whenever the user selects an item, display the message
            ' It's assumed things have not been checked in, outside
            ' of a change of selection
            ''''''''''''''''''''''''''''''

            'Display the message
            Call DisplayMessage()

            ''''''''''''''''''''''''''''''
            ' Activate the Acknowledge buttons if something is selected
            ''''''''''''''''''''''''''''''

            ' Will keep track of the number that are going to be checked
            iCheckedCount = lstGetResults.CheckedIndices.Count

            ' If going from unchecked to checked, add one to the count
            If e.NewValue = CheckState.Checked Then
                ' ItemCheck fires before CheckedIndices changes, so the count is corrected by the
                ' pending value. For example, 2 already checked plus this item being checked gives
                ' 3, and the button is enabled.
                iCheckedCount += 1

                ' Otherwise, if unchecking the item, subtract one
            ElseIf e.NewValue = CheckState.Unchecked Then
                iCheckedCount -= 1
            End If

            btnAckResults.Enabled = (iCheckedCount > 0)

        Catch ex As Exception
            MsgBox("Error selecting item:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    ''' <summary>
    ''' Acknowledges checked results by service and type. HL7 uses the checked list entries,
    ''' observation uses the checked root nodes, and PDF goes through AckPrintableResults.
    ''' </summary>
    Private Sub btnAckResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAckResults.Click

        Dim iItem As Integer
        Dim iCount As Integer
        Dim iIndex As Integer
        Dim ResultIds() As String

        ' The flag cleared below is reset before the acknowledgement is attempted. A failed
        ' acknowledgement still leaves it False, so the next Get Results does not prompt.
        Me.Cursor = Cursors.WaitCursor

        ' This operation of acknowledging all the selected results resets the Results Need Ack flag
        bResultsNeedAcked = False

        ''''''''''''''''''''''''''''''
        ' Based on the type of results requested, generate the acknowledgement
        ''''''''''''''''''''''''''''''
        Try

            If (Me.IsJaxWsWebService) Then

                If cboResultsType.SelectedItem = "HL7" Then

                    ' Count the number of messages selected
                    iIndex = 0
                    iCount = lstGetResults.CheckedIndices.Count
                    ' With nothing checked this becomes ReDim(-1), an empty array, which VB
                    ' allows. The button is disabled in that state anyway.
                    ReDim HL7MessagesToAck(iCount - 1)

                    ''''''''''''''''''''''''''''
                    ' Place selected messages in the array
                    For Each iItem In lstGetResults.CheckedIndices
                        ' CheckedIndices enumerates in ascending list order. asHL7Messages must
                        ' line up with lstGetResults, so the nth list entry is the nth retrieved
                        ' message.
                        HL7MessagesToAck(iIndex) = asHL7Messages(iItem)
                        iIndex += 1
                    Next

                    ''''''''''''''''''''''''''''
                    ' Generate the acknowledgement based on the available information.
                    ' Notice that for HL7 and results requests, the result ID is the same as the control ID
                    ' we send in the request.  So we can just send the selected HL7 message for all of them
                    AckJaxWSHL7Results(HL7MessagesToAck, ResultIds, "hl7")

                    ''''''''''''''''''''''''''''
                    ' display the number of messages ack'd to user.
                    MsgBox(iCount.ToString() & " HL7 message" & IIf(iCount = 1, " was", "s were") & _
                                   " acknowledged.", MsgBoxStyle.OkOnly, "Results Client")

                ElseIf (cboResultsType.SelectedItem = "Observation") Then

                    ' Count the number of messages selected
                    iIndex = 0
                    Dim iSelected As Integer = 0
                    ResultIds = Nothing

                    If Not TreeView1.Nodes Is Nothing Then
                        For Each node As TreeNode In TreeView1.Nodes
                            If node.Checked Then
                                ' ReDim Preserve on an array that is Nothing simply creates it, so
                                ' starting ResultIds from Nothing is valid. Only root (result)
                                ' nodes are counted, and checks on PDF child nodes are ignored
                                ' here.
                                ReDim Preserve HL7MessagesToAck(iSelected)
                                ReDim Preserve ResultIds(iSelected)
                                ' iIndex is the position of the root node, which equals the
                                ' position of its message in asHL7Messages and of its id in
                                ' asResultIds, as both tree builders add one node per result in
                                ' array order.
                                HL7MessagesToAck(iSelected) = asHL7Messages(iIndex)
                                ResultIds(iSelected) = asResultIds(iIndex)
                                iSelected += 1
                            End If
                            iIndex += 1
                        Next
                    End If

                    ''''''''''''''''''''''''''''
                    ' Generate the acknowledgement based on the available information.
                    ' Notice that for HL7 and results requests, the result ID is the same as the control ID
                    ' we send in the request.
                    AckJaxWSHL7Results(HL7MessagesToAck, ResultIds, "observation")

                    ''''''''''''''''''''''''''''
                    ' display the number of results ack'd to user.
                    MsgBox(iSelected.ToString() & " Result" & IIf(iSelected = 1, " was", "s were") & _
                                   " acknowledged.", MsgBoxStyle.OkOnly, "Results Client")
                Else
                    ''''''''''''''''''''''''''''
                    ' Process requests for PDF results
                    AckPrintableResults()

                    ' This message appears after AckPrintableResults returns, including when that
                    ' method has already reported an error.
                    MsgBox("The selected PDF was acknowledged.", MsgBoxStyle.OkOnly, "Results Client")
                End If

            ElseIf (Me.IsJaxRsWebService) Then

                If cboResultsType.SelectedItem = "HL7" Then

                    ' Count the number of messages selected
                    iIndex = 0
                    iCount = lstGetResults.CheckedIndices.Count
                    ReDim HL7MessagesToAck(iCount - 1)

                    ''''''''''''''''''''''''''''
                    ' Place selected messages in the array
                    For Each iItem In lstGetResults.CheckedIndices
                        ' Same ordering rule as the JAX-WS path: list position equals
                        ' asHL7Messages position.
                        HL7MessagesToAck(iIndex) = asHL7Messages(iItem)
                        iIndex += 1
                    Next

                    ''''''''''''''''''''''''''''
                    ' Generate the acknowledgement based on the available information.
                    ' Notice that for HL7 and results requests, the result ID is the same as the control ID
                    ' we send in the request.  So we can just send the selected HL7 message for all of them
                    AckJaxRSHL7Results(HL7MessagesToAck, ResultIds, "hl7")

                    ''''''''''''''''''''''''''''
                    ' display the number of messages ack'd to user.
                    MsgBox(iCount.ToString() & " HL7 message" & IIf(iCount = 1, " was", "s were") & _
                                   " acknowledged.", MsgBoxStyle.OkOnly, "Results Client")

                ElseIf (cboResultsType.SelectedItem = "Observation") Then

                    ' Count the number of messages selected
                    iIndex = 0
                    Dim iSelected As Integer = 0
                    ResultIds = Nothing

                    If Not TreeView1.Nodes Is Nothing Then
                        For Each Node As TreeNode In TreeView1.Nodes
                            If Node.Checked Then
                                ReDim Preserve HL7MessagesToAck(iSelected)
                                ReDim Preserve ResultIds(iSelected)
                                HL7MessagesToAck(iSelected) = asHL7Messages(iIndex)
                                ResultIds(iSelected) = asResultIds(iIndex)
                                iSelected += 1
                            End If
                            iIndex += 1
                        Next
                    End If

                    ''''''''''''''''''''''''''''
                    ' Generate the acknowledgement based on the available information.
                    ' Notice that for HL7 and results requests, the result ID is the same as the control ID
                    ' we send in the request.
                    AckJaxRSHL7Results(HL7MessagesToAck, ResultIds, "observation")

                    ''''''''''''''''''''''''''''
                    ' display the number of results ack'd to user.
                    MsgBox(iSelected.ToString() & " Result" & IIf(iSelected = 1, " was", "s were") & _
                                   " acknowledged.", MsgBoxStyle.OkOnly, "Results Client")
                Else
                    ''''''''''''''''''''''''''''
                    ' Process requests for PDF results
                    AckPrintableResults()

                    MsgBox("The selected PDF was acknowledged.", MsgBoxStyle.OkOnly, "Results Client")
                End If

            End If

        Catch ex As Exception
            MsgBox("Error acknowledging results:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub llSelectAllProvAccts_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSelectAllProvAccts.LinkClicked

        Try
            ''''''''''''''''''''''''''''''
            ' Loop through entire list and check everything
            ''''''''''''''''''''''''''''''
            Dim iIndex As Integer
            For iIndex = 0 To lstProviderAccts.Items.Count - 1
                lstProviderAccts.SetItemChecked(iIndex, True)
            Next

        Catch ex As Exception
            MsgBox("Error selecting all provider accounts:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    Private Sub llClearAllProvAccts_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llClearAllProvAccts.LinkClicked

        Try
            ''''''''''''''''''''''''''''''
            ' Loop through entire list and uncheck each item
            ''''''''''''''''''''''''''''''
            Dim iIndex As Integer
            For iIndex = 0 To lstProviderAccts.Items.Count - 1
                lstProviderAccts.SetItemChecked(iIndex, False)
            Next

        Catch ex As Exception
            MsgBox("Error clearing all provider accounts:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    Private Sub llSelectAllResults_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSelectAllResults.LinkClicked

        Dim iIndex As Integer

        Try
            ''''''''''''''''''''''''''''''
            ' Loop through entire list and check everything
            ''''''''''''''''''''''''''''''
            For iIndex = 0 To lstGetResults.Items.Count - 1
                ' The selection is moved before each check so that the display triggered by
                ' ItemCheck shows that same item. After the loop the last item is the one
                ' displayed.
                lstGetResults.SelectedIndex = iIndex
                lstGetResults.SetItemChecked(iIndex, True)
            Next

            ''''''''''''''''''''''''''''''
            ' Loop through the treenodes (observations) and its children (PDFs) and check everything
            ''''''''''''''''''''''''''''''
            Dim node As TreeNode
            Dim subNode As TreeNode
            ' Setting Checked in code reaches AfterCheck with TreeViewAction.Unknown, so no
            ' cascade runs. Each node is set directly.
            For Each node In TreeView1.Nodes
                node.Checked = True
                For Each subNode In node.Nodes
                    subNode.Checked = True
                Next
            Next

        Catch ex As Exception
            MsgBox("Error selecting all results:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    Private Sub llClearAllResults_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llClearAllResults.LinkClicked

        Dim iIndex As Integer

        Try
            ''''''''''''''''''''''''''''''
            ' Loop through entire list and uncheck everything
            ''''''''''''''''''''''''''''''
            For iIndex = 0 To lstGetResults.Items.Count - 1
                ' Clear All leaves the selection alone, so each ItemCheck redisplays the currently
                ' selected item.
                lstGetResults.SetItemChecked(iIndex, False)
            Next

            ''''''''''''''''''''''''''''''
            ' Loop through the treenodes (observations) and its children (PDFs) and uncheck everything
            ''''''''''''''''''''''''''''''
            Dim node As TreeNode
            Dim subNode As TreeNode
            For Each node In TreeView1.Nodes
                node.Checked = False
                For Each subNode In node.Nodes
                    subNode.Checked = False
                Next
            Next

        Catch ex As Exception
            MsgBox("Error clearing all results:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try

    End Sub

    ''' <summary>
    ''' Selecting a node shows its message or opens its PDF, and any exception is reported rather
    ''' than thrown.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            DisplayMessage()
        Catch ex As Exception
            MsgBox("Error selecting item:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
        End Try
    End Sub
    ''' <summary>
    ''' Checking a result cascades to its PDF children, and checking a PDF pulls its result on. The
    ''' Acknowledge button then follows the count of checked nodes.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        Dim child As TreeNode
        Dim pdf As TreeNode

        ' Checked changes made in code arrive with TreeViewAction.Unknown. This guard keeps the
        ' cascades below, and the Select All and Clear All loops, from re-entering this logic for
        ' every node they set.
        If e.Action <> TreeViewAction.Unknown Then

            ' Children copy the parent's new state, whether on or off.
            If Not e.Node.Nodes.Count = 0 Then
                For Each child In e.Node.Nodes
                    child.Checked = e.Node.Checked
                Next
            End If

            ' A PDF node has a parent; result nodes have none, so only clicks on PDFs reach this
            ' block.
            If Not e.Node.Parent Is Nothing Then
                If e.Node.Checked Then
                    e.Node.Parent.Checked = True
                End If
                ' Under JAX-WS a result and all its PDF nodes follow whichever child was clicked,
                ' on or off, so they are always checked or cleared as a unit. Under JAX-RS a child
                ' can only pull its parent on, never off.
                If (Me.IsJaxWsWebService) Then
                    e.Node.Parent.Checked = e.Node.Checked
                    For Each pdf In e.Node.Parent.Nodes
                        pdf.Checked = e.Node.Checked
                    Next
                End If
            End If
        End If

        ' This runs for programmatic changes too, so the Acknowledge button tracks every checked
        ' node, parents and PDF children alike.
        btnAckResults.Enabled = (GetCheckedTreeNodes.Count > 0)
    End Sub

    ''' <summary>
    ''' Cancelling every collapse keeps all PDF child nodes on view. The tree also hides the
    ''' plus/minus buttons.
    ''' </summary>
    Private Sub TreeView1_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Only the display and the flag are reset. asHL7Messages, asResultIds, asPDFs, uResJaxWS and
    ''' RequestID keep their values from the last call.
    ''' </summary>
    Private Sub ClearResults()
        ''''''''''''''''''''''''''''''
        ' Remove results LB and tree view contents
        ''''''''''''''''''''''''''''''
        lstGetResults.Items.Clear()
        TreeView1.Nodes.Clear()

        ''''''''''''''''''''''''''''''
        ' Reset field that keeps track of number of results
        ''''''''''''''''''''''''''''''
        lblNumGetResults.Text = "0"

        txtHL7.Visible = True

        ''''''''''''''''''''''''''''''
        ' Reset button controls
        ''''''''''''''''''''''''''''''
        txtHL7.Text = ""
        btnAckResults.Enabled = False
        btnGetMore.Enabled = False

        ''''''''''''''''''''''''''''''
        ' Reset more results fields, set flag
        ''''''''''''''''''''''''''''''
        lblMoreAvailable.Visible = False
        ' Clearing the flag means a result-type or service change discards results without the
        ' unacknowledged prompt.
        bResultsNeedAcked = False
    End Sub

    ''' <summary>
    ''' Returns "i" for each checked result and "i.j" for each checked PDF child; for example,
    ''' result 0 with child 1 checked gives "0" and "0.1". Only Count is used here.
    ''' </summary>
    Private Function GetCheckedTreeNodes() As ArrayList
        Dim observation, pdf As TreeNode
        Dim alObsAndPdfs As New ArrayList

        If Not TreeView1.Nodes Is Nothing Then
            For Each observation In TreeView1.Nodes
                If observation.Checked Then
                    alObsAndPdfs.Add(observation.Index.ToString)
                End If
                For Each pdf In observation.Nodes
                    If pdf.Checked Then
                        alObsAndPdfs.Add(observation.Index.ToString + "." + pdf.Index.ToString)
                    End If
                Next
            Next
        End If

        Return alObsAndPdfs
    End Function

    ''' <summary>
    ''' Builds the SOAP getResults request from the checked accounts, with zero accounts giving an
    ''' empty array, then fills the list or tree for the selected result type.
    ''' </summary>
    Private Sub ProcessResultRetrievalServiceCall()


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Set up and call the result retrieval web service
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        ' Create the web service object
        Dim ResultsRetrievalService As New MyService()

        ' Set the URI to the web service location, ie. the web service implementation.
        ResultsRetrievalService.Url = cboWebServiceURL.Text & "hub-ws-resource-server/oauth2/results/retrieval/service"
        ' The token call is outside the Try blocks below; a failure there leaves this method.
        ResultsRetrievalService.setToken(GetAccessToken())

        Dim uRes As Global.TestResults.ResultsRetrievalWebService.retrieveResultsResponse
        ' Starting with an empty response object keeps the later uRes.results checks from throwing
        ' after a WebException, because that handler does not exit. In that case the user then
        ' also sees "No results found".
        uRes = New Global.TestResults.ResultsRetrievalWebService.retrieveResultsResponse

        ''''''''''''''''''''''''''''''
        ' Create the request for results
        ''''''''''''''''''''''''''''''
        ' First create an array of providerAcocunts and then set this as a request parameter in the request object
        Dim reqProvAccts(lstProviderAccts.CheckedIndices.Count - 1) As ResultsRetrievalWebService.providerAccount
        Dim iIndex As Integer
        Dim iNewIndex As Integer = 0
        For Each iIndex In lstProviderAccts.CheckedIndices
            ' This cast needs items added by the JAX-WS refresh. Switching services empties the
            ' list, so its items come from this service's refresh.
            Dim PA As DisplayableProviderAccount = CType(lstProviderAccts.Items.Item(iIndex), DisplayableProviderAccount)
            reqProvAccts(iNewIndex) = New ResultsRetrievalWebService.providerAccount

            reqProvAccts(iNewIndex).providerAccountName = PA.Name
            reqProvAccts(iNewIndex).providerName = PA.Provider
            iNewIndex += 1
        Next

        ' Create the getResults object
        Dim reqResults As New ResultsRetrievalWebService.retrieveResultsRequest
        ' put the array of provider accounts into the getResults object
        reqResults.providerAccounts = reqProvAccts

        ''''''''''''''''''''''''''''''
        ' C a l l   t h e   w e b   s e r v i c e   -- - R e t r i e v e   R e s u l t s
        '
        '    Invoke the service
        '    Note that even though the service is invoked like a local method call,
        '    SOAP is formatting and transmitting all the parameters, and then
        '    receiving and parsing the results.  The programmer does not have to be
        '    concerned with these details.

        ''''''''''''''''''''''''''''''
        ' Call the web service based on the result type requested
        ''''''''''''''''''''''''''''''
        If cboResultsType.SelectedItem = "HL7" Then

            ' Only SOAP and general exceptions exit here. A WebException falls through to the
            ' result checks below.
            Try
                ' Set up the required request parameters and set them into the request object
                reqResults.resultServiceType = "hl7"
                Dim reqParams(0) As ResultsRetrievalWebService.requestParameter
                reqParams(0) = New ResultsRetrievalWebService.requestParameter
                reqParams(0).parameterName = "maxMessages"
                reqParams(0).parameterValue = txtMaxMsgs.Text
                reqResults.requestParameters = reqParams

                ' Call the web service
                uRes = ResultsRetrievalService.getResults(reqResults)

            Catch exsoap As System.Web.Services.Protocols.SoapException

                MsgBox("*** SOAP Exception on getResults ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            Catch exwebservice As System.Net.WebException

                Select Case exwebservice.Message
                    Case EXCEPTION_FORBIDDEN
                        MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_REMOTE_NAME
                        MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_UNABLE_CONNECT
                        MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case Else
                        MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
                End Select

            Catch ex As Exception

                MsgBox("*** General Exception on getHL7Results ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            End Try

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            '
            ' For this client, we are not going to parse the messages.  We will just display the 
            ' HL7 messages returned
            ' This service returns an array of hl7Message objects -- Get results returns just HL7 messages
            ' Each object contains
            ' - a message - byte array
            ' - a control ID -- string form of the control ID sent with the message
            ' 
            ' For a method of processing these messages, see the Message Acknowledgement process.  This is only
            ' a sample client and is intended to show a broader range of services without getting too entangled in
            ' processing details.

            ''''''''''''''''''''''''''''''
            If uRes.results Is Nothing Then
                ' No results
                MsgBox("No results found")
            Else
                ' List position equals array position, which DisplayMessage and
                ' btnAckResults_Click rely on.
                ReDim asHL7Messages((uRes.results.Length - 1))
                Dim HL7Message As ResultsRetrievalWebService.hl7Message
                Dim iNdx As Integer = 0

                For Each resultItem In uRes.results
                    HL7Message = resultItem.HL7Message
                    asHL7Messages(iNdx) = System.Text.Encoding.UTF8.GetString(HL7Message.message)
                    ' The control id is only listed; acknowledgement regenerates ack messages from
                    ' asHL7Messages.
                    lstGetResults.Items.Add("Control ID = " & HL7Message.controlId)

                    iNdx += 1
                Next
                lblNumGetResults.Text = asHL7Messages.Length
                lstGetResults.Update()
            End If

            ''''''''''''''''''''''''''''''
            ' Now display the contents
            '   Display the number of messages returned
            ''''''''''''''''''''''''''''''
            If (Not uRes.results Is Nothing) Then
                Dim sRequestID As String = uRes.requestId
                Dim bIsMore As Boolean = uRes.isMore

                ''''''''''''''''''''
                ' Save request ID so can be used as a parameter for ack'ing
                Me.RequestID = sRequestID

                ''''''''''''''''''
                ' Display contents
                lblMoreAvailable.Visible = bIsMore

                ''''''''''''''''''''''''''''''
                ' Set flag so we know something has to be acked!
                bResultsNeedAcked = True

            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf cboResultsType.SelectedItem = "PDF" Then

            ''''''''''''''''''''''''''''''
            ' If we're getting printable results, call that web service  
            Try
                ' Set up the required request parameters and set them into the request object
                reqResults.resultServiceType = "printable"
                ' No requestParameters are set for printable results, so maxMessages is not sent
                ' on this path.
                uRes = ResultsRetrievalService.getResults(reqResults)

            Catch exsoap As System.Web.Services.Protocols.SoapException

                MsgBox("*** SOAP Exception on getResults (printable) ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            Catch exwebservice As System.Net.WebException

                Select Case exwebservice.Message
                    Case EXCEPTION_FORBIDDEN
                        MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_REMOTE_NAME
                        MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_UNABLE_CONNECT
                        MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case Else
                        MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
                End Select

            Catch ex As Exception

                MsgBox("*** General Exception on getPrintableResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            End Try

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            '
            ' For this client, we are not going to process the messages.  
            ' This service returns an array of resultDocument objects -- Get results returns just printables
            ' Each object contains
            ' - documents - an array
            ' - request ID - 
            ' - resultId
            '
            ' For a method of processing these messages, see the Message Acknowledgement process.  This is only
            ' a sample client and is intended to show a broader range of services without getting too entangled in
            ' processing details.
            '
            ' Display the number of messages returned
            ''''''''''''''''''''''''''''''

            If (uRes Is Nothing) Then
                MsgBox("No results found")
            ElseIf (uRes.results Is Nothing) Then
                MsgBox("No results found")
            Else
                ''''''''''''''''''''''''''''''
                ' Display the contents by setting the state of the controls base on the results.
                '   Display the number of messages returned
                ''''''''''''''''''''''''''''''
                Dim sControlId As String = uRes.results(0).documents(0).resultInfo.messageControlId
                ' Only the first document of the first result is listed, and the count shows "1"
                ' however many came back.
                lstGetResults.Items.Add("Control ID = " & sControlId)

                ' If the count is "1", we retrieved a document
                lblNumGetResults.Text = "1"

                ''''''''''''''''''''''''''''''
                ' Save the object so when user selects it, we can retrieve the PDF to display.
                Me.uResJaxWS = uRes

                lstGetResults.Update()

            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If (Not uRes Is Nothing) Then
                ' The flag is set whenever a response object exists, even one with no results.
                Dim sRequestID As String = uRes.requestId
                Dim bIsMore As Boolean = uRes.isMore

                ''''''''''''''''''''
                ' Save request ID so can be used as a parameter for ack'ing
                Me.RequestID = sRequestID

                ''''''''''''''''''
                ' Display contents
                lblMoreAvailable.Visible = bIsMore

                ''''''''''''''''''''''''''''''
                ' Set flag so we know something has to be acked!
                bResultsNeedAcked = True

            End If

        Else

            Try
                ' Set up the required request parameters and set them into the request object
                reqResults.resultServiceType = "observation"
                Dim reqParams(0) As ResultsRetrievalWebService.requestParameter
                reqParams(0) = New ResultsRetrievalWebService.requestParameter
                reqParams(0).parameterName = "maxMessages"
                reqParams(0).parameterValue = txtMaxMsgs.Text
                reqResults.requestParameters = reqParams

                uRes = ResultsRetrievalService.getResults(reqResults)

            Catch exsoap As System.Web.Services.Protocols.SoapException

                MsgBox("*** SOAP Exception on getResults (observation) ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            Catch exwebservice As System.Net.WebException

                Select Case exwebservice.Message
                    Case EXCEPTION_FORBIDDEN
                        MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_REMOTE_NAME
                        MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_UNABLE_CONNECT
                        MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case Else
                        MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
                End Select

            Catch ex As Exception

                MsgBox("*** General Exception on getObservationResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            End Try

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            '
            ' This service returns an array of observation objects 
            ' Each object contains
            ' - observation - observation HL7 message as a byte array
            ' - documents - an array of document ID strings
            ' When you process observation, you should create a display object that contains
            ' an observation and its associated documents.
            '
            ' This is only
            ' a sample client and is intended to show a broader range of services without getting too entangled in
            ' processing details.
            ''''''''''''''''''''''''''''''

            ''''''''''''''''''''''''''''''
            ' The response we got back was NOT an error, but may contain an empty array of observations.  Check.
            If uRes.results Is Nothing Then
                MsgBox("No results found")
            Else
                ' The response is kept so DisplayMessage can find a result's PDFs by tree
                ' position.
                Call ProcessJaxWSObservationResponse(uRes)

                ''''''''''''''''''''''''''''''
                ' Save the object for later processing
                Me.uResJaxWS = uRes
            End If

            ''''''''''''''''''''''''''''''
            ' Save request ID (used for acknowledgement), display the number of messages returned, and display
            ' the the "more available flag"
            ''''''''''''''''''''''''''''''
            If (Not uRes.results Is Nothing) Then
                Dim sRequestID As String = uRes.requestId
                Dim bIsMore As Boolean = uRes.isMore

                ''''''''''''''''''''
                ' Save request ID so can be used as a parameter for ack'ing
                Me.RequestID = sRequestID

                ''''''''''''''''''
                ' Display contents
                lblMoreAvailable.Visible = bIsMore

                ''''''''''''''''''''''''''''''
                ' Set flag so we know something has to be acked!
                bResultsNeedAcked = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends the REST getResults request for the selected type and hands the response to the
    ''' matching parser, which fills the list or tree.
    ''' </summary>
    Private Sub ProcessJaxRsResultRetrievalServiceCall()


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Set up and call the result retrieval web service
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim request As WebRequest = WebRequest.Create(cboWebServiceURL.Text & "hub-resource-server/oauth2/result/getResults")
        request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & GetAccessToken())
        request.Method = "POST"
        request.ContentType = "application/json"

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Get the providers selected, formats as "Provider Account Name=<providerAccount> Provider Name=<provider>
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim provider(lstProviderAccts.CheckedIndices.Count - 1) As String
        ' Checked items are read as strings in the "Name=<...> Provider=<...>" form that
        ' responseProviderAccounts produces. Switching services empties the list, so no JAX-WS item is left.
        Dim providerAccount(lstProviderAccts.CheckedIndices.Count - 1) As String
        Dim maxMessages As String = txtMaxMsgs.Text

        Dim iNewIndex As Integer = 0
        Dim iIndex As Integer
        For Each iIndex In lstProviderAccts.CheckedIndices
            ' parse the displayed item
            Dim sVal As String = lstProviderAccts.Items(iIndex)
            ' Items whose text does not end in ">" leave both slots Nothing. VB concatenates
            ' Nothing as an empty string, so buildRetrievalJSON still emits the entry with empty
            ' names.
            If sVal.Trim.EndsWith(">") Then
                Dim iNdxGT As Integer = sVal.IndexOf(">")
                If iNdxGT >= 0 Then
                    ' Worked example for "Name=<ACCT1> Provider=<LAB>": the account runs from
                    ' index 6, just past "Name=<", up to the first ">" at 11, giving "ACCT1". The
                    ' provider starts 10 characters after "Provider=" (its 9 letters plus "<"), at
                    ' index 23, and runs to the last ">" at 26, giving "LAB". An account name that
                    ' contains ">" is therefore cut at that character.
                    providerAccount(iNewIndex) = sVal.Substring(6, iNdxGT - 6)
                End If
                Dim iNdxProv As Integer = sVal.LastIndexOf(">")
                If iNdxProv >= 0 Then
                    Dim iProv As Integer = sVal.LastIndexOf("Provider=")
                    iProv += 10
                    iNdxProv -= iProv
                    provider(iNewIndex) = sVal.Substring(iProv, iNdxProv)
                End If
            End If
            ' The index advances for every checked item, parsed or not, so provider(i) and
            ' providerAccount(i) always describe the same checked row.
            iNewIndex += 1
        Next

        ''''''''''''''''''''''''''''''
        ' Call the web service based on the result type requested
        ''''''''''''''''''''''''''''''
        If cboResultsType.SelectedItem = "HL7" Then

            Try

                Dim resultServiceType = "hl7"
                ' Set up the required request parameters and set them into the request object
                submitViaRest(buildRetrievalJSON(resultServiceType, provider, providerAccount, maxMessages), request)

                Dim response As HttpWebResponse = request.GetResponse()

                ' The form caption is replaced with the parser's return value.
                Me.Text = responseResultsHL7(response) & vbCrLf

            Catch exsoap As System.Web.Services.Protocols.SoapException

                MsgBox("*** SOAP Exception on getResults ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            Catch exwebservice As System.Net.WebException

                Select Case exwebservice.Message
                    Case EXCEPTION_FORBIDDEN
                        MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_REMOTE_NAME
                        MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_UNABLE_CONNECT
                        MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case Else
                        MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
                End Select

            Catch ex As Exception

                MsgBox("*** General Exception on getHL7Results ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            End Try
            ''''''''''''''''''''''''''''''
        ElseIf cboResultsType.SelectedItem = "PDF" Then

            Try

                Dim resultServiceType = "printable"
                ' Set up the required request parameters and set them into the request object
                submitViaRest(buildRetrievalJSON(resultServiceType, provider, providerAccount, maxMessages), request)

                Dim response As HttpWebResponse = request.GetResponse()
                Me.Text = responseResultsPDF(response) & vbCrLf

            Catch exsoap As System.Web.Services.Protocols.SoapException

                MsgBox("*** SOAP Exception on getResults (printable) ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            Catch exwebservice As System.Net.WebException

                Select Case exwebservice.Message
                    Case EXCEPTION_FORBIDDEN
                        MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_REMOTE_NAME
                        MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_UNABLE_CONNECT
                        MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case Else
                        MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
                End Select

            Catch ex As Exception

                MsgBox("*** General Exception on getPrintableResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            End Try

            ''''''''''''''''''''''''''''''
            ' P R O C E S S   R E S U L T S
            '
            ' For this client, we are not going to process the messages.  
            '
            ''''''''''''''''''''''''''''''

            If (Me.Text Is Nothing) Then
                MsgBox("No results found")
            End If

        Else

            Try

                Dim resultServiceType = "observation"
                submitViaRest(buildRetrievalJSON(resultServiceType, provider, providerAccount, maxMessages), request)

                Dim response As HttpWebResponse = request.GetResponse()

                ' The observation parser returns the request id instead of storing it, so it is
                ' assigned here.
                RequestID = responseResultsObservation(response, maxMessages)

            Catch exsoap As System.Web.Services.Protocols.SoapException

                MsgBox("*** SOAP Exception on getResults (observation) ***" & vbCrLf & "Message: <" & exsoap.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            Catch exwebservice As System.Net.WebException

                Select Case exwebservice.Message
                    Case EXCEPTION_FORBIDDEN
                        MsgBox("The URL is incorrect or you do not have permission to access this service.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.labhub-three.example/" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_REMOTE_NAME
                        MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case EXCEPTION_UNABLE_CONNECT
                        MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.OkOnly, "Results Client")
                    Case Else
                        MsgBox("Error Retrieving Results" & vbCrLf & "Details: " & exwebservice.Message, MsgBoxStyle.OkOnly, "Processing Error")
                End Select

            Catch ex As Exception

                MsgBox("*** General Exception on getObservationResults ***" & vbCrLf & "Message: <" & ex.Message & ">", _
                    MsgBoxStyle.Exclamation, "Processing Error")
                Me.Cursor = Cursors.Default
                Exit Sub

            End Try

            If (Me.Text Is Nothing) Then
                MsgBox("No results found")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills asHL7Messages, asResultIds and the tree in response order, with one root per result
    ''' and one child per document.
    ''' </summary>
    Private Sub ProcessJaxWSObservationResponse(retrievalResponse As ResultsRetrievalWebService.retrieveResultsResponse)

        ' Get the result array for ease of handling
        Dim resultArray() As Global.TestResults.ResultsRetrievalWebService.result
        ' Get the number of observation to allocate arrays
        resultArray = retrievalResponse.results
        Dim aResult As ResultsRetrievalWebService.result
        Dim iNdx As Integer = 0
        ' The caller has already checked that results is not Nothing. Node, message and result-id
        ' positions are all this array index.
        ReDim asHL7Messages((resultArray.Length - 1))
        ReDim asResultIds((resultArray.Length - 1))

        For Each aResult In resultArray
            asHL7Messages(iNdx) = System.Text.Encoding.UTF8.GetString(aResult.HL7Message.message)
            asResultIds(iNdx) = aResult.resultId
            Dim treeNodeResults As New TreeNode
            treeNodeResults.Text = "Result ID = " & aResult.resultId
            If Not aResult.documents Is Nothing Then
                For Each doc In aResult.documents
                    treeNodeResults.Nodes.Add("PDF Document ID = " & doc.documentId)
                Next
            End If
            TreeView1.Nodes.Add(treeNodeResults)
            ' The counter keeps the message, result-id and node positions in step.
            iNdx += 1
        Next

        lblNumGetResults.Text = resultArray.Length
        TreeView1.ExpandAll()
        TreeView1.Update()

    End Sub

    Private Sub cboWebServiceSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWebServiceSelection.SelectedIndexChanged

        ClearResults()
        ' The listed accounts are the previous service's items, which this one cannot read.
        lstProviderAccts.Items.Clear()

        ' Both entries in the service list satisfy this test, so with the current items the search
        ' type, date and Get More controls stay hidden.
        If IsJaxWsWebService() Or IsJaxRsWebService() Then
            Label5.Visible = False
            lblStartDate.Visible = False
            lblEndDate.Visible = False
            cboSearchType.Visible = False
            dtStartDate.Visible = False
            dtEndDate.Visible = False
            btnGetMore.Visible = False
        Else
            Label5.Visible = True
            cboSearchType.Visible = True
            btnGetMore.Visible = True
            If cboSearchType.SelectedItem = "Date Range" Then
                lblStartDate.Visible = True
                lblEndDate.Visible = True
                dtStartDate.Visible = True
                dtEndDate.Visible = True
            End If
        End If

    End Sub

    Private Sub DtStartDate_ValueChanged(sender As Object, e As EventArgs) Handles dtStartDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Wraps the generated SOAP proxy so that every request it creates carries the bearer token
    ''' given to setToken. Call setToken before the first service call. One instance is built per
    ''' operation, each with its own token.
    ''' </summary>
    Public Class MyService
        Inherits ResultsRetrievalWebService.RetrieveResultsService

        Dim token As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub setToken(token As String)
            Me.token = token
        End Sub

        Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
            Dim request As Object = MyBase.GetWebRequest(address)
            ' Late-bound through Object, so this line depends on Option Strict being off.
            request.Headers.Add("Authorization", "Bearer " & token)
            Return request
        End Function
    End Class

    ''' <summary>
    ''' messIndex is the zero-based position of the owning result in the JSON response; doc is the
    ''' document id.
    ''' </summary>
    Structure Documents
        Dim messIndex As Integer
        Dim doc As String
        Dim fileName As String
        Dim pdf As String
    End Structure
End Class
