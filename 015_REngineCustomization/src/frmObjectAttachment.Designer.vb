<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjectAttachment
#Region "Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObjectAttachment))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.CmdBrowse = New System.Windows.Forms.Button()
        Me.btnAssets = New System.Windows.Forms.Button()
        Me.btnImageEditor = New System.Windows.Forms.Button()
        Me.btnSoundRecorder = New System.Windows.Forms.Button()
        Me.chkPreview = New System.Windows.Forms.CheckBox()
        Me.FrameObjectProgress = New System.Windows.Forms.Panel()
        Me.PBarMain = New System.Windows.Forms.ProgressBar()
        Me.LblLoading = New System.Windows.Forms.Label()
        Me.ShFlashPreview = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.PicSound = New System.Windows.Forms.PictureBox()
        Me.MediaPreview = New AxMCI.AxMMControl()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.lbllstgallarymessage1 = New System.Windows.Forms.Label()
        Me.lbllstgallarymessage = New System.Windows.Forms.Label()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.PicVideoPreview = New System.Windows.Forms.PictureBox()
        Me.LblText = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.LblPreview = New System.Windows.Forms.Label()
        Me.LblList = New System.Windows.Forms.Label()
        Me.lblSupportedFormat = New System.Windows.Forms.Label()
        Me.lblShowSound = New System.Windows.Forms.Label()
        Me.lstGallery = New System.Windows.Forms.ListBox()
        Me.RtfTextPreview = New System.Windows.Forms.RichTextBox()
        Me.ImgPicPreview = New System.Windows.Forms.PictureBox()
        Me.hlpObjectAttachment = New System.Windows.Forms.HelpProvider()
        Me.DlgResourceType = New System.Windows.Forms.OpenFileDialog()
        Me.dlgAssets = New System.Windows.Forms.OpenFileDialog()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pic_close = New System.Windows.Forms.PictureBox()
        Me.pnlTitlebg = New System.Windows.Forms.Panel()
        Me.FrameObjectProgress.SuspendLayout
        CType(Me.ShFlashPreview,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.PicSound,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.MediaPreview,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame2.SuspendLayout
        Me.pnlPreview.SuspendLayout
        CType(Me.PicVideoPreview,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame4.SuspendLayout
        CType(Me.ImgPicPreview,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pic_close,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnlTitlebg.SuspendLayout
        Me.SuspendLayout
        '
        'CmdOk
        '
        Me.CmdOk.BackColor = System.Drawing.Color.White
        Me.CmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Arial", 9!)
        Me.CmdOk.ForeColor = System.Drawing.Color.White
        Me.CmdOk.Location = New System.Drawing.Point(470, 357)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(88, 30)
        Me.CmdOk.TabIndex = 3
        Me.CmdOk.Text = "Insert"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'CmdBrowse
        '
        Me.CmdBrowse.BackColor = System.Drawing.Color.White
        Me.CmdBrowse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBrowse.Font = New System.Drawing.Font("Arial", 9!)
        Me.CmdBrowse.ForeColor = System.Drawing.Color.White
        Me.CmdBrowse.Location = New System.Drawing.Point(368, 357)
        Me.CmdBrowse.Name = "CmdBrowse"
        Me.CmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdBrowse.Size = New System.Drawing.Size(88, 30)
        Me.CmdBrowse.TabIndex = 2
        Me.CmdBrowse.Text = "&Browse"
        Me.CmdBrowse.UseVisualStyleBackColor = False
        '
        'btnAssets
        '
        Me.btnAssets.BackColor = System.Drawing.Color.White
        Me.btnAssets.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAssets.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAssets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAssets.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAssets.ForeColor = System.Drawing.Color.White
        Me.btnAssets.Location = New System.Drawing.Point(268, 357)
        Me.btnAssets.Name = "btnAssets"
        Me.btnAssets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAssets.Size = New System.Drawing.Size(88, 30)
        Me.btnAssets.TabIndex = 1
        Me.btnAssets.Text = "&Asset Library"
        Me.btnAssets.UseVisualStyleBackColor = False
        '
        'btnImageEditor
        '
        Me.btnImageEditor.BackColor = System.Drawing.Color.Transparent
        Me.btnImageEditor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImageEditor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageEditor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImageEditor.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImageEditor.ForeColor = System.Drawing.Color.White
        Me.btnImageEditor.Location = New System.Drawing.Point(461, 4)
        Me.btnImageEditor.Name = "btnImageEditor"
        Me.btnImageEditor.Size = New System.Drawing.Size(97, 30)
        Me.btnImageEditor.TabIndex = 0
        Me.btnImageEditor.Text = "Edit Image"
        Me.btnImageEditor.UseVisualStyleBackColor = False
        '
        'btnSoundRecorder
        '
        Me.btnSoundRecorder.BackColor = System.Drawing.Color.White
        Me.btnSoundRecorder.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSoundRecorder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSoundRecorder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSoundRecorder.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSoundRecorder.ForeColor = System.Drawing.Color.White
        Me.btnSoundRecorder.Location = New System.Drawing.Point(436, 3)
        Me.btnSoundRecorder.Name = "btnSoundRecorder"
        Me.btnSoundRecorder.Size = New System.Drawing.Size(122, 30)
        Me.btnSoundRecorder.TabIndex = 0
        Me.btnSoundRecorder.Text = "Record Audio"
        Me.btnSoundRecorder.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.BackColor = System.Drawing.Color.White
        Me.chkPreview.Checked = true
        Me.chkPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPreview.Font = New System.Drawing.Font("Arial", 9!)
        Me.chkPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPreview.Location = New System.Drawing.Point(25, 126)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPreview.Size = New System.Drawing.Size(139, 21)
        Me.chkPreview.TabIndex = 5
        Me.chkPreview.Text = "Preview Audio"
        Me.chkPreview.UseVisualStyleBackColor = False
        '
        'FrameObjectProgress
        '
        Me.FrameObjectProgress.BackColor = System.Drawing.Color.White
        Me.FrameObjectProgress.Controls.Add(Me.PBarMain)
        Me.FrameObjectProgress.Controls.Add(Me.LblLoading)
        Me.FrameObjectProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameObjectProgress.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameObjectProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameObjectProgress.Location = New System.Drawing.Point(10, 392)
        Me.FrameObjectProgress.Name = "FrameObjectProgress"
        Me.FrameObjectProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameObjectProgress.Size = New System.Drawing.Size(106, 29)
        Me.FrameObjectProgress.TabIndex = 8
        Me.FrameObjectProgress.Visible = false
        '
        'PBarMain
        '
        Me.PBarMain.Location = New System.Drawing.Point(9, 22)
        Me.PBarMain.Maximum = 600
        Me.PBarMain.Name = "PBarMain"
        Me.PBarMain.Size = New System.Drawing.Size(92, 10)
        Me.PBarMain.TabIndex = 10
        '
        'LblLoading
        '
        Me.LblLoading.BackColor = System.Drawing.Color.Transparent
        Me.LblLoading.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLoading.Font = New System.Drawing.Font("Arial", 9!)
        Me.LblLoading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblLoading.Location = New System.Drawing.Point(7, 1)
        Me.LblLoading.Name = "LblLoading"
        Me.LblLoading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLoading.Size = New System.Drawing.Size(69, 15)
        Me.LblLoading.TabIndex = 12
        Me.LblLoading.Text = "Loading . . ."
        '
        'ShFlashPreview
        '
        Me.ShFlashPreview.Enabled = true
        Me.ShFlashPreview.Location = New System.Drawing.Point(352, 184)
        Me.ShFlashPreview.Name = "ShFlashPreview"
        Me.ShFlashPreview.OcxState = CType(resources.GetObject("ShFlashPreview.OcxState"),System.Windows.Forms.AxHost.State)
        Me.ShFlashPreview.Size = New System.Drawing.Size(32767, 32767)
        Me.ShFlashPreview.TabIndex = 21
        Me.ShFlashPreview.TabStop = false
        Me.ShFlashPreview.Visible = false
        '
        'PicSound
        '
        Me.PicSound.BackColor = System.Drawing.Color.Transparent
        Me.PicSound.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicSound.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicSound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicSound.Image = CType(resources.GetObject("PicSound.Image"),System.Drawing.Image)
        Me.PicSound.Location = New System.Drawing.Point(3, 121)
        Me.PicSound.Name = "PicSound"
        Me.PicSound.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicSound.Size = New System.Drawing.Size(23, 23)
        Me.PicSound.TabIndex = 50
        Me.PicSound.TabStop = false
        Me.PicSound.Visible = false
        '
        'MediaPreview
        '
        Me.MediaPreview.Enabled = true
        Me.MediaPreview.Location = New System.Drawing.Point(318, 440)
        Me.MediaPreview.Name = "MediaPreview"
        Me.MediaPreview.OcxState = CType(resources.GetObject("MediaPreview.OcxState"),System.Windows.Forms.AxHost.State)
        Me.MediaPreview.Size = New System.Drawing.Size(236, 23)
        Me.MediaPreview.TabIndex = 22
        Me.MediaPreview.TabStop = false
        Me.MediaPreview.Visible = false
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Window
        Me.Frame2.Controls.Add(Me.lbllstgallarymessage1)
        Me.Frame2.Controls.Add(Me.lbllstgallarymessage)
        Me.Frame2.Controls.Add(Me.pnlPreview)
        Me.Frame2.Controls.Add(Me.Frame4)
        Me.Frame2.Controls.Add(Me.lblSupportedFormat)
        Me.Frame2.Controls.Add(Me.lblShowSound)
        Me.Frame2.Controls.Add(Me.lstGallery)
        Me.Frame2.Controls.Add(Me.RtfTextPreview)
        Me.Frame2.Controls.Add(Me.btnAssets)
        Me.Frame2.Controls.Add(Me.ImgPicPreview)
        Me.Frame2.Controls.Add(Me.CmdOk)
        Me.Frame2.Controls.Add(Me.CmdBrowse)
        Me.Frame2.Controls.Add(Me.ShFlashPreview)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame2.Location = New System.Drawing.Point(8, 37)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(565, 395)
        Me.Frame2.TabIndex = 7
        Me.Frame2.Text = "Frame2"
        '
        'lbllstgallarymessage1
        '
        Me.lbllstgallarymessage1.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllstgallarymessage1.Location = New System.Drawing.Point(72, 183)
        Me.lbllstgallarymessage1.Name = "lbllstgallarymessage1"
        Me.lbllstgallarymessage1.Size = New System.Drawing.Size(40, 13)
        Me.lbllstgallarymessage1.TabIndex = 24
        Me.lbllstgallarymessage1.Text = "Insert"
        Me.lbllstgallarymessage1.Visible = false
        '
        'lbllstgallarymessage
        '
        Me.lbllstgallarymessage.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllstgallarymessage.Location = New System.Drawing.Point(28, 153)
        Me.lbllstgallarymessage.Name = "lbllstgallarymessage"
        Me.lbllstgallarymessage.Size = New System.Drawing.Size(227, 48)
        Me.lbllstgallarymessage.TabIndex = 23
        Me.lbllstgallarymessage.Text = "Browse for audio files to be added here. Once added, select the required file and click on             below."
        Me.lbllstgallarymessage.Visible = false
        '
        'pnlPreview
        '
        Me.pnlPreview.Controls.Add(Me.PicVideoPreview)
        Me.pnlPreview.Controls.Add(Me.chkPreview)
        Me.pnlPreview.Controls.Add(Me.PicSound)
        Me.pnlPreview.Controls.Add(Me.LblText)
        Me.pnlPreview.Controls.Add(Me.lblDesc)
        Me.pnlPreview.ForeColor = System.Drawing.Color.DarkGray
        Me.pnlPreview.Location = New System.Drawing.Point(292, 39)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(266, 300)
        Me.pnlPreview.TabIndex = 6
        '
        'PicVideoPreview
        '
        Me.PicVideoPreview.BackColor = System.Drawing.Color.Transparent
        Me.PicVideoPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicVideoPreview.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicVideoPreview.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicVideoPreview.Location = New System.Drawing.Point(157, 165)
        Me.PicVideoPreview.Name = "PicVideoPreview"
        Me.PicVideoPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicVideoPreview.Size = New System.Drawing.Size(92, 60)
        Me.PicVideoPreview.TabIndex = 17
        Me.PicVideoPreview.TabStop = false
        Me.PicVideoPreview.Visible = false
        '
        'LblText
        '
        Me.LblText.BackColor = System.Drawing.Color.Transparent
        Me.LblText.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblText.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblText.ForeColor = System.Drawing.Color.Black
        Me.LblText.Location = New System.Drawing.Point(37, 50)
        Me.LblText.Name = "LblText"
        Me.LblText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblText.Size = New System.Drawing.Size(192, 144)
        Me.LblText.TabIndex = 11
        Me.LblText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LblText.Visible = false
        '
        'lblDesc
        '
        Me.lblDesc.BackColor = System.Drawing.Color.White
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.DimGray
        Me.lblDesc.Location = New System.Drawing.Point(22, 150)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(212, 57)
        Me.lblDesc.TabIndex = 15
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.btnSoundRecorder)
        Me.Frame4.Controls.Add(Me.LblPreview)
        Me.Frame4.Controls.Add(Me.btnImageEditor)
        Me.Frame4.Controls.Add(Me.LblList)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame4.Location = New System.Drawing.Point(0, 2)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(567, 36)
        Me.Frame4.TabIndex = 11
        Me.Frame4.Text = "Frame4"
        '
        'LblPreview
        '
        Me.LblPreview.BackColor = System.Drawing.Color.Transparent
        Me.LblPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPreview.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPreview.Location = New System.Drawing.Point(288, 17)
        Me.LblPreview.Name = "LblPreview"
        Me.LblPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPreview.Size = New System.Drawing.Size(103, 17)
        Me.LblPreview.TabIndex = 15
        Me.LblPreview.Text = "Preview"
        '
        'LblList
        '
        Me.LblList.BackColor = System.Drawing.Color.Transparent
        Me.LblList.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblList.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblList.Location = New System.Drawing.Point(10, 17)
        Me.LblList.Name = "LblList"
        Me.LblList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblList.Size = New System.Drawing.Size(115, 17)
        Me.LblList.TabIndex = 14
        Me.LblList.Text = "Interaction Images"
        '
        'lblSupportedFormat
        '
        Me.lblSupportedFormat.BackColor = System.Drawing.Color.White
        Me.lblSupportedFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSupportedFormat.Font = New System.Drawing.Font("Arial", 9!)
        Me.lblSupportedFormat.ForeColor = System.Drawing.Color.DarkGray
        Me.lblSupportedFormat.Location = New System.Drawing.Point(8, 342)
        Me.lblSupportedFormat.Name = "lblSupportedFormat"
        Me.lblSupportedFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSupportedFormat.Size = New System.Drawing.Size(233, 21)
        Me.lblSupportedFormat.TabIndex = 10
        Me.lblSupportedFormat.Text = "*.ppt,"
        '
        'lblShowSound
        '
        Me.lblShowSound.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblShowSound.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowSound.Location = New System.Drawing.Point(288, 195)
        Me.lblShowSound.Name = "lblShowSound"
        Me.lblShowSound.Size = New System.Drawing.Size(268, 80)
        Me.lblShowSound.TabIndex = 22
        Me.lblShowSound.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowSound.Visible = false
        '
        'lstGallery
        '
        Me.lstGallery.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstGallery.Font = New System.Drawing.Font("Arial", 9!)
        Me.lstGallery.FormattingEnabled = true
        Me.lstGallery.IntegralHeight = false
        Me.lstGallery.ItemHeight = 15
        Me.lstGallery.Location = New System.Drawing.Point(9, 39)
        Me.lstGallery.Name = "lstGallery"
        Me.lstGallery.Size = New System.Drawing.Size(266, 300)
        Me.lstGallery.TabIndex = 4
        '
        'RtfTextPreview
        '
        Me.RtfTextPreview.Location = New System.Drawing.Point(288, 245)
        Me.RtfTextPreview.Name = "RtfTextPreview"
        Me.RtfTextPreview.Size = New System.Drawing.Size(40, 32)
        Me.RtfTextPreview.TabIndex = 12
        Me.RtfTextPreview.TabStop = false
        Me.RtfTextPreview.Text = "Text Preview"
        Me.RtfTextPreview.Visible = false
        '
        'ImgPicPreview
        '
        Me.ImgPicPreview.BackColor = System.Drawing.Color.Transparent
        Me.ImgPicPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgPicPreview.Location = New System.Drawing.Point(295, 42)
        Me.ImgPicPreview.Name = "ImgPicPreview"
        Me.ImgPicPreview.Size = New System.Drawing.Size(267, 32)
        Me.ImgPicPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgPicPreview.TabIndex = 20
        Me.ImgPicPreview.TabStop = false
        Me.ImgPicPreview.Visible = false
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = true
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(6, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(0, 16)
        Me.lblTitle.TabIndex = 16
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resource.closebtn_2ndlevel1
        Me.pic_close.Location = New System.Drawing.Point(560, 9)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 17
        Me.pic_close.TabStop = false
        '
        'pnlTitlebg
        '
        Me.pnlTitlebg.BackColor = System.Drawing.Color.White
        Me.pnlTitlebg.Controls.Add(Me.lblTitle)
        Me.pnlTitlebg.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitlebg.Name = "pnlTitlebg"
        Me.pnlTitlebg.Size = New System.Drawing.Size(580, 29)
        Me.pnlTitlebg.TabIndex = 18
        '
        'frmObjectAttachment
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(580, 440)
        Me.ControlBox = false
        Me.Controls.Add(Me.pic_close)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.MediaPreview)
        Me.Controls.Add(Me.FrameObjectProgress)
        Me.Controls.Add(Me.pnlTitlebg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hlpObjectAttachment.SetHelpKeyword(Me, "html/IDH_ABT_MEDIARES.htm")
        Me.hlpObjectAttachment.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmObjectAttachment"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpObjectAttachment.SetShowHelp(Me, true)
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.FrameObjectProgress.ResumeLayout(false)
        CType(Me.ShFlashPreview,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PicSound,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.MediaPreview,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame2.ResumeLayout(false)
        Me.pnlPreview.ResumeLayout(false)
        CType(Me.PicVideoPreview,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame4.ResumeLayout(false)
        CType(Me.ImgPicPreview,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.pic_close,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlTitlebg.ResumeLayout(false)
        Me.pnlTitlebg.PerformLayout
        Me.ResumeLayout(false)

End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkPreview As System.Windows.Forms.CheckBox
    Public WithEvents FrameObjectProgress As System.Windows.Forms.Panel
    Public WithEvents PicSound As System.Windows.Forms.PictureBox
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents CmdBrowse As System.Windows.Forms.Button
    Public WithEvents MediaPreview As AxMCI.AxMMControl
    Public WithEvents PicVideoPreview As System.Windows.Forms.PictureBox
    Public WithEvents LblPreview As System.Windows.Forms.Label
    Public WithEvents LblList As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.Panel
    Public WithEvents ShFlashPreview As AxShockwaveFlashObjects.AxShockwaveFlash
    Public WithEvents lblShowSound As System.Windows.Forms.Label
    Public WithEvents LblText As System.Windows.Forms.Label
    Public WithEvents ImgPicPreview As System.Windows.Forms.PictureBox
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents lblSupportedFormat As System.Windows.Forms.Label
    Public WithEvents RtfTextPreview As System.Windows.Forms.RichTextBox
    Public WithEvents hlpObjectAttachment As System.Windows.Forms.HelpProvider
    Public WithEvents DlgResourceType As System.Windows.Forms.OpenFileDialog
    Public WithEvents PBarMain As System.Windows.Forms.ProgressBar
    Public WithEvents lstGallery As System.Windows.Forms.ListBox
    Public WithEvents LblLoading As System.Windows.Forms.Label
    Public WithEvents btnAssets As System.Windows.Forms.Button
    Public WithEvents dlgAssets As System.Windows.Forms.OpenFileDialog
    Public WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents btnImageEditor As System.Windows.Forms.Button
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents pnlTitlebg As System.Windows.Forms.Panel
    Friend WithEvents lbllstgallarymessage As System.Windows.Forms.Label
    Friend WithEvents lbllstgallarymessage1 As System.Windows.Forms.Label
    Friend WithEvents btnSoundRecorder As System.Windows.Forms.Button

#End Region

End Class
