Partial Class EverestMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EverestMain))
        Me.tlsIcons = New System.Windows.Forms.ToolStrip
        Me.tlbnew = New System.Windows.Forms.ToolStripButton
        Me.tlbOpen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbSave = New System.Windows.Forms.ToolStripButton
        Me.tblDelete = New System.Windows.Forms.ToolStripButton
        Me.tlbPreview = New System.Windows.Forms.ToolStripButton
        Me.tlbPublish = New System.Windows.Forms.ToolStripButton
        Me.tlbHelp = New System.Windows.Forms.ToolStripButton
        Me.hlpContent = New System.Windows.Forms.HelpProvider
        Me.lblEditorHeading = New System.Windows.Forms.Label
        Me.imgListEnabled = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListMouseOver = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListDisabled = New System.Windows.Forms.ImageList(Me.components)
        Me.panLeft = New System.Windows.Forms.Panel
        Me.panExplorer = New System.Windows.Forms.Panel
        Me.cmdSplitExpSettings = New System.Windows.Forms.PictureBox
        Me.panSettings = New System.Windows.Forms.Panel
        Me.splitExplorerSettings = New System.Windows.Forms.Splitter
        Me.pnlDCContainer = New System.Windows.Forms.Panel
        Me.pnlUpdateScreen = New System.Windows.Forms.Panel
        Me.splitMain = New System.Windows.Forms.Splitter
        Me.panBottom = New System.Windows.Forms.Panel
        Me.btnDetailedCustGlass = New RaptivityButton.VistaButton
        Me.btnPreviewGlass = New RaptivityButton.VistaButton
        Me.btnWizardCustGlass = New RaptivityButton.VistaButton
        Me.lblSep = New System.Windows.Forms.Label
        Me.btnDetailCustomization = New System.Windows.Forms.Button
        Me.btnWizardCustomization = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.lblRight = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.lbltop = New System.Windows.Forms.Label
        Me.ctxmnunew = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFromIB = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFromCIM = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFromMediaExplorer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFromMyRaptivity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveas = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPublish = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFlashPublish = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHTML5Publish = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAdvanced = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportAsXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportAsExcelWorkBookXLSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRecentFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDetailedCustomization = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExpressCustomization = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMyRaptivity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFontSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFlashSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuContextIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRaptivityWeb = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTPI = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.menuActivate = New System.Windows.Forms.ToolStripMenuItem
        Me.menuDeactivate = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuServerSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuWriteToSupport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSearchbox = New System.Windows.Forms.TextBox
        Me.pnltooltip = New System.Windows.Forms.Panel
        Me.lblToolTipText = New System.Windows.Forms.Label
        Me.SearchTextContainer = New System.Windows.Forms.Panel
        Me.searchTextImage = New System.Windows.Forms.Panel
        Me.ToolStripPanel1 = New System.Windows.Forms.ToolStripPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnHelp = New RaptivityButton.VistaButton
        Me.btnPublish = New RaptivityButton.VistaButton
        Me.btnPreviewTB = New RaptivityButton.VistaButton
        Me.btnDelete = New RaptivityButton.VistaButton
        Me.btnSave = New RaptivityButton.VistaButton
        Me.btnOpen = New RaptivityButton.VistaButton
        Me.btnNew = New RaptivityButton.VistaButton
        Me.panEditorHeading = New System.Windows.Forms.Panel
        Me.lblName = New System.Windows.Forms.Label
        Me.cmdMainSplit = New System.Windows.Forms.PictureBox
        Me.tlsIcons.SuspendLayout()
        Me.panLeft.SuspendLayout()
        CType(Me.cmdSplitExpSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBottom.SuspendLayout()
        Me.ctxmnunew.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.pnltooltip.SuspendLayout()
        Me.SearchTextContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panEditorHeading.SuspendLayout()
        CType(Me.cmdMainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tlsIcons
        Me.tlsIcons.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.tlsIcons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbnew, Me.tlbOpen, Me.ToolStripSeparator1, Me.tlbSave, Me.tblDelete, Me.tlbPreview, Me.tlbPublish, Me.tlbHelp})
        Me.tlsIcons.Location = New System.Drawing.Point(0, 24)
        Me.tlsIcons.Name = "tlsIcons"
        Me.tlsIcons.Size = New System.Drawing.Size(962, 55)
        Me.tlsIcons.TabIndex = 1
        Me.tlsIcons.Text = "ToolStrip1"
        'tlbnew
        Me.tlbnew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbnew.Image = CType(resources.GetObject("tlbnew.Image"), System.Drawing.Image)
        Me.tlbnew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbnew.Name = "tlbnew"
        Me.tlbnew.Size = New System.Drawing.Size(52, 52)
        Me.tlbnew.Tag = "New"
        Me.tlbnew.ToolTipText = "New Interactivity"
        Me.tlbnew.Visible = False
        'tlbOpen
        Me.tlbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbOpen.Image = CType(resources.GetObject("tlbOpen.Image"), System.Drawing.Image)
        Me.tlbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbOpen.Name = "tlbOpen"
        Me.tlbOpen.Size = New System.Drawing.Size(52, 52)
        Me.tlbOpen.Tag = "Open"
        Me.tlbOpen.ToolTipText = "Open Existing Interactivity"
        Me.tlbOpen.Visible = False
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 55)
        'tlbSave
        Me.tlbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSave.Image = CType(resources.GetObject("tlbSave.Image"), System.Drawing.Image)
        Me.tlbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSave.Name = "tlbSave"
        Me.tlbSave.Size = New System.Drawing.Size(52, 52)
        Me.tlbSave.Tag = "Save"
        Me.tlbSave.ToolTipText = "Save"
        Me.tlbSave.Visible = False
        'tblDelete
        Me.tblDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tblDelete.Image = CType(resources.GetObject("tblDelete.Image"), System.Drawing.Image)
        Me.tblDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblDelete.Name = "tblDelete"
        Me.tblDelete.Size = New System.Drawing.Size(52, 52)
        Me.tblDelete.Tag = "Delete"
        Me.tblDelete.ToolTipText = "Delete Interactivity"
        Me.tblDelete.Visible = False
        'tlbPreview
        Me.tlbPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbPreview.Image = CType(resources.GetObject("tlbPreview.Image"), System.Drawing.Image)
        Me.tlbPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbPreview.Name = "tlbPreview"
        Me.tlbPreview.Size = New System.Drawing.Size(52, 52)
        Me.tlbPreview.Tag = "Preview"
        Me.tlbPreview.ToolTipText = "Preview Interactivity"
        Me.tlbPreview.Visible = False
        'tlbPublish
        Me.tlbPublish.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbPublish.Image = CType(resources.GetObject("tlbPublish.Image"), System.Drawing.Image)
        Me.tlbPublish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbPublish.Name = "tlbPublish"
        Me.tlbPublish.Size = New System.Drawing.Size(52, 52)
        Me.tlbPublish.Tag = "Publish"
        Me.tlbPublish.ToolTipText = "Publish Interactivity"
        'tlbHelp
        Me.tlbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbHelp.Image = CType(resources.GetObject("tlbHelp.Image"), System.Drawing.Image)
        Me.tlbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbHelp.Name = "tlbHelp"
        Me.tlbHelp.Size = New System.Drawing.Size(52, 52)
        Me.tlbHelp.Tag = "Help"
        Me.tlbHelp.ToolTipText = "Help"
        Me.tlbHelp.Visible = False
        'lblEditorHeading
        Me.lblEditorHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblEditorHeading.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEditorHeading.ForeColor = System.Drawing.Color.White
        Me.lblEditorHeading.Location = New System.Drawing.Point(3, 2)
        Me.lblEditorHeading.Name = "lblEditorHeading"
        Me.hlpContent.SetShowHelp(Me.lblEditorHeading, True)
        Me.lblEditorHeading.Size = New System.Drawing.Size(144, 24)
        Me.lblEditorHeading.TabIndex = 2
        Me.lblEditorHeading.Text = "lblEditorHeading"
        Me.lblEditorHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEditorHeading.Visible = False
        'imgListEnabled
        Me.imgListEnabled.ImageStream = CType(resources.GetObject("imgListEnabled.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListEnabled.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListEnabled.Images.SetKeyName(0, "")
        Me.imgListEnabled.Images.SetKeyName(1, "")
        Me.imgListEnabled.Images.SetKeyName(2, "")
        Me.imgListEnabled.Images.SetKeyName(3, "")
        Me.imgListEnabled.Images.SetKeyName(4, "")
        Me.imgListEnabled.Images.SetKeyName(5, "")
        Me.imgListEnabled.Images.SetKeyName(6, "")
        Me.imgListEnabled.Images.SetKeyName(7, "")
        Me.imgListEnabled.Images.SetKeyName(8, "")
        'imgListMouseOver
        Me.imgListMouseOver.ImageStream = CType(resources.GetObject("imgListMouseOver.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListMouseOver.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListMouseOver.Images.SetKeyName(0, "")
        Me.imgListMouseOver.Images.SetKeyName(1, "")
        Me.imgListMouseOver.Images.SetKeyName(2, "")
        Me.imgListMouseOver.Images.SetKeyName(3, "")
        Me.imgListMouseOver.Images.SetKeyName(4, "")
        Me.imgListMouseOver.Images.SetKeyName(5, "")
        Me.imgListMouseOver.Images.SetKeyName(6, "")
        Me.imgListMouseOver.Images.SetKeyName(7, "")
        Me.imgListMouseOver.Images.SetKeyName(8, "")
        'imgListDisabled
        Me.imgListDisabled.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgListDisabled.ImageSize = New System.Drawing.Size(18, 18)
        Me.imgListDisabled.TransparentColor = System.Drawing.Color.Transparent
        'panLeft
        Me.panLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.panLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panLeft.Controls.Add(Me.panExplorer)
        Me.panLeft.Controls.Add(Me.cmdSplitExpSettings)
        Me.panLeft.Controls.Add(Me.panSettings)
        Me.panLeft.Controls.Add(Me.splitExplorerSettings)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 79)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(208, 554)
        Me.panLeft.TabIndex = 40
        Me.panLeft.Visible = False
        'panExplorer
        Me.panExplorer.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.panExplorer.Dock = System.Windows.Forms.DockStyle.Top
        Me.panExplorer.Location = New System.Drawing.Point(0, 5)
        Me.panExplorer.Name = "panExplorer"
        Me.panExplorer.Size = New System.Drawing.Size(206, 1024)
        Me.panExplorer.TabIndex = 0
        Me.panExplorer.Visible = False
        'cmdSplitExpSettings
        Me.cmdSplitExpSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSplitExpSettings.Image = CType(resources.GetObject("cmdSplitExpSettings.Image"), System.Drawing.Image)
        Me.cmdSplitExpSettings.Location = New System.Drawing.Point(82, 100)
        Me.cmdSplitExpSettings.Name = "cmdSplitExpSettings"
        Me.cmdSplitExpSettings.Size = New System.Drawing.Size(40, 5)
        Me.cmdSplitExpSettings.TabIndex = 47
        Me.cmdSplitExpSettings.TabStop = False
        Me.cmdSplitExpSettings.Visible = False
        'panSettings
        Me.panSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.panSettings.Location = New System.Drawing.Point(0, 410)
        Me.panSettings.Name = "panSettings"
        Me.panSettings.Size = New System.Drawing.Size(206, 142)
        Me.panSettings.TabIndex = 2
        Me.panSettings.Visible = False
        'splitExplorerSettings
        Me.splitExplorerSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(82, Byte), Integer))
        Me.splitExplorerSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.splitExplorerSettings.Location = New System.Drawing.Point(0, 0)
        Me.splitExplorerSettings.MinExtra = 0
        Me.splitExplorerSettings.MinSize = 0
        Me.splitExplorerSettings.Name = "splitExplorerSettings"
        Me.splitExplorerSettings.Size = New System.Drawing.Size(206, 5)
        Me.splitExplorerSettings.TabIndex = 1
        Me.splitExplorerSettings.TabStop = False
        Me.splitExplorerSettings.Visible = False
        'pnlDCContainer
        Me.pnlDCContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDCContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.pnlDCContainer.Location = New System.Drawing.Point(-1, 82)
        Me.pnlDCContainer.Name = "pnlDCContainer"
        Me.pnlDCContainer.Size = New System.Drawing.Size(972, 498)
        Me.pnlDCContainer.TabIndex = 61
        Me.pnlDCContainer.Visible = False
        'pnlUpdateScreen
        Me.pnlUpdateScreen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUpdateScreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.pnlUpdateScreen.Location = New System.Drawing.Point(-1, 82)
        Me.pnlUpdateScreen.Name = "pnlUpdateScreen"
        Me.pnlUpdateScreen.Size = New System.Drawing.Size(972, 550)
        Me.pnlUpdateScreen.TabIndex = 61
        'splitMain
        Me.splitMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(82, Byte), Integer))
        Me.splitMain.Location = New System.Drawing.Point(208, 79)
        Me.splitMain.MinExtra = 0
        Me.splitMain.MinSize = 0
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Size = New System.Drawing.Size(5, 554)
        Me.splitMain.TabIndex = 42
        Me.splitMain.TabStop = False
        Me.splitMain.Visible = False
        'panBottom
        Me.panBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.panBottom.Controls.Add(Me.btnDetailedCustGlass)
        Me.panBottom.Controls.Add(Me.btnPreviewGlass)
        Me.panBottom.Controls.Add(Me.btnWizardCustGlass)
        Me.panBottom.Controls.Add(Me.lblSep)
        Me.panBottom.Controls.Add(Me.btnDetailCustomization)
        Me.panBottom.Controls.Add(Me.btnWizardCustomization)
        Me.panBottom.Controls.Add(Me.btnPreview)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(213, 580)
        Me.panBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(749, 53)
        Me.panBottom.TabIndex = 48
        Me.panBottom.TabStop = True
        Me.panBottom.Visible = False
        'btnDetailedCustGlass
        Me.btnDetailedCustGlass.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnDetailedCustGlass.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDetailedCustGlass.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnDetailedCustGlass.Image = My.Resources.Resources.icon_detailed
        Me.btnDetailedCustGlass.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetailedCustGlass.Location = New System.Drawing.Point(7, 12)
        Me.btnDetailedCustGlass.Name = "btnDetailedCustGlass"
        Me.btnDetailedCustGlass.OuterBorderColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnDetailedCustGlass.Size = New System.Drawing.Size(195, 31)
        Me.btnDetailedCustGlass.TabIndex = 44
        Me.btnDetailedCustGlass.Text = " &Detailed Customization"
        Me.btnDetailedCustGlass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDetailedCustGlass.UseVisualStyleBackColor = False
        'btnPreviewGlass
        Me.btnPreviewGlass.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnPreviewGlass.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviewGlass.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnPreviewGlass.Image = My.Resources.Resources.icon_preview
        Me.btnPreviewGlass.Location = New System.Drawing.Point(444, 12)
        Me.btnPreviewGlass.Name = "btnPreviewGlass"
        Me.btnPreviewGlass.OuterBorderColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnPreviewGlass.Size = New System.Drawing.Size(103, 30)
        Me.btnPreviewGlass.TabIndex = 43
        Me.btnPreviewGlass.Text = "&Preview"
        Me.btnPreviewGlass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPreviewGlass.UseVisualStyleBackColor = False
        'btnWizardCustGlass
        Me.btnWizardCustGlass.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnWizardCustGlass.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWizardCustGlass.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnWizardCustGlass.Image = My.Resources.Resources.icon_wizard
        Me.btnWizardCustGlass.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWizardCustGlass.Location = New System.Drawing.Point(208, 12)
        Me.btnWizardCustGlass.Name = "btnWizardCustGlass"
        Me.btnWizardCustGlass.OuterBorderColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnWizardCustGlass.Size = New System.Drawing.Size(230, 31)
        Me.btnWizardCustGlass.TabIndex = 42
        Me.btnWizardCustGlass.Text = "&Wizard-based Customization"
        Me.btnWizardCustGlass.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnWizardCustGlass.UseVisualStyleBackColor = False
        'lblSep
        Me.lblSep.BackColor = System.Drawing.Color.Gray
        Me.lblSep.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSep.Location = New System.Drawing.Point(370, 16)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(2, 24)
        Me.lblSep.TabIndex = 37
        'btnDetailCustomization
        Me.btnDetailCustomization.Location = New System.Drawing.Point(47, 14)
        Me.btnDetailCustomization.Name = "btnDetailCustomization"
        Me.btnDetailCustomization.Size = New System.Drawing.Size(87, 23)
        Me.btnDetailCustomization.TabIndex = 7
        Me.btnDetailCustomization.Text = "&DetailCustomization"
        Me.btnDetailCustomization.Visible = False
        'btnWizardCustomization
        Me.btnWizardCustomization.Location = New System.Drawing.Point(248, 15)
        Me.btnWizardCustomization.Name = "btnWizardCustomization"
        Me.btnWizardCustomization.Size = New System.Drawing.Size(112, 10)
        Me.btnWizardCustomization.TabIndex = 8
        Me.btnWizardCustomization.Text = "&WizardCustomization"
        Me.btnWizardCustomization.Visible = False
        'btnPreview
        Me.btnPreview.Location = New System.Drawing.Point(477, 15)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(43, 14)
        Me.btnPreview.TabIndex = 9
        Me.btnPreview.Text = "&Preview"
        Me.btnPreview.Visible = False
        'lblRight
        Me.lblRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblRight.Location = New System.Drawing.Point(0, 0)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(1, 23)
        Me.lblRight.TabIndex = 53
        Me.lblRight.Text = "Label1"
        'lblLeft
        Me.lblLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLeft.Location = New System.Drawing.Point(213, 80)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(1, 500)
        Me.lblLeft.TabIndex = 52
        Me.lblLeft.Visible = False
        'lbltop
        Me.lbltop.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbltop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbltop.Location = New System.Drawing.Point(213, 79)
        Me.lbltop.Name = "lbltop"
        Me.lbltop.Size = New System.Drawing.Size(749, 1)
        Me.lbltop.TabIndex = 51
        'ctxmnunew
        Me.ctxmnunew.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFromIB, Me.mnuFromCIM})
        Me.ctxmnunew.Name = "ctxmnunew"
        Me.ctxmnunew.Size = New System.Drawing.Size(244, 48)
        'mnuFromIB
        Me.mnuFromIB.Name = "mnuFromIB"
        Me.mnuFromIB.Size = New System.Drawing.Size(243, 22)
        Me.mnuFromIB.Text = "Raptivity Interaction Model..."
        'mnuFromCIM
        Me.mnuFromCIM.Name = "mnuFromCIM"
        Me.mnuFromCIM.Size = New System.Drawing.Size(243, 22)
        Me.mnuFromCIM.Text = "MyRaptivity Interaction Model..."
        'mnuMain
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuMyRaptivity, Me.mnuSettings, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.mnuMain.Size = New System.Drawing.Size(962, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        'mnuFile
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.ToolStripSeparator5, Me.mnuClose, Me.ToolStripSeparator4, Me.mnuSave, Me.mnuSaveas, Me.ToolStripSeparator3, Me.mnuPublish, Me.ToolStripSeparator2, Me.mnuAdvanced, Me.ToolStripSeparator6, Me.mnuRecentFile, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        'mnuNew
        Me.mnuNew.BackColor = System.Drawing.Color.Transparent
        Me.mnuNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFromMediaExplorer, Me.mnuFromMyRaptivity})
        Me.mnuNew.Image = My.Resources.Resources.icon_new1
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNew.Size = New System.Drawing.Size(155, 22)
        Me.mnuNew.Text = "&New"
        'mnuFromMediaExplorer
        Me.mnuFromMediaExplorer.Name = "mnuFromMediaExplorer"
        Me.mnuFromMediaExplorer.Size = New System.Drawing.Size(243, 22)
        Me.mnuFromMediaExplorer.Text = "Raptivity Interaction Model..."
        'mnuFromMyRaptivity
        Me.mnuFromMyRaptivity.Name = "mnuFromMyRaptivity"
        Me.mnuFromMyRaptivity.Size = New System.Drawing.Size(243, 22)
        Me.mnuFromMyRaptivity.Text = "MyRaptivity Interaction Model..."
        'mnuOpen
        Me.mnuOpen.Image = My.Resources.Resources.icon_open
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Size = New System.Drawing.Size(155, 22)
        Me.mnuOpen.Text = "&Open..."
        'ToolStripSeparator5
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(152, 6)
        'mnuClose
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(155, 22)
        Me.mnuClose.Text = "&Close"
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(152, 6)
        'mnuSave
        Me.mnuSave.Image = My.Resources.Resources.icon_save
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Size = New System.Drawing.Size(155, 22)
        Me.mnuSave.Text = "&Save"
        'mnuSaveas
        Me.mnuSaveas.Name = "mnuSaveas"
        Me.mnuSaveas.Size = New System.Drawing.Size(155, 22)
        Me.mnuSaveas.Text = "Save &As..."
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(152, 6)
        'mnuPublish
        Me.mnuPublish.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFlashPublish, Me.mnuHTML5Publish})
        Me.mnuPublish.Image = My.Resources.Resources.icon_publish
        Me.mnuPublish.Name = "mnuPublish"
        Me.mnuPublish.Size = New System.Drawing.Size(155, 22)
        Me.mnuPublish.Text = "&Publish..."
        'mnuFlashPublish
        Me.mnuFlashPublish.Name = "mnuFlashPublish"
        Me.mnuFlashPublish.Size = New System.Drawing.Size(169, 22)
        Me.mnuFlashPublish.Text = "Publish as Flash"
        'mnuHTML5Publish
        Me.mnuHTML5Publish.Name = "mnuHTML5Publish"
        Me.mnuHTML5Publish.Size = New System.Drawing.Size(169, 22)
        Me.mnuHTML5Publish.Text = "Publish as HTML5"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(152, 6)
        'mnuAdvanced
        Me.mnuAdvanced.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImport, Me.mnuExport})
        Me.mnuAdvanced.Name = "mnuAdvanced"
        Me.mnuAdvanced.Size = New System.Drawing.Size(155, 22)
        Me.mnuAdvanced.Text = "A&dvanced"
        'mnuImport
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuImport.Size = New System.Drawing.Size(212, 22)
        Me.mnuImport.Text = "&Import Interactivity"
        'mnuExport
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportAsXMLToolStripMenuItem, Me.ExportAsExcelWorkBookXLSToolStripMenuItem})
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuExport.Size = New System.Drawing.Size(212, 22)
        Me.mnuExport.Text = "&Export Interactivity"
        'ExportAsXMLToolStripMenuItem
        Me.ExportAsXMLToolStripMenuItem.Name = "ExportAsXMLToolStripMenuItem"
        Me.ExportAsXMLToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ExportAsXMLToolStripMenuItem.Text = "Export to XML"
        'ExportAsExcelWorkBookXLSToolStripMenuItem
        Me.ExportAsExcelWorkBookXLSToolStripMenuItem.Name = "ExportAsExcelWorkBookXLSToolStripMenuItem"
        Me.ExportAsExcelWorkBookXLSToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ExportAsExcelWorkBookXLSToolStripMenuItem.Text = "Export to Excel Workbook XLS"
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(152, 6)
        'mnuRecentFile
        Me.mnuRecentFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecent1, Me.mnuRecent2, Me.mnuRecent3, Me.mnuRecent4, Me.mnuRecent5})
        Me.mnuRecentFile.Name = "mnuRecentFile"
        Me.mnuRecentFile.Size = New System.Drawing.Size(155, 22)
        Me.mnuRecentFile.Text = "&Recent files"
        'mnuRecent1
        Me.mnuRecent1.Name = "mnuRecent1"
        Me.mnuRecent1.Size = New System.Drawing.Size(77, 22)
        Me.mnuRecent1.Text = " "
        'mnuRecent2
        Me.mnuRecent2.Name = "mnuRecent2"
        Me.mnuRecent2.Size = New System.Drawing.Size(77, 22)
        Me.mnuRecent2.Text = " "
        'mnuRecent3
        Me.mnuRecent3.Name = "mnuRecent3"
        Me.mnuRecent3.Size = New System.Drawing.Size(77, 22)
        Me.mnuRecent3.Text = " "
        'mnuRecent4
        Me.mnuRecent4.Name = "mnuRecent4"
        Me.mnuRecent4.Size = New System.Drawing.Size(77, 22)
        Me.mnuRecent4.Text = " "
        'mnuRecent5
        Me.mnuRecent5.Name = "mnuRecent5"
        Me.mnuRecent5.Size = New System.Drawing.Size(77, 22)
        Me.mnuRecent5.Text = " "
        Me.mnuRecent5.Visible = False
        'mnuExit
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuExit.Size = New System.Drawing.Size(155, 22)
        Me.mnuExit.Text = "E&xit"
        'mnuEdit
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDetailedCustomization, Me.mnuExpressCustomization, Me.MenuItem1, Me.mnuDelete})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        'mnuDetailedCustomization
        Me.mnuDetailedCustomization.Image = My.Resources.Resources.icon_detailed
        Me.mnuDetailedCustomization.Name = "mnuDetailedCustomization"
        Me.mnuDetailedCustomization.Size = New System.Drawing.Size(233, 22)
        Me.mnuDetailedCustomization.Text = "Detailed &customization..."
        'mnuExpressCustomization
        Me.mnuExpressCustomization.Image = My.Resources.Resources.icon_wizard
        Me.mnuExpressCustomization.Name = "mnuExpressCustomization"
        Me.mnuExpressCustomization.Size = New System.Drawing.Size(233, 22)
        Me.mnuExpressCustomization.Text = "&Wizard-based customization..."
        'MenuItem1
        Me.MenuItem1.Name = "MenuItem1"
        Me.MenuItem1.Size = New System.Drawing.Size(230, 6)
        'mnuDelete
        Me.mnuDelete.Image = My.Resources.Resources.icon_delete
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(233, 22)
        Me.mnuDelete.Text = "&Delete"
        'mnuView
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPreview})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        Me.mnuView.Visible = False
        'mnuPreview
        Me.mnuPreview.Image = My.Resources.Resources.icon_preview
        Me.mnuPreview.Name = "mnuPreview"
        Me.mnuPreview.Size = New System.Drawing.Size(115, 22)
        Me.mnuPreview.Text = "&Preview"
        'mnuMyRaptivity
        Me.mnuMyRaptivity.Name = "mnuMyRaptivity"
        Me.mnuMyRaptivity.Size = New System.Drawing.Size(85, 20)
        Me.mnuMyRaptivity.Text = "&myRaptivity!"
        'mnuSettings
        Me.mnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFontSettings, Me.mnuFlashSettings})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(61, 20)
        Me.mnuSettings.Text = "&Settings"
        Me.mnuSettings.Visible = False
        'mnuFontSettings
        Me.mnuFontSettings.Image = CType(resources.GetObject("mnuFontSettings.Image"), System.Drawing.Image)
        Me.mnuFontSettings.Name = "mnuFontSettings"
        Me.mnuFontSettings.Size = New System.Drawing.Size(153, 22)
        Me.mnuFontSettings.Text = "&Global Settings"
        'mnuFlashSettings
        Me.mnuFlashSettings.Name = "mnuFlashSettings"
        Me.mnuFlashSettings.Size = New System.Drawing.Size(153, 22)
        Me.mnuFlashSettings.Text = "&Flash Settings"
        'mnuHelp
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextIndex, Me.mnuRaptivityWeb, Me.mnuTPI, Me.MenuItem3, Me.menuActivate, Me.menuDeactivate, Me.MenuItem4, Me.mnuServerSettings, Me.MenuItem6, Me.mnuWriteToSupport, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        'mnuContextIndex
        Me.mnuContextIndex.Image = My.Resources.Resources.icon_help
        Me.mnuContextIndex.Name = "mnuContextIndex"
        Me.mnuContextIndex.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuContextIndex.Size = New System.Drawing.Size(248, 22)
        Me.mnuContextIndex.Text = "&Contents and Index"
        'mnuRaptivityWeb
        Me.mnuRaptivityWeb.Name = "mnuRaptivityWeb"
        Me.mnuRaptivityWeb.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.mnuRaptivityWeb.Size = New System.Drawing.Size(248, 22)
        Me.mnuRaptivityWeb.Text = "&Raptivity Interaction Guide   "
        'mnuTPI
        Me.mnuTPI.Name = "mnuTPI"
        Me.mnuTPI.Size = New System.Drawing.Size(248, 22)
        Me.mnuTPI.Text = "&Third Party Integration"
        Me.mnuTPI.Visible = False
        'MenuItem3
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(245, 6)
        'menuActivate
        Me.menuActivate.Name = "menuActivate"
        Me.menuActivate.Size = New System.Drawing.Size(248, 22)
        Me.menuActivate.Text = "Acti&vate Product"
        'menuDeactivate
        Me.menuDeactivate.Name = "menuDeactivate"
        Me.menuDeactivate.Size = New System.Drawing.Size(248, 22)
        Me.menuDeactivate.Text = "&Deactivate Product"
        'MenuItem4
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.Size = New System.Drawing.Size(245, 6)
        'mnuServerSettings
        Me.mnuServerSettings.Name = "mnuServerSettings"
        Me.mnuServerSettings.Size = New System.Drawing.Size(248, 22)
        Me.mnuServerSettings.Text = "&Server Settings"
        Me.mnuServerSettings.Visible = False
        'MenuItem6
        Me.MenuItem6.Name = "MenuItem6"
        Me.MenuItem6.Size = New System.Drawing.Size(245, 6)
        Me.MenuItem6.Visible = False
        'mnuWriteToSupport
        Me.mnuWriteToSupport.Name = "mnuWriteToSupport"
        Me.mnuWriteToSupport.Size = New System.Drawing.Size(248, 22)
        Me.mnuWriteToSupport.Text = "&Write to Support"
        'mnuAbout
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(248, 22)
        Me.mnuAbout.Text = "&About"
        'txtSearchbox
        Me.txtSearchbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchbox.Location = New System.Drawing.Point(822, 3)
        Me.txtSearchbox.Name = "txtSearchbox"
        Me.txtSearchbox.Size = New System.Drawing.Size(131, 21)
        Me.txtSearchbox.TabIndex = 64
        'pnltooltip
        Me.pnltooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnltooltip.Controls.Add(Me.lblToolTipText)
        Me.pnltooltip.Location = New System.Drawing.Point(609, 21)
        Me.pnltooltip.Name = "pnltooltip"
        Me.pnltooltip.Size = New System.Drawing.Size(303, 146)
        Me.pnltooltip.TabIndex = 0
        Me.pnltooltip.Visible = False
        'lblToolTipText
        Me.lblToolTipText.BackColor = System.Drawing.Color.Transparent
        Me.lblToolTipText.Location = New System.Drawing.Point(13, 10)
        Me.lblToolTipText.Name = "lblToolTipText"
        Me.lblToolTipText.Size = New System.Drawing.Size(275, 125)
        Me.lblToolTipText.TabIndex = 0
        'SearchTextContainer
        Me.SearchTextContainer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTextContainer.BackColor = System.Drawing.Color.White
        Me.SearchTextContainer.Controls.Add(Me.searchTextImage)
        Me.SearchTextContainer.ForeColor = System.Drawing.Color.Transparent
        Me.SearchTextContainer.Location = New System.Drawing.Point(796, 2)
        Me.SearchTextContainer.Name = "SearchTextContainer"
        Me.SearchTextContainer.Size = New System.Drawing.Size(160, 24)
        Me.SearchTextContainer.TabIndex = 68
        'searchTextImage
        Me.searchTextImage.BackColor = System.Drawing.Color.White
        Me.searchTextImage.BackgroundImage = My.Resources.Resources.searchbar_icon
        Me.searchTextImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.searchTextImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.searchTextImage.Location = New System.Drawing.Point(5, 2)
        Me.searchTextImage.Name = "searchTextImage"
        Me.searchTextImage.Size = New System.Drawing.Size(20, 19)
        Me.searchTextImage.TabIndex = 0
        'ToolStripPanel1
        Me.ToolStripPanel1.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.ToolStripPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStripPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ToolStripPanel1.BackgroundImage = My.Resources.Resources.toolstrip_bg1
        Me.ToolStripPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripPanel1.Location = New System.Drawing.Point(1, 24)
        Me.ToolStripPanel1.Name = "ToolStripPanel1"
        Me.ToolStripPanel1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ToolStripPanel1.RowMargin = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.ToolStripPanel1.Size = New System.Drawing.Size(1024, 58)
        'Panel1
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BackgroundImage = My.Resources.Resources.top_iconbar1
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnPublish)
        Me.Panel1.Controls.Add(Me.btnPreviewTB)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnOpen)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(-1, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(964, 58)
        Me.Panel1.TabIndex = 59
        'btnHelp
        Me.btnHelp.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnHelp.Image = My.Resources.Resources.icon_help1
        Me.btnHelp.Location = New System.Drawing.Point(379, 7)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.OuterBorderColor = System.Drawing.Color.Black
        Me.btnHelp.Size = New System.Drawing.Size(55, 45)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnHelp.UseVisualStyleBackColor = True
        Me.btnHelp.Visible = False
        'btnPublish
        Me.btnPublish.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnPublish.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPublish.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnPublish.Image = My.Resources.Resources.icon_publish1
        Me.btnPublish.Location = New System.Drawing.Point(318, 7)
        Me.btnPublish.Name = "btnPublish"
        Me.btnPublish.OuterBorderColor = System.Drawing.Color.Black
        Me.btnPublish.Size = New System.Drawing.Size(55, 45)
        Me.btnPublish.TabIndex = 5
        Me.btnPublish.Text = "Publish"
        Me.btnPublish.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPublish.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPublish.UseVisualStyleBackColor = True
        Me.btnPublish.Visible = False
        'btnPreviewTB
        Me.btnPreviewTB.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnPreviewTB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviewTB.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnPreviewTB.Image = My.Resources.Resources.icon_preview1
        Me.btnPreviewTB.Location = New System.Drawing.Point(257, 7)
        Me.btnPreviewTB.Name = "btnPreviewTB"
        Me.btnPreviewTB.OuterBorderColor = System.Drawing.Color.Black
        Me.btnPreviewTB.Size = New System.Drawing.Size(55, 45)
        Me.btnPreviewTB.TabIndex = 4
        Me.btnPreviewTB.Text = "Preview"
        Me.btnPreviewTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPreviewTB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPreviewTB.UseVisualStyleBackColor = True
        Me.btnPreviewTB.Visible = False
        'btnDelete
        Me.btnDelete.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnDelete.Image = My.Resources.Resources.icon_delete1
        Me.btnDelete.Location = New System.Drawing.Point(196, 7)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.OuterBorderColor = System.Drawing.Color.Black
        Me.btnDelete.Size = New System.Drawing.Size(55, 45)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.btnDelete.Visible = False
        'btnSave
        Me.btnSave.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnSave.Image = My.Resources.Resources.icon_save1
        Me.btnSave.Location = New System.Drawing.Point(135, 7)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.OuterBorderColor = System.Drawing.Color.Black
        Me.btnSave.Size = New System.Drawing.Size(55, 45)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = True
        Me.btnSave.Visible = False
        'btnOpen
        Me.btnOpen.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnOpen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpen.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnOpen.Image = My.Resources.Resources.icon_open1
        Me.btnOpen.Location = New System.Drawing.Point(74, 7)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.OuterBorderColor = System.Drawing.Color.Black
        Me.btnOpen.Size = New System.Drawing.Size(55, 45)
        Me.btnOpen.TabIndex = 1
        Me.btnOpen.Text = "Open"
        Me.btnOpen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnOpen.UseVisualStyleBackColor = True
        Me.btnOpen.Visible = False
        'btnNew
        Me.btnNew.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.btnNew.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnNew.Image = My.Resources.Resources.icon_new2
        Me.btnNew.Location = New System.Drawing.Point(13, 7)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.OuterBorderColor = System.Drawing.Color.Black
        Me.btnNew.Size = New System.Drawing.Size(55, 45)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New"
        Me.btnNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnNew.UseVisualStyleBackColor = False
        Me.btnNew.Visible = False
        'panEditorHeading
        Me.panEditorHeading.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.panEditorHeading.BackgroundImage = My.Resources.Resources.tabHeader
        Me.panEditorHeading.Controls.Add(Me.lblName)
        Me.panEditorHeading.Controls.Add(Me.lblEditorHeading)
        Me.panEditorHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.panEditorHeading.Location = New System.Drawing.Point(214, 80)
        Me.panEditorHeading.Name = "panEditorHeading"
        Me.panEditorHeading.Size = New System.Drawing.Size(748, 26)
        Me.panEditorHeading.TabIndex = 57
        Me.panEditorHeading.Visible = False
        'lblName
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(126, 3)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(608, 24)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "lblName"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblName.Visible = False
        'cmdMainSplit
        Me.cmdMainSplit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMainSplit.Image = CType(resources.GetObject("cmdMainSplit.Image"), System.Drawing.Image)
        Me.cmdMainSplit.Location = New System.Drawing.Point(207, 312)
        Me.cmdMainSplit.Name = "cmdMainSplit"
        Me.cmdMainSplit.Size = New System.Drawing.Size(5, 40)
        Me.cmdMainSplit.TabIndex = 47
        Me.cmdMainSplit.TabStop = False
        Me.cmdMainSplit.Visible = False
        'EverestMain
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(962, 633)
        Me.Controls.Add(Me.txtSearchbox)
        Me.Controls.Add(Me.SearchTextContainer)
        Me.Controls.Add(Me.pnlDCContainer)
        Me.Controls.Add(Me.pnltooltip)
        Me.Controls.Add(Me.pnlUpdateScreen)
        Me.Controls.Add(Me.ToolStripPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panEditorHeading)
        Me.Controls.Add(Me.lblRight)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.lbltop)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.cmdMainSplit)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.panLeft)
        Me.Controls.Add(Me.tlsIcons)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = CLASSNAME
        Me.hlpContent.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlsIcons.ResumeLayout(False)
        Me.tlsIcons.PerformLayout()
        Me.panLeft.ResumeLayout(False)
        CType(Me.cmdSplitExpSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBottom.ResumeLayout(False)
        Me.ctxmnunew.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.pnltooltip.ResumeLayout(False)
        Me.SearchTextContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.panEditorHeading.ResumeLayout(False)
        CType(Me.cmdMainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
