<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInteractivityPublisher
     Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInteractivityPublisher))
        Me.chkTracking = New System.Windows.Forms.CheckBox()
        Me.grpTracking = New System.Windows.Forms.GroupBox()
        Me.txtSendtopathDisplay = New System.Windows.Forms.TextBox()
        Me.lblSendto = New System.Windows.Forms.Label()
        Me.cmdHelp = New RaptivityButton.VistaButton()
        Me.cmdCancel = New RaptivityButton.VistaButton()
        Me.cmdPublish = New RaptivityButton.VistaButton()
        Me.btnSelectSedtopath = New RaptivityButton.VistaButton()
        Me.hlpContent = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnMediaSettingexpand = New RaptivityButton.VistaButton()
        Me.btnMediaSetting = New RaptivityButton.VistaButton()
        Me.lblOutputFormat = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtAssetFolderName = New System.Windows.Forms.TextBox()
        Me.rbtAS2Publish = New System.Windows.Forms.RadioButton()
        Me.rbtAS3Publish = New System.Windows.Forms.RadioButton()
        Me.ChkMediaAssetSetting = New System.Windows.Forms.CheckBox()
        Me.grpSfoMfo = New System.Windows.Forms.Panel()
        Me.rbtHTML5Publish = New System.Windows.Forms.RadioButton()
        Me.rbtMobilePublish = New System.Windows.Forms.RadioButton()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.lblPublishType = New System.Windows.Forms.Label()
        Me.cmbPublishType = New System.Windows.Forms.ComboBox()
        Me.grpPublishType = New System.Windows.Forms.GroupBox()
        Me.grpSfoMfo.SuspendLayout()
        Me.grpPublishType.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkTracking
        '
        Me.chkTracking.BackColor = System.Drawing.Color.Transparent
        Me.chkTracking.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTracking.Location = New System.Drawing.Point(28, 119)
        Me.chkTracking.Name = "chkTracking"
        Me.chkTracking.Size = New System.Drawing.Size(280, 23)
        Me.chkTracking.TabIndex = 90
        Me.chkTracking.Text = "chkTracking"
        Me.chkTracking.UseVisualStyleBackColor = False
        '
        'grpTracking
        '
        Me.grpTracking.BackColor = System.Drawing.Color.Transparent
        Me.grpTracking.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTracking.Location = New System.Drawing.Point(18, 141)
        Me.grpTracking.Name = "grpTracking"
        Me.grpTracking.Size = New System.Drawing.Size(648, 207)
        Me.grpTracking.TabIndex = 91
        Me.grpTracking.TabStop = False
        '
        'txtSendtopathDisplay
        '
        Me.txtSendtopathDisplay.BackColor = System.Drawing.Color.White
        Me.txtSendtopathDisplay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSendtopathDisplay.Location = New System.Drawing.Point(167, 383)
        Me.txtSendtopathDisplay.Name = "txtSendtopathDisplay"
        Me.txtSendtopathDisplay.ReadOnly = True
        Me.txtSendtopathDisplay.Size = New System.Drawing.Size(453, 21)
        Me.txtSendtopathDisplay.TabIndex = 92
        Me.txtSendtopathDisplay.Text = "txtSendtopathDisplay"
        '
        'lblSendto
        '
        Me.lblSendto.BackColor = System.Drawing.Color.Transparent
        Me.lblSendto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSendto.Location = New System.Drawing.Point(20, 386)
        Me.lblSendto.Name = "lblSendto"
        Me.lblSendto.Size = New System.Drawing.Size(184, 24)
        Me.lblSendto.TabIndex = 93
        Me.lblSendto.Text = "Send published output to"
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.cmdHelp.Location = New System.Drawing.Point(574, 439)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(84, 23)
        Me.cmdHelp.TabIndex = 116
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.cmdCancel.Location = New System.Drawing.Point(484, 439)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 23)
        Me.cmdCancel.TabIndex = 115
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdPublish
        '
        Me.cmdPublish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPublish.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.cmdPublish.Location = New System.Drawing.Point(394, 439)
        Me.cmdPublish.Name = "cmdPublish"
        Me.cmdPublish.Size = New System.Drawing.Size(84, 23)
        Me.cmdPublish.TabIndex = 114
        Me.cmdPublish.Text = "&Publish"
        Me.ToolTip1.SetToolTip(Me.cmdPublish, "Publish")
        Me.cmdPublish.UseVisualStyleBackColor = True
        '
        'btnSelectSedtopath
        '
        Me.btnSelectSedtopath.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnSelectSedtopath.Location = New System.Drawing.Point(626, 383)
        Me.btnSelectSedtopath.Name = "btnSelectSedtopath"
        Me.btnSelectSedtopath.Size = New System.Drawing.Size(32, 24)
        Me.btnSelectSedtopath.TabIndex = 117
        Me.btnSelectSedtopath.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnSelectSedtopath, "Browse")
        Me.btnSelectSedtopath.UseVisualStyleBackColor = True
        '
        'btnMediaSettingexpand
        '
        Me.btnMediaSettingexpand.Enabled = False
        Me.btnMediaSettingexpand.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnMediaSettingexpand.Location = New System.Drawing.Point(463, 70)
        Me.btnMediaSettingexpand.Name = "btnMediaSettingexpand"
        Me.btnMediaSettingexpand.Size = New System.Drawing.Size(164, 25)
        Me.btnMediaSettingexpand.TabIndex = 114
        Me.btnMediaSettingexpand.Text = "&Media Settings"
        Me.ToolTip1.SetToolTip(Me.btnMediaSettingexpand, "Media Settings")
        Me.btnMediaSettingexpand.UseVisualStyleBackColor = True
        '
        'btnMediaSetting
        '
        Me.btnMediaSetting.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnMediaSetting.Location = New System.Drawing.Point(463, 70)
        Me.btnMediaSetting.Name = "btnMediaSetting"
        Me.btnMediaSetting.Size = New System.Drawing.Size(164, 25)
        Me.btnMediaSetting.TabIndex = 115
        Me.btnMediaSetting.Text = "&Remove Media Settings"
        Me.ToolTip1.SetToolTip(Me.btnMediaSetting, "Remove Media Settings")
        Me.btnMediaSetting.UseVisualStyleBackColor = True
        Me.btnMediaSetting.Visible = False
        '
        'lblOutputFormat
        '
        Me.lblOutputFormat.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutputFormat.Location = New System.Drawing.Point(0, 12)
        Me.lblOutputFormat.Name = "lblOutputFormat"
        Me.lblOutputFormat.Size = New System.Drawing.Size(87, 24)
        Me.lblOutputFormat.TabIndex = 102
        Me.lblOutputFormat.Text = "Output Format"
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(106, 126)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(90, 20)
        Me.lblName.TabIndex = 100
        Me.lblName.Text = "lblName"
        Me.lblName.Visible = False
        '
        'txtAssetFolderName
        '
        Me.txtAssetFolderName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAssetFolderName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssetFolderName.Location = New System.Drawing.Point(202, 123)
        Me.txtAssetFolderName.MaxLength = 50
        Me.txtAssetFolderName.Name = "txtAssetFolderName"
        Me.txtAssetFolderName.Size = New System.Drawing.Size(352, 21)
        Me.txtAssetFolderName.TabIndex = 93
        Me.txtAssetFolderName.Text = "txtAssetFolderName"
        Me.txtAssetFolderName.Visible = False
        '
        'rbtAS2Publish
        '
        Me.rbtAS2Publish.Checked = True
        Me.rbtAS2Publish.Location = New System.Drawing.Point(100, 8)
        Me.rbtAS2Publish.Name = "rbtAS2Publish"
        Me.rbtAS2Publish.Size = New System.Drawing.Size(105, 24)
        Me.rbtAS2Publish.TabIndex = 0
        Me.rbtAS2Publish.TabStop = True
        Me.rbtAS2Publish.Text = "AS2"
        '
        'rbtAS3Publish
        '
        Me.rbtAS3Publish.Location = New System.Drawing.Point(252, 8)
        Me.rbtAS3Publish.Name = "rbtAS3Publish"
        Me.rbtAS3Publish.Size = New System.Drawing.Size(140, 22)
        Me.rbtAS3Publish.TabIndex = 1
        Me.rbtAS3Publish.TabStop = True
        Me.rbtAS3Publish.Text = "AS3"
        '
        'ChkMediaAssetSetting
        '
        Me.ChkMediaAssetSetting.Location = New System.Drawing.Point(108, 99)
        Me.ChkMediaAssetSetting.Name = "ChkMediaAssetSetting"
        Me.ChkMediaAssetSetting.Size = New System.Drawing.Size(472, 24)
        Me.ChkMediaAssetSetting.TabIndex = 90
        Me.ChkMediaAssetSetting.Text = "ChkMediaAssetSetting"
        Me.ChkMediaAssetSetting.Visible = False
        '
        'grpSfoMfo
        '
        Me.grpSfoMfo.BackColor = System.Drawing.Color.Transparent
        Me.grpSfoMfo.Controls.Add(Me.rbtHTML5Publish)
        Me.grpSfoMfo.Controls.Add(Me.rbtMobilePublish)
        Me.grpSfoMfo.Controls.Add(Me.rbtAS3Publish)
        Me.grpSfoMfo.Controls.Add(Me.rbtAS2Publish)
        Me.grpSfoMfo.Controls.Add(Me.lblOutputFormat)
        Me.grpSfoMfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSfoMfo.Location = New System.Drawing.Point(7, 30)
        Me.grpSfoMfo.Name = "grpSfoMfo"
        Me.grpSfoMfo.Size = New System.Drawing.Size(617, 40)
        Me.grpSfoMfo.TabIndex = 89
        '
        'rbtHTML5Publish
        '
        Me.rbtHTML5Publish.Enabled = False
        Me.rbtHTML5Publish.Location = New System.Drawing.Point(408, 8)
        Me.rbtHTML5Publish.Name = "rbtHTML5Publish"
        Me.rbtHTML5Publish.Size = New System.Drawing.Size(186, 22)
        Me.rbtHTML5Publish.TabIndex = 117
        Me.rbtHTML5Publish.TabStop = True
        Me.rbtHTML5Publish.Text = "HTML5"
        '
        'rbtMobilePublish
        '
        Me.rbtMobilePublish.Location = New System.Drawing.Point(16, 76)
        Me.rbtMobilePublish.Name = "rbtMobilePublish"
        Me.rbtMobilePublish.Size = New System.Drawing.Size(232, 22)
        Me.rbtMobilePublish.TabIndex = 116
        Me.rbtMobilePublish.TabStop = True
        Me.rbtMobilePublish.Text = "Publish for mobile phones"
        Me.rbtMobilePublish.Visible = False
        '
        'lblNote
        '
        Me.lblNote.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.Location = New System.Drawing.Point(6, 16)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(636, 20)
        Me.lblNote.TabIndex = 118
        Me.lblNote.Text = "Label1"
        '
        'lblPublishType
        '
        Me.lblPublishType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublishType.Location = New System.Drawing.Point(7, 74)
        Me.lblPublishType.Name = "lblPublishType"
        Me.lblPublishType.Size = New System.Drawing.Size(93, 23)
        Me.lblPublishType.TabIndex = 119
        Me.lblPublishType.Text = "Publish Type:"
        '
        'cmbPublishType
        '
        Me.cmbPublishType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPublishType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPublishType.FormattingEnabled = True
        Me.cmbPublishType.Location = New System.Drawing.Point(107, 72)
        Me.cmbPublishType.Name = "cmbPublishType"
        Me.cmbPublishType.Size = New System.Drawing.Size(317, 23)
        Me.cmbPublishType.TabIndex = 120
        '
        'grpPublishType
        '
        Me.grpPublishType.BackColor = System.Drawing.Color.Transparent
        Me.grpPublishType.Controls.Add(Me.cmbPublishType)
        Me.grpPublishType.Controls.Add(Me.lblNote)
        Me.grpPublishType.Controls.Add(Me.ChkMediaAssetSetting)
        Me.grpPublishType.Controls.Add(Me.lblPublishType)
        Me.grpPublishType.Controls.Add(Me.lblName)
        Me.grpPublishType.Controls.Add(Me.btnMediaSettingexpand)
        Me.grpPublishType.Controls.Add(Me.btnMediaSetting)
        Me.grpPublishType.Controls.Add(Me.txtAssetFolderName)
        Me.grpPublishType.Controls.Add(Me.grpSfoMfo)
        Me.grpPublishType.Location = New System.Drawing.Point(18, 12)
        Me.grpPublishType.Name = "grpPublishType"
        Me.grpPublishType.Size = New System.Drawing.Size(648, 106)
        Me.grpPublishType.TabIndex = 121
        Me.grpPublishType.TabStop = False
        '
        'frmInteractivityPublisher
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(684, 472)
        Me.Controls.Add(Me.grpPublishType)
        Me.Controls.Add(Me.btnSelectSedtopath)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdPublish)
        Me.Controls.Add(Me.txtSendtopathDisplay)
        Me.Controls.Add(Me.lblSendto)
        Me.Controls.Add(Me.grpTracking)
        Me.Controls.Add(Me.chkTracking)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = CLASSNAME
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Interactivity Publisher"
        Me.grpSfoMfo.ResumeLayout(False)
        Me.grpPublishType.ResumeLayout(False)
        Me.grpPublishType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chkTracking As System.Windows.Forms.CheckBox
    Friend WithEvents grpTracking As System.Windows.Forms.GroupBox
    Friend WithEvents txtSendtopathDisplay As System.Windows.Forms.TextBox
    Friend WithEvents lblSendto As System.Windows.Forms.Label
    Friend WithEvents cmdHelp As RaptivityButton.VistaButton
    Friend WithEvents cmdCancel As RaptivityButton.VistaButton
    Friend WithEvents cmdPublish As RaptivityButton.VistaButton
    Friend WithEvents btnSelectSedtopath As RaptivityButton.VistaButton
    Public WithEvents hlpContent As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblOutputFormat As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Public WithEvents txtAssetFolderName As System.Windows.Forms.TextBox
    Friend WithEvents rbtAS2Publish As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAS3Publish As System.Windows.Forms.RadioButton
    Friend WithEvents ChkMediaAssetSetting As System.Windows.Forms.CheckBox
    Friend WithEvents btnMediaSettingexpand As RaptivityButton.VistaButton
    Friend WithEvents grpSfoMfo As System.Windows.Forms.Panel
    Friend WithEvents btnMediaSetting As RaptivityButton.VistaButton
    Friend WithEvents rbtMobilePublish As System.Windows.Forms.RadioButton
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents lblPublishType As System.Windows.Forms.Label
    Friend WithEvents cmbPublishType As System.Windows.Forms.ComboBox
    Friend WithEvents grpPublishType As System.Windows.Forms.GroupBox
    Public WithEvents rbtHTML5Publish As System.Windows.Forms.RadioButton
End Class
