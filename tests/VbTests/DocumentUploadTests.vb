''' <summary>003 TestDocumentUpload: provider accounts, document send and transcription send.</summary>
Public Class DocumentUploadTests

    ''' <summary>
    ''' Each test gets its own shown form with the hub URL and credentials typed in. The password
    ''' parameter lets one test send a wrong one.
    ''' </summary>
    Private Shared Function NewForm(Optional password As String = "lab-pass-1") As TestDocumentUpload.TestDocumentUpload
        Dim f As New TestDocumentUpload.TestDocumentUpload()
        f.Show()
        f.cboWebServiceURL.Text = Hub.Url
        f.txtUserName.Text = "labuser"
        f.txtPassword.Text = password
        Return f
    End Function

    ''' <summary>Gets the accounts, picks the first and chooses a file.</summary>
    Private Shared Function FormWithDocument() As TestDocumentUpload.TestDocumentUpload
        Dim f = NewForm()
        ' Fetches the account list first, since Send needs a selected account and a chosen file.
        Assert.Empty(Modals.Run(AddressOf f.btnGetProviderAccounts.PerformClick))
        f.lstProviderAccts.SelectedIndex = 0
        Dim file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".txt")
        IO.File.WriteAllText(file, "Visit note")
        ' Modals types the temp file's path into the open dialog's name box and accepts it.
        Assert.Empty(Modals.Run(AddressOf f.btnChooseFile.PerformClick, file))
        Return f
    End Function

    <Fact>
    Public Sub GetProviderAccountsFillsTheList()
        Dim f = NewForm()
        Assert.Empty(Modals.Run(AddressOf f.btnGetProviderAccounts.PerformClick))
        ' Each list item shows id, name and provider in angle brackets, in the order the hub
        ' returns the accounts.
        Assert.Equal({"Id=<NC1001> Name=<Northfield Clinic> Provider=<Northfield Clinic>",
                      "Id=<NC1002> Name=<Northfield Clinic Imaging> Provider=<Northfield Clinic Imaging>"},
                     f.lstProviderAccts.Items.Cast(Of String)())
        f.Close()
    End Sub

    <Fact>
    Public Sub ChooseFileBuildsDocumentAndSoapMessage()
        Dim f = FormWithDocument()
        Dim doc = f.txtBoxClinicalDocXml.Text
        Assert.Contains("<accountNumber>NC1001</accountNumber>", doc)
        Assert.Contains("<orgIdentifier>Northfield Clinic</orgIdentifier>", doc)
        ' The chosen file's UTF-8 bytes are embedded in the clinical document as base64.
        Assert.Contains("<fileContent>" & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Visit note")) & "</fileContent>", doc)
        ' The SOAP message carries the whole document as base64 with CRLF turned into CR. The test
        ' rebuilds that encoding from the shown document and looks for it inside binaryRequest.
        Dim encoded = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(doc.Replace(vbCrLf, vbCr)))
        Assert.Contains("<binaryRequest xsi:type=""xsd:base64Binary"">" & encoded & "</binaryRequest>", f.txtBoxDocSoapMsg.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub SendDocumentShowsTransaction()
        Dim f = FormWithDocument()
        Assert.Empty(Modals.Run(AddressOf f.btnSend.PerformClick))
        ' The transaction uid is 36 characters of hex and hyphens. The result lines are
        ' CRLF-separated and end with the request time.
        Assert.Matches("^Transaction UID: [0-9a-f-]{36}\r\nResponse Code: 0\r\nResponse Message: Document \d{6} for account NC1001 routed with file .*\.txt; document \d+ received by the hub\r\nStatus: success\r\nRequest Time: ", f.txtResults.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub SendTranscriptionShowsResponse()
        Dim f = NewForm()
        ' With the transcription tab selected, Send posts the transcription box instead of a
        ' document, and no account or file is needed.
        f.tabContent.SelectedTab = f.tabPageTranscription
        f.txtBoxTranscriptionMsg.Text = "<transcription>" & vbCrLf & "<text>A &amp; B</text>" & vbCrLf & "</transcription>"
        Assert.Empty(Modals.Run(AddressOf f.btnSend.PerformClick))
        ' The hub names the transcription's root element and counts its one child.
        Assert.Matches("^Response Code: OK\r\nTranscription \d+ received from labuser: <transcription> with 1 element\(s\)\r\n\r\nRequest Time: ", f.txtResults.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub SendWithoutAccountAsksForOne()
        Dim f = NewForm()
        ' With no account selected and no file chosen, Send shows only this prompt.
        Dim messages = Modals.Run(AddressOf f.btnSend.PerformClick)
        Assert.Equal("Must select a provider account and specify a file before sending.", Assert.Single(messages))
        f.Close()
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsError()
        Dim f = NewForm("wrong")
        Dim messages = Modals.Run(AddressOf f.btnGetProviderAccounts.PerformClick)
        ' A wrong password gives exactly one error box, and the account list stays empty.
        Assert.StartsWith("Error getting Provider Accounts list", Assert.Single(messages))
        Assert.Empty(f.lstProviderAccts.Items)
        f.Close()
    End Sub
End Class
