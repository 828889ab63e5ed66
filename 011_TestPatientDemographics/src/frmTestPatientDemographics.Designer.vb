Partial Class frmTestPatientDemographics
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnLoadFromFile As System.Windows.Forms.Button
    Friend WithEvents btnSaveToFile As System.Windows.Forms.Button
    Friend WithEvents lblHL7Message As System.Windows.Forms.Label
    Friend WithEvents cboWebServiceURL As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSendRealTime As System.Windows.Forms.Button
    Friend WithEvents btnSendBatchMode As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtADTMessage As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.txtADTMessage = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnLoadFromFile = New System.Windows.Forms.Button()
        Me.btnSaveToFile = New System.Windows.Forms.Button()
        Me.lblHL7Message = New System.Windows.Forms.Label()
        Me.btnSendRealTime = New System.Windows.Forms.Button()
        Me.cboWebServiceURL = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSendBatchMode = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'txtResults
        '
        Me.txtResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResults.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.Location = New System.Drawing.Point(24, 299)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(608, 160)
        Me.txtResults.TabIndex = 61
        Me.txtResults.WordWrap = False
        '
        'txtADTMessage
        '
        Me.txtADTMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtADTMessage.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADTMessage.Location = New System.Drawing.Point(24, 99)
        Me.txtADTMessage.Multiline = True
        Me.txtADTMessage.Name = "txtADTMessage"
        Me.txtADTMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtADTMessage.Size = New System.Drawing.Size(608, 144)
        Me.txtADTMessage.TabIndex = 55
        Me.txtADTMessage.WordWrap = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(340, 11)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(152, 20)
        Me.txtPassword.TabIndex = 49
        Me.txtPassword.Text = ""
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(88, 11)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(152, 20)
        Me.txtUserName.TabIndex = 47
        Me.txtUserName.Text = ""
        '
        'lblResults
        '
        Me.lblResults.Location = New System.Drawing.Point(24, 283)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(84, 16)
        Me.lblResults.TabIndex = 60
        Me.lblResults.Text = "Results:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.Location = New System.Drawing.Point(284, 467)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 59
        Me.btnClose.Text = "Close"
        '
        'btnLoadFromFile
        '
        Me.btnLoadFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadFromFile.Location = New System.Drawing.Point(528, 67)
        Me.btnLoadFromFile.Name = "btnLoadFromFile"
        Me.btnLoadFromFile.Size = New System.Drawing.Size(104, 23)
        Me.btnLoadFromFile.TabIndex = 57
        Me.btnLoadFromFile.Text = "Load from File..."
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveToFile.Location = New System.Drawing.Point(416, 67)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(104, 23)
        Me.btnSaveToFile.TabIndex = 56
        Me.btnSaveToFile.Text = "Save to File..."
        '
        'lblHL7Message
        '
        Me.lblHL7Message.Location = New System.Drawing.Point(24, 83)
        Me.lblHL7Message.Name = "lblHL7Message"
        Me.lblHL7Message.Size = New System.Drawing.Size(112, 16)
        Me.lblHL7Message.TabIndex = 54
        Me.lblHL7Message.Text = "HL7 ADT Message:"
        '
        'btnSendRealTime
        '
        Me.btnSendRealTime.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSendRealTime.Location = New System.Drawing.Point(212, 256)
        Me.btnSendRealTime.Name = "btnSendRealTime"
        Me.btnSendRealTime.Size = New System.Drawing.Size(120, 24)
        Me.btnSendRealTime.TabIndex = 53
        Me.btnSendRealTime.Text = "Send Real Time"
        '
        'cboWebServiceURL
        '
        Me.cboWebServiceURL.Items.AddRange(New Object() {"https://certhub.example/", PRODUCTION_URL_WELTEDOR})
        Me.cboWebServiceURL.Location = New System.Drawing.Point(152, 35)
        Me.cboWebServiceURL.Name = "cboWebServiceURL"
        Me.cboWebServiceURL.Size = New System.Drawing.Size(320, 21)
        Me.cboWebServiceURL.TabIndex = 52
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(24, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 16)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "Hub Web Service URL:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(256, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Client Secret:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Client Id:"
        '
        'btnSendBatchMode
        '
        Me.btnSendBatchMode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSendBatchMode.Location = New System.Drawing.Point(340, 256)
        Me.btnSendBatchMode.Name = "btnSendBatchMode"
        Me.btnSendBatchMode.Size = New System.Drawing.Size(120, 24)
        Me.btnSendBatchMode.TabIndex = 62
        Me.btnSendBatchMode.Text = "Send Batch Mode"
        '
        'frmTestPatientDemographics
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 502)
        Me.Controls.Add(Me.btnSendBatchMode)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.txtADTMessage)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnLoadFromFile)
        Me.Controls.Add(Me.btnSaveToFile)
        Me.Controls.Add(Me.lblHL7Message)
        Me.Controls.Add(Me.btnSendRealTime)
        Me.Controls.Add(Me.cboWebServiceURL)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Name = "frmTestPatientDemographics"
        Me.Text = "Test Patient Demographics"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
