' The form edits an HL7 ADT message, loads it from or saves it to a file, and sends it to a web
' service in real-time or batch mode through PatientDemographicClient, then shows the reply and
' the elapsed time. The text box shows CRLF line breaks, while saved files and sent messages use
' bare CR, so each load, save and send path converts between the two. Both send handlers add a
' trailing slash to the URL in the combo box, ask for confirmation when it matches a production
' constant, and build the client from the user name, password and URL boxes. GetAccessToken
' separately posts client credentials to a token path under the same base URL and pulls
' access_token out of the JSON reply.
Option Explicit On
Imports RestSharp

Partial Public Class frmTestPatientDemographics

    ''' <summary>
    ''' Both production constants end in a slash, so they match only after the send handlers have
    ''' added a trailing slash to the entered URL.
    ''' </summary>
    Private Const PRODUCTION_URL As String = "https://hub-legacy.example/"
    Private Const PRODUCTION_URL_WELTEDOR As String = "https://hub.example/"
    ''' <summary>
    ''' These texts are compared exactly against WebException.Message to pick a friendlier message;
    ''' any other wording falls through to Case Else.
    ''' </summary>
    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToFile.Click
        'Code adapted from http://support.microsoft.com/kb/306022
        Try
            ' The filter string holds description/pattern pairs, and FilterIndex is 1-based, so 1
            ' selects the HL7 entry.
            SaveFileDialog1.Filter = "HL7 files (*.hl7)|*.hl7|All files (*.*)|*.*"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            If SaveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim myStream As System.IO.Stream
                myStream = SaveFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then
                    ' Code to write the stream goes here.
                    Dim myStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(myStream)
                    ' The box displays CRLF, but the file gets CR-terminated segments: "MSH|..."
                    ' CRLF "PID|..." is written as "MSH|..." CR "PID|...".
                    Dim sADT As String = Replace(txtADTMessage.Text, vbCrLf, vbCr)
                    Try
                        myStreamWriter.Write(sADT)
                    Finally
                        myStreamWriter.Close()
                        myStream.Close()
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Write failures inside the inner Try also land here, so every error shows this one
            ' message.
            MsgBox("Error opening Save File dialog", MsgBoxStyle.OkOnly, "Patient Demographic Client")
        End Try

    End Sub
    Private Sub btnLoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFromFile.Click
        'Code adapted from http://support.microsoft.com/kb/306022
        Try
            OpenFileDialog1.Filter = "HL7 files (*.hl7)|*.hl7|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim myStream As System.IO.Stream
                myStream = OpenFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then
                    Dim myStreamReader As System.IO.StreamReader = New System.IO.StreamReader(myStream)
                    txtADTMessage.Text = myStreamReader.ReadToEnd()
                    myStreamReader.Close()
                    myStream.Close()
                    ' The two passes turn CR or CRLF endings into CRLF without doubling them: "A"
                    ' CRLF "B" CR "C" becomes "A" CR "B" CR "C", then "A" CRLF "B" CRLF "C". A
                    ' bare LF is left unchanged.
                    txtADTMessage.Text = Replace(txtADTMessage.Text, vbCrLf, vbCr)
                    txtADTMessage.Text = Replace(txtADTMessage.Text, vbCr, vbCrLf)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error opening Open File dialog", MsgBoxStyle.OkOnly, "Patient Demographic Client")
        End Try

    End Sub

    Private Sub frmTestPatientDemographics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex to 0 on an empty list would throw, so the first URL is preselected
        ' only when items exist.
        If cboWebServiceURL.Items.Count > 0 Then
            cboWebServiceURL.SelectedIndex = 0
        End If

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub
    Private Sub frmTestPatientDemographics_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The message and results boxes share this height. The Double produced by "/" is rounded
        ' to Integer on assignment using banker's rounding, so an inner value of 301 gives 150.5,
        ' which becomes 150.
        Dim iHeight As Integer = (((btnClose.Top - lblResults.Height - btnSendRealTime.Height) - lblHL7Message.Top - lblHL7Message.Width) + 40) / 2

        txtADTMessage.Height = iHeight
        ' The controls below the message box are restacked with 10-pixel gaps, and the results box
        ' takes the same height.
        btnSendRealTime.Top = (txtADTMessage.Top + iHeight) + 10
        btnSendBatchMode.Top = btnSendRealTime.Top
        lblResults.Top = (btnSendRealTime.Top + btnSendRealTime.Height) + 10
        txtResults.Top = lblResults.Top + lblResults.Height
        txtResults.Height = iHeight

    End Sub
    ''' <summary>
    ''' The token path is relative to the selected base URL, so it relies on that URL ending in a
    ''' slash.
    ''' </summary>
    Private Function GetAccessToken() As String
        Dim restClient As IRestClient = New RestClient(cboWebServiceURL.Text)
        Dim restRequest As IRestRequest = New RestRequest("hub-authorization-server/oauth2/token", DataFormat.None)

        restRequest.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        ' The "r" format gives an RFC 1123 date string, which is meant for UTC, hence the
        ' conversion first.
        restRequest.AddHeader("Date", Now.ToUniversalTime().ToString("r"))
        ' A parameter with an empty name and type RequestBody sends the string as the raw
        ' form-encoded body. The user name and password are inserted exactly as typed.
        restRequest.AddParameter("", "grant_type=client_credentials&client_id=" & txtUserName.Text & "&client_secret=" & txtPassword.Text, ParameterType.RequestBody)

        Dim response As IRestResponse = restClient.Post(restRequest)
        Dim reader As Newtonsoft.Json.JsonTextReader = New Newtonsoft.Json.JsonTextReader(New IO.StringReader(response.Content))
        Dim propertyName As String = ""
        Dim propertyValue As String = ""
        ' The loop remembers the most recent property name and captures any string value that
        ' follows "access_token" at any nesting depth. The last such value wins, and "" is
        ' returned when none is found.
        Do While reader.Read()
            Select Case reader.TokenType
                Case Newtonsoft.Json.JsonToken.PropertyName
                    propertyName = reader.Value.ToString()
                Case Newtonsoft.Json.JsonToken.String
                    If propertyName = "access_token" Then
                        propertyValue = reader.Value.ToString()
                    End If
            End Select
        Loop
        Return propertyValue

    End Function
    Private Sub btnSendRealTime_Click(sender As Object, e As EventArgs) Handles btnSendRealTime.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' A base URL without a trailing slash gains one, so the production check and relative
            ' paths line up. Empty text makes Substring throw, and the general handler reports
            ' that as a send error.
            If cboWebServiceURL.Text.Substring(cboWebServiceURL.Text.Length - 1, 1) <> "/" Then
                cboWebServiceURL.Text = cboWebServiceURL.Text & "/"
            End If
            If cboWebServiceURL.Text = PRODUCTION_URL Or cboWebServiceURL.Text = PRODUCTION_URL_WELTEDOR Then
                If MsgBox("You are going to be accessing the production system.  Are you sure you want to do this?", MsgBoxStyle.YesNo, "Test Orders") = vbNo Then
                    ' Exit Sub skips the cursor reset at the end of the method, so the cursor is
                    ' restored here before leaving.
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            ' Ticks are 100 ns units, and TicksPerMillisecond is 10,000. Floating division keeps
            ' fractions, so 12,345 elapsed ticks show as 1.2345 ms. The time covers building the
            ' client as well as the call.
            Dim startTime As Long = Now.Ticks
            Dim client As PatientDemographicClient = New PatientDemographicClient(txtUserName.Text, txtPassword.Text, cboWebServiceURL.Text)
            ' The reply replaces the results text, and the timing line is appended directly after
            ' it with no separator.
            txtResults.Text = client.sendRealTime(buildADTMessage(txtADTMessage.Text))
            Dim endTime As Long = Now.Ticks
            txtResults.Text &= "Request Time: " & ((endTime - startTime) / TimeSpan.TicksPerMillisecond).ToString & " ms."

        Catch ex As Net.WebException
            ' The exact message text selects the hint shown; the raw message is always included
            ' after "Details:".
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.hub.example/" & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")

                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")

                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")

                Case Else
                    MsgBox("Error Sending Order" & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")
            End Select

        Catch ex As Exception
            ' This catches every other failure, including an empty URL box and errors raised
            ' inside PatientDemographicClient.
            MsgBox("Error Sending Order" & vbCrLf &
                   "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")
        End Try

        ' Every exception is caught above, so this reset runs after both success and handled
        ' errors.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' This follows the real-time handler step for step except for calling sendBatchMode, so
    ''' changes to validation or error handling belong in both.
    ''' </summary>
    Private Sub btnSendBatchMode_Click(sender As Object, e As EventArgs) Handles btnSendBatchMode.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If cboWebServiceURL.Text.Substring(cboWebServiceURL.Text.Length - 1, 1) <> "/" Then
                cboWebServiceURL.Text = cboWebServiceURL.Text & "/"
            End If
            If cboWebServiceURL.Text = PRODUCTION_URL Or cboWebServiceURL.Text = PRODUCTION_URL_WELTEDOR Then
                If MsgBox("You are going to be accessing the production system.  Are you sure you want to do this?", MsgBoxStyle.YesNo, "Test Orders") = vbNo Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            Dim startTime As Long = Now.Ticks
            Dim client As PatientDemographicClient = New PatientDemographicClient(txtUserName.Text, txtPassword.Text, cboWebServiceURL.Text)
            txtResults.Text = client.sendBatchMode(buildADTMessage(txtADTMessage.Text))
            Dim endTime As Long = Now.Ticks
            txtResults.Text &= "Request Time: " & ((endTime - startTime) / TimeSpan.TicksPerMillisecond).ToString & " ms."

        Catch ex As Net.WebException
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The URL is incorrect.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.hub.example/" & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")

                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")

                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")

                Case Else
                    MsgBox("Error Sending Order" & vbCrLf &
                           "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")
            End Select

        Catch ex As Exception
            MsgBox("Error Sending Order" & vbCrLf &
                   "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographic Client")
        End Try

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' This applies the same CRLF-to-CR conversion as saving, turning display line breaks into HL7
    ''' segment terminators before sending.
    ''' </summary>
    Private Function buildADTMessage(ByVal ADTMessage As String) As String

        buildADTMessage = ADTMessage.Replace(vbCrLf, vbCr)

    End Function

    Private Sub TxtUserName_TextChanged(sender As Object, e As EventArgs) Handles txtUserName.TextChanged

    End Sub

End Class
