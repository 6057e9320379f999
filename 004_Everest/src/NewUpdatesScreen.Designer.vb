<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewUpdatesScreen
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlUpdates = New System.Windows.Forms.Panel()
        Me.pnlSoftwareUpdates = New System.Windows.Forms.Panel()
        Me.picSoftUpdateBanner = New System.Windows.Forms.PictureBox()
        Me.lblUpdateTitle = New System.Windows.Forms.Label()
        Me.lnlRdMoreUpdate1 = New System.Windows.Forms.LinkLabel()
        Me.lblUpdate1 = New System.Windows.Forms.Label()
        Me.picUpdate1 = New System.Windows.Forms.PictureBox()
        Me.pnlEvolveUpdates = New System.Windows.Forms.Panel()
        Me.lblEvolveTitle = New System.Windows.Forms.Label()
        Me.lnlEvolveRead = New System.Windows.Forms.LinkLabel()
        Me.lblEvolveDesc = New System.Windows.Forms.Label()
        Me.picEvolveThumbnail = New System.Windows.Forms.PictureBox()
        Me.picEvolveBanner = New System.Windows.Forms.PictureBox()
        Me.pnlRecentInteractivity = New System.Windows.Forms.Panel()
        Me.picArrowIcon10 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon8 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon9 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon7 = New System.Windows.Forms.PictureBox()
        Me.picOpenIcon = New System.Windows.Forms.PictureBox()
        Me.lblRecentIM4 = New System.Windows.Forms.Label()
        Me.lblRecentIM3 = New System.Windows.Forms.Label()
        Me.lblRecentIM2 = New System.Windows.Forms.Label()
        Me.lblRecentIM1 = New System.Windows.Forms.Label()
        Me.lblOpenFile = New System.Windows.Forms.Label()
        Me.picNoSavedFile = New System.Windows.Forms.PictureBox()
        Me.pnlVideos = New System.Windows.Forms.Panel()
        Me.lnlVideoRead = New System.Windows.Forms.LinkLabel()
        Me.pnlVideo3 = New System.Windows.Forms.Panel()
        Me.lblVideoTitle3 = New System.Windows.Forms.Label()
        Me.picVideoIcon3 = New System.Windows.Forms.PictureBox()
        Me.pnlVideo2 = New System.Windows.Forms.Panel()
        Me.lblVideoTitle2 = New System.Windows.Forms.Label()
        Me.picVideoIcon2 = New System.Windows.Forms.PictureBox()
        Me.pnlVideo1 = New System.Windows.Forms.Panel()
        Me.lblVideoTitle1 = New System.Windows.Forms.Label()
        Me.picVideoIcon1 = New System.Windows.Forms.PictureBox()
        Me.picBlckBordrVideo = New System.Windows.Forms.PictureBox()
        Me.lblVideoTitle = New System.Windows.Forms.Label()
        Me.picVideoClose = New System.Windows.Forms.PictureBox()
        Me.pnlComDiscussion = New System.Windows.Forms.Panel()
        Me.picArrowIcon3 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon2 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon1 = New System.Windows.Forms.PictureBox()
        Me.lnlComRead = New System.Windows.Forms.LinkLabel()
        Me.lblDiscussion3 = New System.Windows.Forms.Label()
        Me.lblDiscussion2 = New System.Windows.Forms.Label()
        Me.lblDiscussion1 = New System.Windows.Forms.Label()
        Me.picBlckBordrCom = New System.Windows.Forms.PictureBox()
        Me.lblComTitle = New System.Windows.Forms.Label()
        Me.picComClose = New System.Windows.Forms.PictureBox()
        Me.pnlBlogs = New System.Windows.Forms.Panel()
        Me.picArrowIcon6 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon5 = New System.Windows.Forms.PictureBox()
        Me.picArrowIcon4 = New System.Windows.Forms.PictureBox()
        Me.lnlBlogRead = New System.Windows.Forms.LinkLabel()
        Me.lblBlog3 = New System.Windows.Forms.Label()
        Me.lblBlog2 = New System.Windows.Forms.Label()
        Me.lblBlog1 = New System.Windows.Forms.Label()
        Me.picBlckBordrBlog = New System.Windows.Forms.PictureBox()
        Me.lblBlogTitle = New System.Windows.Forms.Label()
        Me.picBlogClose = New System.Windows.Forms.PictureBox()
        Me.pnlUpdates.SuspendLayout()
        Me.pnlSoftwareUpdates.SuspendLayout()
        CType(Me.picSoftUpdateBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUpdate1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEvolveUpdates.SuspendLayout()
        CType(Me.picEvolveThumbnail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvolveBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecentInteractivity.SuspendLayout()
        CType(Me.picArrowIcon10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOpenIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNoSavedFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideos.SuspendLayout()
        Me.pnlVideo3.SuspendLayout()
        CType(Me.picVideoIcon3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideo2.SuspendLayout()
        CType(Me.picVideoIcon2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideo1.SuspendLayout()
        CType(Me.picVideoIcon1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBlckBordrVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBlckBordrVideo.SuspendLayout()
        CType(Me.picVideoClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlComDiscussion.SuspendLayout()
        CType(Me.picArrowIcon3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBlckBordrCom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBlckBordrCom.SuspendLayout()
        CType(Me.picComClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBlogs.SuspendLayout()
        CType(Me.picArrowIcon6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picArrowIcon4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBlckBordrBlog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBlckBordrBlog.SuspendLayout()
        CType(Me.picBlogClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlUpdates
        '
        Me.pnlUpdates.BackColor = System.Drawing.Color.White
        Me.pnlUpdates.Controls.Add(Me.pnlSoftwareUpdates)
        Me.pnlUpdates.Controls.Add(Me.pnlEvolveUpdates)
        Me.pnlUpdates.Controls.Add(Me.pnlRecentInteractivity)
        Me.pnlUpdates.Location = New System.Drawing.Point(3, 3)
        Me.pnlUpdates.Name = "pnlUpdates"
        Me.pnlUpdates.Size = New System.Drawing.Size(462, 575)
        Me.pnlUpdates.TabIndex = 0
        '
        'pnlSoftwareUpdates
        '
        Me.pnlSoftwareUpdates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSoftwareUpdates.Controls.Add(Me.picSoftUpdateBanner)
        Me.pnlSoftwareUpdates.Controls.Add(Me.lblUpdateTitle)
        Me.pnlSoftwareUpdates.Controls.Add(Me.lnlRdMoreUpdate1)
        Me.pnlSoftwareUpdates.Controls.Add(Me.lblUpdate1)
        Me.pnlSoftwareUpdates.Controls.Add(Me.picUpdate1)
        Me.pnlSoftwareUpdates.Location = New System.Drawing.Point(19, 330)
        Me.pnlSoftwareUpdates.Name = "pnlSoftwareUpdates"
        Me.pnlSoftwareUpdates.Size = New System.Drawing.Size(426, 189)
        Me.pnlSoftwareUpdates.TabIndex = 2
        '
        'picSoftUpdateBanner
        '
        Me.picSoftUpdateBanner.Location = New System.Drawing.Point(0, 0)
        Me.picSoftUpdateBanner.Name = "picSoftUpdateBanner"
        Me.picSoftUpdateBanner.Size = New System.Drawing.Size(424, 33)
        Me.picSoftUpdateBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSoftUpdateBanner.TabIndex = 2
        Me.picSoftUpdateBanner.TabStop = False
        '
        'lblUpdateTitle
        '
        Me.lblUpdateTitle.AutoEllipsis = True
        Me.lblUpdateTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateTitle.Location = New System.Drawing.Point(140, 49)
        Me.lblUpdateTitle.Name = "lblUpdateTitle"
        Me.lblUpdateTitle.Size = New System.Drawing.Size(269, 23)
        Me.lblUpdateTitle.TabIndex = 5
        Me.lblUpdateTitle.Text = "dfgdfgk gdfkgdfkgdl;f kgdfkg gkdfgdfk gldkfg gdfl;kgdf"
        '
        'lnlRdMoreUpdate1
        '
        Me.lnlRdMoreUpdate1.AutoSize = True
        Me.lnlRdMoreUpdate1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lnlRdMoreUpdate1.LinkColor = System.Drawing.Color.Black
        Me.lnlRdMoreUpdate1.Location = New System.Drawing.Point(343, 164)
        Me.lnlRdMoreUpdate1.Name = "lnlRdMoreUpdate1"
        Me.lnlRdMoreUpdate1.Size = New System.Drawing.Size(67, 15)
        Me.lnlRdMoreUpdate1.TabIndex = 2
        Me.lnlRdMoreUpdate1.TabStop = True
        Me.lnlRdMoreUpdate1.Text = "Read More"
        '
        'lblUpdate1
        '
        Me.lblUpdate1.AutoEllipsis = True
        Me.lblUpdate1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblUpdate1.Location = New System.Drawing.Point(140, 70)
        Me.lblUpdate1.Name = "lblUpdate1"
        Me.lblUpdate1.Size = New System.Drawing.Size(270, 96)
        Me.lblUpdate1.TabIndex = 1
        Me.lblUpdate1.Text = "Update text 1"
        '
        'picUpdate1
        '
        Me.picUpdate1.Location = New System.Drawing.Point(8, 49)
        Me.picUpdate1.Name = "picUpdate1"
        Me.picUpdate1.Size = New System.Drawing.Size(120, 95)
        Me.picUpdate1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picUpdate1.TabIndex = 0
        Me.picUpdate1.TabStop = False
        '
        'pnlEvolveUpdates
        '
        Me.pnlEvolveUpdates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEvolveUpdates.Controls.Add(Me.lblEvolveTitle)
        Me.pnlEvolveUpdates.Controls.Add(Me.lnlEvolveRead)
        Me.pnlEvolveUpdates.Controls.Add(Me.lblEvolveDesc)
        Me.pnlEvolveUpdates.Controls.Add(Me.picEvolveThumbnail)
        Me.pnlEvolveUpdates.Controls.Add(Me.picEvolveBanner)
        Me.pnlEvolveUpdates.Location = New System.Drawing.Point(19, 109)
        Me.pnlEvolveUpdates.Name = "pnlEvolveUpdates"
        Me.pnlEvolveUpdates.Size = New System.Drawing.Size(426, 189)
        Me.pnlEvolveUpdates.TabIndex = 1
        '
        'lblEvolveTitle
        '
        Me.lblEvolveTitle.AutoEllipsis = True
        Me.lblEvolveTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEvolveTitle.Location = New System.Drawing.Point(140, 49)
        Me.lblEvolveTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEvolveTitle.Name = "lblEvolveTitle"
        Me.lblEvolveTitle.Size = New System.Drawing.Size(270, 23)
        Me.lblEvolveTitle.TabIndex = 4
        Me.lblEvolveTitle.Text = "dfgdfgk gdfkgdfkgdl;f kgdfkg gkdfgdfk gldkfg gdfl;kgdf"
        '
        'lnlEvolveRead
        '
        Me.lnlEvolveRead.AutoSize = True
        Me.lnlEvolveRead.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lnlEvolveRead.LinkColor = System.Drawing.Color.Black
        Me.lnlEvolveRead.Location = New System.Drawing.Point(343, 166)
        Me.lnlEvolveRead.Name = "lnlEvolveRead"
        Me.lnlEvolveRead.Size = New System.Drawing.Size(67, 15)
        Me.lnlEvolveRead.TabIndex = 3
        Me.lnlEvolveRead.TabStop = True
        Me.lnlEvolveRead.Text = "Read More"
        '
        'lblEvolveDesc
        '
        Me.lblEvolveDesc.AutoEllipsis = True
        Me.lblEvolveDesc.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblEvolveDesc.Location = New System.Drawing.Point(140, 70)
        Me.lblEvolveDesc.Name = "lblEvolveDesc"
        Me.lblEvolveDesc.Size = New System.Drawing.Size(270, 96)
        Me.lblEvolveDesc.TabIndex = 2
        Me.lblEvolveDesc.Text = "Evolve Description"
        '
        'picEvolveThumbnail
        '
        Me.picEvolveThumbnail.Location = New System.Drawing.Point(8, 49)
        Me.picEvolveThumbnail.Name = "picEvolveThumbnail"
        Me.picEvolveThumbnail.Size = New System.Drawing.Size(120, 95)
        Me.picEvolveThumbnail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picEvolveThumbnail.TabIndex = 1
        Me.picEvolveThumbnail.TabStop = False
        '
        'picEvolveBanner
        '
        Me.picEvolveBanner.Location = New System.Drawing.Point(0, 0)
        Me.picEvolveBanner.Name = "picEvolveBanner"
        Me.picEvolveBanner.Size = New System.Drawing.Size(424, 33)
        Me.picEvolveBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picEvolveBanner.TabIndex = 0
        Me.picEvolveBanner.TabStop = False
        '
        'pnlRecentInteractivity
        '
        Me.pnlRecentInteractivity.Controls.Add(Me.picArrowIcon10)
        Me.pnlRecentInteractivity.Controls.Add(Me.picArrowIcon8)
        Me.pnlRecentInteractivity.Controls.Add(Me.picArrowIcon9)
        Me.pnlRecentInteractivity.Controls.Add(Me.picArrowIcon7)
        Me.pnlRecentInteractivity.Controls.Add(Me.picOpenIcon)
        Me.pnlRecentInteractivity.Controls.Add(Me.lblRecentIM4)
        Me.pnlRecentInteractivity.Controls.Add(Me.lblRecentIM3)
        Me.pnlRecentInteractivity.Controls.Add(Me.lblRecentIM2)
        Me.pnlRecentInteractivity.Controls.Add(Me.lblRecentIM1)
        Me.pnlRecentInteractivity.Controls.Add(Me.lblOpenFile)
        Me.pnlRecentInteractivity.Controls.Add(Me.picNoSavedFile)
        Me.pnlRecentInteractivity.Location = New System.Drawing.Point(10, 14)
        Me.pnlRecentInteractivity.Name = "pnlRecentInteractivity"
        Me.pnlRecentInteractivity.Size = New System.Drawing.Size(440, 85)
        Me.pnlRecentInteractivity.TabIndex = 0
        '
        'picArrowIcon10
        '
        Me.picArrowIcon10.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon10.Location = New System.Drawing.Point(216, 61)
        Me.picArrowIcon10.Name = "picArrowIcon10"
        Me.picArrowIcon10.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon10.TabIndex = 10
        Me.picArrowIcon10.TabStop = False
        '
        'picArrowIcon8
        '
        Me.picArrowIcon8.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon8.Location = New System.Drawing.Point(216, 40)
        Me.picArrowIcon8.Name = "picArrowIcon8"
        Me.picArrowIcon8.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon8.TabIndex = 9
        Me.picArrowIcon8.TabStop = False
        '
        'picArrowIcon9
        '
        Me.picArrowIcon9.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon9.Location = New System.Drawing.Point(11, 61)
        Me.picArrowIcon9.Name = "picArrowIcon9"
        Me.picArrowIcon9.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon9.TabIndex = 8
        Me.picArrowIcon9.TabStop = False
        '
        'picArrowIcon7
        '
        Me.picArrowIcon7.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon7.Location = New System.Drawing.Point(11, 40)
        Me.picArrowIcon7.Name = "picArrowIcon7"
        Me.picArrowIcon7.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon7.TabIndex = 7
        Me.picArrowIcon7.TabStop = False
        '
        'picOpenIcon
        '
        Me.picOpenIcon.Image = My.Resources.Resources.open_icon_update
        Me.picOpenIcon.Location = New System.Drawing.Point(9, 3)
        Me.picOpenIcon.Name = "picOpenIcon"
        Me.picOpenIcon.Size = New System.Drawing.Size(20, 20)
        Me.picOpenIcon.TabIndex = 5
        Me.picOpenIcon.TabStop = False
        '
        'lblRecentIM4
        '
        Me.lblRecentIM4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecentIM4.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRecentIM4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblRecentIM4.Location = New System.Drawing.Point(230, 58)
        Me.lblRecentIM4.Name = "lblRecentIM4"
        Me.lblRecentIM4.Size = New System.Drawing.Size(172, 20)
        Me.lblRecentIM4.TabIndex = 4
        Me.lblRecentIM4.Text = "Label4"
        '
        'lblRecentIM3
        '
        Me.lblRecentIM3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecentIM3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRecentIM3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblRecentIM3.Location = New System.Drawing.Point(25, 58)
        Me.lblRecentIM3.Name = "lblRecentIM3"
        Me.lblRecentIM3.Size = New System.Drawing.Size(172, 20)
        Me.lblRecentIM3.TabIndex = 3
        Me.lblRecentIM3.Text = "Label3"
        '
        'lblRecentIM2
        '
        Me.lblRecentIM2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecentIM2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRecentIM2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblRecentIM2.Location = New System.Drawing.Point(230, 36)
        Me.lblRecentIM2.Name = "lblRecentIM2"
        Me.lblRecentIM2.Size = New System.Drawing.Size(172, 20)
        Me.lblRecentIM2.TabIndex = 2
        Me.lblRecentIM2.Text = "Label2"
        '
        'lblRecentIM1
        '
        Me.lblRecentIM1.AutoEllipsis = True
        Me.lblRecentIM1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecentIM1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecentIM1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblRecentIM1.Location = New System.Drawing.Point(25, 36)
        Me.lblRecentIM1.Name = "lblRecentIM1"
        Me.lblRecentIM1.Size = New System.Drawing.Size(172, 20)
        Me.lblRecentIM1.TabIndex = 1
        Me.lblRecentIM1.Text = "Label1"
        '
        'lblOpenFile
        '
        Me.lblOpenFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOpenFile.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenFile.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblOpenFile.Location = New System.Drawing.Point(33, 4)
        Me.lblOpenFile.Name = "lblOpenFile"
        Me.lblOpenFile.Size = New System.Drawing.Size(152, 24)
        Me.lblOpenFile.TabIndex = 0
        Me.lblOpenFile.Text = "Open Existing Interaction"
        '
        'picNoSavedFile
        '
        Me.picNoSavedFile.Image = My.Resources.Resources.update_screen_openfile_blank
        Me.picNoSavedFile.Location = New System.Drawing.Point(10, 30)
        Me.picNoSavedFile.Name = "picNoSavedFile"
        Me.picNoSavedFile.Size = New System.Drawing.Size(425, 50)
        Me.picNoSavedFile.TabIndex = 6
        Me.picNoSavedFile.TabStop = False
        Me.picNoSavedFile.Visible = False
        '
        'pnlVideos
        '
        Me.pnlVideos.BackColor = System.Drawing.Color.White
        Me.pnlVideos.Controls.Add(Me.lnlVideoRead)
        Me.pnlVideos.Controls.Add(Me.pnlVideo3)
        Me.pnlVideos.Controls.Add(Me.pnlVideo2)
        Me.pnlVideos.Controls.Add(Me.pnlVideo1)
        Me.pnlVideos.Controls.Add(Me.picBlckBordrVideo)
        Me.pnlVideos.Location = New System.Drawing.Point(480, 3)
        Me.pnlVideos.Name = "pnlVideos"
        Me.pnlVideos.Size = New System.Drawing.Size(484, 185)
        Me.pnlVideos.TabIndex = 1
        '
        'lnlVideoRead
        '
        Me.lnlVideoRead.AutoSize = True
        Me.lnlVideoRead.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lnlVideoRead.LinkColor = System.Drawing.Color.Black
        Me.lnlVideoRead.Location = New System.Drawing.Point(414, 165)
        Me.lnlVideoRead.Name = "lnlVideoRead"
        Me.lnlVideoRead.Size = New System.Drawing.Size(59, 15)
        Me.lnlVideoRead.TabIndex = 10
        Me.lnlVideoRead.TabStop = True
        Me.lnlVideoRead.Text = "All videos"
        '
        'pnlVideo3
        '
        Me.pnlVideo3.Controls.Add(Me.lblVideoTitle3)
        Me.pnlVideo3.Controls.Add(Me.picVideoIcon3)
        Me.pnlVideo3.Location = New System.Drawing.Point(334, 33)
        Me.pnlVideo3.Name = "pnlVideo3"
        Me.pnlVideo3.Size = New System.Drawing.Size(138, 134)
        Me.pnlVideo3.TabIndex = 5
        '
        'lblVideoTitle3
        '
        Me.lblVideoTitle3.AutoEllipsis = True
        Me.lblVideoTitle3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVideoTitle3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblVideoTitle3.Location = New System.Drawing.Point(7, 90)
        Me.lblVideoTitle3.Name = "lblVideoTitle3"
        Me.lblVideoTitle3.Size = New System.Drawing.Size(124, 39)
        Me.lblVideoTitle3.TabIndex = 1
        Me.lblVideoTitle3.Text = "Video Title"
        Me.lblVideoTitle3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picVideoIcon3
        '
        Me.picVideoIcon3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picVideoIcon3.Location = New System.Drawing.Point(24, 6)
        Me.picVideoIcon3.Name = "picVideoIcon3"
        Me.picVideoIcon3.Size = New System.Drawing.Size(90, 80)
        Me.picVideoIcon3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVideoIcon3.TabIndex = 0
        Me.picVideoIcon3.TabStop = False
        '
        'pnlVideo2
        '
        Me.pnlVideo2.Controls.Add(Me.lblVideoTitle2)
        Me.pnlVideo2.Controls.Add(Me.picVideoIcon2)
        Me.pnlVideo2.Location = New System.Drawing.Point(170, 33)
        Me.pnlVideo2.Name = "pnlVideo2"
        Me.pnlVideo2.Size = New System.Drawing.Size(138, 134)
        Me.pnlVideo2.TabIndex = 4
        '
        'lblVideoTitle2
        '
        Me.lblVideoTitle2.AutoEllipsis = True
        Me.lblVideoTitle2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVideoTitle2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblVideoTitle2.Location = New System.Drawing.Point(7, 90)
        Me.lblVideoTitle2.Name = "lblVideoTitle2"
        Me.lblVideoTitle2.Size = New System.Drawing.Size(124, 39)
        Me.lblVideoTitle2.TabIndex = 1
        Me.lblVideoTitle2.Text = "Video Title"
        Me.lblVideoTitle2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picVideoIcon2
        '
        Me.picVideoIcon2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picVideoIcon2.Location = New System.Drawing.Point(24, 6)
        Me.picVideoIcon2.Name = "picVideoIcon2"
        Me.picVideoIcon2.Size = New System.Drawing.Size(90, 80)
        Me.picVideoIcon2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVideoIcon2.TabIndex = 0
        Me.picVideoIcon2.TabStop = False
        '
        'pnlVideo1
        '
        Me.pnlVideo1.Controls.Add(Me.lblVideoTitle1)
        Me.pnlVideo1.Controls.Add(Me.picVideoIcon1)
        Me.pnlVideo1.Location = New System.Drawing.Point(12, 33)
        Me.pnlVideo1.Name = "pnlVideo1"
        Me.pnlVideo1.Size = New System.Drawing.Size(138, 134)
        Me.pnlVideo1.TabIndex = 3
        '
        'lblVideoTitle1
        '
        Me.lblVideoTitle1.AutoEllipsis = True
        Me.lblVideoTitle1.BackColor = System.Drawing.Color.White
        Me.lblVideoTitle1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVideoTitle1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblVideoTitle1.Location = New System.Drawing.Point(7, 90)
        Me.lblVideoTitle1.Name = "lblVideoTitle1"
        Me.lblVideoTitle1.Size = New System.Drawing.Size(124, 39)
        Me.lblVideoTitle1.TabIndex = 1
        Me.lblVideoTitle1.Text = "Video Title"
        Me.lblVideoTitle1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picVideoIcon1
        '
        Me.picVideoIcon1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picVideoIcon1.Location = New System.Drawing.Point(24, 6)
        Me.picVideoIcon1.Name = "picVideoIcon1"
        Me.picVideoIcon1.Size = New System.Drawing.Size(90, 80)
        Me.picVideoIcon1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVideoIcon1.TabIndex = 0
        Me.picVideoIcon1.TabStop = False
        '
        'picBlckBordrVideo
        '
        Me.picBlckBordrVideo.BackColor = System.Drawing.Color.Transparent
        Me.picBlckBordrVideo.Controls.Add(Me.lblVideoTitle)
        Me.picBlckBordrVideo.Controls.Add(Me.picVideoClose)
        Me.picBlckBordrVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBlckBordrVideo.Image = My.Resources.Resources.updatedscreen_panel_bg
        Me.picBlckBordrVideo.Location = New System.Drawing.Point(0, 0)
        Me.picBlckBordrVideo.Name = "picBlckBordrVideo"
        Me.picBlckBordrVideo.Size = New System.Drawing.Size(484, 23)
        Me.picBlckBordrVideo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBlckBordrVideo.TabIndex = 0
        Me.picBlckBordrVideo.TabStop = False
        '
        'lblVideoTitle
        '
        Me.lblVideoTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblVideoTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVideoTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoTitle.ForeColor = System.Drawing.Color.White
        Me.lblVideoTitle.Image = My.Resources.Resources.video_icon_update
        Me.lblVideoTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVideoTitle.Location = New System.Drawing.Point(15, 2)
        Me.lblVideoTitle.Name = "lblVideoTitle"
        Me.lblVideoTitle.Size = New System.Drawing.Size(135, 18)
        Me.lblVideoTitle.TabIndex = 1
        Me.lblVideoTitle.Text = "          Raptivity Videos"
        '
        'picVideoClose
        '
        Me.picVideoClose.BackColor = System.Drawing.Color.Transparent
        Me.picVideoClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picVideoClose.Image = My.Resources.Resources.update_accordian_down_open
        Me.picVideoClose.Location = New System.Drawing.Point(465, 6)
        Me.picVideoClose.Name = "picVideoClose"
        Me.picVideoClose.Size = New System.Drawing.Size(12, 12)
        Me.picVideoClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVideoClose.TabIndex = 2
        Me.picVideoClose.TabStop = False
        '
        'pnlComDiscussion
        '
        Me.pnlComDiscussion.BackColor = System.Drawing.Color.White
        Me.pnlComDiscussion.Controls.Add(Me.picArrowIcon3)
        Me.pnlComDiscussion.Controls.Add(Me.picArrowIcon2)
        Me.pnlComDiscussion.Controls.Add(Me.picArrowIcon1)
        Me.pnlComDiscussion.Controls.Add(Me.lnlComRead)
        Me.pnlComDiscussion.Controls.Add(Me.lblDiscussion3)
        Me.pnlComDiscussion.Controls.Add(Me.lblDiscussion2)
        Me.pnlComDiscussion.Controls.Add(Me.lblDiscussion1)
        Me.pnlComDiscussion.Controls.Add(Me.picBlckBordrCom)
        Me.pnlComDiscussion.Location = New System.Drawing.Point(480, 198)
        Me.pnlComDiscussion.Name = "pnlComDiscussion"
        Me.pnlComDiscussion.Size = New System.Drawing.Size(484, 185)
        Me.pnlComDiscussion.TabIndex = 2
        '
        'picArrowIcon3
        '
        Me.picArrowIcon3.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon3.Location = New System.Drawing.Point(23, 132)
        Me.picArrowIcon3.Name = "picArrowIcon3"
        Me.picArrowIcon3.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon3.TabIndex = 12
        Me.picArrowIcon3.TabStop = False
        '
        'picArrowIcon2
        '
        Me.picArrowIcon2.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon2.Location = New System.Drawing.Point(23, 84)
        Me.picArrowIcon2.Name = "picArrowIcon2"
        Me.picArrowIcon2.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon2.TabIndex = 11
        Me.picArrowIcon2.TabStop = False
        '
        'picArrowIcon1
        '
        Me.picArrowIcon1.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon1.Location = New System.Drawing.Point(23, 40)
        Me.picArrowIcon1.Name = "picArrowIcon1"
        Me.picArrowIcon1.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon1.TabIndex = 10
        Me.picArrowIcon1.TabStop = False
        '
        'lnlComRead
        '
        Me.lnlComRead.AutoSize = True
        Me.lnlComRead.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lnlComRead.LinkColor = System.Drawing.Color.Black
        Me.lnlComRead.Location = New System.Drawing.Point(382, 166)
        Me.lnlComRead.Name = "lnlComRead"
        Me.lnlComRead.Size = New System.Drawing.Size(91, 15)
        Me.lnlComRead.TabIndex = 9
        Me.lnlComRead.TabStop = True
        Me.lnlComRead.Text = "All discussions"
        '
        'lblDiscussion3
        '
        Me.lblDiscussion3.AutoEllipsis = True
        Me.lblDiscussion3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscussion3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblDiscussion3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiscussion3.Location = New System.Drawing.Point(37, 128)
        Me.lblDiscussion3.Name = "lblDiscussion3"
        Me.lblDiscussion3.Size = New System.Drawing.Size(435, 40)
        Me.lblDiscussion3.TabIndex = 8
        Me.lblDiscussion3.Text = "third Discussion text "
        '
        'lblDiscussion2
        '
        Me.lblDiscussion2.AutoEllipsis = True
        Me.lblDiscussion2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscussion2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblDiscussion2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiscussion2.Location = New System.Drawing.Point(37, 80)
        Me.lblDiscussion2.Name = "lblDiscussion2"
        Me.lblDiscussion2.Size = New System.Drawing.Size(435, 40)
        Me.lblDiscussion2.TabIndex = 7
        Me.lblDiscussion2.Text = "second Discussion text "
        '
        'lblDiscussion1
        '
        Me.lblDiscussion1.AutoEllipsis = True
        Me.lblDiscussion1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscussion1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblDiscussion1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDiscussion1.Location = New System.Drawing.Point(37, 36)
        Me.lblDiscussion1.Name = "lblDiscussion1"
        Me.lblDiscussion1.Size = New System.Drawing.Size(435, 40)
        Me.lblDiscussion1.TabIndex = 6
        Me.lblDiscussion1.Text = "first Discussion text "
        '
        'picBlckBordrCom
        '
        Me.picBlckBordrCom.BackColor = System.Drawing.Color.Transparent
        Me.picBlckBordrCom.Controls.Add(Me.lblComTitle)
        Me.picBlckBordrCom.Controls.Add(Me.picComClose)
        Me.picBlckBordrCom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBlckBordrCom.Image = My.Resources.Resources.updatedscreen_panel_bg
        Me.picBlckBordrCom.Location = New System.Drawing.Point(0, 0)
        Me.picBlckBordrCom.Name = "picBlckBordrCom"
        Me.picBlckBordrCom.Size = New System.Drawing.Size(484, 23)
        Me.picBlckBordrCom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBlckBordrCom.TabIndex = 3
        Me.picBlckBordrCom.TabStop = False
        '
        'lblComTitle
        '
        Me.lblComTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblComTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblComTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComTitle.ForeColor = System.Drawing.Color.White
        Me.lblComTitle.Image = My.Resources.Resources.community_icon_updated
        Me.lblComTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblComTitle.Location = New System.Drawing.Point(16, 2)
        Me.lblComTitle.Name = "lblComTitle"
        Me.lblComTitle.Size = New System.Drawing.Size(255, 18)
        Me.lblComTitle.TabIndex = 4
        Me.lblComTitle.Text = "          Straight from Raptivity Community"
        '
        'picComClose
        '
        Me.picComClose.BackColor = System.Drawing.Color.Transparent
        Me.picComClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picComClose.Image = My.Resources.Resources.update_accordian_down_open
        Me.picComClose.Location = New System.Drawing.Point(465, 6)
        Me.picComClose.Name = "picComClose"
        Me.picComClose.Size = New System.Drawing.Size(12, 12)
        Me.picComClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picComClose.TabIndex = 5
        Me.picComClose.TabStop = False
        '
        'pnlBlogs
        '
        Me.pnlBlogs.BackColor = System.Drawing.Color.White
        Me.pnlBlogs.Controls.Add(Me.picArrowIcon6)
        Me.pnlBlogs.Controls.Add(Me.picArrowIcon5)
        Me.pnlBlogs.Controls.Add(Me.picArrowIcon4)
        Me.pnlBlogs.Controls.Add(Me.lnlBlogRead)
        Me.pnlBlogs.Controls.Add(Me.lblBlog3)
        Me.pnlBlogs.Controls.Add(Me.lblBlog2)
        Me.pnlBlogs.Controls.Add(Me.lblBlog1)
        Me.pnlBlogs.Controls.Add(Me.picBlckBordrBlog)
        Me.pnlBlogs.Location = New System.Drawing.Point(480, 393)
        Me.pnlBlogs.Name = "pnlBlogs"
        Me.pnlBlogs.Size = New System.Drawing.Size(484, 185)
        Me.pnlBlogs.TabIndex = 3
        '
        'picArrowIcon6
        '
        Me.picArrowIcon6.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon6.Location = New System.Drawing.Point(23, 132)
        Me.picArrowIcon6.Name = "picArrowIcon6"
        Me.picArrowIcon6.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon6.TabIndex = 16
        Me.picArrowIcon6.TabStop = False
        '
        'picArrowIcon5
        '
        Me.picArrowIcon5.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon5.Location = New System.Drawing.Point(23, 84)
        Me.picArrowIcon5.Name = "picArrowIcon5"
        Me.picArrowIcon5.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon5.TabIndex = 15
        Me.picArrowIcon5.TabStop = False
        '
        'picArrowIcon4
        '
        Me.picArrowIcon4.Image = My.Resources.Resources.round_bullet_7X7
        Me.picArrowIcon4.Location = New System.Drawing.Point(23, 40)
        Me.picArrowIcon4.Name = "picArrowIcon4"
        Me.picArrowIcon4.Size = New System.Drawing.Size(7, 7)
        Me.picArrowIcon4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picArrowIcon4.TabIndex = 14
        Me.picArrowIcon4.TabStop = False
        '
        'lnlBlogRead
        '
        Me.lnlBlogRead.AutoSize = True
        Me.lnlBlogRead.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lnlBlogRead.LinkColor = System.Drawing.Color.Black
        Me.lnlBlogRead.Location = New System.Drawing.Point(418, 166)
        Me.lnlBlogRead.Name = "lnlBlogRead"
        Me.lnlBlogRead.Size = New System.Drawing.Size(54, 15)
        Me.lnlBlogRead.TabIndex = 13
        Me.lnlBlogRead.TabStop = True
        Me.lnlBlogRead.Text = "All blogs"
        '
        'lblBlog3
        '
        Me.lblBlog3.AutoEllipsis = True
        Me.lblBlog3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBlog3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblBlog3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBlog3.Location = New System.Drawing.Point(37, 128)
        Me.lblBlog3.Name = "lblBlog3"
        Me.lblBlog3.Size = New System.Drawing.Size(435, 40)
        Me.lblBlog3.TabIndex = 12
        Me.lblBlog3.Text = "third Blog text"
        '
        'lblBlog2
        '
        Me.lblBlog2.AutoEllipsis = True
        Me.lblBlog2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBlog2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblBlog2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBlog2.Location = New System.Drawing.Point(37, 80)
        Me.lblBlog2.Name = "lblBlog2"
        Me.lblBlog2.Size = New System.Drawing.Size(435, 40)
        Me.lblBlog2.TabIndex = 11
        Me.lblBlog2.Text = "second Blog text "
        '
        'lblBlog1
        '
        Me.lblBlog1.AutoEllipsis = True
        Me.lblBlog1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBlog1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblBlog1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBlog1.Location = New System.Drawing.Point(37, 36)
        Me.lblBlog1.Name = "lblBlog1"
        Me.lblBlog1.Size = New System.Drawing.Size(435, 40)
        Me.lblBlog1.TabIndex = 10
        Me.lblBlog1.Text = "first Blog text"
        '
        'picBlckBordrBlog
        '
        Me.picBlckBordrBlog.BackColor = System.Drawing.Color.Transparent
        Me.picBlckBordrBlog.Controls.Add(Me.lblBlogTitle)
        Me.picBlckBordrBlog.Controls.Add(Me.picBlogClose)
        Me.picBlckBordrBlog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBlckBordrBlog.Image = My.Resources.Resources.updatedscreen_panel_bg
        Me.picBlckBordrBlog.Location = New System.Drawing.Point(0, 0)
        Me.picBlckBordrBlog.Name = "picBlckBordrBlog"
        Me.picBlckBordrBlog.Size = New System.Drawing.Size(484, 23)
        Me.picBlckBordrBlog.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBlckBordrBlog.TabIndex = 3
        Me.picBlckBordrBlog.TabStop = False
        '
        'lblBlogTitle
        '
        Me.lblBlogTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblBlogTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBlogTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBlogTitle.ForeColor = System.Drawing.Color.White
        Me.lblBlogTitle.Image = My.Resources.Resources.blog_icon_update
        Me.lblBlogTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBlogTitle.Location = New System.Drawing.Point(16, 2)
        Me.lblBlogTitle.Name = "lblBlogTitle"
        Me.lblBlogTitle.Size = New System.Drawing.Size(301, 21)
        Me.lblBlogTitle.TabIndex = 4
        Me.lblBlogTitle.Text = "          Interesting Blogs on Interactive Learning"
        '
        'picBlogClose
        '
        Me.picBlogClose.BackColor = System.Drawing.Color.Transparent
        Me.picBlogClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBlogClose.Image = My.Resources.Resources.update_accordian_down_open
        Me.picBlogClose.Location = New System.Drawing.Point(465, 6)
        Me.picBlogClose.Name = "picBlogClose"
        Me.picBlogClose.Size = New System.Drawing.Size(12, 12)
        Me.picBlogClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBlogClose.TabIndex = 5
        Me.picBlogClose.TabStop = False
        '
        'NewUpdatesScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlBlogs)
        Me.Controls.Add(Me.pnlComDiscussion)
        Me.Controls.Add(Me.pnlVideos)
        Me.Controls.Add(Me.pnlUpdates)
        Me.Name = "NewUpdatesScreen"
        Me.Size = New System.Drawing.Size(972, 589)
        Me.pnlUpdates.ResumeLayout(False)
        Me.pnlSoftwareUpdates.ResumeLayout(False)
        Me.pnlSoftwareUpdates.PerformLayout()
        CType(Me.picSoftUpdateBanner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUpdate1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEvolveUpdates.ResumeLayout(False)
        Me.pnlEvolveUpdates.PerformLayout()
        CType(Me.picEvolveThumbnail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvolveBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecentInteractivity.ResumeLayout(False)
        CType(Me.picArrowIcon10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOpenIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNoSavedFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideos.ResumeLayout(False)
        Me.pnlVideos.PerformLayout()
        Me.pnlVideo3.ResumeLayout(False)
        CType(Me.picVideoIcon3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideo2.ResumeLayout(False)
        CType(Me.picVideoIcon2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideo1.ResumeLayout(False)
        CType(Me.picVideoIcon1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBlckBordrVideo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBlckBordrVideo.ResumeLayout(False)
        CType(Me.picVideoClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlComDiscussion.ResumeLayout(False)
        Me.pnlComDiscussion.PerformLayout()
        CType(Me.picArrowIcon3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBlckBordrCom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBlckBordrCom.ResumeLayout(False)
        CType(Me.picComClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBlogs.ResumeLayout(False)
        Me.pnlBlogs.PerformLayout()
        CType(Me.picArrowIcon6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picArrowIcon4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBlckBordrBlog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBlckBordrBlog.ResumeLayout(False)
        CType(Me.picBlogClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlUpdates As Panel
    Friend WithEvents pnlVideos As Panel
    Friend WithEvents pnlComDiscussion As Panel
    Friend WithEvents pnlBlogs As Panel
    Friend WithEvents pnlSoftwareUpdates As Panel
    Friend WithEvents pnlEvolveUpdates As Panel
    Friend WithEvents pnlRecentInteractivity As Panel
    Friend WithEvents lblOpenFile As Label
    Friend WithEvents lblRecentIM4 As Label
    Friend WithEvents lblRecentIM3 As Label
    Friend WithEvents lblRecentIM2 As Label
    Friend WithEvents lblRecentIM1 As Label
    Friend WithEvents picEvolveBanner As PictureBox
    Friend WithEvents picEvolveThumbnail As PictureBox
    Friend WithEvents lnlEvolveRead As LinkLabel
    Friend WithEvents lblEvolveDesc As Label
    Friend WithEvents picUpdate1 As PictureBox
    Friend WithEvents lnlRdMoreUpdate1 As LinkLabel
    Friend WithEvents lblUpdate1 As Label
    Friend WithEvents picBlckBordrVideo As PictureBox
    Friend WithEvents lblVideoTitle As Label
    Friend WithEvents picVideoClose As PictureBox
    Friend WithEvents pnlVideo1 As Panel
    Friend WithEvents picVideoIcon1 As PictureBox
    Friend WithEvents lblVideoTitle1 As Label
    Friend WithEvents pnlVideo3 As Panel
    Friend WithEvents lblVideoTitle3 As Label
    Friend WithEvents picVideoIcon3 As PictureBox
    Friend WithEvents pnlVideo2 As Panel
    Friend WithEvents lblVideoTitle2 As Label
    Friend WithEvents picVideoIcon2 As PictureBox
    Friend WithEvents picComClose As PictureBox
    Friend WithEvents lblComTitle As Label
    Friend WithEvents picBlckBordrCom As PictureBox
    Friend WithEvents lblDiscussion1 As Label
    Friend WithEvents lblDiscussion3 As Label
    Friend WithEvents lblDiscussion2 As Label
    Friend WithEvents lnlComRead As LinkLabel
    Friend WithEvents lnlVideoRead As LinkLabel
    Friend WithEvents picBlogClose As PictureBox
    Friend WithEvents lblBlogTitle As Label
    Friend WithEvents picBlckBordrBlog As PictureBox
    Friend WithEvents lnlBlogRead As LinkLabel
    Friend WithEvents lblBlog3 As Label
    Friend WithEvents lblBlog2 As Label
    Friend WithEvents lblBlog1 As Label
    Friend WithEvents picArrowIcon1 As PictureBox
    Friend WithEvents picArrowIcon3 As PictureBox
    Friend WithEvents picArrowIcon2 As PictureBox
    Friend WithEvents picArrowIcon6 As PictureBox
    Friend WithEvents picArrowIcon5 As PictureBox
    Friend WithEvents picArrowIcon4 As PictureBox
    Friend WithEvents picOpenIcon As PictureBox
    Friend WithEvents picNoSavedFile As PictureBox
    Friend WithEvents lblEvolveTitle As Label
    Friend WithEvents picSoftUpdateBanner As PictureBox
    Friend WithEvents lblUpdateTitle As Label
    Friend WithEvents picArrowIcon7 As PictureBox
    Friend WithEvents picArrowIcon9 As PictureBox
    Friend WithEvents picArrowIcon10 As PictureBox
    Friend WithEvents picArrowIcon8 As PictureBox

End Class
