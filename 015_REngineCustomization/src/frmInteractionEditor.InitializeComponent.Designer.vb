Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInteractionEditor))
        Me.lblHelp = New System.Windows.Forms.Label
        Me.lblNotes = New System.Windows.Forms.Label
        Me.ImgFullscreen = New System.Windows.Forms.ImageList(Me.components)
        Me.StoryBoardTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOk = New System.Windows.Forms.PictureBox
        Me.cmdOk_MouseOver = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.PictureBox
        Me.CmdCancel_MouseOver = New System.Windows.Forms.PictureBox
        Me.cmdHelp = New System.Windows.Forms.PictureBox
        Me.cmdHelp_MouseOver = New System.Windows.Forms.PictureBox
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.picSetParameterValue = New System.Windows.Forms.PictureBox
        Me.lblCustomizationPanel = New System.Windows.Forms.Label
        Me.picPanelMovement = New System.Windows.Forms.PictureBox
        Me.hlpEditor = New System.Windows.Forms.HelpProvider
        Me.tlbMain = New System.Windows.Forms.ToolStrip
        Me.tlbUndo = New System.Windows.Forms.ToolStripButton
        Me.tlbRedo = New System.Windows.Forms.ToolStripButton
        Me.tlbSave = New System.Windows.Forms.ToolStripButton
        Me.tlbImport = New System.Windows.Forms.ToolStripButton
        Me.tlbCancel = New System.Windows.Forms.ToolStripButton
        Me.tbpSplChk = New System.Windows.Forms.ToolStripButton
        Me.tlbColorTheme = New System.Windows.Forms.ToolStripSplitButton
        Me.ctxtstrColorTheme = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmbFontFace = New System.Windows.Forms.ToolStripComboBox
        Me.tlbStageSet = New System.Windows.Forms.ToolStripSplitButton
        Me.ctxtStageSetting = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDefaultSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTargetSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFitToScreen = New System.Windows.Forms.ToolStripMenuItem
        Me.tblSettings = New System.Windows.Forms.ToolStripButton
        Me.lblViewSize = New System.Windows.Forms.ToolStripLabel
        Me.tlbGlobalSettings = New System.Windows.Forms.ToolStripSplitButton
        Me.ctxMnuGlobalSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuApplyGlobalSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChangeGlobalSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.tblHelp = New System.Windows.Forms.ToolStripButton
        Me.ImgLstToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.imgLstToolbarMouseOver = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.pnlToolstrip = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.MainPanel = New BufferedPanel
        Me.tabHTML5_Preview_dis = New System.Windows.Forms.PictureBox
        Me.pnlMoreInfoDesc = New System.Windows.Forms.Panel
        Me.lnklbReadmore = New System.Windows.Forms.LinkLabel
        Me.pnlMoreInfoTitle = New System.Windows.Forms.Panel
        Me.picMoreInfo2 = New System.Windows.Forms.PictureBox
        Me.picMoreInfo1 = New System.Windows.Forms.PictureBox
        Me.lblMoreInfo = New System.Windows.Forms.Label
        Me.FlashPanel = New System.Windows.Forms.Panel
        Me.web_HTML5Preview = New System.Windows.Forms.WebBrowser
        Me.axFlshInteraction = New AxShockwaveFlashObjects.AxShockwaveFlash
        Me.pnlZoomInfo = New System.Windows.Forms.Panel
        Me.lblDimensions = New System.Windows.Forms.Label
        Me.lblZoom = New System.Windows.Forms.Label
        Me.lblPercentage = New System.Windows.Forms.Label
        Me.tabHTML5_Preview = New System.Windows.Forms.PictureBox
        Me.tabEditor_dis = New System.Windows.Forms.PictureBox
        Me.tabEditor = New System.Windows.Forms.PictureBox
        Me.tabQuickview_dis = New System.Windows.Forms.PictureBox
        Me.tabQuickview = New System.Windows.Forms.PictureBox
        Me.PreviewPanel = New BufferedPanel
        Me.cmdInteractivityPreview = New System.Windows.Forms.Button
        Me.cmdInteractivityEditor = New System.Windows.Forms.Button
        Me.cmbPercent = New System.Windows.Forms.ComboBox
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.InputOutputParameterPanel = New BufferedPanel
        Me.panShadowRight = New System.Windows.Forms.Panel
        Me.panShadowLeft = New System.Windows.Forms.Panel
        Me.InteractionPanel = New BufferedPanel
        Me.chkIsCompliant = New System.Windows.Forms.CheckBox
        Me.lblisCompliant = New System.Windows.Forms.Label
        Me.rtfInteractionHelp = New System.Windows.Forms.RichTextBox
        Me.InputParameterPanel = New BufferedPanel
        Me.OutputParameterPanel = New BufferedPanel
        Me.LeftPanel = New BufferedPanel
        Me.tvwInputTree = New System.Windows.Forms.TreeView
        Me.cmbHelp_new = New RaptivityButton.VistaButton
        Me.cmdCancel_new = New RaptivityButton.VistaButton
        Me.cmdOK_new = New RaptivityButton.VistaButton
        Me.lblInteractivityName = New System.Windows.Forms.Label
        Me.picInteractivityName = New System.Windows.Forms.PictureBox
        Me.picClose = New System.Windows.Forms.PictureBox
        CType(Me.cmdOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOk_MouseOver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmdCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmdCancel_MouseOver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelp_MouseOver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSetParameterValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picSetParameterValue.SuspendLayout()
        CType(Me.picPanelMovement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlbMain.SuspendLayout()
        Me.ctxtStageSetting.SuspendLayout()
        Me.ctxMnuGlobalSettings.SuspendLayout()
        Me.pnlToolstrip.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.tabHTML5_Preview_dis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMoreInfoDesc.SuspendLayout()
        Me.pnlMoreInfoTitle.SuspendLayout()
        CType(Me.picMoreInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMoreInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlashPanel.SuspendLayout()
        CType(Me.axFlshInteraction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlZoomInfo.SuspendLayout()
        CType(Me.tabHTML5_Preview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabEditor_dis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabQuickview_dis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabQuickview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewPanel.SuspendLayout()
        Me.InteractionPanel.SuspendLayout()
        Me.OutputParameterPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        CType(Me.picInteractivityName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picInteractivityName.SuspendLayout()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHelp
        '
        Me.lblHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.Location = New System.Drawing.Point(534, 261)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(136, 16)
        Me.lblHelp.TabIndex = 20
        Me.lblHelp.Text = "Help"
        '
        'lblNotes
        '
        Me.lblNotes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.Location = New System.Drawing.Point(597, 322)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(112, 16)
        Me.lblNotes.TabIndex = 28
        Me.lblNotes.Text = "Notes"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotes.Visible = False
        '
        'ImgFullscreen
        '
        Me.ImgFullscreen.ImageStream = CType(resources.GetObject("ImgFullscreen.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgFullscreen.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgFullscreen.Images.SetKeyName(0, "")
        '
        'StoryBoardTimer
        '
        Me.StoryBoardTimer.Enabled = True
        Me.StoryBoardTimer.Interval = 500
        '
        'cmdOk
        '
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(792, 748)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(64, 24)
        Me.cmdOk.TabIndex = 48
        Me.cmdOk.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdOk, "OK")
        Me.cmdOk.Visible = False
        '
        'cmdOk_MouseOver
        '
        Me.cmdOk_MouseOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOk_MouseOver.Image = CType(resources.GetObject("cmdOk_MouseOver.Image"), System.Drawing.Image)
        Me.cmdOk_MouseOver.Location = New System.Drawing.Point(792, 748)
        Me.cmdOk_MouseOver.Name = "cmdOk_MouseOver"
        Me.cmdOk_MouseOver.Size = New System.Drawing.Size(64, 24)
        Me.cmdOk_MouseOver.TabIndex = 50
        Me.cmdOk_MouseOver.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdOk_MouseOver, "OK")
        Me.cmdOk_MouseOver.Visible = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(869, 745)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(64, 24)
        Me.CmdCancel.TabIndex = 51
        Me.CmdCancel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.CmdCancel, "Cancel")
        Me.CmdCancel.Visible = False
        '
        'CmdCancel_MouseOver
        '
        Me.CmdCancel_MouseOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCancel_MouseOver.Image = CType(resources.GetObject("CmdCancel_MouseOver.Image"), System.Drawing.Image)
        Me.CmdCancel_MouseOver.Location = New System.Drawing.Point(869, 745)
        Me.CmdCancel_MouseOver.Name = "CmdCancel_MouseOver"
        Me.CmdCancel_MouseOver.Size = New System.Drawing.Size(64, 24)
        Me.CmdCancel_MouseOver.TabIndex = 52
        Me.CmdCancel_MouseOver.TabStop = False
        Me.ToolTip1.SetToolTip(Me.CmdCancel_MouseOver, "Cancel")
        Me.CmdCancel_MouseOver.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(942, 742)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(64, 24)
        Me.cmdHelp.TabIndex = 53
        Me.cmdHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help")
        Me.cmdHelp.Visible = False
        '
        'cmdHelp_MouseOver
        '
        Me.cmdHelp_MouseOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdHelp_MouseOver.Image = CType(resources.GetObject("cmdHelp_MouseOver.Image"), System.Drawing.Image)
        Me.cmdHelp_MouseOver.Location = New System.Drawing.Point(942, 742)
        Me.cmdHelp_MouseOver.Name = "cmdHelp_MouseOver"
        Me.cmdHelp_MouseOver.Size = New System.Drawing.Size(64, 24)
        Me.cmdHelp_MouseOver.TabIndex = 54
        Me.cmdHelp_MouseOver.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelp_MouseOver, "Help")
        Me.cmdHelp_MouseOver.Visible = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRefresh.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.Location = New System.Drawing.Point(403, 127)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(64, 24)
        Me.cmdRefresh.TabIndex = 0
        Me.cmdRefresh.TabStop = False
        Me.cmdRefresh.Text = "&Preview"
        Me.ToolTip1.SetToolTip(Me.cmdRefresh, "Preview")
        Me.cmdRefresh.UseVisualStyleBackColor = False
        Me.cmdRefresh.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(224, 339)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(216, 16)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Customizable Parameters"
        Me.Label2.Visible = False
        '
        'picSetParameterValue
        '
        Me.picSetParameterValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSetParameterValue.BackColor = System.Drawing.Color.Transparent
        Me.picSetParameterValue.Controls.Add(Me.lblCustomizationPanel)
        Me.picSetParameterValue.Controls.Add(Me.picPanelMovement)
        Me.picSetParameterValue.Location = New System.Drawing.Point(10, 18)
        Me.picSetParameterValue.Name = "picSetParameterValue"
        Me.picSetParameterValue.Size = New System.Drawing.Size(508, 32)
        Me.picSetParameterValue.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSetParameterValue.TabIndex = 29
        Me.picSetParameterValue.TabStop = False
        '
        'lblCustomizationPanel
        '
        Me.lblCustomizationPanel.AutoSize = True
        Me.lblCustomizationPanel.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomizationPanel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblCustomizationPanel.Location = New System.Drawing.Point(12, 8)
        Me.lblCustomizationPanel.Name = "lblCustomizationPanel"
        Me.lblCustomizationPanel.Size = New System.Drawing.Size(136, 16)
        Me.lblCustomizationPanel.TabIndex = 66
        Me.lblCustomizationPanel.Text = "Customization Panel"
        '
        'picPanelMovement
        '
        Me.picPanelMovement.BackColor = System.Drawing.Color.Transparent
        Me.picPanelMovement.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPanelMovement.Location = New System.Drawing.Point(399, 9)
        Me.picPanelMovement.Name = "picPanelMovement"
        Me.picPanelMovement.Size = New System.Drawing.Size(101, 14)
        Me.picPanelMovement.TabIndex = 66
        Me.picPanelMovement.TabStop = False
        '
        'tlbMain
        '
        Me.tlbMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tlbMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlbMain.ImageScalingSize = New System.Drawing.Size(26, 24)
        Me.tlbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbUndo, Me.tlbRedo, Me.tlbSave, Me.tlbImport, Me.tlbCancel, Me.tbpSplChk, Me.tlbColorTheme, Me.cmbFontFace, Me.tlbStageSet, Me.tblSettings, Me.lblViewSize, Me.tlbGlobalSettings, Me.tblHelp})
        Me.tlbMain.Location = New System.Drawing.Point(0, 0)
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.hlpEditor.SetShowHelp(Me.tlbMain, False)
        Me.tlbMain.Size = New System.Drawing.Size(532, 31)
        Me.tlbMain.TabIndex = 0
        '
        'tlbUndo
        '
        Me.tlbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbUndo.Image = CType(resources.GetObject("tlbUndo.Image"), System.Drawing.Image)
        Me.tlbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbUndo.Name = "tlbUndo"
        Me.tlbUndo.Size = New System.Drawing.Size(30, 28)
        Me.tlbUndo.Tag = "Undo"
        Me.tlbUndo.ToolTipText = "Undo"
        '
        'tlbRedo
        '
        Me.tlbRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbRedo.Image = CType(resources.GetObject("tlbRedo.Image"), System.Drawing.Image)
        Me.tlbRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbRedo.Name = "tlbRedo"
        Me.tlbRedo.Size = New System.Drawing.Size(30, 28)
        Me.tlbRedo.Tag = "Redo"
        Me.tlbRedo.ToolTipText = "Redo"
        '
        'tlbSave
        '
        Me.tlbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSave.Image = CType(resources.GetObject("tlbSave.Image"), System.Drawing.Image)
        Me.tlbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSave.Name = "tlbSave"
        Me.tlbSave.Size = New System.Drawing.Size(30, 28)
        Me.tlbSave.Tag = "Save"
        Me.tlbSave.ToolTipText = "Save"
        '
        'tlbImport
        '
        Me.tlbImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbImport.Image = CType(resources.GetObject("tlbImport.Image"), System.Drawing.Image)
        Me.tlbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbImport.Name = "tlbImport"
        Me.tlbImport.Size = New System.Drawing.Size(30, 28)
        Me.tlbImport.Tag = "Import"
        Me.tlbImport.ToolTipText = "Save as My Example"
        '
        'tlbCancel
        '
        Me.tlbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbCancel.Image = CType(resources.GetObject("tlbCancel.Image"), System.Drawing.Image)
        Me.tlbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbCancel.Name = "tlbCancel"
        Me.tlbCancel.Size = New System.Drawing.Size(30, 28)
        Me.tlbCancel.Tag = "Cancel"
        Me.tlbCancel.ToolTipText = "Cancel"
        '
        'tbpSplChk
        '
        Me.tbpSplChk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbpSplChk.Image = CType(resources.GetObject("tbpSplChk.Image"), System.Drawing.Image)
        Me.tbpSplChk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbpSplChk.Name = "tbpSplChk"
        Me.tbpSplChk.Size = New System.Drawing.Size(30, 28)
        Me.tbpSplChk.Tag = "SPLCHK"
        Me.tbpSplChk.ToolTipText = "Run Spell Check"
        '
        'tlbColorTheme
        '
        Me.tlbColorTheme.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbColorTheme.DropDown = Me.ctxtstrColorTheme
        Me.tlbColorTheme.Image = CType(resources.GetObject("tlbColorTheme.Image"), System.Drawing.Image)
        Me.tlbColorTheme.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbColorTheme.Name = "tlbColorTheme"
        Me.tlbColorTheme.Size = New System.Drawing.Size(42, 28)
        Me.tlbColorTheme.ToolTipText = "Background Themes"
        '
        'ctxtstrColorTheme
        '
        Me.ctxtstrColorTheme.Name = "ctxtstrColorTheme"
        Me.ctxtstrColorTheme.OwnerItem = Me.tlbColorTheme
        Me.ctxtstrColorTheme.Size = New System.Drawing.Size(61, 4)
        '
        'cmbFontFace
        '
        Me.cmbFontFace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontFace.Name = "cmbFontFace"
        Me.cmbFontFace.Size = New System.Drawing.Size(141, 23)
        Me.cmbFontFace.ToolTipText = "Global Font Settings"
        Me.cmbFontFace.Visible = False
        '
        'tlbStageSet
        '
        Me.tlbStageSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbStageSet.DropDown = Me.ctxtStageSetting
        Me.tlbStageSet.ForeColor = System.Drawing.Color.Black
        Me.tlbStageSet.Image = CType(resources.GetObject("tlbStageSet.Image"), System.Drawing.Image)
        Me.tlbStageSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbStageSet.Name = "tlbStageSet"
        Me.tlbStageSet.Size = New System.Drawing.Size(42, 28)
        Me.tlbStageSet.ToolTipText = "Interactivity View"
        '
        'ctxtStageSetting
        '
        Me.ctxtStageSetting.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefaultSize, Me.mnuTargetSize, Me.mnuFitToScreen})
        Me.ctxtStageSetting.Name = "ctxtStageSetting"
        Me.ctxtStageSetting.OwnerItem = Me.tlbStageSet
        Me.ctxtStageSetting.Size = New System.Drawing.Size(164, 70)
        '
        'mnuDefaultSize
        '
        Me.mnuDefaultSize.Name = "mnuDefaultSize"
        Me.mnuDefaultSize.Size = New System.Drawing.Size(163, 22)
        Me.mnuDefaultSize.Text = "Default View Size"
        '
        'mnuTargetSize
        '
        Me.mnuTargetSize.Name = "mnuTargetSize"
        Me.mnuTargetSize.Size = New System.Drawing.Size(163, 22)
        Me.mnuTargetSize.Text = "Target View Size"
        '
        'mnuFitToScreen
        '
        Me.mnuFitToScreen.Name = "mnuFitToScreen"
        Me.mnuFitToScreen.Size = New System.Drawing.Size(163, 22)
        Me.mnuFitToScreen.Text = "&Fit to View"
        '
        'tblSettings
        '
        Me.tblSettings.AutoSize = False
        Me.tblSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tblSettings.Image = CType(resources.GetObject("tblSettings.Image"), System.Drawing.Image)
        Me.tblSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblSettings.Name = "tblSettings"
        Me.tblSettings.Size = New System.Drawing.Size(30, 28)
        Me.tblSettings.Tag = "Settings"
        Me.tblSettings.ToolTipText = "Target View Size"
        '
        'lblViewSize
        '
        Me.lblViewSize.BackColor = System.Drawing.Color.Transparent
        Me.lblViewSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblViewSize.ForeColor = System.Drawing.Color.White
        Me.lblViewSize.Name = "lblViewSize"
        Me.lblViewSize.Size = New System.Drawing.Size(65, 28)
        Me.lblViewSize.Text = "(780X500)"
        Me.lblViewSize.ToolTipText = "Target View Size"
        '
        'tlbGlobalSettings
        '
        Me.tlbGlobalSettings.AutoSize = False
        Me.tlbGlobalSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbGlobalSettings.DropDown = Me.ctxMnuGlobalSettings
        Me.tlbGlobalSettings.ForeColor = System.Drawing.Color.Black
        Me.tlbGlobalSettings.Image = CType(resources.GetObject("tlbGlobalSettings.Image"), System.Drawing.Image)
        Me.tlbGlobalSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbGlobalSettings.Name = "tlbGlobalSettings"
        Me.tlbGlobalSettings.Size = New System.Drawing.Size(42, 28)
        Me.tlbGlobalSettings.Tag = "GBSETTINGS"
        Me.tlbGlobalSettings.ToolTipText = "Global Settings"
        '
        'ctxMnuGlobalSettings
        '
        Me.ctxMnuGlobalSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuApplyGlobalSettings, Me.mnuChangeGlobalSettings, Me.mnuShowProperty})
        Me.ctxMnuGlobalSettings.Name = "ctxMnuGlobalSettings"
        Me.ctxMnuGlobalSettings.OwnerItem = Me.tlbGlobalSettings
        Me.ctxMnuGlobalSettings.Size = New System.Drawing.Size(198, 70)
        '
        'mnuApplyGlobalSettings
        '
        Me.mnuApplyGlobalSettings.Name = "mnuApplyGlobalSettings"
        Me.mnuApplyGlobalSettings.Size = New System.Drawing.Size(197, 22)
        Me.mnuApplyGlobalSettings.Text = "Apply Global Settings"
        '
        'mnuChangeGlobalSettings
        '
        Me.mnuChangeGlobalSettings.Name = "mnuChangeGlobalSettings"
        Me.mnuChangeGlobalSettings.Size = New System.Drawing.Size(197, 22)
        Me.mnuChangeGlobalSettings.Text = "Change Global Settings"
        '
        'mnuShowProperty
        '
        Me.mnuShowProperty.Name = "mnuShowProperty"
        Me.mnuShowProperty.Size = New System.Drawing.Size(197, 22)
        Me.mnuShowProperty.Text = "Show Property Dialog"
        '
        'tblHelp
        '
        Me.tblHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tblHelp.Image = CType(resources.GetObject("tblHelp.Image"), System.Drawing.Image)
        Me.tblHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblHelp.Name = "tblHelp"
        Me.tblHelp.Size = New System.Drawing.Size(30, 28)
        Me.tblHelp.Tag = "HELP"
        Me.tblHelp.ToolTipText = "Help"
        '
        'ImgLstToolbar
        '
        Me.ImgLstToolbar.ImageStream = CType(resources.GetObject("ImgLstToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLstToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgLstToolbar.Images.SetKeyName(0, "")
        Me.ImgLstToolbar.Images.SetKeyName(1, "")
        Me.ImgLstToolbar.Images.SetKeyName(2, "")
        Me.ImgLstToolbar.Images.SetKeyName(3, "")
        Me.ImgLstToolbar.Images.SetKeyName(4, "")
        Me.ImgLstToolbar.Images.SetKeyName(5, "")
        Me.ImgLstToolbar.Images.SetKeyName(6, "")
        Me.ImgLstToolbar.Images.SetKeyName(7, "")
        Me.ImgLstToolbar.Images.SetKeyName(8, "")
        Me.ImgLstToolbar.Images.SetKeyName(9, "")
        Me.ImgLstToolbar.Images.SetKeyName(10, "")
        '
        'imgLstToolbarMouseOver
        '
        Me.imgLstToolbarMouseOver.ImageStream = CType(resources.GetObject("imgLstToolbarMouseOver.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLstToolbarMouseOver.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLstToolbarMouseOver.Images.SetKeyName(0, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(1, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(2, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(3, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(4, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(5, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(6, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(7, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(8, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(9, "")
        Me.imgLstToolbarMouseOver.Images.SetKeyName(10, "")
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 5
        Me.ToolBarButton1.Name = "ToolBarButton1"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(812, 686)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(10, 10)
        Me.btnOK.TabIndex = 24
        Me.btnOK.Text = "btn&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(900, 683)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(10, 10)
        Me.btnCancel.TabIndex = 55
        Me.btnCancel.Text = "&Cancel"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(970, 683)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(10, 10)
        Me.btnHelp.TabIndex = 56
        Me.btnHelp.Text = "&Help"
        '
        'pnlToolstrip
        '
        Me.pnlToolstrip.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlToolstrip.Controls.Add(Me.tlbMain)
        Me.pnlToolstrip.Location = New System.Drawing.Point(9, 2)
        Me.pnlToolstrip.Name = "pnlToolstrip"
        Me.pnlToolstrip.Size = New System.Drawing.Size(532, 28)
        Me.pnlToolstrip.TabIndex = 61
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 23)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Gray
        Me.SplitContainer1.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SplitContainer1.Panel1.Controls.Add(Me.MainPanel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PreviewPanel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblHelp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblNotes)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Gray
        Me.SplitContainer1.Panel2.Controls.Add(Me.InputOutputParameterPanel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picSetParameterValue)
        Me.SplitContainer1.Panel2.Controls.Add(Me.panShadowRight)
        Me.SplitContainer1.Panel2.Controls.Add(Me.panShadowLeft)
        Me.SplitContainer1.Panel2.Controls.Add(Me.InteractionPanel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.InputParameterPanel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OutputParameterPanel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LeftPanel)
        Me.SplitContainer1.Size = New System.Drawing.Size(1024, 610)
        Me.SplitContainer1.SplitterDistance = 488
        Me.SplitContainer1.SplitterWidth = 9
        Me.SplitContainer1.TabIndex = 0
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.Gray
        Me.MainPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainPanel.Controls.Add(Me.tabHTML5_Preview_dis)
        Me.MainPanel.Controls.Add(Me.pnlMoreInfoDesc)
        Me.MainPanel.Controls.Add(Me.pnlMoreInfoTitle)
        Me.MainPanel.Controls.Add(Me.FlashPanel)
        Me.MainPanel.Controls.Add(Me.tabHTML5_Preview)
        Me.MainPanel.Controls.Add(Me.tabEditor_dis)
        Me.MainPanel.Controls.Add(Me.tabEditor)
        Me.MainPanel.Controls.Add(Me.tabQuickview_dis)
        Me.MainPanel.Controls.Add(Me.tabQuickview)
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(490, 628)
        Me.MainPanel.TabIndex = 32
        '
        'tabHTML5_Preview_dis
        '
        Me.tabHTML5_Preview_dis.BackColor = System.Drawing.Color.Transparent
        Me.tabHTML5_Preview_dis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabHTML5_Preview_dis.Location = New System.Drawing.Point(185, 18)
        Me.tabHTML5_Preview_dis.Name = "tabHTML5_Preview_dis"
        Me.tabHTML5_Preview_dis.Size = New System.Drawing.Size(134, 27)
        Me.tabHTML5_Preview_dis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.tabHTML5_Preview_dis.TabIndex = 51
        Me.tabHTML5_Preview_dis.TabStop = False
        Me.tabHTML5_Preview_dis.Visible = False
        '
        'pnlMoreInfoDesc
        '
        Me.pnlMoreInfoDesc.BackColor = System.Drawing.Color.White
        Me.pnlMoreInfoDesc.Controls.Add(Me.lnklbReadmore)
        Me.pnlMoreInfoDesc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMoreInfoDesc.Location = New System.Drawing.Point(12, 437)
        Me.pnlMoreInfoDesc.Name = "pnlMoreInfoDesc"
        Me.pnlMoreInfoDesc.Size = New System.Drawing.Size(470, 143)
        Me.pnlMoreInfoDesc.TabIndex = 50
        Me.pnlMoreInfoDesc.Visible = False
        '
        'lnklbReadmore
        '
        Me.lnklbReadmore.ActiveLinkColor = System.Drawing.Color.Gray
        Me.lnklbReadmore.AutoSize = True
        Me.lnklbReadmore.LinkColor = System.Drawing.Color.Gray
        Me.lnklbReadmore.Location = New System.Drawing.Point(391, 111)
        Me.lnklbReadmore.Name = "lnklbReadmore"
        Me.lnklbReadmore.Size = New System.Drawing.Size(67, 15)
        Me.lnklbReadmore.TabIndex = 0
        Me.lnklbReadmore.TabStop = True
        Me.lnklbReadmore.Text = "Read More"
        Me.lnklbReadmore.Visible = False
        Me.lnklbReadmore.VisitedLinkColor = System.Drawing.Color.Gray
        '
        'pnlMoreInfoTitle
        '
        Me.pnlMoreInfoTitle.BackColor = System.Drawing.SystemColors.Menu
        Me.pnlMoreInfoTitle.Controls.Add(Me.picMoreInfo2)
        Me.pnlMoreInfoTitle.Controls.Add(Me.picMoreInfo1)
        Me.pnlMoreInfoTitle.Controls.Add(Me.lblMoreInfo)
        Me.pnlMoreInfoTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlMoreInfoTitle.Location = New System.Drawing.Point(12, 419)
        Me.pnlMoreInfoTitle.Name = "pnlMoreInfoTitle"
        Me.pnlMoreInfoTitle.Size = New System.Drawing.Size(470, 20)
        Me.pnlMoreInfoTitle.TabIndex = 49
        '
        'picMoreInfo2
        '
        Me.picMoreInfo2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMoreInfo2.Location = New System.Drawing.Point(446, 4)
        Me.picMoreInfo2.Name = "picMoreInfo2"
        Me.picMoreInfo2.Size = New System.Drawing.Size(11, 12)
        Me.picMoreInfo2.TabIndex = 51
        Me.picMoreInfo2.TabStop = False
        Me.picMoreInfo2.Visible = False
        '
        'picMoreInfo1
        '
        Me.picMoreInfo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMoreInfo1.Location = New System.Drawing.Point(446, 4)
        Me.picMoreInfo1.Name = "picMoreInfo1"
        Me.picMoreInfo1.Size = New System.Drawing.Size(12, 11)
        Me.picMoreInfo1.TabIndex = 50
        Me.picMoreInfo1.TabStop = False
        '
        'lblMoreInfo
        '
        Me.lblMoreInfo.BackColor = System.Drawing.SystemColors.Menu
        Me.lblMoreInfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMoreInfo.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblMoreInfo.Location = New System.Drawing.Point(7, 4)
        Me.lblMoreInfo.Name = "lblMoreInfo"
        Me.lblMoreInfo.Size = New System.Drawing.Size(421, 16)
        Me.lblMoreInfo.TabIndex = 50
        Me.lblMoreInfo.Text = "Title Will Go Here"
        '
        'FlashPanel
        '
        Me.FlashPanel.BackColor = System.Drawing.Color.White
        Me.FlashPanel.Controls.Add(Me.web_HTML5Preview)
        Me.FlashPanel.Controls.Add(Me.axFlshInteraction)
        Me.FlashPanel.Controls.Add(Me.pnlZoomInfo)
        Me.FlashPanel.Location = New System.Drawing.Point(12, 45)
        Me.FlashPanel.Name = "FlashPanel"
        Me.FlashPanel.Size = New System.Drawing.Size(470, 363)
        Me.FlashPanel.TabIndex = 47
        '
        'web_HTML5Preview
        '
        Me.web_HTML5Preview.Location = New System.Drawing.Point(7, 4)
        Me.web_HTML5Preview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web_HTML5Preview.Name = "web_HTML5Preview"
        Me.web_HTML5Preview.Size = New System.Drawing.Size(460, 320)
        Me.web_HTML5Preview.TabIndex = 46
        Me.web_HTML5Preview.Visible = False
        '
        'axFlshInteraction
        '
        Me.axFlshInteraction.Enabled = True
        Me.axFlshInteraction.Location = New System.Drawing.Point(7, 4)
        Me.axFlshInteraction.Name = "axFlshInteraction"
        Me.axFlshInteraction.OcxState = CType(resources.GetObject("axFlshInteraction.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axFlshInteraction.Size = New System.Drawing.Size(460, 320)
        Me.axFlshInteraction.TabIndex = 25
        Me.axFlshInteraction.TabStop = False
        '
        'pnlZoomInfo
        '
        Me.pnlZoomInfo.BackColor = System.Drawing.Color.Transparent
        Me.pnlZoomInfo.Controls.Add(Me.lblDimensions)
        Me.pnlZoomInfo.Controls.Add(Me.lblZoom)
        Me.pnlZoomInfo.Controls.Add(Me.lblPercentage)
        Me.pnlZoomInfo.Location = New System.Drawing.Point(294, 340)
        Me.pnlZoomInfo.Name = "pnlZoomInfo"
        Me.pnlZoomInfo.Size = New System.Drawing.Size(172, 20)
        Me.pnlZoomInfo.TabIndex = 52
        '
        'lblDimensions
        '
        Me.lblDimensions.AutoSize = True
        Me.lblDimensions.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDimensions.Location = New System.Drawing.Point(90, 4)
        Me.lblDimensions.Name = "lblDimensions"
        Me.lblDimensions.Size = New System.Drawing.Size(75, 15)
        Me.lblDimensions.TabIndex = 53
        Me.lblDimensions.Text = "Dimensions"
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoom.ForeColor = System.Drawing.Color.Black
        Me.lblZoom.Location = New System.Drawing.Point(4, 4)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(39, 15)
        Me.lblZoom.TabIndex = 52
        Me.lblZoom.Text = "Zoom"
        '
        'lblPercentage
        '
        Me.lblPercentage.AutoSize = True
        Me.lblPercentage.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentage.Location = New System.Drawing.Point(41, 4)
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.Size = New System.Drawing.Size(39, 15)
        Me.lblPercentage.TabIndex = 51
        Me.lblPercentage.Text = "100%"
        '
        'tabHTML5_Preview
        '
        Me.tabHTML5_Preview.BackColor = System.Drawing.Color.Transparent
        Me.tabHTML5_Preview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabHTML5_Preview.Location = New System.Drawing.Point(185, 18)
        Me.tabHTML5_Preview.Name = "tabHTML5_Preview"
        Me.tabHTML5_Preview.Size = New System.Drawing.Size(134, 27)
        Me.tabHTML5_Preview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.tabHTML5_Preview.TabIndex = 45
        Me.tabHTML5_Preview.TabStop = False
        '
        'tabEditor_dis
        '
        Me.tabEditor_dis.BackColor = System.Drawing.Color.Transparent
        Me.tabEditor_dis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabEditor_dis.Location = New System.Drawing.Point(11, 18)
        Me.tabEditor_dis.Name = "tabEditor_dis"
        Me.tabEditor_dis.Size = New System.Drawing.Size(64, 27)
        Me.tabEditor_dis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.tabEditor_dis.TabIndex = 42
        Me.tabEditor_dis.TabStop = False
        Me.tabEditor_dis.Visible = False
        '
        'tabEditor
        '
        Me.tabEditor.BackColor = System.Drawing.Color.Transparent
        Me.tabEditor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tabEditor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabEditor.Location = New System.Drawing.Point(11, 18)
        Me.tabEditor.Name = "tabEditor"
        Me.tabEditor.Size = New System.Drawing.Size(64, 27)
        Me.tabEditor.TabIndex = 41
        Me.tabEditor.TabStop = False
        '
        'tabQuickview_dis
        '
        Me.tabQuickview_dis.BackColor = System.Drawing.Color.Transparent
        Me.tabQuickview_dis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabQuickview_dis.Location = New System.Drawing.Point(71, 18)
        Me.tabQuickview_dis.Name = "tabQuickview_dis"
        Me.tabQuickview_dis.Size = New System.Drawing.Size(113, 27)
        Me.tabQuickview_dis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.tabQuickview_dis.TabIndex = 44
        Me.tabQuickview_dis.TabStop = False
        '
        'tabQuickview
        '
        Me.tabQuickview.BackColor = System.Drawing.Color.Transparent
        Me.tabQuickview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tabQuickview.Location = New System.Drawing.Point(71, 18)
        Me.tabQuickview.Name = "tabQuickview"
        Me.tabQuickview.Size = New System.Drawing.Size(113, 27)
        Me.tabQuickview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.tabQuickview.TabIndex = 43
        Me.tabQuickview.TabStop = False
        Me.tabQuickview.Visible = False
        '
        'PreviewPanel
        '
        Me.PreviewPanel.AutoScroll = True
        Me.PreviewPanel.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PreviewPanel.Controls.Add(Me.cmdInteractivityPreview)
        Me.PreviewPanel.Controls.Add(Me.cmdInteractivityEditor)
        Me.PreviewPanel.Controls.Add(Me.cmbPercent)
        Me.PreviewPanel.Controls.Add(Me.cmdPreview)
        Me.PreviewPanel.Location = New System.Drawing.Point(0, 0)
        Me.PreviewPanel.Name = "PreviewPanel"
        Me.PreviewPanel.Size = New System.Drawing.Size(490, 630)
        Me.PreviewPanel.TabIndex = 18
        '
        'cmdInteractivityPreview
        '
        Me.cmdInteractivityPreview.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInteractivityPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInteractivityPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInteractivityPreview.Location = New System.Drawing.Point(512, 128)
        Me.cmdInteractivityPreview.Name = "cmdInteractivityPreview"
        Me.cmdInteractivityPreview.Size = New System.Drawing.Size(120, 22)
        Me.cmdInteractivityPreview.TabIndex = 28
        Me.cmdInteractivityPreview.Text = "Flash Preview"
        Me.cmdInteractivityPreview.UseVisualStyleBackColor = False
        Me.cmdInteractivityPreview.Visible = False
        '
        'cmdInteractivityEditor
        '
        Me.cmdInteractivityEditor.BackColor = System.Drawing.Color.DarkGray
        Me.cmdInteractivityEditor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInteractivityEditor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInteractivityEditor.Location = New System.Drawing.Point(376, 128)
        Me.cmdInteractivityEditor.Name = "cmdInteractivityEditor"
        Me.cmdInteractivityEditor.Size = New System.Drawing.Size(120, 22)
        Me.cmdInteractivityEditor.TabIndex = 27
        Me.cmdInteractivityEditor.Text = "Interactivity Editor"
        Me.cmdInteractivityEditor.UseVisualStyleBackColor = False
        Me.cmdInteractivityEditor.Visible = False
        '
        'cmbPercent
        '
        Me.cmbPercent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPercent.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPercent.Items.AddRange(New Object() {"50%", "75%", "100%", "150%", "200%", "250%", "400%"})
        Me.cmbPercent.Location = New System.Drawing.Point(128, 112)
        Me.cmbPercent.Name = "cmbPercent"
        Me.cmbPercent.Size = New System.Drawing.Size(72, 23)
        Me.cmbPercent.TabIndex = 30
        Me.cmbPercent.Visible = False
        '
        'cmdPreview
        '
        Me.cmdPreview.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPreview.Location = New System.Drawing.Point(24, 112)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(120, 22)
        Me.cmdPreview.TabIndex = 31
        Me.cmdPreview.Text = "Preview"
        Me.cmdPreview.UseVisualStyleBackColor = False
        Me.cmdPreview.Visible = False
        '
        'InputOutputParameterPanel
        '
        Me.InputOutputParameterPanel.AutoScroll = True
        Me.InputOutputParameterPanel.BackColor = System.Drawing.Color.White
        Me.InputOutputParameterPanel.Location = New System.Drawing.Point(159, 49)
        Me.InputOutputParameterPanel.Name = "InputOutputParameterPanel"
        Me.InputOutputParameterPanel.Size = New System.Drawing.Size(335, 545)
        Me.InputOutputParameterPanel.TabIndex = 2
        Me.InputOutputParameterPanel.TabStop = True
        Me.InputOutputParameterPanel.Visible = False
        '
        'panShadowRight
        '
        Me.panShadowRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panShadowRight.BackColor = System.Drawing.Color.Transparent
        Me.panShadowRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panShadowRight.Location = New System.Drawing.Point(784, 27)
        Me.panShadowRight.Name = "panShadowRight"
        Me.panShadowRight.Size = New System.Drawing.Size(5, 299)
        Me.panShadowRight.TabIndex = 61
        Me.panShadowRight.Visible = False
        '
        'panShadowLeft
        '
        Me.panShadowLeft.BackColor = System.Drawing.Color.Transparent
        Me.panShadowLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panShadowLeft.Location = New System.Drawing.Point(8, 27)
        Me.panShadowLeft.Name = "panShadowLeft"
        Me.panShadowLeft.Size = New System.Drawing.Size(2, 329)
        Me.panShadowLeft.TabIndex = 60
        Me.panShadowLeft.Visible = False
        '
        'InteractionPanel
        '
        Me.InteractionPanel.AutoScroll = True
        Me.InteractionPanel.BackColor = System.Drawing.Color.White
        Me.InteractionPanel.Controls.Add(Me.chkIsCompliant)
        Me.InteractionPanel.Controls.Add(Me.lblisCompliant)
        Me.InteractionPanel.Controls.Add(Me.rtfInteractionHelp)
        Me.InteractionPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.InteractionPanel.Location = New System.Drawing.Point(159, 49)
        Me.InteractionPanel.Name = "InteractionPanel"
        Me.InteractionPanel.Size = New System.Drawing.Size(335, 545)
        Me.InteractionPanel.TabIndex = 2
        Me.InteractionPanel.TabStop = True
        Me.InteractionPanel.Visible = False
        '
        'chkIsCompliant
        '
        Me.chkIsCompliant.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIsCompliant.Location = New System.Drawing.Point(8, 136)
        Me.chkIsCompliant.Name = "chkIsCompliant"
        Me.chkIsCompliant.Size = New System.Drawing.Size(232, 21)
        Me.chkIsCompliant.TabIndex = 23
        Me.chkIsCompliant.Text = "Allow me to specify accessibility text"
        '
        'lblisCompliant
        '
        Me.lblisCompliant.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblisCompliant.Location = New System.Drawing.Point(8, 118)
        Me.lblisCompliant.Name = "lblisCompliant"
        Me.lblisCompliant.Size = New System.Drawing.Size(364, 14)
        Me.lblisCompliant.TabIndex = 22
        Me.lblisCompliant.Text = "This interaction model is section 508 compliant"
        '
        'rtfInteractionHelp
        '
        Me.rtfInteractionHelp.BackColor = System.Drawing.Color.White
        Me.rtfInteractionHelp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfInteractionHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfInteractionHelp.Location = New System.Drawing.Point(8, 8)
        Me.rtfInteractionHelp.Name = "rtfInteractionHelp"
        Me.rtfInteractionHelp.ReadOnly = True
        Me.rtfInteractionHelp.Size = New System.Drawing.Size(364, 106)
        Me.rtfInteractionHelp.TabIndex = 21
        Me.rtfInteractionHelp.TabStop = False
        Me.rtfInteractionHelp.Text = "Interactivity Help"
        '
        'InputParameterPanel
        '
        Me.InputParameterPanel.AutoScroll = True
        Me.InputParameterPanel.BackColor = System.Drawing.Color.White
        Me.InputParameterPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.InputParameterPanel.Location = New System.Drawing.Point(159, 49)
        Me.InputParameterPanel.Name = "InputParameterPanel"
        Me.InputParameterPanel.Size = New System.Drawing.Size(335, 545)
        Me.InputParameterPanel.TabIndex = 2
        Me.InputParameterPanel.TabStop = True
        Me.InputParameterPanel.Visible = False
        '
        'OutputParameterPanel
        '
        Me.OutputParameterPanel.AutoScroll = True
        Me.OutputParameterPanel.BackColor = System.Drawing.Color.White
        Me.OutputParameterPanel.Controls.Add(Me.cmdRefresh)
        Me.OutputParameterPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.OutputParameterPanel.Location = New System.Drawing.Point(159, 49)
        Me.OutputParameterPanel.Name = "OutputParameterPanel"
        Me.OutputParameterPanel.Size = New System.Drawing.Size(335, 545)
        Me.OutputParameterPanel.TabIndex = 2
        Me.OutputParameterPanel.TabStop = True
        Me.OutputParameterPanel.Visible = False
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.tvwInputTree)
        Me.LeftPanel.Location = New System.Drawing.Point(10, 49)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(152, 545)
        Me.LeftPanel.TabIndex = 21
        '
        'tvwInputTree
        '
        Me.tvwInputTree.AllowDrop = True
        Me.tvwInputTree.BackColor = System.Drawing.Color.LightGray
        Me.tvwInputTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvwInputTree.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.tvwInputTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwInputTree.HideSelection = False
        Me.tvwInputTree.ItemHeight = 25
        Me.tvwInputTree.Location = New System.Drawing.Point(-1, 0)
        Me.tvwInputTree.Name = "tvwInputTree"
        Me.tvwInputTree.Size = New System.Drawing.Size(152, 545)
        Me.tvwInputTree.TabIndex = 1
        '
        'cmbHelp_new
        '
        Me.cmbHelp_new.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbHelp_new.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.cmbHelp_new.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHelp_new.Location = New System.Drawing.Point(944, 629)
        Me.cmbHelp_new.Name = "cmbHelp_new"
        Me.cmbHelp_new.ShineColor = System.Drawing.Color.Black
        Me.cmbHelp_new.Size = New System.Drawing.Size(68, 22)
        Me.cmbHelp_new.TabIndex = 64
        Me.cmbHelp_new.Text = "&Help"
        Me.cmbHelp_new.UseVisualStyleBackColor = False
        Me.cmbHelp_new.Visible = False
        '
        'cmdCancel_new
        '
        Me.cmdCancel_new.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel_new.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.cmdCancel_new.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel_new.Location = New System.Drawing.Point(871, 629)
        Me.cmdCancel_new.Name = "cmdCancel_new"
        Me.cmdCancel_new.ShineColor = System.Drawing.Color.Black
        Me.cmdCancel_new.Size = New System.Drawing.Size(68, 22)
        Me.cmdCancel_new.TabIndex = 63
        Me.cmdCancel_new.Text = "&Cancel"
        Me.cmdCancel_new.UseVisualStyleBackColor = False
        Me.cmdCancel_new.Visible = False
        '
        'cmdOK_new
        '
        Me.cmdOK_new.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK_new.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.cmdOK_new.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdOK_new.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK_new.Location = New System.Drawing.Point(797, 629)
        Me.cmdOK_new.Name = "cmdOK_new"
        Me.cmdOK_new.ShineColor = System.Drawing.Color.Black
        Me.cmdOK_new.Size = New System.Drawing.Size(68, 22)
        Me.cmdOK_new.TabIndex = 62
        Me.cmdOK_new.Text = "&OK"
        Me.cmdOK_new.UseVisualStyleBackColor = False
        Me.cmdOK_new.Visible = False
        '
        'lblInteractivityName
        '
        Me.lblInteractivityName.AutoSize = True
        Me.lblInteractivityName.BackColor = System.Drawing.Color.Transparent
        Me.lblInteractivityName.ForeColor = System.Drawing.Color.White
        Me.lblInteractivityName.Location = New System.Drawing.Point(3, 3)
        Me.lblInteractivityName.Name = "lblInteractivityName"
        Me.lblInteractivityName.Size = New System.Drawing.Size(107, 16)
        Me.lblInteractivityName.TabIndex = 1
        Me.lblInteractivityName.Text = "InteractivityName"
        '
        'picInteractivityName
        '
        Me.picInteractivityName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picInteractivityName.BackColor = System.Drawing.Color.Transparent
        Me.picInteractivityName.Controls.Add(Me.lblInteractivityName)
        Me.picInteractivityName.Location = New System.Drawing.Point(0, -2)
        Me.picInteractivityName.Name = "picInteractivityName"
        Me.picInteractivityName.Size = New System.Drawing.Size(1021, 25)
        Me.picInteractivityName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picInteractivityName.TabIndex = 66
        Me.picInteractivityName.TabStop = False
        '
        'picClose
        '
        Me.picClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picClose.Location = New System.Drawing.Point(1001, 4)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(15, 14)
        Me.picClose.TabIndex = 49
        Me.picClose.TabStop = False
        '
        'frmInteractionEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 662)
        Me.ControlBox = False
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.cmbHelp_new)
        Me.Controls.Add(Me.cmdCancel_new)
        Me.Controls.Add(Me.cmdOK_new)
        Me.Controls.Add(Me.pnlToolstrip)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.cmdOk_MouseOver)
        Me.Controls.Add(Me.CmdCancel_MouseOver)
        Me.Controls.Add(Me.cmdHelp_MouseOver)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.picInteractivityName)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpEditor.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmInteractionEditor"
        Me.hlpEditor.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.cmdOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOk_MouseOver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmdCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmdCancel_MouseOver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelp_MouseOver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSetParameterValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picSetParameterValue.ResumeLayout(False)
        Me.picSetParameterValue.PerformLayout()
        CType(Me.picPanelMovement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlbMain.ResumeLayout(False)
        Me.tlbMain.PerformLayout()
        Me.ctxtStageSetting.ResumeLayout(False)
        Me.ctxMnuGlobalSettings.ResumeLayout(False)
        Me.pnlToolstrip.ResumeLayout(False)
        Me.pnlToolstrip.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        CType(Me.tabHTML5_Preview_dis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMoreInfoDesc.ResumeLayout(False)
        Me.pnlMoreInfoDesc.PerformLayout()
        Me.pnlMoreInfoTitle.ResumeLayout(False)
        CType(Me.picMoreInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMoreInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlashPanel.ResumeLayout(False)
        CType(Me.axFlshInteraction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlZoomInfo.ResumeLayout(False)
        Me.pnlZoomInfo.PerformLayout()
        CType(Me.tabHTML5_Preview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabEditor_dis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabQuickview_dis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabQuickview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewPanel.ResumeLayout(False)
        Me.InteractionPanel.ResumeLayout(False)
        Me.OutputParameterPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        CType(Me.picInteractivityName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picInteractivityName.ResumeLayout(False)
        Me.picInteractivityName.PerformLayout()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
