' Drives a small Windows Forms client for a compendium web service: the user picks a base URL,
' enters credentials, and each action button issues one authenticated GET through
' submitToEndpoint, which returns the response or Nothing after showing a message box. The Request
' button deserializes the JSON body into link objects and fills four lists. Selecting a list entry
' copies its retrieve and acknowledge paths into text boxes and remembers its file name. Retrieve
' and Ack then append those paths to the base URL, so a request must be made and an entry selected
' before they can do anything useful.
Option Compare Text

Imports Newtonsoft.Json

''' <summary>
''' Test form for the compendium service. Each button but Close sends one GET to the chosen base URL plus a
''' path.
''' </summary>
Public Class TestCompendiums

    ''' <summary>
    ''' Used as the default name offered by the save dialog in btnRetrieve_Click; it keeps its last
    ''' value until another list entry is selected.
    ''' </summary>
    Private currentRetrieveFileName As String = "" 'holds the file name of the entry last selected in the lists of files to retrieve

    Private Const PRODUCTION_URL As String = "https://hubservices.privalix.com"
    Private Const CERT_URL As String = "https://cert.hub.sydenia.com"

    Private Const REQUEST_URI As String = "/rest/compendiums/v1/requestCompendiums"
    Private Const VERIFY_URI As String = "/rest/compendiums/v1/verifyCompendiumsAccess"

    ''' <summary>
    ''' These texts are matched against WebException.Message in submitToEndpoint; Option Compare
    ''' Text makes that Select Case comparison case-insensitive.
    ''' </summary>
    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."


    Private Sub TestCompendiums_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Test Compendiums Service Client"

        ' The certification URL is added first, so selecting index 0 makes it the default base
        ' URL.
        cboWebServiceURL.Items.Add(CERT_URL)
        cboWebServiceURL.Items.Add(PRODUCTION_URL)

        If cboWebServiceURL.Items.Count > 0 Then
            cboWebServiceURL.SelectedIndex = 0
        End If


    End Sub

    Private Sub btnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click

        ' Verify returns no file links, so stale links, paths and list entries from an earlier
        ' request are cleared first.
        txtRetrievURI.Clear()
        txtAckURI.Clear()
        txtResponse.Clear()
        lstFullFiles.Items.Clear()
        lstDeltaFiles.Items.Clear()
        lstPDeltaFiles.Items.Clear()
        lstPFullFiles.Items.Clear()

        Dim wResp As System.Net.HttpWebResponse = submitToEndpoint(Me.cboWebServiceURL.Text & VERIFY_URI)

        If Not wResp Is Nothing Then

            'get the result of the request
            Dim respText As String
            ' The Finally closes the response even if reading the body throws; the exception then
            ' leaves this handler.
            Try
                Dim sr As New System.IO.StreamReader(wResp.GetResponseStream)
                respText = sr.ReadToEnd
            Finally
                wResp.Close()
            End Try

            txtResponse.Text = respText

        End If


    End Sub

    Private Sub btnRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequest.Click

        txtRetrievURI.Clear()
        txtAckURI.Clear()
        txtResponse.Clear()

        ' The full URL is simply the combo box text followed by the path, so a trailing slash on a
        ' typed base URL gives a double slash.
        Dim wResp As System.Net.HttpWebResponse = submitToEndpoint(Me.cboWebServiceURL.Text & REQUEST_URI)

        If Not wResp Is Nothing Then

            'get the result of the request
            Dim respText As String
            Try
                Dim sr As New System.IO.StreamReader(wResp.GetResponseStream)
                respText = sr.ReadToEnd
            Finally
                wResp.Close()
            End Try

            ' The raw body is shown first; if deserialization fails it is replaced by the
            ' exception message and resp stays Nothing.
            txtResponse.Text = respText

            Dim resp As TestCompendiumsLinksResponse = Nothing

            Try

                'deserialize the response
                resp = JsonConvert.DeserializeObject(Of TestCompendiumsLinksResponse)(respText)

            Catch ex As Exception
                txtResponse.Text = ex.Message
            End Try


            ' The lists are emptied even when deserialization failed, so a bad response leaves
            ' them empty instead of showing old links.
            lstFullFiles.Items.Clear()
            lstDeltaFiles.Items.Clear()
            lstPDeltaFiles.Items.Clear()
            lstPFullFiles.Items.Clear()

            If Not resp Is Nothing Then

                'load the newly assigned files into the appropriate lists
                Dim arrLinks As TestCompendiumsLinks()
                ' One array variable is reused for the four link groups; a Nothing or empty group
                ' simply leaves its list empty.
                arrLinks = resp.fullFileLinks
                Dim i As Integer
                If Not arrLinks Is Nothing AndAlso arrLinks.Length > 0 Then
                    For i = 0 To arrLinks.Length - 1
                        lstFullFiles.Items.Add(arrLinks(i))
                    Next
                End If
                arrLinks = resp.deltaFileLinks
                If Not arrLinks Is Nothing AndAlso arrLinks.Length > 0 Then
                    For i = 0 To arrLinks.Length - 1
                        lstDeltaFiles.Items.Add(arrLinks(i))
                    Next
                End If
                arrLinks = resp.previouslyNotifiedDeltasLinks
                If Not arrLinks Is Nothing AndAlso arrLinks.Length > 0 Then
                    For i = 0 To arrLinks.Length - 1
                        lstPDeltaFiles.Items.Add(arrLinks(i))
                    Next
                End If
                arrLinks = resp.previouslyNotifiedFullFileLinks
                If Not arrLinks Is Nothing AndAlso arrLinks.Length > 0 Then
                    For i = 0 To arrLinks.Length - 1
                        lstPFullFiles.Items.Add(arrLinks(i))
                    Next
                End If

            End If

        End If

    End Sub

    Private Sub btnRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetrieve.Click

        ' The path comes from the last selected list entry; if none was selected the text box is
        ' empty and the base URL itself is requested.
        Dim wResp As System.Net.HttpWebResponse = submitToEndpoint(Me.cboWebServiceURL.Text & txtRetrievURI.Text)

        'copy it to a stream
        If Not wResp Is Nothing Then

            ' The response is fetched before the dialog opens, so the connection stays open while
            ' the user picks a file.
            SaveFileDialog1.FileName = Me.currentRetrieveFileName
            Dim res As DialogResult = SaveFileDialog1.ShowDialog(Me)

            If res = Windows.Forms.DialogResult.OK Then

                Dim msOut As System.IO.Stream = Nothing

                Try
                    msOut = SaveFileDialog1.OpenFile

                    ' copyStream closes msOut itself; the Finally still closes both streams when
                    ' an IOException interrupts the copy, while other exceptions propagate after
                    ' it runs.
                    copyStream(wResp, msOut)

                Catch ex As System.IO.IOException
                    txtResponse.Text = ex.Message
                Finally
                    If msOut IsNot Nothing Then
                        msOut.Close()
                    End If
                    wResp.Close()
                End Try

            Else
                ' Cancelling the dialog still has to close the response, or the connection would
                ' stay held.
                wResp.Close()
            End If

        End If

    End Sub


    Private Sub btnAck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAck.Click

        txtResponse.Clear()

        ' Sends the acknowledge path of the selected entry and shows whatever body the server
        ' returns.
        Dim wResp As System.Net.HttpWebResponse = submitToEndpoint(Me.cboWebServiceURL.Text & txtAckURI.Text)

        If Not wResp Is Nothing Then

            Dim respText As String
            Try
                Dim sr As New System.IO.StreamReader(wResp.GetResponseStream)
                respText = sr.ReadToEnd
            Finally
                wResp.Close()
            End Try
            txtResponse.Text = respText

        End If

    End Sub

    Private Sub lstFullFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFullFiles.SelectedIndexChanged
        ' The selected item is the link object itself, added in btnRequest_Click, so its paths and
        ' file name can be read back directly.
        Dim link As TestCompendiumsLinks = lstFullFiles.SelectedItem()
        ' SelectedItem is Nothing when no entry is selected, in which case the text boxes and file
        ' name are left as they were.
        If link Is Nothing Then Exit Sub
        txtRetrievURI.Clear()
        txtRetrievURI.Text = link.retrieveURI
        txtAckURI.Clear()
        txtAckURI.Text = link.ackURI
        Me.currentRetrieveFileName = link.fileName

    End Sub

    Private Sub lstDeltaFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDeltaFiles.SelectedIndexChanged
        Dim link As TestCompendiumsLinks = lstDeltaFiles.SelectedItem()
        If link Is Nothing Then Exit Sub
        txtRetrievURI.Clear()
        txtRetrievURI.Text = link.retrieveURI
        txtAckURI.Clear()
        txtAckURI.Text = link.ackURI
        Me.currentRetrieveFileName = link.fileName

    End Sub

    Private Sub lstPDeltaFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPDeltaFiles.SelectedIndexChanged
        Dim link As TestCompendiumsLinks = lstPDeltaFiles.SelectedItem()
        If link Is Nothing Then Exit Sub
        txtRetrievURI.Clear()
        txtRetrievURI.Text = link.retrieveURI
        txtAckURI.Clear()
        txtAckURI.Text = link.ackURI
        Me.currentRetrieveFileName = link.fileName

    End Sub

    Private Sub lstPFullFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPFullFiles.SelectedIndexChanged
        Dim link As TestCompendiumsLinks = lstPFullFiles.SelectedItem()
        If link Is Nothing Then Exit Sub
        txtRetrievURI.Clear()
        txtRetrievURI.Text = link.retrieveURI
        txtAckURI.Clear()
        txtAckURI.Text = link.ackURI
        Me.currentRetrieveFileName = link.fileName

    End Sub

    ''' <summary>
    ''' Every button funnels its request through here; on any failure the user sees a message box
    ''' and Nothing is returned, which is why each caller checks for Nothing.
    ''' </summary>
    Private Function submitToEndpoint(url As String) As System.Net.HttpWebResponse

        Dim wr As System.Net.WebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Try
            wr = System.Net.WebRequest.Create(url)
            ' The user and password boxes are read on every call, so changed credentials apply to
            ' the next request without restarting.
            wr.Credentials = New System.Net.NetworkCredential(txtUser.Text, txtPassword.Text)
            wr.Method = "GET"
            ' GetResponse raises WebException for error statuses such as 403, so only successful
            ' responses reach the callers; a non-HTTP response fails the cast and lands in the
            ' general handler.
            response = CType(wr.GetResponse(), System.Net.HttpWebResponse)
        Catch wex As System.Net.WebException
            Dim msg As String = wex.Message

            ' Known message texts get a specific hint; any other WebException falls to the generic
            ' message.
            Select Case msg
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The Web Host URL or the Web Service Endpoint is incorrect. For example, in the certification environment, enter http://cert.hub.sydenia.com/" & vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Test Compendiums Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Test Compendiums Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Test Compendiums Client")
                Case Else
                    MsgBox("Error Sending Test Compendiums Request" & vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Test Compendiums Client")
            End Select

        Catch ex As Exception
            MsgBox("Error Sending Test Compendiums Request" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Test Compendiums Client")
        End Try

        Return response

    End Function


    Private Sub copyStream(ByVal response As System.Net.HttpWebResponse, ByVal output As System.IO.Stream)

        ' VB array bounds are inclusive, so this buffer holds 1025 bytes.
        Dim buffer() As Byte = New [Byte](1024) {}
        Dim bytesRead As Integer = 0
        Using rs As System.IO.Stream = response.GetResponseStream
            Do
                ' Read may return fewer bytes than requested. For a 2500-byte body it might return
                ' 1025, 1025, 450 and finally 0; the loop writes each count, including a harmless
                ' zero-length write, then stops on 0.
                bytesRead = rs.Read(buffer, 0, buffer.Length)
                output.Write(buffer, 0, bytesRead)
            Loop While (bytesRead <> 0)
            rs.Close()
            ' The output stream is closed here as well as by the caller's Finally.
            output.Close()
        End Using
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


End Class
