<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestDocumentUpload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents cboWebServiceURL As System.Windows.Forms.ComboBox
    Friend WithEvents lblUrl As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents tabContent As System.Windows.Forms.TabControl
    Friend WithEvents tabPageDocument As System.Windows.Forms.TabPage
    Friend WithEvents tabPageTranscription As System.Windows.Forms.TabPage
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents txtBoxDocSoapMsg As System.Windows.Forms.TextBox
    Friend WithEvents lblDocUploadContentMsg As System.Windows.Forms.Label
    Friend WithEvents txtBoxTranscriptionMsg As System.Windows.Forms.TextBox
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents btnChooseFile As System.Windows.Forms.Button
    Friend WithEvents btnLoadTranscription As System.Windows.Forms.Button
    Friend WithEvents btnSaveTranscription As System.Windows.Forms.Button
    Friend WithEvents lblTransXml As System.Windows.Forms.Label
    Friend WithEvents btnGetProviderAccounts As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBoxFileName As System.Windows.Forms.TextBox
    Friend WithEvents lstProviderAccts As System.Windows.Forms.ListBox
    Friend WithEvents sfdSaveTranscriptionXml As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ofdTranscriptionXml As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdDocToUpload As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblDocXml As System.Windows.Forms.Label
    Friend WithEvents txtBoxClinicalDocXml As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.cboWebServiceURL = New System.Windows.Forms.ComboBox()
        Me.lblUrl = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.tabContent = New System.Windows.Forms.TabControl()
        Me.tabPageDocument = New System.Windows.Forms.TabPage()
        Me.lblDocXml = New System.Windows.Forms.Label()
        Me.txtBoxClinicalDocXml = New System.Windows.Forms.TextBox()
        Me.lstProviderAccts = New System.Windows.Forms.ListBox()
        Me.txtBoxFileName = New System.Windows.Forms.TextBox()
        Me.lblDocUploadContentMsg = New System.Windows.Forms.Label()
        Me.btnChooseFile = New System.Windows.Forms.Button()
        Me.btnGetProviderAccounts = New System.Windows.Forms.Button()
        Me.txtBoxDocSoapMsg = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabPageTranscription = New System.Windows.Forms.TabPage()
        Me.lblTransXml = New System.Windows.Forms.Label()
        Me.btnLoadTranscription = New System.Windows.Forms.Button()
        Me.btnSaveTranscription = New System.Windows.Forms.Button()
        Me.txtBoxTranscriptionMsg = New System.Windows.Forms.TextBox()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.sfdSaveTranscriptionXml = New System.Windows.Forms.SaveFileDialog()
        Me.ofdTranscriptionXml = New System.Windows.Forms.OpenFileDialog()
        Me.ofdDocToUpload = New System.Windows.Forms.OpenFileDialog()
        Me.tabContent.SuspendLayout()
        Me.tabPageDocument.SuspendLayout()
        Me.tabPageTranscription.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(307, 12)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(152, 20)
        Me.txtPassword.TabIndex = 31
        Me.txtPassword.Text = "YOUR_PASSWORD"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(75, 12)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(152, 20)
        Me.txtUserName.TabIndex = 29
        Me.txtUserName.Text = "test"
        '
        'cboWebServiceURL
        '
        Me.cboWebServiceURL.Items.AddRange(New Object() {"https://cert.hub.example/", PRODUCTION_URL})
        Me.cboWebServiceURL.Location = New System.Drawing.Point(139, 36)
        Me.cboWebServiceURL.Name = "cboWebServiceURL"
        Me.cboWebServiceURL.Size = New System.Drawing.Size(320, 21)
        Me.cboWebServiceURL.TabIndex = 34
        Me.cboWebServiceURL.Text = "https://cert.hub.example/"
        '
        'lblUrl
        '
        Me.lblUrl.Location = New System.Drawing.Point(11, 38)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(128, 16)
        Me.lblUrl.TabIndex = 33
        Me.lblUrl.Text = "Hub Web Service URL:"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(243, 14)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(64, 16)
        Me.lblPassword.TabIndex = 32
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(11, 14)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(64, 16)
        Me.lblUsername.TabIndex = 30
        Me.lblUsername.Text = "Username:"
        '
        'tabContent
        '
        Me.tabContent.Controls.Add(Me.tabPageDocument)
        Me.tabContent.Controls.Add(Me.tabPageTranscription)
        Me.tabContent.Location = New System.Drawing.Point(14, 64)
        Me.tabContent.Name = "tabContent"
        Me.tabContent.SelectedIndex = 0
        Me.tabContent.Size = New System.Drawing.Size(607, 470)
        Me.tabContent.TabIndex = 35
        '
        'tabPageDocument
        '
        Me.tabPageDocument.Controls.Add(Me.lblDocXml)
        Me.tabPageDocument.Controls.Add(Me.txtBoxClinicalDocXml)
        Me.tabPageDocument.Controls.Add(Me.lstProviderAccts)
        Me.tabPageDocument.Controls.Add(Me.txtBoxFileName)
        Me.tabPageDocument.Controls.Add(Me.lblDocUploadContentMsg)
        Me.tabPageDocument.Controls.Add(Me.btnChooseFile)
        Me.tabPageDocument.Controls.Add(Me.btnGetProviderAccounts)
        Me.tabPageDocument.Controls.Add(Me.txtBoxDocSoapMsg)
        Me.tabPageDocument.Controls.Add(Me.Label3)
        Me.tabPageDocument.Location = New System.Drawing.Point(4, 22)
        Me.tabPageDocument.Name = "tabPageDocument"
        Me.tabPageDocument.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageDocument.Size = New System.Drawing.Size(599, 444)
        Me.tabPageDocument.TabIndex = 0
        Me.tabPageDocument.Text = "Document Upload"
        Me.tabPageDocument.UseVisualStyleBackColor = True
        '
        'lblDocXml
        '
        Me.lblDocXml.AutoSize = True
        Me.lblDocXml.Location = New System.Drawing.Point(234, 42)
        Me.lblDocXml.Name = "lblDocXml"
        Me.lblDocXml.Size = New System.Drawing.Size(290, 13)
        Me.lblDocXml.TabIndex = 60
        Me.lblDocXml.Text = "Clinical Document XML (with Base64 Encoded file contents)"
        '
        'txtBoxClinicalDocXml
        '
        Me.txtBoxClinicalDocXml.Location = New System.Drawing.Point(237, 58)
        Me.txtBoxClinicalDocXml.Multiline = True
        Me.txtBoxClinicalDocXml.Name = "txtBoxClinicalDocXml"
        Me.txtBoxClinicalDocXml.ReadOnly = True
        Me.txtBoxClinicalDocXml.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBoxClinicalDocXml.Size = New System.Drawing.Size(356, 175)
        Me.txtBoxClinicalDocXml.TabIndex = 59
        Me.txtBoxClinicalDocXml.WordWrap = False
        '
        'lstProviderAccts
        '
        Me.lstProviderAccts.FormattingEnabled = True
        Me.lstProviderAccts.HorizontalScrollbar = True
        Me.lstProviderAccts.Location = New System.Drawing.Point(6, 38)
        Me.lstProviderAccts.Name = "lstProviderAccts"
        Me.lstProviderAccts.Size = New System.Drawing.Size(228, 368)
        Me.lstProviderAccts.TabIndex = 53
        '
        'txtBoxFileName
        '
        Me.txtBoxFileName.Location = New System.Drawing.Point(351, 12)
        Me.txtBoxFileName.Name = "txtBoxFileName"
        Me.txtBoxFileName.ReadOnly = True
        Me.txtBoxFileName.Size = New System.Drawing.Size(242, 20)
        Me.txtBoxFileName.TabIndex = 58
        '
        'lblDocUploadContentMsg
        '
        Me.lblDocUploadContentMsg.AutoSize = True
        Me.lblDocUploadContentMsg.Location = New System.Drawing.Point(234, 245)
        Me.lblDocUploadContentMsg.Name = "lblDocUploadContentMsg"
        Me.lblDocUploadContentMsg.Size = New System.Drawing.Size(309, 13)
        Me.lblDocUploadContentMsg.TabIndex = 1
        Me.lblDocUploadContentMsg.Text = "Document Upload SOAP Message (with Base64 Encoded XML)"
        '
        'btnChooseFile
        '
        Me.btnChooseFile.Location = New System.Drawing.Point(237, 9)
        Me.btnChooseFile.Name = "btnChooseFile"
        Me.btnChooseFile.Size = New System.Drawing.Size(111, 23)
        Me.btnChooseFile.TabIndex = 2
        Me.btnChooseFile.Text = "Choose File..."
        Me.btnChooseFile.UseVisualStyleBackColor = True
        '
        'btnGetProviderAccounts
        '
        Me.btnGetProviderAccounts.Location = New System.Drawing.Point(6, 412)
        Me.btnGetProviderAccounts.Name = "btnGetProviderAccounts"
        Me.btnGetProviderAccounts.Size = New System.Drawing.Size(152, 24)
        Me.btnGetProviderAccounts.TabIndex = 53
        Me.btnGetProviderAccounts.Text = "Refresh Provider Accounts"
        '
        'txtBoxDocSoapMsg
        '
        Me.txtBoxDocSoapMsg.Location = New System.Drawing.Point(237, 261)
        Me.txtBoxDocSoapMsg.Multiline = True
        Me.txtBoxDocSoapMsg.Name = "txtBoxDocSoapMsg"
        Me.txtBoxDocSoapMsg.ReadOnly = True
        Me.txtBoxDocSoapMsg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBoxDocSoapMsg.Size = New System.Drawing.Size(356, 175)
        Me.txtBoxDocSoapMsg.TabIndex = 0
        Me.txtBoxDocSoapMsg.WordWrap = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Provider Accounts:"
        '
        'tabPageTranscription
        '
        Me.tabPageTranscription.Controls.Add(Me.lblTransXml)
        Me.tabPageTranscription.Controls.Add(Me.btnLoadTranscription)
        Me.tabPageTranscription.Controls.Add(Me.btnSaveTranscription)
        Me.tabPageTranscription.Controls.Add(Me.txtBoxTranscriptionMsg)
        Me.tabPageTranscription.Location = New System.Drawing.Point(4, 22)
        Me.tabPageTranscription.Name = "tabPageTranscription"
        Me.tabPageTranscription.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageTranscription.Size = New System.Drawing.Size(599, 444)
        Me.tabPageTranscription.TabIndex = 1
        Me.tabPageTranscription.Text = "Transcription Upload"
        Me.tabPageTranscription.UseVisualStyleBackColor = True
        '
        'lblTransXml
        '
        Me.lblTransXml.AutoSize = True
        Me.lblTransXml.Location = New System.Drawing.Point(7, 7)
        Me.lblTransXml.Name = "lblTransXml"
        Me.lblTransXml.Size = New System.Drawing.Size(96, 13)
        Me.lblTransXml.TabIndex = 54
        Me.lblTransXml.Text = "Transcription XML:"
        '
        'btnLoadTranscription
        '
        Me.btnLoadTranscription.Location = New System.Drawing.Point(126, 415)
        Me.btnLoadTranscription.Name = "btnLoadTranscription"
        Me.btnLoadTranscription.Size = New System.Drawing.Size(110, 23)
        Me.btnLoadTranscription.TabIndex = 53
        Me.btnLoadTranscription.Text = "Load from File..."
        Me.btnLoadTranscription.UseVisualStyleBackColor = True
        '
        'btnSaveTranscription
        '
        Me.btnSaveTranscription.Location = New System.Drawing.Point(10, 415)
        Me.btnSaveTranscription.Name = "btnSaveTranscription"
        Me.btnSaveTranscription.Size = New System.Drawing.Size(110, 23)
        Me.btnSaveTranscription.TabIndex = 52
        Me.btnSaveTranscription.Text = "Save to File..."
        Me.btnSaveTranscription.UseVisualStyleBackColor = True
        '
        'txtBoxTranscriptionMsg
        '
        Me.txtBoxTranscriptionMsg.Location = New System.Drawing.Point(6, 26)
        Me.txtBoxTranscriptionMsg.Multiline = True
        Me.txtBoxTranscriptionMsg.Name = "txtBoxTranscriptionMsg"
        Me.txtBoxTranscriptionMsg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBoxTranscriptionMsg.Size = New System.Drawing.Size(587, 383)
        Me.txtBoxTranscriptionMsg.TabIndex = 0
        '
        'txtResults
        '
        Me.txtResults.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.Location = New System.Drawing.Point(627, 25)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(407, 479)
        Me.txtResults.TabIndex = 49
        Me.txtResults.WordWrap = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(962, 510)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 48
        Me.btnClose.Text = "Close"
        '
        'btnSend
        '
        Me.btnSend.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSend.Location = New System.Drawing.Point(627, 510)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(88, 24)
        Me.btnSend.TabIndex = 47
        Me.btnSend.Text = "Send"
        '
        'lblResults
        '
        Me.lblResults.AutoSize = True
        Me.lblResults.Location = New System.Drawing.Point(624, 9)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(45, 13)
        Me.lblResults.TabIndex = 52
        Me.lblResults.Text = "Results:"
        '
        'ofdDocToUpload
        '
        Me.ofdDocToUpload.FileName = "ofdDocToUpload"
        '
        'TestUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1039, 543)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.tabContent)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.cboWebServiceURL)
        Me.Controls.Add(Me.lblUrl)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUsername)
        Me.Name = "TestUpload"
        Me.Text = "Upload Service Client"
        Me.tabContent.ResumeLayout(False)
        Me.tabPageDocument.ResumeLayout(False)
        Me.tabPageDocument.PerformLayout()
        Me.tabPageTranscription.ResumeLayout(False)
        Me.tabPageTranscription.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
