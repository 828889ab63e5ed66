<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestRadiologyResults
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUsername = New System.Windows.Forms.Label
        Me.txtBoxUsername = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtBoxPassword = New System.Windows.Forms.TextBox
        Me.lblHubServiceURL = New System.Windows.Forms.Label
        Me.cboWebserviceURL = New System.Windows.Forms.ComboBox
        Me.lblHL7Msg = New System.Windows.Forms.Label
        Me.btnSaveHL7 = New System.Windows.Forms.Button
        Me.btnLoadHL7 = New System.Windows.Forms.Button
        Me.txtHL7 = New System.Windows.Forms.TextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.lblResults = New System.Windows.Forms.Label
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(12, 9)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(58, 13)
        Me.lblUsername.TabIndex = 0
        Me.lblUsername.Text = "Username:"
        '
        'txtBoxUsername
        '
        Me.txtBoxUsername.Location = New System.Drawing.Point(77, 9)
        Me.txtBoxUsername.Name = "txtBoxUsername"
        Me.txtBoxUsername.Size = New System.Drawing.Size(151, 20)
        Me.txtBoxUsername.TabIndex = 1
        Me.txtBoxUsername.Text = "test"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(254, 9)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password:"
        '
        'txtBoxPassword
        '
        Me.txtBoxPassword.Location = New System.Drawing.Point(317, 9)
        Me.txtBoxPassword.Name = "txtBoxPassword"
        Me.txtBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtBoxPassword.Size = New System.Drawing.Size(180, 20)
        Me.txtBoxPassword.TabIndex = 3
        Me.txtBoxPassword.Text = "PASSWORD_PLACEHOLDER"
        '
        'lblHubServiceURL
        '
        Me.lblHubServiceURL.AutoSize = True
        Me.lblHubServiceURL.Location = New System.Drawing.Point(12, 38)
        Me.lblHubServiceURL.Name = "lblHubServiceURL"
        Me.lblHubServiceURL.Size = New System.Drawing.Size(120, 13)
        Me.lblHubServiceURL.TabIndex = 4
        Me.lblHubServiceURL.Text = "Hub Web Service URL:"
        '
        'cboWebserviceURL
        '
        Me.cboWebserviceURL.FormattingEnabled = True
        Me.cboWebserviceURL.Items.AddRange(New Object() {"https://cert.hub.example/", "https://hubservices.example/"})
        Me.cboWebserviceURL.Location = New System.Drawing.Point(141, 38)
        Me.cboWebserviceURL.Name = "cboWebserviceURL"
        Me.cboWebserviceURL.Size = New System.Drawing.Size(356, 21)
        Me.cboWebserviceURL.TabIndex = 5
        '
        'lblHL7Msg
        '
        Me.lblHL7Msg.AutoSize = True
        Me.lblHL7Msg.Location = New System.Drawing.Point(12, 83)
        Me.lblHL7Msg.Name = "lblHL7Msg"
        Me.lblHL7Msg.Size = New System.Drawing.Size(76, 13)
        Me.lblHL7Msg.TabIndex = 6
        Me.lblHL7Msg.Text = "HL7 Message:"
        '
        'btnSaveHL7
        '
        Me.btnSaveHL7.Location = New System.Drawing.Point(355, 70)
        Me.btnSaveHL7.Name = "btnSaveHL7"
        Me.btnSaveHL7.Size = New System.Drawing.Size(110, 23)
        Me.btnSaveHL7.TabIndex = 7
        Me.btnSaveHL7.Text = "Save to File..."
        Me.btnSaveHL7.UseVisualStyleBackColor = True
        '
        'btnLoadHL7
        '
        Me.btnLoadHL7.Location = New System.Drawing.Point(471, 70)
        Me.btnLoadHL7.Name = "btnLoadHL7"
        Me.btnLoadHL7.Size = New System.Drawing.Size(110, 23)
        Me.btnLoadHL7.TabIndex = 8
        Me.btnLoadHL7.Text = "Load from File..."
        Me.btnLoadHL7.UseVisualStyleBackColor = True
        '
        'txtHL7
        '
        Me.txtHL7.Location = New System.Drawing.Point(15, 99)
        Me.txtHL7.Multiline = True
        Me.txtHL7.Name = "txtHL7"
        Me.txtHL7.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHL7.Size = New System.Drawing.Size(566, 149)
        Me.txtHL7.TabIndex = 9
        Me.txtHL7.WordWrap = False
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(228, 254)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(143, 23)
        Me.btnSend.TabIndex = 10
        Me.btnSend.Text = "Send Radiology Result"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'lblResults
        '
        Me.lblResults.AutoSize = True
        Me.lblResults.Location = New System.Drawing.Point(15, 278)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(45, 13)
        Me.lblResults.TabIndex = 12
        Me.lblResults.Text = "Results:"
        '
        'txtResults
        '
        Me.txtResults.Location = New System.Drawing.Point(15, 294)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(566, 149)
        Me.txtResults.TabIndex = 13
        Me.txtResults.WordWrap = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(257, 452)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TestRadiologyResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 482)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.txtHL7)
        Me.Controls.Add(Me.btnLoadHL7)
        Me.Controls.Add(Me.btnSaveHL7)
        Me.Controls.Add(Me.lblHL7Msg)
        Me.Controls.Add(Me.cboWebserviceURL)
        Me.Controls.Add(Me.lblHubServiceURL)
        Me.Controls.Add(Me.txtBoxPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtBoxUsername)
        Me.Controls.Add(Me.lblUsername)
        Me.Name = "TestRadiologyResults"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Radiology Service Client"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtBoxUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblHubServiceURL As System.Windows.Forms.Label
    Friend WithEvents cboWebserviceURL As System.Windows.Forms.ComboBox
    Friend WithEvents lblHL7Msg As System.Windows.Forms.Label
    Friend WithEvents btnSaveHL7 As System.Windows.Forms.Button
    Friend WithEvents btnLoadHL7 As System.Windows.Forms.Button
    Friend WithEvents txtHL7 As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
