''' <summary>005 TestCompendiums: verify, request, retrieve and acknowledge compendium files.</summary>
Public Class CompendiumsTests

    ''' <summary>
    ''' Each test gets its own shown form, filled in as a user would type it. The password parameter
    ''' lets one test send a wrong one.
    ''' </summary>
    Private Shared Function NewForm(Optional password As String = "lab-pass-1") As TestCompendiums.TestCompendiums
        Dim f As New TestCompendiums.TestCompendiums()
        f.Show()
        f.cboWebServiceURL.Text = Hub.Url
        f.txtUser.Text = "labuser"
        f.txtPassword.Text = password
        Return f
    End Function

    ''' <summary>Clicks Request; returns the file names in each list (new full, new delta, previous full, previous delta).</summary>
    Private Shared Function Request(f As TestCompendiums.TestCompendiums) As String()()
        ' Asserting that no message box opened makes a failed request fail the test here, not at a
        ' later lookup.
        Assert.Empty(Modals.Run(AddressOf f.btnRequest.PerformClick))
        ' The lists come back in a fixed order: 0 new full, 1 new delta, 2 previous full, 3
        ' previous delta. The tests index them by that order.
        Return {f.lstFullFiles, f.lstDeltaFiles, f.lstPFullFiles, f.lstPDeltaFiles}.Select(Function(l) l.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()).ToArray()
    End Function

    ''' <summary>Selects the file in whichever list holds it.</summary>
    Private Shared Sub SelectFile(f As TestCompendiums.TestCompendiums, name As String)
        ' First throws when no list holds the name, so a missing file fails the test at this
        ' point.
        Dim list = {f.lstFullFiles, f.lstDeltaFiles, f.lstPFullFiles, f.lstPDeltaFiles}.First(Function(l) l.Items.Cast(Of Object).Any(Function(i) i.ToString() = name))
        ' The tests read the URI boxes straight after this selection, without clicking anything
        ' else.
        list.SelectedItem = list.Items.Cast(Of Object).First(Function(i) i.ToString() = name)
    End Sub

    <Fact>
    Public Sub VerifyShowsAccess()
        Dim f = NewForm()
        Assert.Empty(Modals.Run(AddressOf f.btnVerify.PerformClick))
        Assert.Contains("""hasAccess"":true", f.txtResponse.Text)
        Assert.Contains("""providerAccountName"":""NC1002""", f.txtResponse.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub RequestFillsListsAndSelectionFillsUris()
        Dim f = NewForm()
        Dim lists = Request(f)
        Assert.Matches("^\{""transactionId"":""[0-9a-f]{32}""", f.txtResponse.Text)
        ' The delta file may sit in either the new or the previous delta list, so both lists are
        ' joined for the check.
        Assert.Contains("compendium_delta_2024_02_08.txt", lists(1).Concat(lists(3)))
        Assert.Contains("compendium_full_2024_01.txt", lists(0).Concat(lists(2)))
        SelectFile(f, "compendium_delta_2024_02_08.txt")
        ' The retrieve URI is built from the request's 32-hex transaction id, the delta folder and
        ' the file name. The ack URI is the same path with retrieve replaced by acknowledge.
        Assert.Matches("^/rest/compendiums/v1/retrieveCompendium/[0-9a-f]{32}/delta/compendium_delta_2024_02_08.txt$", f.txtRetrievURI.Text)
        Assert.Equal(f.txtRetrievURI.Text.Replace("retrieve", "acknowledge"), f.txtAckURI.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub RetrieveSavesTheFileAfterCancelledRetrieves()
        Dim f = NewForm()
        Request(f)
        SelectFile(f, "compendium_full_2024_01.txt")
        ' A cancelled save must release the reply: two held replies use up the connections to the hub.
        For i = 1 To 2
            ' Each click's save dialog is cancelled once. Two cancelled retrieves come first, so a
            ' reply held after a cancel would exhaust the hub connections before the real save.
            Assert.Empty(Modals.Run(AddressOf f.btnRetrieve.PerformClick, cancels:=1))
        Next
        Dim saved = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".txt")
        ' On the third click, Modals types the temp path into the dialog's name box and accepts
        ' it.
        Assert.Empty(Modals.Run(AddressOf f.btnRetrieve.PerformClick, saved))
        ' The saved compendium starts with its pipe-separated header, followed by the first test
        ' row.
        Assert.StartsWith("TEST_CODE|TEST_NAME|SPECIMEN|CONTAINER|STATUS" & vbLf & "1001|Complete Blood Count|", File.ReadAllText(saved))
        f.Close()
    End Sub

    <Fact>
    Public Sub AckedFileIsListedNoMore()
        Dim f = NewForm()
        Request(f)
        SelectFile(f, "compendium_delta_2024_02_01.txt")
        ' Acknowledges the 02_01 delta file selected above.
        Assert.Empty(Modals.Run(AddressOf f.btnAck.PerformClick))
        Assert.Contains("""fileName"":""compendium_delta_2024_02_01.txt"",""acknowledged"":true", f.txtResponse.Text)
        ' Requests again after the ack. The acknowledged file is gone from every list, the new
        ' delta list is empty, and the 02_08 delta stays under previous deltas.
        Dim lists = Request(f)
        Assert.DoesNotContain("compendium_delta_2024_02_01.txt", lists.SelectMany(Function(l) l))
        Assert.Empty(lists(1))
        Assert.Contains("compendium_delta_2024_02_08.txt", lists(3))
        f.Close()
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsError()
        Dim f = NewForm("wrong")
        Dim messages = Modals.Run(AddressOf f.btnVerify.PerformClick)
        ' The single message box joins a fixed title and the 401 text with CRLF.
        Assert.Equal({"Error Sending Test Compendiums Request" & vbCrLf & "Details: The remote server returned an error: (401) Unauthorized."}, messages)
        ' After the failed call, the response box stays empty.
        Assert.Equal("", f.txtResponse.Text)
        f.Close()
    End Sub
End Class
