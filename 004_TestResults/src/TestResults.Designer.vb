Partial Class TestResults
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cboWebServiceURL As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnGetProviderAccounts As System.Windows.Forms.Button
    Friend WithEvents lblNumGetResults As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMaxMsgs As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnGetResults As System.Windows.Forms.Button
    Friend WithEvents dtStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lstProviderAccts As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblMaxMessages As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboResultsType As System.Windows.Forms.ComboBox
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSearchType As System.Windows.Forms.ComboBox
    Friend WithEvents lstGetResults As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnAckResults As System.Windows.Forms.Button
    Friend WithEvents btnGetMore As System.Windows.Forms.Button
    Friend WithEvents llSelectAllProvAccts As System.Windows.Forms.LinkLabel
    Friend WithEvents llClearAllProvAccts As System.Windows.Forms.LinkLabel
    Friend WithEvents llClearAllResults As System.Windows.Forms.LinkLabel
    Friend WithEvents llSelectAllResults As System.Windows.Forms.LinkLabel
    Friend WithEvents txtHL7 As System.Windows.Forms.TextBox
    Friend WithEvents cboWebServiceSelection As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblMoreAvailable As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cboWebServiceURL = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnGetProviderAccounts = New System.Windows.Forms.Button
        Me.lblNumGetResults = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.txtMaxMsgs = New System.Windows.Forms.TextBox
        Me.lblMaxMessages = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnGetResults = New System.Windows.Forms.Button
        Me.dtStartDate = New System.Windows.Forms.DateTimePicker
        Me.dtEndDate = New System.Windows.Forms.DateTimePicker
        Me.lstProviderAccts = New System.Windows.Forms.CheckedListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboResultsType = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboSearchType = New System.Windows.Forms.ComboBox
        Me.lstGetResults = New System.Windows.Forms.CheckedListBox
        Me.btnAckResults = New System.Windows.Forms.Button
        Me.btnGetMore = New System.Windows.Forms.Button
        Me.llSelectAllProvAccts = New System.Windows.Forms.LinkLabel
        Me.llClearAllProvAccts = New System.Windows.Forms.LinkLabel
        Me.llClearAllResults = New System.Windows.Forms.LinkLabel
        Me.llSelectAllResults = New System.Windows.Forms.LinkLabel
        Me.txtHL7 = New System.Windows.Forms.TextBox
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.cboWebServiceSelection = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblMoreAvailable = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cboWebServiceURL
        '
        Me.cboWebServiceURL.Items.AddRange(New Object() {"https://cert.labhub-two.example/", "https://services.labhub-two.example/"})
        Me.cboWebServiceURL.Location = New System.Drawing.Point(94, 32)
        Me.cboWebServiceURL.Name = "cboWebServiceURL"
        Me.cboWebServiceURL.Size = New System.Drawing.Size(186, 21)
        Me.cboWebServiceURL.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Hub Host URL:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(316, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Client Secret:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(409, 8)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(152, 20)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Client Id:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(94, 8)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(186, 20)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(1048, 592)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = "Close"
        '
        'btnGetProviderAccounts
        '
        Me.btnGetProviderAccounts.Location = New System.Drawing.Point(128, 64)
        Me.btnGetProviderAccounts.Name = "btnGetProviderAccounts"
        Me.btnGetProviderAccounts.Size = New System.Drawing.Size(152, 24)
        Me.btnGetProviderAccounts.TabIndex = 9
        Me.btnGetProviderAccounts.Text = "Refresh Provider Accounts"
        '
        'lblNumGetResults
        '
        Me.lblNumGetResults.Location = New System.Drawing.Point(456, 72)
        Me.lblNumGetResults.Name = "lblNumGetResults"
        Me.lblNumGetResults.Size = New System.Drawing.Size(40, 16)
        Me.lblNumGetResults.TabIndex = 11
        Me.lblNumGetResults.Text = "0"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(288, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Number of Results Retrieved:"
        '
        'lblEndDate
        '
        Me.lblEndDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEndDate.Location = New System.Drawing.Point(8, 552)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(72, 15)
        Me.lblEndDate.TabIndex = 24
        Me.lblEndDate.Text = "End Date:"
        '
        'lblStartDate
        '
        Me.lblStartDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStartDate.Location = New System.Drawing.Point(8, 528)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(72, 16)
        Me.lblStartDate.TabIndex = 22
        Me.lblStartDate.Text = "Start Date:"
        '
        'txtMaxMsgs
        '
        Me.txtMaxMsgs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMaxMsgs.Location = New System.Drawing.Point(96, 480)
        Me.txtMaxMsgs.Name = "txtMaxMsgs"
        Me.txtMaxMsgs.Size = New System.Drawing.Size(112, 20)
        Me.txtMaxMsgs.TabIndex = 19
        Me.txtMaxMsgs.Text = "100"
        '
        'lblMaxMessages
        '
        Me.lblMaxMessages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaxMessages.Location = New System.Drawing.Point(8, 480)
        Me.lblMaxMessages.Name = "lblMaxMessages"
        Me.lblMaxMessages.Size = New System.Drawing.Size(94, 16)
        Me.lblMaxMessages.TabIndex = 18
        Me.lblMaxMessages.Text = "Max Messages:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Provider Accounts:"
        '
        'btnGetResults
        '
        Me.btnGetResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGetResults.Location = New System.Drawing.Point(96, 576)
        Me.btnGetResults.Name = "btnGetResults"
        Me.btnGetResults.Size = New System.Drawing.Size(112, 24)
        Me.btnGetResults.TabIndex = 26
        Me.btnGetResults.Text = "Get Results"
        '
        'dtStartDate
        '
        Me.dtStartDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtStartDate.CustomFormat = ""
        Me.dtStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtStartDate.Location = New System.Drawing.Point(96, 528)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(112, 20)
        Me.dtStartDate.TabIndex = 23
        '
        'dtEndDate
        '
        Me.dtEndDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEndDate.Location = New System.Drawing.Point(96, 552)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.Size = New System.Drawing.Size(112, 20)
        Me.dtEndDate.TabIndex = 25
        '
        'lstProviderAccts
        '
        Me.lstProviderAccts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstProviderAccts.CheckOnClick = True
        Me.lstProviderAccts.HorizontalScrollbar = True
        Me.lstProviderAccts.Location = New System.Drawing.Point(8, 88)
        Me.lstProviderAccts.Name = "lstProviderAccts"
        Me.lstProviderAccts.Size = New System.Drawing.Size(272, 289)
        Me.lstProviderAccts.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(8, 456)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Results Type:"
        '
        'cboResultsType
        '
        Me.cboResultsType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboResultsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResultsType.Items.AddRange(New Object() {"Observation", "HL7", "PDF"})
        Me.cboResultsType.Location = New System.Drawing.Point(96, 456)
        Me.cboResultsType.Name = "cboResultsType"
        Me.cboResultsType.Size = New System.Drawing.Size(112, 21)
        Me.cboResultsType.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(8, 504)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Search Type:"
        '
        'cboSearchType
        '
        Me.cboSearchType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboSearchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSearchType.Items.AddRange(New Object() {"Date Range", "New Results"})
        Me.cboSearchType.Location = New System.Drawing.Point(96, 504)
        Me.cboSearchType.Name = "cboSearchType"
        Me.cboSearchType.Size = New System.Drawing.Size(112, 21)
        Me.cboSearchType.TabIndex = 21
        '
        'lstGetResults
        '
        Me.lstGetResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstGetResults.CheckOnClick = True
        Me.lstGetResults.Location = New System.Drawing.Point(288, 88)
        Me.lstGetResults.Name = "lstGetResults"
        Me.lstGetResults.Size = New System.Drawing.Size(328, 334)
        Me.lstGetResults.TabIndex = 29
        '
        'btnAckResults
        '
        Me.btnAckResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAckResults.Enabled = False
        Me.btnAckResults.Location = New System.Drawing.Point(288, 560)
        Me.btnAckResults.Name = "btnAckResults"
        Me.btnAckResults.Size = New System.Drawing.Size(168, 23)
        Me.btnAckResults.TabIndex = 29
        Me.btnAckResults.Text = "Acknowledge Selected Results"
        '
        'btnGetMore
        '
        Me.btnGetMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGetMore.Enabled = False
        Me.btnGetMore.Location = New System.Drawing.Point(504, 560)
        Me.btnGetMore.Name = "btnGetMore"
        Me.btnGetMore.Size = New System.Drawing.Size(112, 23)
        Me.btnGetMore.TabIndex = 30
        Me.btnGetMore.Text = "Get More Results"
        '
        'llSelectAllProvAccts
        '
        Me.llSelectAllProvAccts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llSelectAllProvAccts.LinkColor = System.Drawing.Color.Black
        Me.llSelectAllProvAccts.Location = New System.Drawing.Point(8, 431)
        Me.llSelectAllProvAccts.Name = "llSelectAllProvAccts"
        Me.llSelectAllProvAccts.Size = New System.Drawing.Size(56, 17)
        Me.llSelectAllProvAccts.TabIndex = 14
        Me.llSelectAllProvAccts.TabStop = True
        Me.llSelectAllProvAccts.Text = "Select All"
        '
        'llClearAllProvAccts
        '
        Me.llClearAllProvAccts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llClearAllProvAccts.LinkColor = System.Drawing.Color.Black
        Me.llClearAllProvAccts.Location = New System.Drawing.Point(224, 431)
        Me.llClearAllProvAccts.Name = "llClearAllProvAccts"
        Me.llClearAllProvAccts.Size = New System.Drawing.Size(56, 17)
        Me.llClearAllProvAccts.TabIndex = 15
        Me.llClearAllProvAccts.TabStop = True
        Me.llClearAllProvAccts.Text = "Clear All"
        Me.llClearAllProvAccts.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'llClearAllResults
        '
        Me.llClearAllResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llClearAllResults.LinkColor = System.Drawing.Color.Black
        Me.llClearAllResults.Location = New System.Drawing.Point(560, 535)
        Me.llClearAllResults.Name = "llClearAllResults"
        Me.llClearAllResults.Size = New System.Drawing.Size(56, 17)
        Me.llClearAllResults.TabIndex = 28
        Me.llClearAllResults.TabStop = True
        Me.llClearAllResults.Text = "Clear All"
        Me.llClearAllResults.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'llSelectAllResults
        '
        Me.llSelectAllResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llSelectAllResults.LinkColor = System.Drawing.Color.Black
        Me.llSelectAllResults.Location = New System.Drawing.Point(288, 535)
        Me.llSelectAllResults.Name = "llSelectAllResults"
        Me.llSelectAllResults.Size = New System.Drawing.Size(56, 17)
        Me.llSelectAllResults.TabIndex = 27
        Me.llSelectAllResults.TabStop = True
        Me.llSelectAllResults.Text = "Select All"
        '
        'txtHL7
        '
        Me.txtHL7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHL7.Location = New System.Drawing.Point(624, 8)
        Me.txtHL7.Multiline = True
        Me.txtHL7.Name = "txtHL7"
        Me.txtHL7.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHL7.Size = New System.Drawing.Size(496, 576)
        Me.txtHL7.TabIndex = 31
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(288, 88)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(328, 269)
        Me.TreeView1.TabIndex = 13
        '
        'cboWebServiceSelection
        '
        Me.cboWebServiceSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWebServiceSelection.Items.AddRange(New Object() {"Results Retrieval (JAX-RS)", "Results Retrieval (JAX-WS)"})
        Me.cboWebServiceSelection.Location = New System.Drawing.Point(409, 31)
        Me.cboWebServiceSelection.Name = "cboWebServiceSelection"
        Me.cboWebServiceSelection.Size = New System.Drawing.Size(175, 21)
        Me.cboWebServiceSelection.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(316, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 17)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Web Service:"
        '
        'lblMoreAvailable
        '
        Me.lblMoreAvailable.AutoSize = True
        Me.lblMoreAvailable.Location = New System.Drawing.Point(501, 565)
        Me.lblMoreAvailable.Name = "lblMoreAvailable"
        Me.lblMoreAvailable.Size = New System.Drawing.Size(115, 13)
        Me.lblMoreAvailable.TabIndex = 43
        Me.lblMoreAvailable.Text = "More Results Available"
        Me.lblMoreAvailable.Visible = False
        '
        'TestResults
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1128, 622)
        Me.Controls.Add(Me.lblMoreAvailable)
        Me.Controls.Add(Me.cboWebServiceSelection)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.txtHL7)
        Me.Controls.Add(Me.llClearAllResults)
        Me.Controls.Add(Me.llSelectAllResults)
        Me.Controls.Add(Me.llClearAllProvAccts)
        Me.Controls.Add(Me.llSelectAllProvAccts)
        Me.Controls.Add(Me.btnGetMore)
        Me.Controls.Add(Me.btnAckResults)
        Me.Controls.Add(Me.lstGetResults)
        Me.Controls.Add(Me.cboSearchType)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboResultsType)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstProviderAccts)
        Me.Controls.Add(Me.dtEndDate)
        Me.Controls.Add(Me.dtStartDate)
        Me.Controls.Add(Me.txtMaxMsgs)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.btnGetProviderAccounts)
        Me.Controls.Add(Me.lblNumGetResults)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.lblMaxMessages)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnGetResults)
        Me.Controls.Add(Me.cboWebServiceURL)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnClose)
        Me.MinimumSize = New System.Drawing.Size(632, 544)
        Me.Name = "TestResults"
        Me.Text = "Results Service Client"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
