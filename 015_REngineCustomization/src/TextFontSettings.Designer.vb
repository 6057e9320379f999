<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextFontSettings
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextFontSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tcFont = New System.Windows.Forms.TabControl
        Me.tabpgFont = New System.Windows.Forms.TabPage
        Me.pnlFontGroup = New System.Windows.Forms.Panel
        Me.lblFont = New System.Windows.Forms.Label
        Me.cboTitleFontSize = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboTitleFontName = New System.Windows.Forms.ComboBox
        Me.chkOther = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboOtherFontName = New System.Windows.Forms.ComboBox
        Me.cboOtherFontSize = New System.Windows.Forms.ComboBox
        Me.cboInstrFontSize = New System.Windows.Forms.ComboBox
        Me.lblInstrFont = New System.Windows.Forms.Label
        Me.chkInstruction = New System.Windows.Forms.CheckBox
        Me.cboInstrFontName = New System.Windows.Forms.ComboBox
        Me.chkTitle = New System.Windows.Forms.CheckBox
        Me.lblTitleFont = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.tabpgColor = New System.Windows.Forms.TabPage
        Me.pnlFontColorGroup = New System.Windows.Forms.Panel
        Me.btnSelectInstrColor = New System.Windows.Forms.Button
        Me.btnSelectOtherColor = New System.Windows.Forms.Button
        Me.btnSelectTitleColor = New System.Windows.Forms.Button
        Me.lblInstrSampleColor = New System.Windows.Forms.Label
        Me.lblOtherSampleColor = New System.Windows.Forms.Label
        Me.lbltitleSampleColor = New System.Windows.Forms.Label
        Me.chkOtherColor = New System.Windows.Forms.CheckBox
        Me.chkInstrColor = New System.Windows.Forms.CheckBox
        Me.chkTitleColor = New System.Windows.Forms.CheckBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblTitleColor = New System.Windows.Forms.Label
        Me.lblOtherColor = New System.Windows.Forms.Label
        Me.lblInstructionColor = New System.Windows.Forms.Label
        Me.tabpgBGImage = New System.Windows.Forms.TabPage
        Me.pnlBackgroundImageGroup = New System.Windows.Forms.Panel
        Me.grpBGSettings = New System.Windows.Forms.Panel
        Me.picBrowseBG = New System.Windows.Forms.PictureBox
        Me.lblBackgroundImage = New System.Windows.Forms.Label
        Me.chkSetBG = New System.Windows.Forms.CheckBox
        Me.picBGPreview = New System.Windows.Forms.PictureBox
        Me.lblFontName = New System.Windows.Forms.Label
        Me.cboFontName = New System.Windows.Forms.ComboBox
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.cboFontSize = New System.Windows.Forms.ComboBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.chkBackImage = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboBackImageFontName = New System.Windows.Forms.ComboBox
        Me.cboBackImageFontSize = New System.Windows.Forms.ComboBox
        Me.hlpTextFontSetting = New System.Windows.Forms.HelpProvider
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.cdSelectColor = New System.Windows.Forms.ColorDialog
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picGlobalSettingsClose = New System.Windows.Forms.PictureBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.pnlTitle = New System.Windows.Forms.Panel
        Me.pnlTabContainer = New System.Windows.Forms.Panel
        Me.tcFont.SuspendLayout()
        Me.tabpgFont.SuspendLayout()
        Me.pnlFontGroup.SuspendLayout()
        Me.tabpgColor.SuspendLayout()
        Me.pnlFontColorGroup.SuspendLayout()
        Me.tabpgBGImage.SuspendLayout()
        Me.pnlBackgroundImageGroup.SuspendLayout()
        Me.grpBGSettings.SuspendLayout()
        CType(Me.picBrowseBG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBGPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGlobalSettingsClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        Me.pnlTabContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcFont
        '
        Me.tcFont.Controls.Add(Me.tabpgFont)
        Me.tcFont.Controls.Add(Me.tabpgColor)
        Me.tcFont.Controls.Add(Me.tabpgBGImage)
        Me.tcFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcFont.ItemSize = New System.Drawing.Size(120, 21)
        Me.tcFont.Location = New System.Drawing.Point(14, 12)
        Me.tcFont.Name = "tcFont"
        Me.tcFont.SelectedIndex = 0
        Me.tcFont.Size = New System.Drawing.Size(454, 237)
        Me.tcFont.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcFont.TabIndex = 110
        '
        'tabpgFont
        '
        Me.tabpgFont.Controls.Add(Me.pnlFontGroup)
        Me.tabpgFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabpgFont.Location = New System.Drawing.Point(4, 25)
        Me.tabpgFont.Name = "tabpgFont"
        Me.tabpgFont.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpgFont.Size = New System.Drawing.Size(446, 208)
        Me.tabpgFont.TabIndex = 0
        Me.tabpgFont.Text = "Font"
        Me.tabpgFont.UseVisualStyleBackColor = True
        '
        'pnlFontGroup
        '
        Me.pnlFontGroup.Controls.Add(Me.lblFont)
        Me.pnlFontGroup.Controls.Add(Me.cboTitleFontSize)
        Me.pnlFontGroup.Controls.Add(Me.Label1)
        Me.pnlFontGroup.Controls.Add(Me.cboTitleFontName)
        Me.pnlFontGroup.Controls.Add(Me.chkOther)
        Me.pnlFontGroup.Controls.Add(Me.Label5)
        Me.pnlFontGroup.Controls.Add(Me.cboOtherFontName)
        Me.pnlFontGroup.Controls.Add(Me.cboOtherFontSize)
        Me.pnlFontGroup.Controls.Add(Me.cboInstrFontSize)
        Me.pnlFontGroup.Controls.Add(Me.lblInstrFont)
        Me.pnlFontGroup.Controls.Add(Me.chkInstruction)
        Me.pnlFontGroup.Controls.Add(Me.cboInstrFontName)
        Me.pnlFontGroup.Controls.Add(Me.chkTitle)
        Me.pnlFontGroup.Controls.Add(Me.lblTitleFont)
        Me.pnlFontGroup.Controls.Add(Me.lblDescription)
        Me.pnlFontGroup.Location = New System.Drawing.Point(4, 3)
        Me.pnlFontGroup.Name = "pnlFontGroup"
        Me.pnlFontGroup.Size = New System.Drawing.Size(438, 197)
        Me.pnlFontGroup.TabIndex = 1
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.Location = New System.Drawing.Point(195, 52)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(34, 16)
        Me.lblFont.TabIndex = 125
        Me.lblFont.Text = "Font"
        '
        'cboTitleFontSize
        '
        Me.cboTitleFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitleFontSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTitleFontSize.ItemHeight = 16
        Me.cboTitleFontSize.Location = New System.Drawing.Point(356, 79)
        Me.cboTitleFontSize.Name = "cboTitleFontSize"
        Me.cboTitleFontSize.Size = New System.Drawing.Size(56, 24)
        Me.cboTitleFontSize.TabIndex = 124
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(367, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 16)
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Size"
        '
        'cboTitleFontName
        '
        Me.cboTitleFontName.BackColor = System.Drawing.Color.White
        Me.cboTitleFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitleFontName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTitleFontName.ItemHeight = 16
        Me.cboTitleFontName.Location = New System.Drawing.Point(142, 79)
        Me.cboTitleFontName.Name = "cboTitleFontName"
        Me.cboTitleFontName.Size = New System.Drawing.Size(184, 24)
        Me.cboTitleFontName.Sorted = True
        Me.cboTitleFontName.TabIndex = 122
        '
        'chkOther
        '
        Me.chkOther.AutoSize = True
        Me.chkOther.Location = New System.Drawing.Point(17, 171)
        Me.chkOther.Name = "chkOther"
        Me.chkOther.Size = New System.Drawing.Size(15, 14)
        Me.chkOther.TabIndex = 121
        Me.chkOther.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(42, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 24)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "Other"
        '
        'cboOtherFontName
        '
        Me.cboOtherFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOtherFontName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOtherFontName.ItemHeight = 16
        Me.cboOtherFontName.Location = New System.Drawing.Point(142, 161)
        Me.cboOtherFontName.Name = "cboOtherFontName"
        Me.cboOtherFontName.Size = New System.Drawing.Size(184, 24)
        Me.cboOtherFontName.Sorted = True
        Me.cboOtherFontName.TabIndex = 116
        '
        'cboOtherFontSize
        '
        Me.cboOtherFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOtherFontSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOtherFontSize.ItemHeight = 16
        Me.cboOtherFontSize.Location = New System.Drawing.Point(356, 161)
        Me.cboOtherFontSize.Name = "cboOtherFontSize"
        Me.cboOtherFontSize.Size = New System.Drawing.Size(56, 24)
        Me.cboOtherFontSize.TabIndex = 117
        '
        'cboInstrFontSize
        '
        Me.cboInstrFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInstrFontSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInstrFontSize.ItemHeight = 16
        Me.cboInstrFontSize.Location = New System.Drawing.Point(356, 121)
        Me.cboInstrFontSize.Name = "cboInstrFontSize"
        Me.cboInstrFontSize.Size = New System.Drawing.Size(56, 24)
        Me.cboInstrFontSize.TabIndex = 114
        '
        'lblInstrFont
        '
        Me.lblInstrFont.BackColor = System.Drawing.Color.Transparent
        Me.lblInstrFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstrFont.Location = New System.Drawing.Point(42, 124)
        Me.lblInstrFont.Name = "lblInstrFont"
        Me.lblInstrFont.Size = New System.Drawing.Size(79, 21)
        Me.lblInstrFont.TabIndex = 115
        Me.lblInstrFont.Text = "Instruction"
        '
        'chkInstruction
        '
        Me.chkInstruction.AutoSize = True
        Me.chkInstruction.Location = New System.Drawing.Point(17, 126)
        Me.chkInstruction.Name = "chkInstruction"
        Me.chkInstruction.Size = New System.Drawing.Size(15, 14)
        Me.chkInstruction.TabIndex = 120
        Me.chkInstruction.UseVisualStyleBackColor = True
        '
        'cboInstrFontName
        '
        Me.cboInstrFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInstrFontName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInstrFontName.ItemHeight = 16
        Me.cboInstrFontName.Location = New System.Drawing.Point(142, 121)
        Me.cboInstrFontName.Name = "cboInstrFontName"
        Me.cboInstrFontName.Size = New System.Drawing.Size(184, 24)
        Me.cboInstrFontName.Sorted = True
        Me.cboInstrFontName.TabIndex = 113
        '
        'chkTitle
        '
        Me.chkTitle.AutoSize = True
        Me.chkTitle.Location = New System.Drawing.Point(17, 79)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Size = New System.Drawing.Size(15, 14)
        Me.chkTitle.TabIndex = 119
        Me.chkTitle.UseVisualStyleBackColor = True
        '
        'lblTitleFont
        '
        Me.lblTitleFont.BackColor = System.Drawing.Color.Transparent
        Me.lblTitleFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleFont.Location = New System.Drawing.Point(42, 79)
        Me.lblTitleFont.Name = "lblTitleFont"
        Me.lblTitleFont.Size = New System.Drawing.Size(62, 24)
        Me.lblTitleFont.TabIndex = 112
        Me.lblTitleFont.Text = "Title"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(14, 5)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(350, 32)
        Me.lblDescription.TabIndex = 89
        Me.lblDescription.Text = "Set the font for title, instruction and other text in the interactions."
        '
        'tabpgColor
        '
        Me.tabpgColor.Controls.Add(Me.pnlFontColorGroup)
        Me.tabpgColor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.tabpgColor.Location = New System.Drawing.Point(4, 25)
        Me.tabpgColor.Name = "tabpgColor"
        Me.tabpgColor.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpgColor.Size = New System.Drawing.Size(446, 208)
        Me.tabpgColor.TabIndex = 1
        Me.tabpgColor.Text = "Font Color"
        Me.tabpgColor.UseVisualStyleBackColor = True
        '
        'pnlFontColorGroup
        '
        Me.pnlFontColorGroup.Controls.Add(Me.btnSelectInstrColor)
        Me.pnlFontColorGroup.Controls.Add(Me.btnSelectOtherColor)
        Me.pnlFontColorGroup.Controls.Add(Me.btnSelectTitleColor)
        Me.pnlFontColorGroup.Controls.Add(Me.lblInstrSampleColor)
        Me.pnlFontColorGroup.Controls.Add(Me.lblOtherSampleColor)
        Me.pnlFontColorGroup.Controls.Add(Me.lbltitleSampleColor)
        Me.pnlFontColorGroup.Controls.Add(Me.chkOtherColor)
        Me.pnlFontColorGroup.Controls.Add(Me.chkInstrColor)
        Me.pnlFontColorGroup.Controls.Add(Me.chkTitleColor)
        Me.pnlFontColorGroup.Controls.Add(Me.lblInfo)
        Me.pnlFontColorGroup.Controls.Add(Me.lblTitleColor)
        Me.pnlFontColorGroup.Controls.Add(Me.lblOtherColor)
        Me.pnlFontColorGroup.Controls.Add(Me.lblInstructionColor)
        Me.pnlFontColorGroup.Location = New System.Drawing.Point(4, 3)
        Me.pnlFontColorGroup.Name = "pnlFontColorGroup"
        Me.pnlFontColorGroup.Size = New System.Drawing.Size(438, 197)
        Me.pnlFontColorGroup.TabIndex = 2
        '
        'btnSelectInstrColor
        '
        Me.btnSelectInstrColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectInstrColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectInstrColor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectInstrColor.ForeColor = System.Drawing.Color.White
        Me.btnSelectInstrColor.Location = New System.Drawing.Point(251, 110)
        Me.btnSelectInstrColor.Name = "btnSelectInstrColor"
        Me.btnSelectInstrColor.Size = New System.Drawing.Size(123, 24)
        Me.btnSelectInstrColor.TabIndex = 128
        Me.btnSelectInstrColor.Text = "Select Color"
        Me.btnSelectInstrColor.UseVisualStyleBackColor = False
        '
        'btnSelectOtherColor
        '
        Me.btnSelectOtherColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectOtherColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectOtherColor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectOtherColor.ForeColor = System.Drawing.Color.White
        Me.btnSelectOtherColor.Location = New System.Drawing.Point(251, 153)
        Me.btnSelectOtherColor.Name = "btnSelectOtherColor"
        Me.btnSelectOtherColor.Size = New System.Drawing.Size(123, 24)
        Me.btnSelectOtherColor.TabIndex = 130
        Me.btnSelectOtherColor.Text = "Select Color"
        Me.btnSelectOtherColor.UseVisualStyleBackColor = False
        '
        'btnSelectTitleColor
        '
        Me.btnSelectTitleColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectTitleColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectTitleColor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectTitleColor.ForeColor = System.Drawing.Color.White
        Me.btnSelectTitleColor.Location = New System.Drawing.Point(251, 68)
        Me.btnSelectTitleColor.Name = "btnSelectTitleColor"
        Me.btnSelectTitleColor.Size = New System.Drawing.Size(123, 24)
        Me.btnSelectTitleColor.TabIndex = 129
        Me.btnSelectTitleColor.Text = "Select Color"
        Me.btnSelectTitleColor.UseVisualStyleBackColor = False
        '
        'lblInstrSampleColor
        '
        Me.lblInstrSampleColor.BackColor = System.Drawing.Color.Black
        Me.lblInstrSampleColor.Location = New System.Drawing.Point(208, 116)
        Me.lblInstrSampleColor.Name = "lblInstrSampleColor"
        Me.lblInstrSampleColor.Size = New System.Drawing.Size(18, 13)
        Me.lblInstrSampleColor.TabIndex = 127
        '
        'lblOtherSampleColor
        '
        Me.lblOtherSampleColor.BackColor = System.Drawing.Color.Black
        Me.lblOtherSampleColor.Location = New System.Drawing.Point(208, 160)
        Me.lblOtherSampleColor.Name = "lblOtherSampleColor"
        Me.lblOtherSampleColor.Size = New System.Drawing.Size(18, 13)
        Me.lblOtherSampleColor.TabIndex = 126
        '
        'lbltitleSampleColor
        '
        Me.lbltitleSampleColor.BackColor = System.Drawing.Color.Black
        Me.lbltitleSampleColor.Location = New System.Drawing.Point(208, 74)
        Me.lbltitleSampleColor.Name = "lbltitleSampleColor"
        Me.lbltitleSampleColor.Size = New System.Drawing.Size(18, 13)
        Me.lbltitleSampleColor.TabIndex = 125
        '
        'chkOtherColor
        '
        Me.chkOtherColor.AutoSize = True
        Me.chkOtherColor.Location = New System.Drawing.Point(68, 157)
        Me.chkOtherColor.Name = "chkOtherColor"
        Me.chkOtherColor.Size = New System.Drawing.Size(15, 14)
        Me.chkOtherColor.TabIndex = 124
        Me.chkOtherColor.UseVisualStyleBackColor = True
        '
        'chkInstrColor
        '
        Me.chkInstrColor.AutoSize = True
        Me.chkInstrColor.Location = New System.Drawing.Point(68, 116)
        Me.chkInstrColor.Name = "chkInstrColor"
        Me.chkInstrColor.Size = New System.Drawing.Size(15, 14)
        Me.chkInstrColor.TabIndex = 123
        Me.chkInstrColor.UseVisualStyleBackColor = True
        '
        'chkTitleColor
        '
        Me.chkTitleColor.AutoSize = True
        Me.chkTitleColor.Location = New System.Drawing.Point(68, 74)
        Me.chkTitleColor.Name = "chkTitleColor"
        Me.chkTitleColor.Size = New System.Drawing.Size(15, 14)
        Me.chkTitleColor.TabIndex = 122
        Me.chkTitleColor.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(59, 22)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(342, 32)
        Me.lblInfo.TabIndex = 121
        Me.lblInfo.Text = "Set the font color for title, instruction and other text in the interactions. "
        '
        'lblTitleColor
        '
        Me.lblTitleColor.AutoSize = True
        Me.lblTitleColor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleColor.Location = New System.Drawing.Point(94, 74)
        Me.lblTitleColor.Name = "lblTitleColor"
        Me.lblTitleColor.Size = New System.Drawing.Size(32, 16)
        Me.lblTitleColor.TabIndex = 120
        Me.lblTitleColor.Text = "Title"
        '
        'lblOtherColor
        '
        Me.lblOtherColor.AutoSize = True
        Me.lblOtherColor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOtherColor.Location = New System.Drawing.Point(94, 157)
        Me.lblOtherColor.Name = "lblOtherColor"
        Me.lblOtherColor.Size = New System.Drawing.Size(40, 16)
        Me.lblOtherColor.TabIndex = 119
        Me.lblOtherColor.Text = "Other"
        '
        'lblInstructionColor
        '
        Me.lblInstructionColor.AutoSize = True
        Me.lblInstructionColor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructionColor.Location = New System.Drawing.Point(94, 116)
        Me.lblInstructionColor.Name = "lblInstructionColor"
        Me.lblInstructionColor.Size = New System.Drawing.Size(68, 16)
        Me.lblInstructionColor.TabIndex = 118
        Me.lblInstructionColor.Text = "Instruction"
        '
        'tabpgBGImage
        '
        Me.tabpgBGImage.Controls.Add(Me.pnlBackgroundImageGroup)
        Me.tabpgBGImage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabpgBGImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabpgBGImage.Location = New System.Drawing.Point(4, 25)
        Me.tabpgBGImage.Name = "tabpgBGImage"
        Me.tabpgBGImage.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpgBGImage.Size = New System.Drawing.Size(446, 208)
        Me.tabpgBGImage.TabIndex = 2
        Me.tabpgBGImage.Text = "Background Image"
        Me.tabpgBGImage.UseVisualStyleBackColor = True
        '
        'pnlBackgroundImageGroup
        '
        Me.pnlBackgroundImageGroup.Controls.Add(Me.grpBGSettings)
        Me.pnlBackgroundImageGroup.Controls.Add(Me.chkSetBG)
        Me.pnlBackgroundImageGroup.Controls.Add(Me.picBGPreview)
        Me.pnlBackgroundImageGroup.Location = New System.Drawing.Point(4, 3)
        Me.pnlBackgroundImageGroup.Name = "pnlBackgroundImageGroup"
        Me.pnlBackgroundImageGroup.Size = New System.Drawing.Size(438, 197)
        Me.pnlBackgroundImageGroup.TabIndex = 3
        '
        'grpBGSettings
        '
        Me.grpBGSettings.Controls.Add(Me.picBrowseBG)
        Me.grpBGSettings.Controls.Add(Me.lblBackgroundImage)
        Me.grpBGSettings.Location = New System.Drawing.Point(31, 78)
        Me.grpBGSettings.Name = "grpBGSettings"
        Me.grpBGSettings.Size = New System.Drawing.Size(209, 55)
        Me.grpBGSettings.TabIndex = 115
        '
        'picBrowseBG
        '
        Me.picBrowseBG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBrowseBG.Image = My.Resources.Resource.pathfinder
        Me.picBrowseBG.Location = New System.Drawing.Point(145, 14)
        Me.picBrowseBG.Name = "picBrowseBG"
        Me.picBrowseBG.Size = New System.Drawing.Size(21, 19)
        Me.picBrowseBG.TabIndex = 112
        Me.picBrowseBG.TabStop = False
        '
        'lblBackgroundImage
        '
        Me.lblBackgroundImage.AutoSize = True
        Me.lblBackgroundImage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackgroundImage.Location = New System.Drawing.Point(23, 14)
        Me.lblBackgroundImage.Name = "lblBackgroundImage"
        Me.lblBackgroundImage.Size = New System.Drawing.Size(116, 16)
        Me.lblBackgroundImage.TabIndex = 111
        Me.lblBackgroundImage.Text = "Background Image"
        '
        'chkSetBG
        '
        Me.chkSetBG.AutoSize = True
        Me.chkSetBG.BackColor = System.Drawing.Color.Transparent
        Me.chkSetBG.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSetBG.Location = New System.Drawing.Point(31, 52)
        Me.chkSetBG.Name = "chkSetBG"
        Me.chkSetBG.Size = New System.Drawing.Size(195, 20)
        Me.chkSetBG.TabIndex = 110
        Me.chkSetBG.Text = "Set global background image"
        Me.chkSetBG.UseVisualStyleBackColor = False
        '
        'picBGPreview
        '
        Me.picBGPreview.Location = New System.Drawing.Point(267, 52)
        Me.picBGPreview.Name = "picBGPreview"
        Me.picBGPreview.Size = New System.Drawing.Size(139, 90)
        Me.picBGPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBGPreview.TabIndex = 113
        Me.picBGPreview.TabStop = False
        '
        'lblFontName
        '
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontName.Location = New System.Drawing.Point(138, 500)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(62, 24)
        Me.lblFontName.TabIndex = 90
        Me.lblFontName.Text = "Title Font"
        Me.lblFontName.Visible = False
        '
        'cboFontName
        '
        Me.cboFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFontName.ItemHeight = 16
        Me.cboFontName.Location = New System.Drawing.Point(288, 497)
        Me.cboFontName.Name = "cboFontName"
        Me.cboFontName.Size = New System.Drawing.Size(150, 24)
        Me.cboFontName.Sorted = True
        Me.cboFontName.TabIndex = 0
        Me.cboFontName.Visible = False
        '
        'lblFontSize
        '
        Me.lblFontSize.BackColor = System.Drawing.Color.Transparent
        Me.lblFontSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSize.Location = New System.Drawing.Point(454, 497)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(46, 24)
        Me.lblFontSize.TabIndex = 91
        Me.lblFontSize.Text = "Size"
        Me.lblFontSize.Visible = False
        '
        'cboFontSize
        '
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFontSize.ItemHeight = 16
        Me.cboFontSize.Location = New System.Drawing.Point(506, 497)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(56, 24)
        Me.cboFontSize.TabIndex = 1
        Me.cboFontSize.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(206, 495)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(20, 20)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(232, 498)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(67, 20)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&OK"
        '
        'chkBackImage
        '
        Me.chkBackImage.AutoSize = True
        Me.chkBackImage.Location = New System.Drawing.Point(626, 383)
        Me.chkBackImage.Name = "chkBackImage"
        Me.chkBackImage.Size = New System.Drawing.Size(15, 14)
        Me.chkBackImage.TabIndex = 106
        Me.chkBackImage.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(606, 500)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 24)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Background Image"
        '
        'cboBackImageFontName
        '
        Me.cboBackImageFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackImageFontName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBackImageFontName.ItemHeight = 16
        Me.cboBackImageFontName.Location = New System.Drawing.Point(730, 497)
        Me.cboBackImageFontName.Name = "cboBackImageFontName"
        Me.cboBackImageFontName.Size = New System.Drawing.Size(150, 24)
        Me.cboBackImageFontName.Sorted = True
        Me.cboBackImageFontName.TabIndex = 96
        '
        'cboBackImageFontSize
        '
        Me.cboBackImageFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackImageFontSize.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBackImageFontSize.ItemHeight = 16
        Me.cboBackImageFontSize.Location = New System.Drawing.Point(886, 497)
        Me.cboBackImageFontSize.Name = "cboBackImageFontSize"
        Me.cboBackImageFontSize.Size = New System.Drawing.Size(56, 24)
        Me.cboBackImageFontSize.TabIndex = 97
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(10, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(105, 16)
        Me.lblTitle.TabIndex = 111
        Me.lblTitle.Text = "Global Settings"
        '
        'picGlobalSettingsClose
        '
        Me.picGlobalSettingsClose.BackColor = System.Drawing.Color.Transparent
        Me.picGlobalSettingsClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picGlobalSettingsClose.Image = My.Resources.Resource.closebtn_2ndlevel
        Me.picGlobalSettingsClose.Location = New System.Drawing.Point(471, 7)
        Me.picGlobalSettingsClose.Name = "picGlobalSettingsClose"
        Me.picGlobalSettingsClose.Size = New System.Drawing.Size(12, 12)
        Me.picGlobalSettingsClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picGlobalSettingsClose.TabIndex = 112
        Me.picGlobalSettingsClose.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(236, 255)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 30)
        Me.btnOK.TabIndex = 113
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(318, 255)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 30)
        Me.btnCancel.TabIndex = 114
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnHelp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.Color.White
        Me.btnHelp.Location = New System.Drawing.Point(400, 255)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(67, 30)
        Me.btnHelp.TabIndex = 115
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.picGlobalSettingsClose)
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Location = New System.Drawing.Point(-2, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(491, 26)
        Me.pnlTitle.TabIndex = 116
        '
        'pnlTabContainer
        '
        Me.pnlTabContainer.Controls.Add(Me.btnHelp)
        Me.pnlTabContainer.Controls.Add(Me.btnCancel)
        Me.pnlTabContainer.Controls.Add(Me.btnOK)
        Me.pnlTabContainer.Controls.Add(Me.tcFont)
        Me.pnlTabContainer.Location = New System.Drawing.Point(4, 32)
        Me.pnlTabContainer.Name = "pnlTabContainer"
        Me.pnlTabContainer.Size = New System.Drawing.Size(479, 295)
        Me.pnlTabContainer.TabIndex = 117
        '
        'TextFontSettings
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(488, 333)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTabContainer)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkBackImage)
        Me.Controls.Add(Me.cboBackImageFontName)
        Me.Controls.Add(Me.cboFontName)
        Me.Controls.Add(Me.cboBackImageFontSize)
        Me.Controls.Add(Me.cboFontSize)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.lblFontName)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpTextFontSetting.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = CLASSNAME
        Me.hlpTextFontSetting.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.tcFont.ResumeLayout(False)
        Me.tabpgFont.ResumeLayout(False)
        Me.pnlFontGroup.ResumeLayout(False)
        Me.pnlFontGroup.PerformLayout()
        Me.tabpgColor.ResumeLayout(False)
        Me.pnlFontColorGroup.ResumeLayout(False)
        Me.pnlFontColorGroup.PerformLayout()
        Me.tabpgBGImage.ResumeLayout(False)
        Me.pnlBackgroundImageGroup.ResumeLayout(False)
        Me.pnlBackgroundImageGroup.PerformLayout()
        Me.grpBGSettings.ResumeLayout(False)
        Me.grpBGSettings.PerformLayout()
        CType(Me.picBrowseBG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBGPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGlobalSettingsClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnlTabContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents cboFontName As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents hlpTextFontSetting As System.Windows.Forms.HelpProvider
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboBackImageFontName As System.Windows.Forms.ComboBox
    Friend WithEvents cboBackImageFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents chkBackImage As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tcFont As System.Windows.Forms.TabControl
    Friend WithEvents tabpgFont As System.Windows.Forms.TabPage
    Friend WithEvents tabpgColor As System.Windows.Forms.TabPage
    Friend WithEvents cdSelectColor As System.Windows.Forms.ColorDialog
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picGlobalSettingsClose As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnlTabContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlFontGroup As System.Windows.Forms.Panel
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents cboTitleFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTitleFontName As System.Windows.Forms.ComboBox
    Friend WithEvents chkOther As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboOtherFontName As System.Windows.Forms.ComboBox
    Friend WithEvents cboOtherFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboInstrFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstrFont As System.Windows.Forms.Label
    Friend WithEvents chkInstruction As System.Windows.Forms.CheckBox
    Friend WithEvents cboInstrFontName As System.Windows.Forms.ComboBox
    Friend WithEvents chkTitle As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitleFont As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlFontColorGroup As System.Windows.Forms.Panel
    Friend WithEvents btnSelectInstrColor As System.Windows.Forms.Button
    Friend WithEvents btnSelectOtherColor As System.Windows.Forms.Button
    Friend WithEvents btnSelectTitleColor As System.Windows.Forms.Button
    Friend WithEvents lblInstrSampleColor As System.Windows.Forms.Label
    Friend WithEvents lblOtherSampleColor As System.Windows.Forms.Label
    Friend WithEvents lbltitleSampleColor As System.Windows.Forms.Label
    Friend WithEvents chkOtherColor As System.Windows.Forms.CheckBox
    Friend WithEvents chkInstrColor As System.Windows.Forms.CheckBox
    Friend WithEvents chkTitleColor As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblTitleColor As System.Windows.Forms.Label
    Friend WithEvents lblOtherColor As System.Windows.Forms.Label
    Friend WithEvents lblInstructionColor As System.Windows.Forms.Label
    Friend WithEvents tabpgBGImage As System.Windows.Forms.TabPage
    Friend WithEvents pnlBackgroundImageGroup As System.Windows.Forms.Panel
    Friend WithEvents chkSetBG As System.Windows.Forms.CheckBox
    Friend WithEvents grpBGSettings As System.Windows.Forms.Panel
    Friend WithEvents picBGPreview As System.Windows.Forms.PictureBox
    Public WithEvents picBrowseBG As System.Windows.Forms.PictureBox
    Friend WithEvents lblBackgroundImage As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
