''' <summary>011 TestPatientDemographics: ADT messages sent in real time and in batch mode.</summary>
Public Class DemographicsTests

    ''' <summary>
    ''' The button selector lets one helper drive either send button. The helper shows, fills and
    ''' closes a new form, then returns the results text.
    ''' </summary>
    Private Shared Function Send(button As Func(Of TestPatientDemographics.frmTestPatientDemographics, Button), adt As String, Optional secret As String = "lab-secret-1") As String
        Dim f As New TestPatientDemographics.frmTestPatientDemographics()
        f.Show()
        f.cboWebServiceURL.Text = Hub.Url
        f.txtUserName.Text = "lab-client"
        f.txtPassword.Text = secret
        f.txtADTMessage.Text = adt
        Assert.Empty(Modals.Run(AddressOf button(f).PerformClick))
        Dim results = f.txtResults.Text
        f.Close()
        Return results
    End Function

    ''' <summary>
    ''' Builds one ADT message with CRLF-separated segments. For example, Adt("ADT^A04", "RT1")
    ''' gives an MSH with ADT^A04 and control id RT1, then a PID for DOE^JANE, then PV1. Passing ""
    ''' for pid drops the PID segment.
    ''' </summary>
    Private Shared Function Adt(type As String, id As String, Optional pid As String = vbCrLf & "PID|1||445566||DOE^JANE") As String
        Return "MSH|^~\&|LAB|RV2001|HUB|HUB|20240301120000||" & type & "|" & id & "|P|2.3" & pid & vbCrLf & "PV1|1|O" & vbCrLf
    End Function

    <Fact>
    Public Sub RealTimeSendShowsReply()
        ' The reply JSON is followed directly, with no line break, by the request time in
        ' milliseconds.
        Assert.Matches("^\{""status"":""success"",""messageControlId"":""RT1"",""responseMsg"":""ADT\^A04 message RT1 accepted for patient DOE\^JANE \(445566\); ADT message \d+ received from lab-client""\}Request Time: [\d.]+ ms\.$",
                       Send(Function(f) f.btnSendRealTime, Adt("ADT^A04", "RT1")))
    End Sub

    <Fact>
    Public Sub BatchSendAnswersForEachMessage()
        ' The three messages are joined into one batch. B2 carries type ORU^R01 and is refused, so
        ' the status is partial: 3 received, 2 accepted (B1, B3), and one error naming message 2.
        Assert.Matches("^\{""status"":""partial"",""messagesReceived"":3,""messagesAccepted"":2,""acceptedControlIds"":\[""B1"",""B3""\],""errors"":\[""message 2 \(B2\): MSH-9 message type is 'ORU\^R01', not ADT""\],""responseMsg"":""2 of 3 ADT message\(s\) accepted from lab-client""\}Request Time: ",
                       Send(Function(f) f.btnSendBatchMode, Adt("ADT^A04", "B1") & Adt("ORU^R01", "B2") & Adt("ADT^A08", "B3")))
    End Sub

    <Fact>
    Public Sub RealTimeRefusesMessageWithoutPid()
        ' With an empty pid argument, the message has no PID segment and the hub refuses it.
        Assert.StartsWith("{""status"":""failure"",""messageControlId"":""RT2"",""responseMsg"":""ADT message refused: segment PID is missing""}Request Time: ",
                          Send(Function(f) f.btnSendRealTime, Adt("ADT^A08", "RT2", "")))
    End Sub

    <Fact>
    Public Sub WrongClientSecretGetsNoToken()
        ' With a wrong secret, no bearer token is obtained, and the hub's reply says so.
        Assert.StartsWith("{""status"":""failure"",""responseMsg"":""No bearer token was sent""}Request Time: ",
                          Send(Function(f) f.btnSendRealTime, Adt("ADT^A04", "RT3"), "wrong"))
    End Sub

    <Fact>
    Public Sub UnreachableHubIsReportedOnEachSend()
        ' Binding port 0 lets the system pick a free port. Stopping the listener leaves a port
        ' nothing listens on, so each send fails to connect.
        Dim closed As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        closed.Start()
        Dim url = "http://127.0.0.1:" & CType(closed.LocalEndpoint, Net.IPEndPoint).Port & "/"
        closed.Stop()
        For Each name In {"RealTime", "Batch"}
            Dim f As New TestPatientDemographics.frmTestPatientDemographics()
            f.Show()
            f.cboWebServiceURL.Text = url
            f.txtADTMessage.Text = Adt("ADT^A04", "RT5")
            ' Both buttons are checked the same way. The loop name is part of the failed method
            ' name in the results text, for example submitRealTimeADTMessage.
            Dim button = If(name = "RealTime", f.btnSendRealTime, f.btnSendBatchMode)
            ' Assert.Single requires exactly one error box per send.
            Assert.StartsWith("Error Sending Order" & vbCrLf & "Details: ", Assert.Single(Modals.Run(AddressOf button.PerformClick)))
            Assert.StartsWith("Failed to properly call submit" & name & "ADTMessage WebService method." & vbCrLf & "Request Time: ", f.txtResults.Text)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub EmptyMessageIsNotTheLastOneSentAgain()
        ' Calls the client directly, without a form. After a good message, an empty one must get
        ' its own refusal rather than a repeat of the earlier message, and an empty batch must
        ' report that it holds no message.
        Dim client As New TestPatientDemographics.PatientDemographicClient("lab-client", "lab-secret-1", Hub.Url)
        Assert.Contains("accepted for patient DOE^JANE", client.sendRealTime(Adt("ADT^A04", "RT4")))
        Assert.Contains("ADT message refused: the message is empty", client.sendRealTime(""))
        Assert.Contains("""errors"":[""the batch holds no message""]", client.sendBatchMode(""))
    End Sub
End Class
