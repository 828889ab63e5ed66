' Sends an HL7 radiology result, typed or loaded from a file, to a SOAP result service under a
' chosen base URL, then shows the returned status, message control ID, message and elapsed time.
' The send handler adds a missing trailing slash, asks for confirmation before using the
' production address, turns CRLF line ends into bare CR before encoding, and maps known
' WebException texts to hints. The load and save handlers convert between CR-separated segments in
' files and CRLF lines in the text box. Option Compare Text makes every string comparison here
' case-insensitive, including the URL check and the Select Case on exception messages.
Option Compare Text
Imports System.Text
Public Class TestRadiologyResults

    ''' <summary>
    ''' Compared with the combo text only after the trailing slash is added, so it must keep its own
    ''' trailing slash to match.
    ''' </summary>
    Private Const PRODUCTION_URL As String = "https://hubservices.example/"
    ''' <summary>
    ''' These texts are matched against WebException.Message in btnSend_Click; a message with any
    ''' other wording goes to the generic case.
    ''' </summary>
    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Me.Cursor = Cursors.WaitCursor

        ' An empty URL box makes Substring get a start index of -1 and throw, which the generic
        ' handler reports as an error sending the result.
        Try

            'Check to see if the user ended the URL with the / - add it if not
            If cboWebserviceURL.Text.Substring(cboWebserviceURL.Text.Length - 1, 1) <> "/" Then
                cboWebserviceURL.Text = cboWebserviceURL.Text & "/"
            End If

            'If logged into the production gateway, warn the user that there could be consequences
            If cboWebserviceURL.Text = PRODUCTION_URL Then
                If MsgBox("You are going to be accessing the production system.  Are you sure you want to do this?", MsgBoxStyle.YesNo, "Test Radiology") = MsgBoxResult.No Then
                    ' Restored here because Exit Sub skips the reset at the end of the method.
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            'Start the timer for the call
            Dim lngStart As Long = Now.Ticks

            'Set up the service client
            Dim wsRadiology As New RadiologyResultSubmitService.RadiologyResultService

            'Set authorization
            wsRadiology.Credentials = New System.Net.NetworkCredential(txtBoxUsername.Text, txtBoxPassword.Text)
            wsRadiology.Url = cboWebserviceURL.Text & "radiology/result/service"

            'Set up the result to send
            Dim result As New RadiologyResultSubmitService.RadiologyResult
            ' HL7 segments end in CR, while the text box shows CRLF, so each CRLF becomes CR
            ' before the text is encoded with the system default encoding.
            result.hl7RadiologyResult = System.Text.Encoding.Default.GetBytes(Replace(txtHL7.Text, vbCrLf, vbCr))

            'Send the result
            Dim response As RadiologyResultSubmitService.RadiologyResultResponse = wsRadiology.submitRadiologyResult(result)

            'Display the results on the form
            txtResults.Text = "Status: <" & response.status & ">" & vbCrLf
            ' Angle brackets make empty or blank values visible.
            txtResults.Text &= "Message Control ID: <" & response.messageControlId & ">" & vbCrLf
            txtResults.Text &= "Response Message: <" & response.responseMsg & ">" & vbCrLf

            'Log the times
            Dim lngEnd As Long = Now.Ticks
            ' A tick is 100 ns, so a difference of 2,500,000 ticks shows as 250 ms. The / operator
            ' gives a Double, so fractions can appear, and the time includes client setup.
            txtResults.Text &= "Request Time: " & ((lngEnd - lngStart) / TimeSpan.TicksPerMillisecond).ToString & " ms."

        Catch wex As Net.WebException

            'Check to see how to resolve the problem.
            Select Case wex.Message

                ' Select Case compares strings under Option Compare Text, so case is ignored.
                Case EXCEPTION_FORBIDDEN
                    'The webservice name was wrong
                    MsgBox("The URL is incorrect.  Only the base of the URL should be entered.  For example, in the certification environment, enter http://cert.hub.example/" & _
                           vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Radiology Client")

                Case EXCEPTION_REMOTE_NAME
                    'The webservices are down
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & _
                           vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Radiology Client")


                Case EXCEPTION_UNABLE_CONNECT
                    'Can't connect to the server.
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & _
                           vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Radiology Client")

                Case Else
                    'Generic message
                    MsgBox("Error Sending Result" & vbCrLf & "Details: " & wex.Message, MsgBoxStyle.OkOnly, "Radiology Client")

            End Select


        Catch ex As Exception
            ' Reached by non-web failures, such as SOAP faults or the empty-URL Substring error.
            MsgBox("Error Sending Result" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Radiology Client")
        End Try

        ' Runs after normal flow and after either handler; only the declined-production path
        ' leaves earlier.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The file receives the text box contents with CRLF collapsed to CR, written through a
    ''' StreamWriter with its default UTF-8 encoding.
    ''' </summary>
    Private Sub btnSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveHL7.Click

        Try
            SaveFileDialog1.Filter = "HL7 files (*.hl7)|*.hl7|All files (*.*)|*.*"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True

            If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim myStream As IO.Stream
                myStream = SaveFileDialog1.OpenFile()
                If Not myStream Is Nothing Then
                    Dim stmWriter As New IO.StreamWriter(myStream)
                    Dim strOutput As String = Replace(txtHL7.Text, vbCrLf, vbCr)
                    Try
                        stmWriter.Write(strOutput)
                    Finally
                        ' Closing the writer flushes its buffer. Finally makes this happen even
                        ' when Write throws, and that failure is then reported by the outer
                        ' handler.
                        stmWriter.Close()
                        myStream.Close()
                    End Try
                End If
            End If

        Catch ex As Exception
            MsgBox("Error opening Save File dialog", MsgBoxStyle.OkOnly, "Radiology Client")
        End Try

    End Sub

    Private Sub btnLoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadHL7.Click

        Try
            OpenFileDialog1.Filter = "HL7 files (*.hl7)|*.hl7|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim myStream As IO.Stream
                myStream = OpenFileDialog1.OpenFile()
                If Not myStream Is Nothing Then
                    Dim stmReader As New IO.StreamReader(myStream)
                    ' The file may use CRLF, LF or CR line ends.
                    txtHL7.Text = stmReader.ReadToEnd()
                    stmReader.Close()
                    ' The two replacements below first reduce every line end to CR, with CRLF
                    ' replaced before LF so it doesn't become two CRs. They then expand each CR to
                    ' CRLF, so "MSH..\nPID.." shows as two lines.
                    myStream.Close()

                    'Replace all the line breaks with carriage returns
                    txtHL7.Text = Replace(Replace(txtHL7.Text, vbCrLf, vbCr), vbLf, vbCr)

                    'Replace carriage returns with vbCrLf for the text box.
                    txtHL7.Text = Replace(txtHL7.Text, vbCr, vbCrLf)

                End If
            End If


        Catch ex As Exception
            MsgBox("Error opening Open File dialog", MsgBoxStyle.OkOnly, "Radiology Client")
        End Try

    End Sub

    ''' <summary>
    ''' Selecting an item puts the first listed URL into the combo text.
    ''' </summary>
    Private Sub frmTestRadiology_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Set the URL combo box to select the first item, if one exists
        If cboWebserviceURL.Items.Count > 0 Then cboWebserviceURL.SelectedIndex = 0
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmTestRadiology_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        'This resize calculation uses the button positions to figure out
        'the relative sizes of the two text boxes, and then resizes them
        'for the new size.
        Dim intBoxHeight As Integer = CInt((btnClose.Top - lblResults.Height - btnSend.Height - lblHL7Msg.Top - lblHL7Msg.Width + 40) / 2)
        txtHL7.Height = intBoxHeight
        ' Send button, results label and results box are stacked below the HL7 box, with 10-pixel
        ' gaps.
        btnSend.Top = txtHL7.Top + intBoxHeight + 10
        lblResults.Top = btnSend.Top + btnSend.Height + 10
        txtResults.Top = lblResults.Top + lblResults.Height
        txtResults.Height = intBoxHeight

    End Sub

    Private Function buildRadiologyMessage(ByVal RadiologyMessage As String) As String

        Dim dateStart As DateTime
        dateStart = DateTime.Now
        ' The argument is used as the format string: {0} is the current time, {1} its ticks, and
        ' {2} is Nothing, which formats as empty. A placeholder above {2}, or an unescaped brace
        ' in the message, throws FormatException.
        Return String.Format(RadiologyMessage, dateStart, dateStart.Ticks, Nothing)

    End Function


End Class
