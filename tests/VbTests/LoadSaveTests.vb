''' <summary>Load from File and Save to File through each form's own buttons and dialogs.</summary>
Public Class LoadSaveTests

    ''' <summary>Loads a CR file and a CRLF file (one segment per line), then saves CR-separated segments.</summary>
    Private Shared Sub LoadsAndSaves(form As Form, load As Button, save As Button, box As TextBox, extension As String)
        ' The form must be shown before its buttons are clicked.
        form.Show()
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' Loads once per line ending. The input file is named by the ending's length, in1 for CR
        ' and in2 for CRLF, so both files stay in the folder.
        For Each ending In {vbCr, vbCrLf}
            Dim input = Path.Combine(folder, "in" & ending.Length & extension)
            File.WriteAllText(input, "MSH|^~\&|A" & ending & "PID|1||42" & ending)
            Assert.Empty(Modals.Run(AddressOf load.PerformClick, input))
            ' Both endings give the same three lines, the last empty because the text ends with a
            ' line break.
            Assert.Equal({"MSH|^~\&|A", "PID|1||42", ""}, box.Lines)
        Next
        Dim output = Path.Combine(folder, "out" & extension)
        Assert.Empty(Modals.Run(AddressOf save.PerformClick, output))
        ' The save comes after the CRLF load, yet it writes CR after each segment, so saving
        ' converts the endings.
        Assert.Equal("MSH|^~\&|A" & vbCr & "PID|1||42" & vbCr, File.ReadAllText(output))
        form.Close()
    End Sub

    <Fact>
    Public Sub TestOrdersLoadsAndSavesHl7()
        Dim f As New TestOrders.frmTestOrders()
        LoadsAndSaves(f, f.btnLoadFromFile, f.btnSaveToFile, f.txtOrdersHL7Message, ".hl7")
    End Sub

    <Fact>
    Public Sub TestDocumentUploadLoadsAndSavesTranscription()
        Dim f As New TestDocumentUpload.TestDocumentUpload()
        f.Show()
        ' The transcription tab is selected before the helper runs, so its load and save buttons
        ' act on the transcription box.
        f.tabContent.SelectedTab = f.tabPageTranscription
        LoadsAndSaves(f, f.btnLoadTranscription, f.btnSaveTranscription, f.txtBoxTranscriptionMsg, ".xml")
    End Sub

    <Fact>
    Public Sub TestPatientDemographicsLoadsAndSavesAdt()
        Dim f As New TestPatientDemographics.frmTestPatientDemographics()
        LoadsAndSaves(f, f.btnLoadFromFile, f.btnSaveToFile, f.txtADTMessage, ".hl7")
    End Sub

    <Fact>
    Public Sub TestRadiologyResultsLoadsAndSavesHl7()
        Dim f As New TestRadiologyResults.TestRadiologyResults()
        LoadsAndSaves(f, f.btnLoadHL7, f.btnSaveHL7, f.txtHL7, ".hl7")
    End Sub
End Class
