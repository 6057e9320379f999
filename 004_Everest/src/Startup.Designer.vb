Partial Class StartUp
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

    Friend WithEvents lblLink1 As Everest.BufferedLinkLabel
    Friend WithEvents lblLink2 As Everest.BufferedLinkLabel
    Friend WithEvents lblLink3 As Everest.BufferedLinkLabel
    Friend WithEvents lblLink4 As Everest.BufferedLinkLabel
    Friend WithEvents lblLink5 As Everest.BufferedLinkLabel
    Friend WithEvents lblOpenExisting As Everest.BufferedLinkLabel
    Friend WithEvents lblNew As Everest.BufferedLinkLabel
    Friend WithEvents imgRecent1 As Everest.BufferedPictureBox
    Friend WithEvents imgRecent4 As Everest.BufferedPictureBox
    Friend WithEvents imgRecent5 As Everest.BufferedPictureBox
    Friend WithEvents imgRecent2 As Everest.BufferedPictureBox
    Friend WithEvents imgRecent3 As Everest.BufferedPictureBox
    Public WithEvents lblHelp As Everest.BufferedLinkLabel
    Public WithEvents hlpContent As System.Windows.Forms.HelpProvider
    Friend WithEvents lblRaptivitySite As Everest.BufferedLinkLabel
    Friend WithEvents lblHarbingerText As System.Windows.Forms.Label
    Public WithEvents lblNewMyRaptivity As Everest.BufferedLinkLabel
    Public WithEvents lblGotoMyRaptivity As Everest.BufferedLinkLabel
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lnkTextFontSettings As Everest.BufferedLinkLabel
    Friend WithEvents panBG As Everest.BufferedPanel
    Friend WithEvents imgMyRaptivity As Everest.BufferedPictureBox
    Friend WithEvents picGotoMyRaptivity As Everest.BufferedPictureBox
    Friend WithEvents pnlCustomiseInteractivityLinks As System.Windows.Forms.Panel
    Public WithEvents lblInteractivitySamples As BufferedLinkLabel
    Friend WithEvents bgWorkerThread As System.ComponentModel.BackgroundWorker

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartUp))
        Me.hlpContent = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panBG = New Everest.BufferedPanel
        Me.imgMyRaptivity = New Everest.BufferedPictureBox
        Me.lblNewMyRaptivity = New Everest.BufferedLinkLabel
        Me.pnlCustomiseInteractivityLinks = New System.Windows.Forms.Panel
        Me.lblGotoMyRaptivity = New Everest.BufferedLinkLabel
        Me.picGotoMyRaptivity = New Everest.BufferedPictureBox
        Me.lblNew = New Everest.BufferedLinkLabel
        Me.lblLink1 = New Everest.BufferedLinkLabel
        Me.lnkTextFontSettings = New Everest.BufferedLinkLabel
        Me.lblLink2 = New Everest.BufferedLinkLabel
        Me.lblLink3 = New Everest.BufferedLinkLabel
        Me.lblLink4 = New Everest.BufferedLinkLabel
        Me.lblLink5 = New Everest.BufferedLinkLabel
        Me.lblOpenExisting = New Everest.BufferedLinkLabel
        Me.lblInteractivitySamples = New Everest.BufferedLinkLabel
        Me.lblHelp = New Everest.BufferedLinkLabel
        Me.lblHarbingerText = New System.Windows.Forms.Label
        Me.imgRecent1 = New Everest.BufferedPictureBox
        Me.lblRaptivitySite = New Everest.BufferedLinkLabel
        Me.imgRecent2 = New Everest.BufferedPictureBox
        Me.imgRecent3 = New Everest.BufferedPictureBox
        Me.imgRecent4 = New Everest.BufferedPictureBox
        Me.imgRecent5 = New Everest.BufferedPictureBox
        Me.panBG.SuspendLayout()
        CType(Me.imgMyRaptivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCustomiseInteractivityLinks.SuspendLayout()
        CType(Me.picGotoMyRaptivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRecent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRecent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRecent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRecent4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRecent5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'panBG
        '
        Me.panBG.BackColor = System.Drawing.Color.Transparent
        Me.panBG.Controls.Add(Me.imgMyRaptivity)
        Me.panBG.Controls.Add(Me.lblNewMyRaptivity)
        Me.panBG.Controls.Add(Me.pnlCustomiseInteractivityLinks)
        Me.panBG.Controls.Add(Me.lblNew)
        Me.panBG.Controls.Add(Me.lblLink1)
        Me.panBG.Controls.Add(Me.lnkTextFontSettings)
        Me.panBG.Controls.Add(Me.lblLink2)
        Me.panBG.Controls.Add(Me.lblLink3)
        Me.panBG.Controls.Add(Me.lblLink4)
        Me.panBG.Controls.Add(Me.lblLink5)
        Me.panBG.Controls.Add(Me.lblOpenExisting)
        Me.panBG.Controls.Add(Me.lblInteractivitySamples)
        Me.panBG.Controls.Add(Me.lblHelp)
        Me.panBG.Controls.Add(Me.lblHarbingerText)
        Me.panBG.Controls.Add(Me.imgRecent1)
        Me.panBG.Controls.Add(Me.lblRaptivitySite)
        Me.panBG.Controls.Add(Me.imgRecent2)
        Me.panBG.Controls.Add(Me.imgRecent3)
        Me.panBG.Controls.Add(Me.imgRecent4)
        Me.panBG.Controls.Add(Me.imgRecent5)
        Me.panBG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.panBG.Location = New System.Drawing.Point(0, 0)
        Me.panBG.Name = "panBG"
        Me.panBG.Size = New System.Drawing.Size(759, 556)
        Me.panBG.TabIndex = 97
        '
        'imgMyRaptivity
        '
        Me.imgMyRaptivity.BackColor = System.Drawing.Color.Transparent
        Me.imgMyRaptivity.Image = My.Resources.Resources.icon_myRaptivity
        Me.imgMyRaptivity.Location = New System.Drawing.Point(282, 392)
        Me.imgMyRaptivity.Name = "imgMyRaptivity"
        Me.imgMyRaptivity.Size = New System.Drawing.Size(22, 24)
        Me.imgMyRaptivity.TabIndex = 72
        Me.imgMyRaptivity.TabStop = False
        '
        'lblNewMyRaptivity
        '
        Me.lblNewMyRaptivity.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNewMyRaptivity.BackColor = System.Drawing.Color.Transparent
        Me.lblNewMyRaptivity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewMyRaptivity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblNewMyRaptivity.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblNewMyRaptivity.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblNewMyRaptivity.Location = New System.Drawing.Point(320, 392)
        Me.lblNewMyRaptivity.Name = "lblNewMyRaptivity"
        Me.lblNewMyRaptivity.Size = New System.Drawing.Size(174, 32)
        Me.lblNewMyRaptivity.TabIndex = 67
        Me.lblNewMyRaptivity.TabStop = True
        Me.lblNewMyRaptivity.Text = "lblNewMyRaptivity"
        '
        'pnlCustomiseInteractivityLinks
        '
        Me.pnlCustomiseInteractivityLinks.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomiseInteractivityLinks.Controls.Add(Me.lblGotoMyRaptivity)
        Me.pnlCustomiseInteractivityLinks.Controls.Add(Me.picGotoMyRaptivity)
        Me.pnlCustomiseInteractivityLinks.Location = New System.Drawing.Point(256, 425)
        Me.pnlCustomiseInteractivityLinks.Name = "pnlCustomiseInteractivityLinks"
        Me.pnlCustomiseInteractivityLinks.Size = New System.Drawing.Size(250, 88)
        Me.pnlCustomiseInteractivityLinks.TabIndex = 74
        '
        'lblGotoMyRaptivity
        '
        Me.lblGotoMyRaptivity.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblGotoMyRaptivity.BackColor = System.Drawing.Color.Transparent
        Me.lblGotoMyRaptivity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGotoMyRaptivity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblGotoMyRaptivity.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblGotoMyRaptivity.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblGotoMyRaptivity.Location = New System.Drawing.Point(63, 14)
        Me.lblGotoMyRaptivity.Name = "lblGotoMyRaptivity"
        Me.lblGotoMyRaptivity.Size = New System.Drawing.Size(141, 19)
        Me.lblGotoMyRaptivity.TabIndex = 68
        Me.lblGotoMyRaptivity.TabStop = True
        Me.lblGotoMyRaptivity.Text = "lblGotoMyRaptivity"
        '
        'picGotoMyRaptivity
        '
        Me.picGotoMyRaptivity.BackColor = System.Drawing.Color.Transparent
        Me.picGotoMyRaptivity.Image = My.Resources.Resources.icon_goto
        Me.picGotoMyRaptivity.Location = New System.Drawing.Point(30, 14)
        Me.picGotoMyRaptivity.Name = "picGotoMyRaptivity"
        Me.picGotoMyRaptivity.Size = New System.Drawing.Size(22, 24)
        Me.picGotoMyRaptivity.TabIndex = 73
        Me.picGotoMyRaptivity.TabStop = False
        '
        'lblNew
        '
        Me.lblNew.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNew.BackColor = System.Drawing.Color.Transparent
        Me.lblNew.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblNew.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblNew.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblNew.Location = New System.Drawing.Point(320, 205)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Size = New System.Drawing.Size(183, 32)
        Me.lblNew.TabIndex = 6
        Me.lblNew.TabStop = True
        Me.lblNew.Text = "lblNew"
        '
        'lblLink1
        '
        Me.lblLink1.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLink1.BackColor = System.Drawing.Color.Transparent
        Me.lblLink1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink1.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblLink1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink1.Location = New System.Drawing.Point(58, 200)
        Me.lblLink1.Name = "lblLink1"
        Me.lblLink1.Size = New System.Drawing.Size(176, 18)
        Me.lblLink1.TabIndex = 0
        Me.lblLink1.TabStop = True
        Me.lblLink1.Text = "lblLink1"
        Me.lblLink1.Visible = False
        Me.lblLink1.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'lnkTextFontSettings
        '
        Me.lnkTextFontSettings.ActiveLinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkTextFontSettings.BackColor = System.Drawing.Color.Transparent
        Me.lnkTextFontSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkTextFontSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkTextFontSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lnkTextFontSettings.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnkTextFontSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lnkTextFontSettings.Location = New System.Drawing.Point(538, 204)
        Me.lnkTextFontSettings.Name = "lnkTextFontSettings"
        Me.lnkTextFontSettings.Size = New System.Drawing.Size(184, 30)
        Me.lnkTextFontSettings.TabIndex = 71
        Me.lnkTextFontSettings.TabStop = True
        Me.lnkTextFontSettings.Text = "Text Font Settings"
        '
        'lblLink2
        '
        Me.lblLink2.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLink2.BackColor = System.Drawing.Color.Transparent
        Me.lblLink2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblLink2.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink2.Location = New System.Drawing.Point(58, 236)
        Me.lblLink2.Name = "lblLink2"
        Me.lblLink2.Size = New System.Drawing.Size(176, 18)
        Me.lblLink2.TabIndex = 1
        Me.lblLink2.TabStop = True
        Me.lblLink2.Text = "lblLink2"
        Me.lblLink2.Visible = False
        '
        'lblLink3
        '
        Me.lblLink3.BackColor = System.Drawing.Color.Transparent
        Me.lblLink3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink3.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblLink3.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink3.Location = New System.Drawing.Point(58, 271)
        Me.lblLink3.Name = "lblLink3"
        Me.lblLink3.Size = New System.Drawing.Size(176, 18)
        Me.lblLink3.TabIndex = 2
        Me.lblLink3.TabStop = True
        Me.lblLink3.Text = "lblLink3"
        Me.lblLink3.Visible = False
        '
        'lblLink4
        '
        Me.lblLink4.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLink4.BackColor = System.Drawing.Color.Transparent
        Me.lblLink4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink4.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblLink4.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink4.Location = New System.Drawing.Point(58, 306)
        Me.lblLink4.Name = "lblLink4"
        Me.lblLink4.Size = New System.Drawing.Size(176, 18)
        Me.lblLink4.TabIndex = 3
        Me.lblLink4.TabStop = True
        Me.lblLink4.Text = "lblLink4"
        Me.lblLink4.Visible = False
        '
        'lblLink5
        '
        Me.lblLink5.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLink5.BackColor = System.Drawing.Color.Transparent
        Me.lblLink5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink5.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblLink5.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblLink5.Location = New System.Drawing.Point(58, 342)
        Me.lblLink5.Name = "lblLink5"
        Me.lblLink5.Size = New System.Drawing.Size(176, 18)
        Me.lblLink5.TabIndex = 4
        Me.lblLink5.TabStop = True
        Me.lblLink5.Text = "lblLink5"
        Me.lblLink5.Visible = False
        '
        'lblOpenExisting
        '
        Me.lblOpenExisting.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOpenExisting.BackColor = System.Drawing.Color.Transparent
        Me.lblOpenExisting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenExisting.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblOpenExisting.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblOpenExisting.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblOpenExisting.Location = New System.Drawing.Point(320, 245)
        Me.lblOpenExisting.Name = "lblOpenExisting"
        Me.lblOpenExisting.Size = New System.Drawing.Size(184, 19)
        Me.lblOpenExisting.TabIndex = 5
        Me.lblOpenExisting.TabStop = True
        Me.lblOpenExisting.Text = "lblOpenExisting"
        '
        'lblInteractivitySamples
        '
        Me.lblInteractivitySamples.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblInteractivitySamples.BackColor = System.Drawing.Color.Transparent
        Me.lblInteractivitySamples.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblInteractivitySamples.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInteractivitySamples.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblInteractivitySamples.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblInteractivitySamples.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblInteractivitySamples.Location = New System.Drawing.Point(320, 285)
        Me.lblInteractivitySamples.Name = "lblInteractivitySamples"
        Me.lblInteractivitySamples.Size = New System.Drawing.Size(136, 24)
        Me.lblInteractivitySamples.TabIndex = 65
        Me.lblInteractivitySamples.TabStop = True
        Me.lblInteractivitySamples.Text = "Interactivity Samples"
        '
        'lblHelp
        '
        Me.lblHelp.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblHelp.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblHelp.LinkColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblHelp.Location = New System.Drawing.Point(320, 342)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(39, 18)
        Me.lblHelp.TabIndex = 46
        Me.lblHelp.TabStop = True
        Me.lblHelp.Text = "Help"
        '
        'lblHarbingerText
        '
        Me.lblHarbingerText.BackColor = System.Drawing.Color.Transparent
        Me.lblHarbingerText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHarbingerText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.lblHarbingerText.Location = New System.Drawing.Point(540, 238)
        Me.lblHarbingerText.Name = "lblHarbingerText"
        Me.lblHarbingerText.Size = New System.Drawing.Size(180, 178)
        Me.lblHarbingerText.TabIndex = 60
        Me.lblHarbingerText.Text = "lblSiteText"
        '
        'imgRecent1
        '
        Me.imgRecent1.BackColor = System.Drawing.Color.Transparent
        Me.imgRecent1.Image = CType(resources.GetObject("imgRecent1.Image"), System.Drawing.Image)
        Me.imgRecent1.InitialImage = CType(resources.GetObject("imgRecent1.InitialImage"), System.Drawing.Image)
        Me.imgRecent1.Location = New System.Drawing.Point(37, 200)
        Me.imgRecent1.Name = "imgRecent1"
        Me.imgRecent1.Size = New System.Drawing.Size(15, 26)
        Me.imgRecent1.TabIndex = 47
        Me.imgRecent1.TabStop = False
        Me.imgRecent1.Visible = False
        '
        'lblRaptivitySite
        '
        Me.lblRaptivitySite.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRaptivitySite.BackColor = System.Drawing.Color.Transparent
        Me.lblRaptivitySite.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRaptivitySite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRaptivitySite.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lblRaptivitySite.LinkColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblRaptivitySite.Location = New System.Drawing.Point(565, 451)
        Me.lblRaptivitySite.Name = "lblRaptivitySite"
        Me.lblRaptivitySite.Size = New System.Drawing.Size(132, 17)
        Me.lblRaptivitySite.TabIndex = 58
        Me.lblRaptivitySite.TabStop = True
        Me.lblRaptivitySite.Text = "www.authoring-tool.example"
        Me.lblRaptivitySite.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'imgRecent2
        '
        Me.imgRecent2.BackColor = System.Drawing.Color.Transparent
        Me.imgRecent2.Image = CType(resources.GetObject("imgRecent2.Image"), System.Drawing.Image)
        Me.imgRecent2.InitialImage = CType(resources.GetObject("imgRecent2.InitialImage"), System.Drawing.Image)
        Me.imgRecent2.Location = New System.Drawing.Point(37, 235)
        Me.imgRecent2.Name = "imgRecent2"
        Me.imgRecent2.Size = New System.Drawing.Size(15, 26)
        Me.imgRecent2.TabIndex = 48
        Me.imgRecent2.TabStop = False
        Me.imgRecent2.Visible = False
        '
        'imgRecent3
        '
        Me.imgRecent3.BackColor = System.Drawing.Color.Transparent
        Me.imgRecent3.Image = CType(resources.GetObject("imgRecent3.Image"), System.Drawing.Image)
        Me.imgRecent3.InitialImage = CType(resources.GetObject("imgRecent3.InitialImage"), System.Drawing.Image)
        Me.imgRecent3.Location = New System.Drawing.Point(37, 269)
        Me.imgRecent3.Name = "imgRecent3"
        Me.imgRecent3.Size = New System.Drawing.Size(15, 26)
        Me.imgRecent3.TabIndex = 49
        Me.imgRecent3.TabStop = False
        Me.imgRecent3.Visible = False
        '
        'imgRecent4
        '
        Me.imgRecent4.BackColor = System.Drawing.Color.Transparent
        Me.imgRecent4.Image = CType(resources.GetObject("imgRecent4.Image"), System.Drawing.Image)
        Me.imgRecent4.InitialImage = CType(resources.GetObject("imgRecent4.InitialImage"), System.Drawing.Image)
        Me.imgRecent4.Location = New System.Drawing.Point(37, 304)
        Me.imgRecent4.Name = "imgRecent4"
        Me.imgRecent4.Size = New System.Drawing.Size(15, 26)
        Me.imgRecent4.TabIndex = 50
        Me.imgRecent4.TabStop = False
        Me.imgRecent4.Visible = False
        '
        'imgRecent5
        '
        Me.imgRecent5.BackColor = System.Drawing.Color.Transparent
        Me.imgRecent5.Image = CType(resources.GetObject("imgRecent5.Image"), System.Drawing.Image)
        Me.imgRecent5.InitialImage = CType(resources.GetObject("imgRecent5.InitialImage"), System.Drawing.Image)
        Me.imgRecent5.Location = New System.Drawing.Point(37, 340)
        Me.imgRecent5.Name = "imgRecent5"
        Me.imgRecent5.Size = New System.Drawing.Size(15, 26)
        Me.imgRecent5.TabIndex = 51
        Me.imgRecent5.TabStop = False
        Me.imgRecent5.Visible = False
        '
        'StartUp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(759, 556)
        Me.ControlBox = False
        Me.Controls.Add(Me.panBG)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StartUp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.panBG.ResumeLayout(False)
        CType(Me.imgMyRaptivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCustomiseInteractivityLinks.ResumeLayout(False)
        CType(Me.picGotoMyRaptivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRecent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRecent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRecent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRecent4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRecent5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
