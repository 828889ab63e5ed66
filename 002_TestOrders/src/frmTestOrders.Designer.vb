Partial Class frmTestOrders
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboWebServiceURL As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnLoadFromFile As System.Windows.Forms.Button
    Friend WithEvents btnSaveToFile As System.Windows.Forms.Button
    Friend WithEvents txtOrdersHL7Message As System.Windows.Forms.TextBox
    Friend WithEvents btnSendOrder As System.Windows.Forms.Button
    Friend WithEvents chkValidateOnly As System.Windows.Forms.CheckBox
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboWebServiceSelection As System.Windows.Forms.ComboBox
    Friend WithEvents lblHL7Message As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboWebServiceURL = New System.Windows.Forms.ComboBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnLoadFromFile = New System.Windows.Forms.Button
        Me.btnSaveToFile = New System.Windows.Forms.Button
        Me.txtOrdersHL7Message = New System.Windows.Forms.TextBox
        Me.lblHL7Message = New System.Windows.Forms.Label
        Me.btnSendOrder = New System.Windows.Forms.Button
        Me.chkValidateOnly = New System.Windows.Forms.CheckBox
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.lblResults = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboWebServiceSelection = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Client Id:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(72, 8)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(152, 20)
        Me.txtUserName.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(240, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Client Secret:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(315, 8)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(155, 20)
        Me.txtPassword.TabIndex = 25
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 34)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 16)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Hub Host URL:"
        '
        'cboWebServiceURL
        '
        Me.cboWebServiceURL.Items.AddRange(New Object() {"https://certhubservices.labhub.example/", "https://hubservices.labhub.example/"})
        Me.cboWebServiceURL.Location = New System.Drawing.Point(127, 32)
        Me.cboWebServiceURL.Name = "cboWebServiceURL"
        Me.cboWebServiceURL.Size = New System.Drawing.Size(320, 21)
        Me.cboWebServiceURL.TabIndex = 28
        '
        'btnLoadFromFile
        '
        Me.btnLoadFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadFromFile.Location = New System.Drawing.Point(505, 58)
        Me.btnLoadFromFile.Name = "btnLoadFromFile"
        Me.btnLoadFromFile.Size = New System.Drawing.Size(105, 23)
        Me.btnLoadFromFile.TabIndex = 33
        Me.btnLoadFromFile.Text = "Load from File..."
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveToFile.Location = New System.Drawing.Point(390, 58)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(105, 23)
        Me.btnSaveToFile.TabIndex = 32
        Me.btnSaveToFile.Text = "Save to File..."
        '
        'txtOrdersHL7Message
        '
        Me.txtOrdersHL7Message.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrdersHL7Message.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrdersHL7Message.Location = New System.Drawing.Point(8, 96)
        Me.txtOrdersHL7Message.Multiline = True
        Me.txtOrdersHL7Message.Name = "txtOrdersHL7Message"
        Me.txtOrdersHL7Message.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOrdersHL7Message.Size = New System.Drawing.Size(602, 144)
        Me.txtOrdersHL7Message.TabIndex = 31
        Me.txtOrdersHL7Message.WordWrap = False
        '
        'lblHL7Message
        '
        Me.lblHL7Message.Location = New System.Drawing.Point(8, 80)
        Me.lblHL7Message.Name = "lblHL7Message"
        Me.lblHL7Message.Size = New System.Drawing.Size(84, 16)
        Me.lblHL7Message.TabIndex = 30
        Me.lblHL7Message.Text = "HL7 Message:"
        '
        'btnSendOrder
        '
        Me.btnSendOrder.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSendOrder.Location = New System.Drawing.Point(250, 248)
        Me.btnSendOrder.Name = "btnSendOrder"
        Me.btnSendOrder.Size = New System.Drawing.Size(88, 24)
        Me.btnSendOrder.TabIndex = 29
        Me.btnSendOrder.Text = "Send Order"
        '
        'chkValidateOnly
        '
        Me.chkValidateOnly.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.chkValidateOnly.Location = New System.Drawing.Point(346, 248)
        Me.chkValidateOnly.Name = "chkValidateOnly"
        Me.chkValidateOnly.Size = New System.Drawing.Size(104, 24)
        Me.chkValidateOnly.TabIndex = 36
        Me.chkValidateOnly.Text = "Validate Only"
        '
        'txtResults
        '
        Me.txtResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResults.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.Location = New System.Drawing.Point(8, 297)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(602, 159)
        Me.txtResults.TabIndex = 46
        Me.txtResults.WordWrap = False
        '
        'lblResults
        '
        Me.lblResults.Location = New System.Drawing.Point(8, 280)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(84, 16)
        Me.lblResults.TabIndex = 45
        Me.lblResults.Text = "Results:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.Location = New System.Drawing.Point(266, 464)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 44
        Me.btnClose.Text = "Close"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 17)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Web Service:"
        '
        'cboWebServiceSelection
        '
        Me.cboWebServiceSelection.Items.AddRange(New Object() {"Order Service (JAX-RS)", "Order Service (JAX-WS)"})
        Me.cboWebServiceSelection.Location = New System.Drawing.Point(127, 59)
        Me.cboWebServiceSelection.Name = "cboWebServiceSelection"
        Me.cboWebServiceSelection.Size = New System.Drawing.Size(144, 21)
        Me.cboWebServiceSelection.TabIndex = 48
        '
        'frmTestOrders
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(616, 494)
        Me.Controls.Add(Me.cboWebServiceSelection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.lblResults)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chkValidateOnly)
        Me.Controls.Add(Me.txtOrdersHL7Message)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.btnLoadFromFile)
        Me.Controls.Add(Me.btnSaveToFile)
        Me.Controls.Add(Me.lblHL7Message)
        Me.Controls.Add(Me.btnSendOrder)
        Me.Controls.Add(Me.cboWebServiceURL)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.MinimumSize = New System.Drawing.Size(480, 420)
        Me.Name = "frmTestOrders"
        Me.Text = "Orders Service Client"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
