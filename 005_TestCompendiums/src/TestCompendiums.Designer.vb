<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestCompendiums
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
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRequest = New System.Windows.Forms.Button()
        Me.btnRetrieve = New System.Windows.Forms.Button()
        Me.btnAck = New System.Windows.Forms.Button()
        Me.txtResponse = New System.Windows.Forms.TextBox()
        Me.lstFullFiles = New System.Windows.Forms.ListBox()
        Me.lstDeltaFiles = New System.Windows.Forms.ListBox()
        Me.lstPFullFiles = New System.Windows.Forms.ListBox()
        Me.lstPDeltaFiles = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRetrievURI = New System.Windows.Forms.TextBox()
        Me.txtAckURI = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cboWebServiceURL = New System.Windows.Forms.ComboBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(110, 54)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(2)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(164, 20)
        Me.txtUser.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(110, 77)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(164, 20)
        Me.txtPassword.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 57)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "User Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 80)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Password:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 31)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Web Service URL:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnRequest
        '
        Me.btnRequest.Location = New System.Drawing.Point(196, 123)
        Me.btnRequest.Margin = New System.Windows.Forms.Padding(2)
        Me.btnRequest.Name = "btnRequest"
        Me.btnRequest.Size = New System.Drawing.Size(68, 23)
        Me.btnRequest.TabIndex = 6
        Me.btnRequest.Text = "Request"
        Me.btnRequest.UseVisualStyleBackColor = True
        '
        'btnRetrieve
        '
        Me.btnRetrieve.Location = New System.Drawing.Point(457, 123)
        Me.btnRetrieve.Margin = New System.Windows.Forms.Padding(2)
        Me.btnRetrieve.Name = "btnRetrieve"
        Me.btnRetrieve.Size = New System.Drawing.Size(76, 23)
        Me.btnRetrieve.TabIndex = 7
        Me.btnRetrieve.Text = "Retrieve"
        Me.btnRetrieve.UseVisualStyleBackColor = True
        '
        'btnAck
        '
        Me.btnAck.Location = New System.Drawing.Point(754, 123)
        Me.btnAck.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAck.Name = "btnAck"
        Me.btnAck.Size = New System.Drawing.Size(68, 23)
        Me.btnAck.TabIndex = 8
        Me.btnAck.Text = "ACK"
        Me.btnAck.UseVisualStyleBackColor = True
        '
        'txtResponse
        '
        Me.txtResponse.Location = New System.Drawing.Point(516, 281)
        Me.txtResponse.Margin = New System.Windows.Forms.Padding(2)
        Me.txtResponse.Multiline = True
        Me.txtResponse.Name = "txtResponse"
        Me.txtResponse.ReadOnly = True
        Me.txtResponse.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResponse.Size = New System.Drawing.Size(306, 216)
        Me.txtResponse.TabIndex = 9
        '
        'lstFullFiles
        '
        Me.lstFullFiles.FormattingEnabled = True
        Me.lstFullFiles.Location = New System.Drawing.Point(110, 164)
        Me.lstFullFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.lstFullFiles.Name = "lstFullFiles"
        Me.lstFullFiles.ScrollAlwaysVisible = True
        Me.lstFullFiles.Size = New System.Drawing.Size(237, 69)
        Me.lstFullFiles.TabIndex = 10
        '
        'lstDeltaFiles
        '
        Me.lstDeltaFiles.FormattingEnabled = True
        Me.lstDeltaFiles.Location = New System.Drawing.Point(110, 256)
        Me.lstDeltaFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.lstDeltaFiles.Name = "lstDeltaFiles"
        Me.lstDeltaFiles.ScrollAlwaysVisible = True
        Me.lstDeltaFiles.Size = New System.Drawing.Size(237, 69)
        Me.lstDeltaFiles.TabIndex = 11
        '
        'lstPFullFiles
        '
        Me.lstPFullFiles.FormattingEnabled = True
        Me.lstPFullFiles.Location = New System.Drawing.Point(110, 341)
        Me.lstPFullFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.lstPFullFiles.Name = "lstPFullFiles"
        Me.lstPFullFiles.ScrollAlwaysVisible = True
        Me.lstPFullFiles.Size = New System.Drawing.Size(237, 69)
        Me.lstPFullFiles.TabIndex = 12
        '
        'lstPDeltaFiles
        '
        Me.lstPDeltaFiles.FormattingEnabled = True
        Me.lstPDeltaFiles.Location = New System.Drawing.Point(110, 428)
        Me.lstPDeltaFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.lstPDeltaFiles.Name = "lstPDeltaFiles"
        Me.lstPDeltaFiles.ScrollAlwaysVisible = True
        Me.lstPDeltaFiles.Size = New System.Drawing.Size(237, 69)
        Me.lstPDeltaFiles.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 164)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Full Files"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 256)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Delta Files"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 341)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Prev Full Files"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 428)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Prev Delta Files"
        '
        'txtRetrievURI
        '
        Me.txtRetrievURI.Location = New System.Drawing.Point(395, 164)
        Me.txtRetrievURI.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRetrievURI.Multiline = True
        Me.txtRetrievURI.Name = "txtRetrievURI"
        Me.txtRetrievURI.ReadOnly = True
        Me.txtRetrievURI.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRetrievURI.Size = New System.Drawing.Size(255, 65)
        Me.txtRetrievURI.TabIndex = 18
        '
        'txtAckURI
        '
        Me.txtAckURI.Location = New System.Drawing.Point(681, 162)
        Me.txtAckURI.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAckURI.Multiline = True
        Me.txtAckURI.Name = "txtAckURI"
        Me.txtAckURI.ReadOnly = True
        Me.txtAckURI.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAckURI.Size = New System.Drawing.Size(255, 71)
        Me.txtAckURI.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(422, 281)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Raw Response"
        '
        'cboWebServiceURL
        '
        Me.cboWebServiceURL.Location = New System.Drawing.Point(111, 28)
        Me.cboWebServiceURL.Name = "cboWebServiceURL"
        Me.cboWebServiceURL.Size = New System.Drawing.Size(292, 21)
        Me.cboWebServiceURL.TabIndex = 24
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(442, 536)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(309, 74)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(83, 23)
        Me.btnVerify.TabIndex = 26
        Me.btnVerify.Text = "Verify Access"
        Me.btnVerify.UseVisualStyleBackColor = True
        '
        'TestCompendiums
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 581)
        Me.Controls.Add(Me.btnVerify)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cboWebServiceURL)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtAckURI)
        Me.Controls.Add(Me.txtRetrievURI)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstPDeltaFiles)
        Me.Controls.Add(Me.lstPFullFiles)
        Me.Controls.Add(Me.lstDeltaFiles)
        Me.Controls.Add(Me.lstFullFiles)
        Me.Controls.Add(Me.txtResponse)
        Me.Controls.Add(Me.btnAck)
        Me.Controls.Add(Me.btnRetrieve)
        Me.Controls.Add(Me.btnRequest)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUser)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "TestCompendiums"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRequest As System.Windows.Forms.Button
    Friend WithEvents btnRetrieve As System.Windows.Forms.Button
    Friend WithEvents btnAck As System.Windows.Forms.Button
    Friend WithEvents txtResponse As System.Windows.Forms.TextBox
    Friend WithEvents lstFullFiles As System.Windows.Forms.ListBox
    Friend WithEvents lstDeltaFiles As System.Windows.Forms.ListBox
    Friend WithEvents lstPFullFiles As System.Windows.Forms.ListBox
    Friend WithEvents lstPDeltaFiles As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRetrievURI As System.Windows.Forms.TextBox
    Friend WithEvents txtAckURI As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cboWebServiceURL As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnVerify As System.Windows.Forms.Button

End Class
