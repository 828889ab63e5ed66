''' <summary>TestAbnReq's start as a user runs it: mono TestAbnReq.exe, in a folder of its own, no input.</summary>
Public Class AbnReqTests
    ''' <summary>
    ''' Segments end in LF alone, and TestAbnReq turns each LF into CR before sending. MSH-10 holds
    ''' ABN1, the control id that the assertions expect the hub to echo back.
    ''' </summary>
    Private Const ORDER As String = "MSH|^~\&|LABCLIENT|NC1001|HUBLAB|LAB01|20240101120000||ORM^O01|ABN1|P|2.3" & vbLf &
        "PID|1||P12345||DOE^JANE||19700101|F" & vbLf & "ORC|NW|ORD001" & vbLf & "OBR|1|ORD001||85025^CBC WITH DIFF^L" & vbLf

    ''' <summary>Writes the order file to a new folder, runs the start there; returns the folder and what it printed.</summary>
    Private Shared Function Run(order As String, ByRef folder As String) As String
        ' Each run gets a fresh random folder, so ABN.pdf and REQ.pdf from an earlier run can't
        ' satisfy a check. It also lets the refused-order test expect order.hl7 alone.
        folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "order.hl7"), order)
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestAbnReq.exe")
        ' A Nothing order passes no arguments at all, so the program prints its usage line and
        ' stops.
        Dim args = If(order Is Nothing, "", " " & Hub.Url & " labuser lab-pass-1 order.hl7")
        Dim info As New ProcessStartInfo("mono", """" & exe & """" & args) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = folder}
        Using p = Process.Start(info)
            ' Standard input is closed at once, so the program sees end of input instead of
            ' waiting on the test host.
            p.StandardInput.Close()
            ' All output is read before WaitForExit, so a full output pipe can't leave both
            ' processes waiting on each other.
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub SubmitsOrderAndWritesAbnAndReq()
        Dim folder As String = Nothing
        Dim output = Run(ORDER, folder)
        ' The transaction uid must be 32 lowercase hex digits. The lines may end in LF or CRLF.
        Assert.Matches("Status: <success>.\r?\nMessage Control Id: <ABN1>.\r?\nOrder Transaction Uid: <[0-9a-f]{32}>.", output)
        For Each type In {"ABN", "REQ"}
            Assert.Contains("Document " & type & ": <success> <" & type & " for order ABN1, patient DOE, JANE>.", output)
            ' The program names each file after the reply's documentType and writes it into the
            ' working folder that Run set.
            Dim pdf = File.ReadAllText(Path.Combine(folder, type & ".pdf"))
            Assert.StartsWith("%PDF-1.4", pdf)
            Assert.Contains("(Patient: DOE, JANE   ID: P12345   Born: 19700101   Sex: F)", pdf)
            Assert.Contains("(  ORD001  85025 CBC WITH DIFF)", pdf)
        Next
    End Sub

    <Fact>
    Public Sub RefusedOrderPrintsWhyAndWritesNoDocuments()
        Dim folder As String = Nothing
        ' Dropping ORC makes validation fail. The new control id ABN2 leaves the hub with no order
        ' to build documents for, so no PDF is written.
        Dim output = Run(ORDER.Replace("ORC|NW|ORD001" & vbLf, "").Replace("ABN1", "ABN2"), folder)
        Assert.Contains("Status: <failure>.", output)
        Assert.Contains("Validation Error: <segment ORC is missing>.", output)
        Assert.Contains("Document ABN: <failure> <no order with control id 'ABN2'>.", output)
        ' The only file left in the folder is the order that Run wrote.
        Assert.Equal({"order.hl7"}, Directory.GetFiles(folder).Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Public Sub MissingArgumentsPrintUsage()
        Assert.StartsWith("Usage: TestAbnReq <hub base URL> <user> <password> <HL7 order file>", Run(Nothing, Nothing))
    End Sub
End Class
