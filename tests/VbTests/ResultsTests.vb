Imports System.Reflection

''' <summary>004 TestResults on both services: provider accounts, results of each type, acknowledgements.</summary>
Public Class ResultsTests
    ''' <summary>
    ''' These are the two service choices of the selection combo. Most tests loop over both and
    ''' branch on WS where the shown text differs.
    ''' </summary>
    Private Const WS = "Results Retrieval (JAX-WS)", RS = "Results Retrieval (JAX-RS)"

    ''' <summary>The form on a service and result type, its provider accounts refreshed and these checked.</summary>
    Private Shared Function Open(service As String, type As String, ParamArray accounts As String()) As TestResults.TestResults
        Dim f As New TestResults.TestResults()
        f.Show()
        f.cboWebServiceURL.Text = Hub.Url
        f.txtUserName.Text = "lab-client"
        f.txtPassword.Text = "lab-secret-1"
        ' The service and result type are selected before the accounts are fetched, so the account
        ' list comes from the chosen service.
        f.cboWebServiceSelection.SelectedItem = service
        f.cboResultsType.SelectedItem = type
        Assert.Empty(Modals.Run(AddressOf f.btnGetProviderAccounts.PerformClick))
        For i = 0 To f.lstProviderAccts.Items.Count - 1
            ' An entry such as "Name=<RV2001> Provider=<...>" split on '<' and '>' gives "RV2001"
            ' at index 1. That entry is checked only if the name is in accounts, so passing no
            ' accounts leaves all entries unchecked.
            f.lstProviderAccts.SetItemChecked(i, accounts.Contains(f.lstProviderAccts.Items(i).ToString().Split("<>".ToCharArray())(1)))
        Next
        Return f
    End Function

    Private Shared Function GetResults(f As TestResults.TestResults) As List(Of String)
        Return Modals.Run(AddressOf f.btnGetResults.PerformClick)
    End Function

    Private Shared Function Listed(f As TestResults.TestResults) As String()
        Return f.lstGetResults.Items.Cast(Of Object).Select(Function(i) i.ToString().Trim()).ToArray()
    End Function

    ''' <summary>Selects and checks a list entry, which shows it (a PDF is written to the current folder).</summary>
    Private Shared Function CheckEntry(f As TestResults.TestResults, i As Integer) As List(Of String)
        f.lstGetResults.SelectedIndex = i
        ' The entry is selected first, then checked. Checking is what displays it, so it runs
        ' under Modals.Run.
        Return Modals.Run(Sub() f.lstGetResults.SetItemChecked(i, True))
    End Function

    Private Shared Sub Click(link As LinkLabel)
        ' LinkLabel offers no public way to raise LinkClicked. Its protected OnLinkClicked is
        ' invoked by reflection with the first link, which runs the form's handler as a real click
        ' would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ''' <summary>The text of the one PDF written into the (fresh) current folder, named after its result.</summary>
    Private Shared Function WrittenPdf(resultId As String) As String
        ' Single fails unless exactly one file matches, which is why PDF tests call InFreshFolder
        ' first. The pattern needs "Result_", the id, then text containing an underscore.
        Dim text = File.ReadAllText(Directory.GetFiles(".", "Result_" & resultId & "*_*.pdf").Single())
        Assert.StartsWith("%PDF-1.4", text)
        Return text
    End Function

    Private Shared Sub InFreshFolder()
        ' A randomly named temp folder becomes current, so PDFs from an earlier service pass
        ' cannot also match.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Sub

    <Fact>
    Public Sub ProviderAccountsOnEachService()
        For Each service In {WS, RS}
            Dim f = Open(service, "HL7")
            Assert.Equal({"Name=<RV2001> Provider=<Riverside Family Practice>", "Name=<RV2002> Provider=<Riverside Pediatrics>"},
                         f.lstProviderAccts.Items.Cast(Of Object).Select(Function(i) i.ToString().Trim()))
            ' Open was given no accounts, so select-all must check both entries and clear-all must
            ' uncheck them.
            Click(f.llSelectAllProvAccts)
            Assert.Equal(2, f.lstProviderAccts.CheckedItems.Count)
            Click(f.llClearAllProvAccts)
            Assert.Empty(f.lstProviderAccts.CheckedItems)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub Hl7ResultsAreListedShownAndAcknowledged()
        For Each service In {WS, RS}
            Dim f = Open(service, "HL7", "RV2001")
            ' Capping the fetch at two messages leaves more waiting, which the JAX-WS branch
            ' checks through lblMoreAvailable.
            f.txtMaxMsgs.Text = "2"
            Assert.Empty(GetResults(f))
            Dim first = Listed(f)
            Assert.Equal(2, first.Length)
            Assert.Empty(CheckEntry(f, 0))
            ' Substring(13) strips "Control ID = " from the entry. The remaining control id must
            ' appear as the control-id field of the shown MSH.
            Assert.Matches("^MSH\|\^~\\&\|LAB\|RIVERSIDE LAB\|RESULTS\|RV2001\|\d+\|\|ORU\^R01\|" & first(0).Substring(13) & "\|P\|2\.3\.1\r\nPID\|.*\r\nOBR\|.*\r\nOBX\|1\|", f.txtHL7.Text)
            If service = WS Then
                Assert.True(f.lblMoreAvailable.Visible)
                ' Fetching again without acknowledging asks for confirmation. The same two entries
                ' come back, and entry 0 is checked again for the acknowledgement below.
                Assert.Equal({"No results have been acknowledged.  If you choose to Get Results again, you will get the same results.  Continue?"}, GetResults(f))
                Assert.Equal(first, Listed(f))
                CheckEntry(f, 0)
            End If
            Assert.Equal({"1 HL7 message was acknowledged."}, Modals.Run(AddressOf f.btnAckResults.PerformClick))
            Assert.Empty(GetResults(f))
            ' Only the first message was acknowledged, so the next fetch lists the former second
            ' message first.
            Assert.Equal(first(1), Listed(f)(0))
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub ObservationResultsShowMessagesAndPdfsAndAreAcknowledged()
        For Each service In {WS, RS}
            InFreshFolder()
            Dim f = Open(service, "Observation", "RV2001")
            f.txtMaxMsgs.Text = "2"
            Assert.Empty(GetResults(f))
            ' Root nodes read "Result ID = <id>", and Substring(12) strips that 12-character
            ' prefix.
            Dim ids = f.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text.Substring(12)).ToArray()
            Assert.Equal(2, ids.Length)
            Assert.Equal("PDF Document ID = " & ids(1) & "-D1", f.TreeView1.Nodes(1).Nodes(0).Text)
            Assert.True(f.lblMoreAvailable.Visible)
            ' Selecting a result node shows its HL7 message. Selecting its PDF child node writes
            ' the PDF file checked next.
            Assert.Empty(Modals.Run(Sub() f.TreeView1.SelectedNode = f.TreeView1.Nodes(1)))
            Assert.StartsWith("MSH|^~\&|LAB|RIVERSIDE LAB|RESULTS|RV2001|", f.txtHL7.Text)
            Modals.Run(Sub() f.TreeView1.SelectedNode = f.TreeView1.Nodes(1).Nodes(0))
            Assert.Contains("(Result " & ids(1) & "   Account RV2001   Control id ", WrittenPdf(ids(1)))
            ' Only the first result is checked, so after acknowledging and fetching again the
            ' former second result heads the tree.
            f.TreeView1.Nodes(0).Checked = True
            Assert.Equal({"1 Result was acknowledged."}, Modals.Run(AddressOf f.btnAckResults.PerformClick))
            Assert.Empty(GetResults(f))
            Assert.Equal("Result ID = " & ids(1), f.TreeView1.Nodes(0).Text)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub PdfResultIsWrittenAndAcknowledged()
        For Each service In {WS, RS}
            InFreshFolder()
            Dim f = Open(service, "PDF", "RV2001")
            Assert.Empty(GetResults(f))
            Dim shown = Listed(f)
            Assert.Single(shown)
            CheckEntry(f, 0)
            ' The PDF file name starts with "Result_RV2001-R". The entry text minus its
            ' 13-character prefix is the control id quoted inside the PDF.
            Assert.Contains("Control id " & shown(0).Substring(13) & ")", WrittenPdf("RV2001-R"))
            Assert.Equal({"The selected PDF was acknowledged."}, Modals.Run(AddressOf f.btnAckResults.PerformClick))
            Assert.Empty(GetResults(f))
            ' After acknowledgement the single listed entry must be a different one.
            Assert.NotEqual(shown(0), Listed(f).Single())
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub SelectAllAndClearAllThenAcknowledgeAll()
        Dim f = Open(RS, "HL7", "RV2002")
        Assert.Empty(GetResults(f))
        Assert.Equal({"Control ID = 72001", "Control ID = 72002", "Control ID = 72003"}, Listed(f))
        Click(f.llSelectAllResults)
        Assert.Equal(3, f.lstGetResults.CheckedItems.Count)
        ' Selecting all also shows the last entry, 72003, in the HL7 box and enables
        ' acknowledging. Clearing all disables it again.
        Assert.Contains("|72003|", f.txtHL7.Text)
        Assert.True(f.btnAckResults.Enabled)
        Click(f.llClearAllResults)
        Assert.Empty(f.lstGetResults.CheckedItems)
        Assert.False(f.btnAckResults.Enabled)
        Click(f.llSelectAllResults)
        Assert.Equal({"3 HL7 messages were acknowledged."}, Modals.Run(AddressOf f.btnAckResults.PerformClick))
        ' All three messages were acknowledged, so a new fetch finds nothing.
        Assert.Equal({"No results found"}, GetResults(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub ErrorsOfTheHubAreShown()
        For Each service In {WS, RS}
            Dim f = Open(service, "HL7")
            ' The account is added directly, bypassing the fetch. The JAX-WS list holds
            ' DisplayableProviderAccount objects, while the JAX-RS list holds strings in the same
            ' display format. Index 2 follows the two fetched accounts.
            f.lstProviderAccts.Items.Add(If(service = WS, New TestResults.DisplayableProviderAccount("", "NC1001", "Northfield Clinic"), "Name=<NC1001> Provider=<Northfield Clinic>"))
            f.lstProviderAccts.SetItemChecked(2, True)
            ' JAX-WS errors are shown as a SOAP exception with the message in angle brackets.
            ' JAX-RS errors are shown as "Details:" text without them.
            Assert.Equal({If(service = WS, "*** SOAP Exception on getResults ***" & vbCrLf & "Message: <", "Error Retrieving Results" & vbCrLf & "Details: ") &
                          "provider account 'NC1001' is not an account of client lab-client" & If(service = WS, ">", "")}, GetResults(f))
            f.Close()
        Next
        Dim g = Open(WS, "HL7", "RV2001")
        Assert.Empty(GetResults(g))
        CheckEntry(g, 0)
        ' The private RequestID is overwritten so the acknowledgement names an unknown request.
        ' The expected boxes show the error followed by the usual count message.
        GetType(TestResults.TestResults).GetField("RequestID", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(g, "R-unknown")
        Assert.Equal({"*** Error acknowledging results ***" & vbCrLf & "Message: <requestId 'R-unknown' is not a request of client lab-client>",
                      "1 HL7 message was acknowledged."}, Modals.Run(AddressOf g.btnAckResults.PerformClick))
        g.Close()
    End Sub

    <Fact>
    Public Sub SwitchingServiceLeavesNoAccountOfTheOther()
        For Each service In {WS, RS}
            ' The form opens on the other service with RV2001 checked and then switches. The fetch
            ' reporting no accounts asked for shows that switching dropped the other service's
            ' checked accounts.
            Dim f = Open(If(service = WS, RS, WS), "HL7", "RV2001")
            f.cboWebServiceSelection.SelectedItem = service
            Assert.Equal({If(service = WS, "*** SOAP Exception on getResults ***" & vbCrLf & "Message: <", "Error Retrieving Results" & vbCrLf & "Details: ") &
                          "no provider accounts were asked for" & If(service = WS, ">", "")}, GetResults(f))
            f.Close()
        Next
    End Sub
End Class
