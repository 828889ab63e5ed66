' A Windows Forms test client that sends an HL7 order message, typed or loaded from a file, to a
' hub order service and shows the reply. Sending first normalises the base URL and can ask for
' confirmation when it is a production host. It then gets an OAuth2 client-credentials bearer
' token from the authorization server on that same base URL. It submits either through a SOAP
' proxy subclass that stamps the token on each request, or through a raw HTTP POST whose body and
' reply are Base64 text. The URL combo box text is shared state: every endpoint path is appended
' directly to it, so it must end with a slash.
Option Strict On
Option Explicit On

Imports RestSharp
Imports Newtonsoft.Json
Imports System.Web.Services.Protocols
Imports System.Net
Imports System.IO
Imports System.Text

Public Class frmTestOrders

    ''' <summary>
    ''' Windows Forms and the common file dialogs used by the load and save buttons need a
    ''' single-threaded apartment.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.frmTestOrders)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Base URLs that trigger the production prompt. They are compared for exact equality after the
    ''' trailing slash has been added, so both end with a slash.
    ''' </summary>
    Private Const PRODUCTION_URL As String = "https://hubvelocity.dev.labvendor.example/"
    Private Const PRODUCTION_URL_WELTEDOR As String = "https://hubservices.labhub.example/"

#Region "Hub Error Conditions"
    ' Exceptions returned from the Hub we need to look for
    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."
#End Region

    ''' <summary>
    ''' Picks the protocol by the exact text of the service selection, submits, and writes the
    ''' outcome to txtResults; any other selection text sends nothing. The wait cursor is restored
    ''' on the early exits and after the Try.
    ''' </summary>
    Private Sub btnSendOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendOrder.Click
        Dim submittedMessage As String
        Dim startTime As Long
        Dim endTime As Long

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try

            'Adds a ending slash to the end of the URL  if it does not exist for that connection
            'Bug# 12354 if no ending slash is appended to the URL, client cannot be connected to cert but it can connect to production.
            If cboWebServiceURL.Text.Substring(cboWebServiceURL.Text.Length - 1, 1) <> "/" Then
                cboWebServiceURL.Text = cboWebServiceURL.Text & "/"
            End If

            ' Check to see if we are about to hit the production server when we should be testing against
            ' certification.   If we are, make sure the customer really wants to do this because it will
            ' be attached to the customer account and charged.
            If cboWebServiceURL.Text = PRODUCTION_URL Or cboWebServiceURL.Text = PRODUCTION_URL_WELTEDOR Then
                ' Answering No returns before any token request or submission is made.
                If MsgBox("You are going to be accessing the production system.  Are you sure you want to do this?", MsgBoxStyle.YesNo, "Test Orders") = MsgBoxResult.No Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If

            ' Ticks are 100 ns units. The JAX-WS branch divides the elapsed difference by
            ' TicksPerMillisecond, so 2,500,000 ticks is reported as 250 ms.
            startTime = Now.Ticks

            If cboWebServiceSelection.Text = "Order Service (JAX-WS)" Then
                ' MyService adds the bearer header to each SOAP call, so setToken must run before
                ' submitOrder. The token is fetched once here.
                Dim port As New MyService
                port.setToken(GetAccessToken())
                port.Url = cboWebServiceURL.Text + "hub-ws-resource-server/oauth2/orders/submission/service"

                Dim req As New OrderSubmissionWebService.orderRequest
                ' Converts CRLF first and then any remaining bare LF to CR, the HL7 segment
                ' separator. Doing LF first would turn each CRLF into two CRs. For example,
                ' "A\r\nB\nC" becomes "A\rB\rC".
                submittedMessage = Replace(Replace(txtOrdersHL7Message.Text, vbCrLf, vbCr), vbLf, vbCr)
                req.hl7Order = Encoding.Default.GetBytes(buildOrderMessage(submittedMessage))

                ' Normally never checked here, because cboWebServiceSelection_SelectedValueChanged
                ' clears and disables the box for both service names handled in this method.
                If chkValidateOnly.Checked Then
                    MsgBox("Validation cannot be selected for this Web Service Endpoint.", MsgBoxStyle.OkOnly, "Orders Client")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub

                End If

                'submit the order
                Dim response As OrderSubmissionWebService.orderResponse = port.submitOrder(req)

                'get the result
                txtResults.Text = response.responseMsg & vbCrLf
                txtResults.Text &= "Status: " & response.status & vbCrLf
                txtResults.Text &= "Transaction ID: " & response.orderTransactionUid & vbCrLf
                endTime = Now.Ticks
                txtResults.Text = txtResults.Text & "Request Time: " & CStr((endTime - startTime) / TimeSpan.TicksPerMillisecond) & " ms."
            ElseIf cboWebServiceSelection.Text = "Order Service (JAX-RS)" Then
                Dim httpWebReply As String
                ' Same line-ending normalisation as the SOAP branch, done with String.Replace.
                submittedMessage = txtOrdersHL7Message.Text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

                'encode the payload
                Dim encodedMessage() As Byte = encodePayload(Encoding.Default.GetBytes(buildOrderMessage(submittedMessage)))

                'create the Rest request object
                Dim request As WebRequest = getRestWebRequest()

                submitViaRest(encodedMessage, request)

                If chkValidateOnly.Checked Then
                    MsgBox("Validation cannot be selected for this Web Service Endpoint.", MsgBoxStyle.OkOnly, "Orders Client")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If

                'get the reply
                Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                httpWebReply = getReplyText(response)

                'update UI
                txtResults.Text = httpWebReply
            End If
        Catch err As WebException
            'handle errors
            ' Only the exact message texts above match; any other wording falls through to Case
            ' Else.
            Select Case err.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The Web Host URL or the Web Service Endpoint is incorrect. For example, in the certification environment, enter http://cert.hub.labportal.example/" & vbCrLf & "Details: " & err.Message, MsgBoxStyle.OkOnly, "Orders Client")

                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & err.Message, MsgBoxStyle.OkOnly, "Orders Client")

                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & err.Message, MsgBoxStyle.OkOnly, "Orders Client")

                Case Else
                    MsgBox("Error Sending Order" & vbCrLf & "Details: " & err.Message, MsgBoxStyle.OkOnly, "Orders Client")
            End Select

        Catch err As Exception
            ' Other failures get the generic message, including a FormatException from
            ' String.Format in buildOrderMessage or from Base64 decoding of the reply.
            MsgBox("Error Sending Order" & vbCrLf & "Details: " & err.Message, MsgBoxStyle.OkOnly, "Orders Client")
        End Try

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Posts a client-credentials grant to the token endpoint relative to the URL box, using the
    ''' user name and password fields as client id and secret, then scans the JSON reply token by
    ''' token. It returns the string value that follows a property named access_token. If none
    ''' appears it returns an empty string, and callers then send "Bearer " with no token.
    ''' </summary>
    Private Function GetAccessToken() As String
        Dim client As IRestClient = New RestClient(cboWebServiceURL.Text)
        Dim request As IRestRequest = New RestRequest("hub-authorization-server/oauth2/token", DataFormat.None)
        request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        ' Format "r" gives the RFC 1123 form in UTC, the layout HTTP Date headers use.
        request.AddHeader("Date", Now.ToUniversalTime.ToString("r"))
        ' An unnamed parameter of type RequestBody makes RestSharp send this string as the raw
        ' body under the content type set above.
        request.AddParameter("", "grant_type=client_credentials&client_id=" + txtUserName.Text + "&client_secret=" + txtPassword.Text, ParameterType.RequestBody)
        Dim response As IRestResponse = client.Post(request)

        Dim json = New JsonTextReader(New StringReader(response.Content))
        Dim key As String = ""
        Dim value As String = ""

        ' key always holds the most recent property name. Only string tokens are checked against
        ' it, so a non-string access_token value leaves value empty.
        While json.Read()
            Select Case json.TokenType
                Case JsonToken.PropertyName
                    key = json.Value.ToString()
                Case JsonToken.String
                    If key = "access_token" Then
                        value = json.Value.ToString()
                    End If
            End Select
        End While

        Return value
    End Function

    'encodes the payload in base64
    Private Function encodePayload(ByVal payload As Byte()) As Byte()
        ' Base64 output is plain ASCII, so the encoding choice does not alter it here; a 3-byte
        ' payload becomes 4 bytes of text.
        Return Encoding.Default.GetBytes(Convert.ToBase64String(payload))
    End Function

    ''' <summary>
    ''' Builds the POST for the REST submission endpoint. submitViaRest must then set the length and
    ''' write the body before GetResponse is called.
    ''' </summary>
    Private Function getRestWebRequest() As WebRequest
        Dim request As WebRequest = WebRequest.Create(cboWebServiceURL.Text & "hub-resource-server/oauth2/order/submission")
        request.Headers.Add(HttpRequestHeader.Authorization, "Bearer " + GetAccessToken())
        request.Method = "POST"
        request.ContentType = "text/plain"
        Return request
    End Function

    ''' <summary>
    ''' ContentLength is set before GetRequestStream because the headers go out when the stream
    ''' opens. Closing the stream in Finally ends the body even if Write throws.
    ''' </summary>
    Private Sub submitViaRest(ByVal encodedMessage As Byte(), ByVal request As WebRequest)
        Dim messageLength As Integer = encodedMessage.Length
        request.ContentLength = messageLength
        Dim reqStream As Stream = request.GetRequestStream()
        Try
            reqStream.Write(encodedMessage, 0, messageLength)
        Finally
            reqStream.Close()
        End Try
    End Sub

    'decodes the content of the reply
    Private Function getReplyText(ByVal response As HttpWebResponse) As String
        ' Reads the whole body as text, Base64-decodes it and expands CR to CRLF so the results
        ' box shows one segment per line. A reply body that is not Base64 throws FormatException,
        ' which the send handler reports. The response is closed on every path.
        Try
            'conver to string
            Dim HL7EncFromReply As String = New StreamReader(response.GetResponseStream()).ReadToEnd()
            Dim rawReply As Byte() = Convert.FromBase64String(HL7EncFromReply)

            'decode the reply
            Return Encoding.Default.GetString(rawReply).Replace(vbCr, vbCrLf)
        Finally
            response.Close()
        End Try
    End Function

    ''' <summary>
    ''' Both service names that the send handler knows disable and uncheck the validate-only box.
    ''' Other selections re-enable it without changing its check state.
    ''' </summary>
    Private Sub cboWebServiceSelection_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWebServiceSelection.SelectedValueChanged
        If cboWebServiceSelection.Text = "Order Service (JAX-WS)" Or cboWebServiceSelection.Text = "Order Service (JAX-RS)" Then
            chkValidateOnly.Enabled = False
            chkValidateOnly.Checked = False
        Else
            chkValidateOnly.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Saves the message with CRLF turned into CR, so the file holds HL7 segment separators rather
    ''' than Windows line breaks. Any failure, including during the write, shows the dialog error
    ''' message.
    ''' </summary>
    Private Sub btnSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToFile.Click
        Try
            SaveFileDialog1.Filter = "HL7 files (*.hl7)|*.hl7|All files (*.*)|*.*"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True

            If SaveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Dim myStream As Stream
                myStream = SaveFileDialog1.OpenFile()
                If Not (myStream Is Nothing) Then
                    Dim wtr As New StreamWriter(myStream)
                    Dim msg As String = Replace(txtOrdersHL7Message.Text, vbCrLf, vbCr)

                    Try
                        wtr.Write(msg)
                    Finally
                        wtr.Close()
                        myStream.Close()
                    End Try
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error opening Save File dialog", MsgBoxStyle.OkOnly, "Orders Client")
        End Try
    End Sub

    ''' <summary>
    ''' Loading normalises any mix of CRLF, LF and CR to CR and then expands every CR to CRLF, so
    ''' files saved with CR separators show one segment per line. For example, "A\rB\nC\r\nD" ends
    ''' up as "A\r\nB\r\nC\r\nD".
    ''' </summary>
    Private Sub btnLoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFromFile.Click
        Try
            OpenFileDialog1.Filter = "HL7 files (*.hl7)|*.hl7|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Dim myStream As Stream
                myStream = OpenFileDialog1.OpenFile()
                If Not (myStream Is Nothing) Then
                    Dim rdr As New StreamReader(myStream)

                    txtOrdersHL7Message.Text = rdr.ReadToEnd()

                    rdr.Close()
                    myStream.Close()

                    txtOrdersHL7Message.Text = Replace(Replace(txtOrdersHL7Message.Text, vbCrLf, vbCr), vbLf, vbCr)
                    txtOrdersHL7Message.Text = Replace(txtOrdersHL7Message.Text, vbCr, vbCrLf)
                End If
            End If
        Catch Ex As Exception
            MsgBox("Error opening Open File dialog", MsgBoxStyle.OkOnly, "Orders Client")
        End Try
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex on cboWebServiceSelection from its initial -1 raises
    ''' SelectedValueChanged. That puts the validate-only box in the state matching the first
    ''' service.
    ''' </summary>
    Private Sub frmTestOrders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Select the first URL, if one is there
        If cboWebServiceURL.Items.Count > 0 Then
            cboWebServiceURL.SelectedIndex = 0
        End If

        ' Select the first WebServiceSelection, if one is there
        If cboWebServiceSelection.Items.Count > 0 Then
            cboWebServiceSelection.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Treats the message as a composite format string: {0} becomes the current local DateTime and
    ''' {1} its Ticks, with format specifiers honoured, so {0:yyyyMMddHHmmss} gives a compact
    ''' timestamp. Literal braces must be doubled, or String.Format throws FormatException. The
    ''' array has three slots and the third stays Nothing, so {2} formats as empty text.
    ''' </summary>
    Private Function buildOrderMessage(ByVal OrderMessage As String) As String
        Dim date_ As System.DateTime = System.DateTime.Now
        Dim args(2) As Object

        args(0) = date_
        args(1) = date_.Ticks
        Return String.Format(OrderMessage, args)
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives the message and results boxes the same computed height. It then restacks the send
    ''' button, check box, results label and results box below the message box, with 10-pixel gaps.
    ''' </summary>
    Private Sub frmTestOrders_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim EditHeight As Integer

        ' We will now calculate these two text boxes to share the same height
        EditHeight = CInt((Me.btnClose.Top - Me.lblResults.Height - Me.btnSendOrder.Height - Me.lblHL7Message.Top - Me.lblHL7Message.Width + 40) / 2)

        Me.txtOrdersHL7Message.Height = EditHeight

        Me.btnSendOrder.Top = Me.txtOrdersHL7Message.Top + EditHeight + 10
        Me.chkValidateOnly.Top = Me.btnSendOrder.Top

        Me.lblResults.Top = Me.btnSendOrder.Top + Me.btnSendOrder.Height + 10
        Me.txtResults.Top = Me.lblResults.Top + Me.lblResults.Height

        Me.txtResults.Height = EditHeight
    End Sub

    Private Sub TxtPassword_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPassword.TextChanged

    End Sub

    ''' <summary>
    ''' Subclasses the generated SOAP proxy so that each outgoing request carries the bearer header;
    ''' the cast to HttpWebRequest needs an HTTP or HTTPS URL. token is Nothing until setToken is
    ''' called, which gives a header of "Bearer " alone.
    ''' </summary>
    Public Class MyService
        Inherits TestOrders.OrderSubmissionWebService.OrderSubmissionService
        Private token As String

        Public Sub setToken(ByVal token As String)
            Me.token = token
        End Sub

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim webRequest As HttpWebRequest = CType(MyBase.GetWebRequest(address), HttpWebRequest)
            webRequest.Headers.Add("Authorization", "Bearer " & token)

            Return webRequest
        End Function

    End Class

End Class
