Partial Class ActivationWizard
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

    Friend WithEvents lblStepInfo As System.Windows.Forms.Label
    Friend WithEvents LblPacksInfo As System.Windows.Forms.Label
    Friend WithEvents grpFinishPage As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerialkey As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents grpSerialKey As System.Windows.Forms.GroupBox
    Friend WithEvents linkActivate As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbResponse As System.Windows.Forms.TextBox
    Friend WithEvents tbRequest As System.Windows.Forms.TextBox
    Friend WithEvents grpReqResHandler As System.Windows.Forms.GroupBox
    Friend WithEvents clbPackList As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpPackSelect As System.Windows.Forms.GroupBox
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
    Friend WithEvents btnExit2 As System.Windows.Forms.Button
    Friend WithEvents btnNext2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblwelcome2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents linkSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnViewLog As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbOnline As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffline As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents hlpEditor As System.Windows.Forms.HelpProvider

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationWizard))
        Me.lblStepInfo = New System.Windows.Forms.Label
        Me.LblPacksInfo = New System.Windows.Forms.Label
        Me.grpFinishPage = New System.Windows.Forms.GroupBox
        Me.linkSupport = New System.Windows.Forms.LinkLabel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtSerialkey = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.grpSerialKey = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbOnline = New System.Windows.Forms.RadioButton
        Me.rbOffline = New System.Windows.Forms.RadioButton
        Me.linkActivate = New System.Windows.Forms.LinkLabel
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.tbResponse = New System.Windows.Forms.TextBox
        Me.tbRequest = New System.Windows.Forms.TextBox
        Me.grpReqResHandler = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.clbPackList = New System.Windows.Forms.CheckedListBox
        Me.grpPackSelect = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblwelcome2 = New System.Windows.Forms.Label
        Me.btnBack2 = New System.Windows.Forms.Button
        Me.btnExit2 = New System.Windows.Forms.Button
        Me.btnNext2 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblWelcome = New System.Windows.Forms.Label
        Me.btnViewLog = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.hlpEditor = New System.Windows.Forms.HelpProvider
        Me.grpFinishPage.SuspendLayout()
        Me.grpSerialKey.SuspendLayout()
        Me.grpReqResHandler.SuspendLayout()
        Me.grpPackSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStepInfo
        '
        Me.lblStepInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblStepInfo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblStepInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStepInfo.ForeColor = System.Drawing.Color.Black
        Me.lblStepInfo.Location = New System.Drawing.Point(400, 35)
        Me.lblStepInfo.Name = "lblStepInfo"
        Me.lblStepInfo.Size = New System.Drawing.Size(88, 16)
        Me.lblStepInfo.TabIndex = 18
        Me.lblStepInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblPacksInfo
        '
        Me.LblPacksInfo.BackColor = System.Drawing.Color.Transparent
        Me.LblPacksInfo.Location = New System.Drawing.Point(24, 135)
        Me.LblPacksInfo.Name = "LblPacksInfo"
        Me.LblPacksInfo.Size = New System.Drawing.Size(288, 72)
        Me.LblPacksInfo.TabIndex = 7
        '
        'grpFinishPage
        '
        Me.grpFinishPage.BackColor = System.Drawing.Color.Transparent
        Me.grpFinishPage.Controls.Add(Me.linkSupport)
        Me.grpFinishPage.Controls.Add(Me.Label8)
        Me.grpFinishPage.Controls.Add(Me.Label9)
        Me.grpFinishPage.Controls.Add(Me.Label10)
        Me.grpFinishPage.Controls.Add(Me.LblPacksInfo)
        Me.grpFinishPage.Location = New System.Drawing.Point(-1, 56)
        Me.grpFinishPage.Name = "grpFinishPage"
        Me.grpFinishPage.Size = New System.Drawing.Size(495, 264)
        Me.grpFinishPage.TabIndex = 24
        Me.grpFinishPage.TabStop = False
        '
        'linkSupport
        '
        Me.linkSupport.BackColor = System.Drawing.Color.Transparent
        Me.linkSupport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkSupport.Location = New System.Drawing.Point(308, 212)
        Me.linkSupport.Name = "linkSupport"
        Me.linkSupport.Size = New System.Drawing.Size(144, 24)
        Me.linkSupport.TabIndex = 11
        Me.linkSupport.TabStop = True
        Me.linkSupport.Text = "support@vendor.example"
        Me.ToolTip1.SetToolTip(Me.linkSupport, "email here")
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(456, 32)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Congratulations! You have successfully activated your copy of Belrivo and selected components."
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 213)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(352, 16)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "If you have any queries or comments, email us at"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(464, 24)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "To view the summary of your activation, click the 'View Log' button below. "
        '
        'txtSerialkey
        '
        Me.txtSerialkey.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialkey.Location = New System.Drawing.Point(16, 57)
        Me.txtSerialkey.MaxLength = 19
        Me.txtSerialkey.Name = "txtSerialkey"
        Me.txtSerialkey.Size = New System.Drawing.Size(472, 22)
        Me.txtSerialkey.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(468, 20)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Enter the Serial Key you have received:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(421, 21)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Select an activation method:"
        '
        'grpSerialKey
        '
        Me.grpSerialKey.BackColor = System.Drawing.Color.Transparent
        Me.grpSerialKey.Controls.Add(Me.Label6)
        Me.grpSerialKey.Controls.Add(Me.Label1)
        Me.grpSerialKey.Controls.Add(Me.rbOnline)
        Me.grpSerialKey.Controls.Add(Me.rbOffline)
        Me.grpSerialKey.Controls.Add(Me.Label2)
        Me.grpSerialKey.Controls.Add(Me.Label7)
        Me.grpSerialKey.Controls.Add(Me.txtSerialkey)
        Me.grpSerialKey.Location = New System.Drawing.Point(-1, 57)
        Me.grpSerialKey.Name = "grpSerialKey"
        Me.grpSerialKey.Size = New System.Drawing.Size(495, 263)
        Me.grpSerialKey.TabIndex = 23
        Me.grpSerialKey.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(36, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(444, 32)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "(Select this option if you do not have direct internet access or if your firewall blocks access to our server)"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "(Select this option if you have direct internet access)"
        '
        'rbOnline
        '
        Me.rbOnline.BackColor = System.Drawing.Color.Transparent
        Me.rbOnline.Checked = True
        Me.rbOnline.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOnline.Location = New System.Drawing.Point(16, 120)
        Me.rbOnline.Name = "rbOnline"
        Me.rbOnline.Size = New System.Drawing.Size(304, 24)
        Me.rbOnline.TabIndex = 35
        Me.rbOnline.TabStop = True
        Me.rbOnline.Text = "Online Activation (Recommended)"
        Me.rbOnline.UseVisualStyleBackColor = False
        '
        'rbOffline
        '
        Me.rbOffline.BackColor = System.Drawing.Color.Transparent
        Me.rbOffline.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOffline.Location = New System.Drawing.Point(16, 176)
        Me.rbOffline.Name = "rbOffline"
        Me.rbOffline.Size = New System.Drawing.Size(304, 24)
        Me.rbOffline.TabIndex = 36
        Me.rbOffline.Text = "Offline Activation"
        Me.rbOffline.UseVisualStyleBackColor = False
        '
        'linkActivate
        '
        Me.linkActivate.BackColor = System.Drawing.Color.Transparent
        Me.linkActivate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkActivate.Location = New System.Drawing.Point(30, 56)
        Me.linkActivate.Name = "linkActivate"
        Me.linkActivate.Size = New System.Drawing.Size(346, 16)
        Me.linkActivate.TabIndex = 10
        Me.linkActivate.TabStop = True
        Me.linkActivate.Text = "http://www.vendor.example/License/Activate.aspx"
        Me.ToolTip1.SetToolTip(Me.linkActivate, "Get your response key here")
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 144)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(176, 15)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Activation Request Key :"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 204)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 14)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Activation Response Key:"
        '
        'tbResponse
        '
        Me.tbResponse.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbResponse.Location = New System.Drawing.Point(16, 218)
        Me.tbResponse.Multiline = True
        Me.tbResponse.Name = "tbResponse"
        Me.tbResponse.Size = New System.Drawing.Size(472, 38)
        Me.tbResponse.TabIndex = 15
        '
        'tbRequest
        '
        Me.tbRequest.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbRequest.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbRequest.Location = New System.Drawing.Point(16, 161)
        Me.tbRequest.Multiline = True
        Me.tbRequest.Name = "tbRequest"
        Me.tbRequest.ReadOnly = True
        Me.tbRequest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbRequest.Size = New System.Drawing.Size(472, 38)
        Me.tbRequest.TabIndex = 13
        '
        'grpReqResHandler
        '
        Me.grpReqResHandler.BackColor = System.Drawing.Color.Transparent
        Me.grpReqResHandler.Controls.Add(Me.Label14)
        Me.grpReqResHandler.Controls.Add(Me.Label16)
        Me.grpReqResHandler.Controls.Add(Me.Label11)
        Me.grpReqResHandler.Controls.Add(Me.Label5)
        Me.grpReqResHandler.Controls.Add(Me.Label15)
        Me.grpReqResHandler.Controls.Add(Me.tbResponse)
        Me.grpReqResHandler.Controls.Add(Me.Label12)
        Me.grpReqResHandler.Controls.Add(Me.tbRequest)
        Me.grpReqResHandler.Controls.Add(Me.Label13)
        Me.grpReqResHandler.Controls.Add(Me.linkActivate)
        Me.grpReqResHandler.Location = New System.Drawing.Point(-1, 57)
        Me.grpReqResHandler.Name = "grpReqResHandler"
        Me.grpReqResHandler.Size = New System.Drawing.Size(495, 263)
        Me.grpReqResHandler.TabIndex = 22
        Me.grpReqResHandler.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(30, 119)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(480, 16)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "and enter it in the box below."
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(16, 100)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(490, 16)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "4. Next, use a CD-ROM or USB Flash drive to copy the Activation Response Key"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(466, 16)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "3. The web page will guide you on how to get your Activation Response Key."
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(464, 18)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "2. Next, use a computer with an Internet connection and launch"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(290, 16)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "1. Copy and store the Activation Request Key "
        '
        'clbPackList
        '
        Me.clbPackList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbPackList.CheckOnClick = True
        Me.clbPackList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbPackList.Location = New System.Drawing.Point(16, 112)
        Me.clbPackList.Name = "clbPackList"
        Me.clbPackList.Size = New System.Drawing.Size(470, 121)
        Me.clbPackList.TabIndex = 14
        '
        'grpPackSelect
        '
        Me.grpPackSelect.BackColor = System.Drawing.Color.Transparent
        Me.grpPackSelect.Controls.Add(Me.Label3)
        Me.grpPackSelect.Controls.Add(Me.lblwelcome2)
        Me.grpPackSelect.Controls.Add(Me.clbPackList)
        Me.grpPackSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPackSelect.Location = New System.Drawing.Point(-1, 57)
        Me.grpPackSelect.Name = "grpPackSelect"
        Me.grpPackSelect.Size = New System.Drawing.Size(495, 263)
        Me.grpPackSelect.TabIndex = 21
        Me.grpPackSelect.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(473, 44)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "The activation wizard has detected that you have following components installed on your machine. Select the components you would like to activate."
        '
        'lblwelcome2
        '
        Me.lblwelcome2.BackColor = System.Drawing.Color.Transparent
        Me.lblwelcome2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwelcome2.Location = New System.Drawing.Point(16, 16)
        Me.lblwelcome2.Name = "lblwelcome2"
        Me.lblwelcome2.Size = New System.Drawing.Size(454, 36)
        Me.lblwelcome2.TabIndex = 17
        Me.lblwelcome2.Text = "Welcome to the Belrivo Activation Wizard. Follow a few simple steps and activate your copy."
        '
        'btnBack2
        '
        Me.btnBack2.BackColor = System.Drawing.Color.Silver
        Me.btnBack2.Enabled = False
        Me.btnBack2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack2.Location = New System.Drawing.Point(261, 328)
        Me.btnBack2.Name = "btnBack2"
        Me.btnBack2.Size = New System.Drawing.Size(72, 24)
        Me.btnBack2.TabIndex = 15
        Me.btnBack2.Text = "&Back"
        Me.ToolTip1.SetToolTip(Me.btnBack2, "Back")
        Me.btnBack2.UseVisualStyleBackColor = False
        '
        'btnExit2
        '
        Me.btnExit2.BackColor = System.Drawing.Color.Silver
        Me.btnExit2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit2.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnExit2.ForeColor = System.Drawing.Color.Black
        Me.btnExit2.Location = New System.Drawing.Point(415, 328)
        Me.btnExit2.Name = "btnExit2"
        Me.btnExit2.Size = New System.Drawing.Size(72, 24)
        Me.btnExit2.TabIndex = 10
        Me.btnExit2.Text = "E&xit"
        Me.ToolTip1.SetToolTip(Me.btnExit2, "Exit")
        Me.btnExit2.UseVisualStyleBackColor = False
        '
        'btnNext2
        '
        Me.btnNext2.BackColor = System.Drawing.Color.Silver
        Me.btnNext2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext2.Location = New System.Drawing.Point(338, 328)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(72, 24)
        Me.btnNext2.TabIndex = 0
        Me.btnNext2.Text = "&Next"
        Me.ToolTip1.SetToolTip(Me.btnNext2, "Next")
        Me.btnNext2.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Welcome to Belrivo"
        '
        'lblWelcome
        '
        Me.lblWelcome.BackColor = System.Drawing.Color.Transparent
        Me.lblWelcome.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.Location = New System.Drawing.Point(16, 32)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(392, 24)
        Me.lblWelcome.TabIndex = 47
        Me.lblWelcome.Text = "This wizard will help you activate your copy of Belrivo."
        '
        'btnViewLog
        '
        Me.btnViewLog.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewLog.Location = New System.Drawing.Point(96, 328)
        Me.btnViewLog.Name = "btnViewLog"
        Me.btnViewLog.Size = New System.Drawing.Size(82, 24)
        Me.btnViewLog.TabIndex = 51
        Me.btnViewLog.Text = "&View Log"
        Me.ToolTip1.SetToolTip(Me.btnViewLog, "View Log")
        Me.btnViewLog.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(16, 328)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 50
        Me.btnHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Help")
        '
        'VScrollBar1
        '
        Me.VScrollBar1.BackColor = System.Drawing.Color.Silver
        Me.VScrollBar1.Location = New System.Drawing.Point(496, 336)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 80)
        Me.VScrollBar1.TabIndex = 45
        '
        'ActivationWizard
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(496, 358)
        Me.Controls.Add(Me.lblStepInfo)
        Me.Controls.Add(Me.btnViewLog)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblWelcome)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.btnBack2)
        Me.Controls.Add(Me.btnExit2)
        Me.Controls.Add(Me.btnNext2)
        Me.Controls.Add(Me.grpReqResHandler)
        Me.Controls.Add(Me.grpSerialKey)
        Me.Controls.Add(Me.grpPackSelect)
        Me.Controls.Add(Me.grpFinishPage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = CLASSNAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Belrivo Activation Wizard"
        Me.grpFinishPage.ResumeLayout(False)
        Me.grpSerialKey.ResumeLayout(False)
        Me.grpSerialKey.PerformLayout()
        Me.grpReqResHandler.ResumeLayout(False)
        Me.grpReqResHandler.PerformLayout()
        Me.grpPackSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
