Partial Class frmIntPublisher
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMainPanel = New System.Windows.Forms.Panel()
        Me.pnlDimensionsHtml = New System.Windows.Forms.Panel()
        Me.lblSizeText4 = New System.Windows.Forms.Label()
        Me.lblSizeText3 = New System.Windows.Forms.Label()
        Me.lblSizeText2 = New System.Windows.Forms.Label()
        Me.lblSizeText1 = New System.Windows.Forms.Label()
        Me.lblSizeTitle = New System.Windows.Forms.Label()
        Me.picSizeTip = New System.Windows.Forms.PictureBox()
        Me.txtViewHeight = New System.Windows.Forms.TextBox()
        Me.txtViewWidth = New System.Windows.Forms.TextBox()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.rbCustomized = New System.Windows.Forms.RadioButton()
        Me.rbDefault = New System.Windows.Forms.RadioButton()
        Me.lblIntSize = New System.Windows.Forms.Label()
        Me.pnlLocButtons = New System.Windows.Forms.Panel()
        Me.btnSelectSedtopath = New System.Windows.Forms.PictureBox()
        Me.cmdPublish = New System.Windows.Forms.Button()
        Me.txtSendtopathDisplay = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblPublishLocation = New System.Windows.Forms.Label()
        Me.pnlTracking = New System.Windows.Forms.Panel()
        Me.lnklbClickHere = New System.Windows.Forms.LinkLabel()
        Me.lnklbSettings1 = New System.Windows.Forms.LinkLabel()
        Me.lblTackingData = New System.Windows.Forms.Label()
        Me.lblTrackingTitle = New System.Windows.Forms.Label()
        Me.picTrackingTip = New System.Windows.Forms.PictureBox()
        Me.txtSharedObjName = New System.Windows.Forms.TextBox()
        Me.lblShredObjName = New System.Windows.Forms.Label()
        Me.lnklbMoodle = New System.Windows.Forms.LinkLabel()
        Me.lnklbSettings0 = New System.Windows.Forms.LinkLabel()
        Me.rbtSharedObject = New System.Windows.Forms.RadioButton()
        Me.rbtJavascript = New System.Windows.Forms.RadioButton()
        Me.rbtAicc = New System.Windows.Forms.RadioButton()
        Me.rbtScorm2004 = New System.Windows.Forms.RadioButton()
        Me.rbtScorm12 = New System.Windows.Forms.RadioButton()
        Me.rbtTincan = New System.Windows.Forms.RadioButton()
        Me.chkTracking = New System.Windows.Forms.CheckBox()
        Me.pnlDimensionsFlash = New System.Windows.Forms.Panel()
        Me.rbtAS3Publish = New System.Windows.Forms.RadioButton()
        Me.rbtAS2Publish = New System.Windows.Forms.RadioButton()
        Me.cmbPublishType = New System.Windows.Forms.ComboBox()
        Me.lblOutputType = New System.Windows.Forms.Label()
        Me.picCloseButtonFlash = New System.Windows.Forms.PictureBox()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.pnlMainPanel.SuspendLayout()
        Me.pnlDimensionsHtml.SuspendLayout()
        CType(Me.picSizeTip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLocButtons.SuspendLayout()
        CType(Me.btnSelectSedtopath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTracking.SuspendLayout()
        CType(Me.picTrackingTip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDimensionsFlash.SuspendLayout()
        CType(Me.picCloseButtonFlash, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTitle.Location = New System.Drawing.Point(4, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(103, 18)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Publish Flash"
        '
        'pnlMainPanel
        '
        Me.pnlMainPanel.BackColor = System.Drawing.Color.White
        Me.pnlMainPanel.Controls.Add(Me.pnlDimensionsHtml)
        Me.pnlMainPanel.Controls.Add(Me.pnlLocButtons)
        Me.pnlMainPanel.Controls.Add(Me.pnlTracking)
        Me.pnlMainPanel.Controls.Add(Me.pnlDimensionsFlash)
        Me.pnlMainPanel.Location = New System.Drawing.Point(7, 34)
        Me.pnlMainPanel.Name = "pnlMainPanel"
        Me.pnlMainPanel.Size = New System.Drawing.Size(567, 378)
        Me.pnlMainPanel.TabIndex = 4
        '
        'pnlDimensionsHtml
        '
        Me.pnlDimensionsHtml.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDimensionsHtml.Controls.Add(Me.lblSizeText4)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblSizeText3)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblSizeText2)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblSizeText1)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblSizeTitle)
        Me.pnlDimensionsHtml.Controls.Add(Me.picSizeTip)
        Me.pnlDimensionsHtml.Controls.Add(Me.txtViewHeight)
        Me.pnlDimensionsHtml.Controls.Add(Me.txtViewWidth)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblHeight)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblWidth)
        Me.pnlDimensionsHtml.Controls.Add(Me.rbCustomized)
        Me.pnlDimensionsHtml.Controls.Add(Me.rbDefault)
        Me.pnlDimensionsHtml.Controls.Add(Me.lblIntSize)
        Me.pnlDimensionsHtml.Location = New System.Drawing.Point(11, 11)
        Me.pnlDimensionsHtml.Name = "pnlDimensionsHtml"
        Me.pnlDimensionsHtml.Size = New System.Drawing.Size(545, 108)
        Me.pnlDimensionsHtml.TabIndex = 8
        Me.pnlDimensionsHtml.Visible = False
        '
        'lblSizeText4
        '
        Me.lblSizeText4.AutoSize = True
        Me.lblSizeText4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblSizeText4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeText4.Location = New System.Drawing.Point(286, 77)
        Me.lblSizeText4.Name = "lblSizeText4"
        Me.lblSizeText4.Size = New System.Drawing.Size(54, 15)
        Me.lblSizeText4.TabIndex = 12
        Me.lblSizeText4.Text = "Size Text"
        '
        'lblSizeText3
        '
        Me.lblSizeText3.AutoSize = True
        Me.lblSizeText3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblSizeText3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeText3.Location = New System.Drawing.Point(286, 62)
        Me.lblSizeText3.Name = "lblSizeText3"
        Me.lblSizeText3.Size = New System.Drawing.Size(54, 15)
        Me.lblSizeText3.TabIndex = 11
        Me.lblSizeText3.Text = "Size Text"
        '
        'lblSizeText2
        '
        Me.lblSizeText2.AutoSize = True
        Me.lblSizeText2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblSizeText2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeText2.Location = New System.Drawing.Point(286, 46)
        Me.lblSizeText2.Name = "lblSizeText2"
        Me.lblSizeText2.Size = New System.Drawing.Size(54, 15)
        Me.lblSizeText2.TabIndex = 10
        Me.lblSizeText2.Text = "Size Text"
        '
        'lblSizeText1
        '
        Me.lblSizeText1.AutoSize = True
        Me.lblSizeText1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblSizeText1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeText1.Location = New System.Drawing.Point(286, 31)
        Me.lblSizeText1.Name = "lblSizeText1"
        Me.lblSizeText1.Size = New System.Drawing.Size(54, 15)
        Me.lblSizeText1.TabIndex = 9
        Me.lblSizeText1.Text = "Size Text"
        '
        'lblSizeTitle
        '
        Me.lblSizeTitle.AutoSize = True
        Me.lblSizeTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblSizeTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeTitle.Location = New System.Drawing.Point(286, 12)
        Me.lblSizeTitle.Name = "lblSizeTitle"
        Me.lblSizeTitle.Size = New System.Drawing.Size(58, 15)
        Me.lblSizeTitle.TabIndex = 8
        Me.lblSizeTitle.Text = "Size Title"
        '
        'picSizeTip
        '
        Me.picSizeTip.Image = My.Resources.Resources.pub_toptip_interactivity
        Me.picSizeTip.Location = New System.Drawing.Point(266, 8)
        Me.picSizeTip.Name = "picSizeTip"
        Me.picSizeTip.Size = New System.Drawing.Size(270, 91)
        Me.picSizeTip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSizeTip.TabIndex = 7
        Me.picSizeTip.TabStop = False
        '
        'txtViewHeight
        '
        Me.txtViewHeight.Enabled = False
        Me.txtViewHeight.Location = New System.Drawing.Point(181, 73)
        Me.txtViewHeight.MaxLength = 4
        Me.txtViewHeight.Name = "txtViewHeight"
        Me.txtViewHeight.Size = New System.Drawing.Size(61, 20)
        Me.txtViewHeight.TabIndex = 6
        '
        'txtViewWidth
        '
        Me.txtViewWidth.Enabled = False
        Me.txtViewWidth.Location = New System.Drawing.Point(58, 73)
        Me.txtViewWidth.MaxLength = 4
        Me.txtViewWidth.Name = "txtViewWidth"
        Me.txtViewWidth.Size = New System.Drawing.Size(58, 20)
        Me.txtViewWidth.TabIndex = 5
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeight.Location = New System.Drawing.Point(132, 75)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(43, 15)
        Me.lblHeight.TabIndex = 4
        Me.lblHeight.Text = "Height"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWidth.Location = New System.Drawing.Point(14, 76)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(38, 15)
        Me.lblWidth.TabIndex = 3
        Me.lblWidth.Text = "Width"
        '
        'rbCustomized
        '
        Me.rbCustomized.AutoSize = True
        Me.rbCustomized.Enabled = False
        Me.rbCustomized.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCustomized.Location = New System.Drawing.Point(135, 39)
        Me.rbCustomized.Name = "rbCustomized"
        Me.rbCustomized.Size = New System.Drawing.Size(91, 19)
        Me.rbCustomized.TabIndex = 2
        Me.rbCustomized.Text = "Customized"
        Me.rbCustomized.UseVisualStyleBackColor = True
        '
        'rbDefault
        '
        Me.rbDefault.AutoSize = True
        Me.rbDefault.Checked = True
        Me.rbDefault.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDefault.Location = New System.Drawing.Point(15, 39)
        Me.rbDefault.Name = "rbDefault"
        Me.rbDefault.Size = New System.Drawing.Size(64, 19)
        Me.rbDefault.TabIndex = 1
        Me.rbDefault.TabStop = True
        Me.rbDefault.Text = "Default"
        Me.rbDefault.UseVisualStyleBackColor = True
        '
        'lblIntSize
        '
        Me.lblIntSize.AutoSize = True
        Me.lblIntSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntSize.Location = New System.Drawing.Point(13, 7)
        Me.lblIntSize.Name = "lblIntSize"
        Me.lblIntSize.Size = New System.Drawing.Size(90, 15)
        Me.lblIntSize.TabIndex = 0
        Me.lblIntSize.Text = "Interaction Size"
        '
        'pnlLocButtons
        '
        Me.pnlLocButtons.Controls.Add(Me.btnSelectSedtopath)
        Me.pnlLocButtons.Controls.Add(Me.cmdPublish)
        Me.pnlLocButtons.Controls.Add(Me.txtSendtopathDisplay)
        Me.pnlLocButtons.Controls.Add(Me.cmdCancel)
        Me.pnlLocButtons.Controls.Add(Me.lblPublishLocation)
        Me.pnlLocButtons.Location = New System.Drawing.Point(6, 330)
        Me.pnlLocButtons.Name = "pnlLocButtons"
        Me.pnlLocButtons.Size = New System.Drawing.Size(555, 45)
        Me.pnlLocButtons.TabIndex = 7
        '
        'btnSelectSedtopath
        '
        Me.btnSelectSedtopath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectSedtopath.Image = My.Resources.Resources.pathfinder
        Me.btnSelectSedtopath.Location = New System.Drawing.Point(349, 15)
        Me.btnSelectSedtopath.Name = "btnSelectSedtopath"
        Me.btnSelectSedtopath.Size = New System.Drawing.Size(21, 19)
        Me.btnSelectSedtopath.TabIndex = 7
        Me.btnSelectSedtopath.TabStop = False
        '
        'cmdPublish
        '
        Me.cmdPublish.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPublish.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdPublish.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPublish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPublish.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdPublish.Location = New System.Drawing.Point(402, 10)
        Me.cmdPublish.Name = "cmdPublish"
        Me.cmdPublish.Size = New System.Drawing.Size(67, 30)
        Me.cmdPublish.TabIndex = 5
        Me.cmdPublish.Text = "Publish"
        Me.cmdPublish.UseVisualStyleBackColor = False
        '
        'txtSendtopathDisplay
        '
        Me.txtSendtopathDisplay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSendtopathDisplay.Location = New System.Drawing.Point(106, 14)
        Me.txtSendtopathDisplay.Name = "txtSendtopathDisplay"
        Me.txtSendtopathDisplay.Size = New System.Drawing.Size(237, 21)
        Me.txtSendtopathDisplay.TabIndex = 3
        Me.txtSendtopathDisplay.Text = "TextToDisplay"
        '
        'cmdCancel
        '
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdCancel.Location = New System.Drawing.Point(484, 10)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(67, 30)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lblPublishLocation
        '
        Me.lblPublishLocation.AutoSize = True
        Me.lblPublishLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublishLocation.Location = New System.Drawing.Point(3, 17)
        Me.lblPublishLocation.Name = "lblPublishLocation"
        Me.lblPublishLocation.Size = New System.Drawing.Size(99, 15)
        Me.lblPublishLocation.TabIndex = 2
        Me.lblPublishLocation.Text = "Publish Location"
        '
        'pnlTracking
        '
        Me.pnlTracking.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTracking.Controls.Add(Me.lnklbClickHere)
        Me.pnlTracking.Controls.Add(Me.lnklbSettings1)
        Me.pnlTracking.Controls.Add(Me.lblTackingData)
        Me.pnlTracking.Controls.Add(Me.lblTrackingTitle)
        Me.pnlTracking.Controls.Add(Me.picTrackingTip)
        Me.pnlTracking.Controls.Add(Me.txtSharedObjName)
        Me.pnlTracking.Controls.Add(Me.lblShredObjName)
        Me.pnlTracking.Controls.Add(Me.lnklbMoodle)
        Me.pnlTracking.Controls.Add(Me.lnklbSettings0)
        Me.pnlTracking.Controls.Add(Me.rbtSharedObject)
        Me.pnlTracking.Controls.Add(Me.rbtJavascript)
        Me.pnlTracking.Controls.Add(Me.rbtAicc)
        Me.pnlTracking.Controls.Add(Me.rbtScorm2004)
        Me.pnlTracking.Controls.Add(Me.rbtScorm12)
        Me.pnlTracking.Controls.Add(Me.rbtTincan)
        Me.pnlTracking.Controls.Add(Me.chkTracking)
        Me.pnlTracking.Location = New System.Drawing.Point(11, 92)
        Me.pnlTracking.Name = "pnlTracking"
        Me.pnlTracking.Size = New System.Drawing.Size(545, 233)
        Me.pnlTracking.TabIndex = 1
        '
        'lnklbClickHere
        '
        Me.lnklbClickHere.ActiveLinkColor = System.Drawing.Color.Black
        Me.lnklbClickHere.AutoSize = True
        Me.lnklbClickHere.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lnklbClickHere.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklbClickHere.LinkColor = System.Drawing.Color.Black
        Me.lnklbClickHere.Location = New System.Drawing.Point(469, 114)
        Me.lnklbClickHere.Name = "lnklbClickHere"
        Me.lnklbClickHere.Size = New System.Drawing.Size(62, 15)
        Me.lnklbClickHere.TabIndex = 16
        Me.lnklbClickHere.TabStop = True
        Me.lnklbClickHere.Text = "click here."
        Me.lnklbClickHere.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnklbSettings1
        '
        Me.lnklbSettings1.ActiveLinkColor = System.Drawing.Color.Black
        Me.lnklbSettings1.AutoSize = True
        Me.lnklbSettings1.DisabledLinkColor = System.Drawing.Color.Black
        Me.lnklbSettings1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklbSettings1.LinkColor = System.Drawing.Color.Black
        Me.lnklbSettings1.Location = New System.Drawing.Point(262, 202)
        Me.lnklbSettings1.Name = "lnklbSettings1"
        Me.lnklbSettings1.Size = New System.Drawing.Size(52, 15)
        Me.lnklbSettings1.TabIndex = 15
        Me.lnklbSettings1.TabStop = True
        Me.lnklbSettings1.Text = "Settings"
        Me.lnklbSettings1.Visible = False
        Me.lnklbSettings1.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lblTackingData
        '
        Me.lblTackingData.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblTackingData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTackingData.Location = New System.Drawing.Point(286, 17)
        Me.lblTackingData.Name = "lblTackingData"
        Me.lblTackingData.Size = New System.Drawing.Size(240, 115)
        Me.lblTackingData.TabIndex = 14
        Me.lblTackingData.Text = "Tracking Data"
        Me.lblTackingData.Visible = False
        '
        'lblTrackingTitle
        '
        Me.lblTrackingTitle.AutoSize = True
        Me.lblTrackingTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.lblTrackingTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrackingTitle.Location = New System.Drawing.Point(286, 17)
        Me.lblTrackingTitle.Name = "lblTrackingTitle"
        Me.lblTrackingTitle.Size = New System.Drawing.Size(83, 15)
        Me.lblTrackingTitle.TabIndex = 13
        Me.lblTrackingTitle.Text = "Tracking Title"
        '
        'picTrackingTip
        '
        Me.picTrackingTip.Image = My.Resources.Resources.pub_toptip_tracking
        Me.picTrackingTip.Location = New System.Drawing.Point(265, 13)
        Me.picTrackingTip.Name = "picTrackingTip"
        Me.picTrackingTip.Size = New System.Drawing.Size(271, 129)
        Me.picTrackingTip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTrackingTip.TabIndex = 12
        Me.picTrackingTip.TabStop = False
        '
        'txtSharedObjName
        '
        Me.txtSharedObjName.Location = New System.Drawing.Point(289, 151)
        Me.txtSharedObjName.Name = "txtSharedObjName"
        Me.txtSharedObjName.Size = New System.Drawing.Size(106, 20)
        Me.txtSharedObjName.TabIndex = 11
        Me.txtSharedObjName.Visible = False
        '
        'lblShredObjName
        '
        Me.lblShredObjName.AutoSize = True
        Me.lblShredObjName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShredObjName.Location = New System.Drawing.Point(156, 155)
        Me.lblShredObjName.Name = "lblShredObjName"
        Me.lblShredObjName.Size = New System.Drawing.Size(122, 15)
        Me.lblShredObjName.TabIndex = 10
        Me.lblShredObjName.Text = "Shared Object Name"
        Me.lblShredObjName.Visible = False
        '
        'lnklbMoodle
        '
        Me.lnklbMoodle.ActiveLinkColor = System.Drawing.Color.Black
        Me.lnklbMoodle.AutoSize = True
        Me.lnklbMoodle.DisabledLinkColor = System.Drawing.Color.Black
        Me.lnklbMoodle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklbMoodle.LinkColor = System.Drawing.Color.Black
        Me.lnklbMoodle.Location = New System.Drawing.Point(14, 192)
        Me.lnklbMoodle.Name = "lnklbMoodle"
        Me.lnklbMoodle.Size = New System.Drawing.Size(191, 15)
        Me.lnklbMoodle.TabIndex = 9
        Me.lnklbMoodle.TabStop = True
        Me.lnklbMoodle.Text = "Integrate with Blackboard/Moodle "
        Me.lnklbMoodle.Visible = False
        Me.lnklbMoodle.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnklbSettings0
        '
        Me.lnklbSettings0.ActiveLinkColor = System.Drawing.Color.Black
        Me.lnklbSettings0.AutoSize = True
        Me.lnklbSettings0.DisabledLinkColor = System.Drawing.Color.Black
        Me.lnklbSettings0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklbSettings0.LinkColor = System.Drawing.Color.Black
        Me.lnklbSettings0.Location = New System.Drawing.Point(262, 181)
        Me.lnklbSettings0.Name = "lnklbSettings0"
        Me.lnklbSettings0.Size = New System.Drawing.Size(52, 15)
        Me.lnklbSettings0.TabIndex = 7
        Me.lnklbSettings0.TabStop = True
        Me.lnklbSettings0.Text = "Settings"
        Me.lnklbSettings0.Visible = False
        Me.lnklbSettings0.VisitedLinkColor = System.Drawing.Color.Black
        '
        'rbtSharedObject
        '
        Me.rbtSharedObject.AutoSize = True
        Me.rbtSharedObject.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtSharedObject.Location = New System.Drawing.Point(14, 153)
        Me.rbtSharedObject.Name = "rbtSharedObject"
        Me.rbtSharedObject.Size = New System.Drawing.Size(137, 19)
        Me.rbtSharedObject.TabIndex = 6
        Me.rbtSharedObject.Text = "Flash Shared Object"
        Me.rbtSharedObject.UseVisualStyleBackColor = True
        Me.rbtSharedObject.Visible = False
        '
        'rbtJavascript
        '
        Me.rbtJavascript.AutoSize = True
        Me.rbtJavascript.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtJavascript.Location = New System.Drawing.Point(14, 129)
        Me.rbtJavascript.Name = "rbtJavascript"
        Me.rbtJavascript.Size = New System.Drawing.Size(81, 19)
        Me.rbtJavascript.TabIndex = 5
        Me.rbtJavascript.Text = "JavaScript"
        Me.rbtJavascript.UseVisualStyleBackColor = True
        Me.rbtJavascript.Visible = False
        '
        'rbtAicc
        '
        Me.rbtAicc.AutoSize = True
        Me.rbtAicc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAicc.Location = New System.Drawing.Point(14, 105)
        Me.rbtAicc.Name = "rbtAicc"
        Me.rbtAicc.Size = New System.Drawing.Size(95, 19)
        Me.rbtAicc.TabIndex = 4
        Me.rbtAicc.Text = "AICC Level 1"
        Me.rbtAicc.UseVisualStyleBackColor = True
        Me.rbtAicc.Visible = False
        '
        'rbtScorm2004
        '
        Me.rbtScorm2004.AutoSize = True
        Me.rbtScorm2004.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtScorm2004.Location = New System.Drawing.Point(14, 80)
        Me.rbtScorm2004.Name = "rbtScorm2004"
        Me.rbtScorm2004.Size = New System.Drawing.Size(100, 19)
        Me.rbtScorm2004.TabIndex = 3
        Me.rbtScorm2004.Text = "SCORM 2004"
        Me.rbtScorm2004.UseVisualStyleBackColor = True
        Me.rbtScorm2004.Visible = False
        '
        'rbtScorm12
        '
        Me.rbtScorm12.AutoSize = True
        Me.rbtScorm12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtScorm12.Location = New System.Drawing.Point(14, 55)
        Me.rbtScorm12.Name = "rbtScorm12"
        Me.rbtScorm12.Size = New System.Drawing.Size(89, 19)
        Me.rbtScorm12.TabIndex = 2
        Me.rbtScorm12.Text = "SCORM 1.2"
        Me.rbtScorm12.UseVisualStyleBackColor = True
        Me.rbtScorm12.Visible = False
        '
        'rbtTincan
        '
        Me.rbtTincan.AutoSize = True
        Me.rbtTincan.Checked = True
        Me.rbtTincan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtTincan.Location = New System.Drawing.Point(14, 32)
        Me.rbtTincan.Name = "rbtTincan"
        Me.rbtTincan.Size = New System.Drawing.Size(95, 19)
        Me.rbtTincan.TabIndex = 1
        Me.rbtTincan.TabStop = True
        Me.rbtTincan.Text = "Tin Can 0.95"
        Me.rbtTincan.UseVisualStyleBackColor = True
        Me.rbtTincan.Visible = False
        '
        'chkTracking
        '
        Me.chkTracking.AutoSize = True
        Me.chkTracking.BackColor = System.Drawing.Color.White
        Me.chkTracking.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTracking.Location = New System.Drawing.Point(14, 9)
        Me.chkTracking.Name = "chkTracking"
        Me.chkTracking.Size = New System.Drawing.Size(100, 19)
        Me.chkTracking.TabIndex = 0
        Me.chkTracking.Text = "With Tracking"
        Me.chkTracking.UseVisualStyleBackColor = False
        '
        'pnlDimensionsFlash
        '
        Me.pnlDimensionsFlash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDimensionsFlash.Controls.Add(Me.rbtAS3Publish)
        Me.pnlDimensionsFlash.Controls.Add(Me.rbtAS2Publish)
        Me.pnlDimensionsFlash.Controls.Add(Me.cmbPublishType)
        Me.pnlDimensionsFlash.Controls.Add(Me.lblOutputType)
        Me.pnlDimensionsFlash.Location = New System.Drawing.Point(11, 11)
        Me.pnlDimensionsFlash.Name = "pnlDimensionsFlash"
        Me.pnlDimensionsFlash.Size = New System.Drawing.Size(545, 73)
        Me.pnlDimensionsFlash.TabIndex = 0
        '
        'rbtAS3Publish
        '
        Me.rbtAS3Publish.AutoSize = True
        Me.rbtAS3Publish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAS3Publish.Location = New System.Drawing.Point(226, 43)
        Me.rbtAS3Publish.Name = "rbtAS3Publish"
        Me.rbtAS3Publish.Size = New System.Drawing.Size(121, 19)
        Me.rbtAS3Publish.TabIndex = 5
        Me.rbtAS3Publish.Text = "In ActionScript 3.0"
        Me.rbtAS3Publish.UseVisualStyleBackColor = True
        '
        'rbtAS2Publish
        '
        Me.rbtAS2Publish.AutoSize = True
        Me.rbtAS2Publish.Checked = True
        Me.rbtAS2Publish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAS2Publish.Location = New System.Drawing.Point(89, 43)
        Me.rbtAS2Publish.Name = "rbtAS2Publish"
        Me.rbtAS2Publish.Size = New System.Drawing.Size(121, 19)
        Me.rbtAS2Publish.TabIndex = 4
        Me.rbtAS2Publish.TabStop = True
        Me.rbtAS2Publish.Text = "In ActionScript 2.0"
        Me.rbtAS2Publish.UseVisualStyleBackColor = True
        '
        'cmbPublishType
        '
        Me.cmbPublishType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPublishType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPublishType.FormattingEnabled = True
        Me.cmbPublishType.Location = New System.Drawing.Point(89, 14)
        Me.cmbPublishType.Name = "cmbPublishType"
        Me.cmbPublishType.Size = New System.Drawing.Size(200, 23)
        Me.cmbPublishType.TabIndex = 1
        '
        'lblOutputType
        '
        Me.lblOutputType.AutoSize = True
        Me.lblOutputType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputType.Location = New System.Drawing.Point(9, 16)
        Me.lblOutputType.Name = "lblOutputType"
        Me.lblOutputType.Size = New System.Drawing.Size(74, 15)
        Me.lblOutputType.TabIndex = 0
        Me.lblOutputType.Text = "Output Type"
        '
        'picCloseButtonFlash
        '
        Me.picCloseButtonFlash.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCloseButtonFlash.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.picCloseButtonFlash.Location = New System.Drawing.Point(561, 6)
        Me.picCloseButtonFlash.Name = "picCloseButtonFlash"
        Me.picCloseButtonFlash.Size = New System.Drawing.Size(13, 16)
        Me.picCloseButtonFlash.TabIndex = 3
        Me.picCloseButtonFlash.TabStop = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.picCloseButtonFlash)
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(584, 28)
        Me.pnlTitle.TabIndex = 5
        '
        'frmIntPublisher
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(580, 418)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.pnlMainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = frmIntPublisher.CLASSNAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlMainPanel.ResumeLayout(False)
        Me.pnlDimensionsHtml.ResumeLayout(False)
        Me.pnlDimensionsHtml.PerformLayout()
        CType(Me.picSizeTip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLocButtons.ResumeLayout(False)
        Me.pnlLocButtons.PerformLayout()
        CType(Me.btnSelectSedtopath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTracking.ResumeLayout(False)
        Me.pnlTracking.PerformLayout()
        CType(Me.picTrackingTip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDimensionsFlash.ResumeLayout(False)
        Me.pnlDimensionsFlash.PerformLayout()
        CType(Me.picCloseButtonFlash, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
