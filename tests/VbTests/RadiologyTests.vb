''' <summary>012 TestRadiologyResults: Send Radiology Result through the hub stand-in.</summary>
Public Class RadiologyTests
    ''' <summary>
    ''' The base message has MSH, PID and OBR segments but no OBX. Tests append an OBX when they
    ''' want an accepted result. RAD1001 and ORD5 reappear in the expected response text.
    ''' </summary>
    Private Const Oru As String = "MSH|^~\&|RADAPP|NORTHFIELD||HUB|202612151200||ORU^R01|RAD1001|P|2.3" & vbCrLf &
        "PID|||555001||DOE^JANE||19700101|F" & vbCrLf & "OBR||ORD5|ORD5|71020^CHEST 2 VIEWS^RAD" & vbCrLf

    ''' <summary>Fills the form as a user does, clicks Send; returns the message boxes it showed.</summary>
    Private Shared Function Send(f As TestRadiologyResults.TestRadiologyResults, password As String, hl7 As String) As List(Of String)
        f.Show()
        f.txtBoxUsername.Text = "labuser"
        f.txtBoxPassword.Text = password
        f.cboWebserviceURL.Text = Hub.Url
        f.txtHL7.Text = hl7
        ' The click runs inside Modals.Run, so message boxes raised by the send are collected
        ' instead of blocking the test.
        Return Modals.Run(AddressOf f.btnSend.PerformClick)
    End Function

    <Fact>
    Public Sub SendsAcceptedResult()
        Dim f As New TestRadiologyResults.TestRadiologyResults()
        Assert.Empty(Send(f, "lab-pass-1", Oru & "OBX|1|FT|RAD||No acute findings.||||||F" & vbCrLf))
        Assert.Contains("Status: <success>" & vbCrLf & "Message Control ID: <RAD1001>" & vbCrLf &
                        "Response Message: <Radiology result RAD1001 accepted for order ORD5: 1 OBX segment(s);", f.txtResults.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ResultWithoutObxIsRefused()
        Dim f As New TestRadiologyResults.TestRadiologyResults()
        ' A refusal for a missing OBX raises no message box. It shows up only as a failure status
        ' in the results box.
        Assert.Empty(Send(f, "lab-pass-1", Oru))
        Assert.Contains("Status: <failure>" & vbCrLf & "Message Control ID: <RAD1001>" & vbCrLf &
                        "Response Message: <Radiology result RAD1001 refused: 1 validation error(s)>", f.txtResults.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsError()
        Dim f As New TestRadiologyResults.TestRadiologyResults()
        Dim messages = Send(f, "wrong", Oru)
        ' A rejected password gives exactly one message box and leaves the results box empty,
        ' unlike the refusal above.
        Assert.StartsWith("Error Sending Result" & vbCrLf & "Details: ", Assert.Single(messages))
        Assert.Equal("", f.txtResults.Text)
        f.Close()
    End Sub
End Class
