Partial Class frmImageEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.lblHelp = New System.Windows.Forms.Label
        Me.lblRedo = New System.Windows.Forms.Label
        Me.lblUndo = New System.Windows.Forms.Label
        Me.lblFlip = New System.Windows.Forms.Label
        Me.lblRotate = New System.Windows.Forms.Label
        Me.lblCrop = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnSizeImage = New RaptivityButton.VistaButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnHelp = New RaptivityButton.VistaButton
        Me.btnRedo = New RaptivityButton.VistaButton
        Me.btnUndo = New RaptivityButton.VistaButton
        Me.btnFlipHorizontal = New RaptivityButton.VistaButton
        Me.btnFlipVertical = New RaptivityButton.VistaButton
        Me.btnRotateClockwise = New RaptivityButton.VistaButton
        Me.btnRotateCounterClockwise = New RaptivityButton.VistaButton
        Me.btnCropImage = New RaptivityButton.VistaButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CroppedImagePicBox = New System.Windows.Forms.PictureBox
        Me.Help_ImageEditor = New System.Windows.Forms.HelpProvider
        Me.grpImagePreview = New System.Windows.Forms.GroupBox
        Me.grpDescription = New System.Windows.Forms.GroupBox
        Me.chkaspectRatio = New System.Windows.Forms.CheckBox
        Me.btnSizeCancel = New System.Windows.Forms.Button
        Me.btnScale = New System.Windows.Forms.Button
        Me.lblSizePix = New System.Windows.Forms.Label
        Me.lblSizeHeightPix = New System.Windows.Forms.Label
        Me.lblheight = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtHeight = New System.Windows.Forms.TextBox
        Me.txtWidth = New System.Windows.Forms.TextBox
        Me.lblwidth = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblScaleIamge = New System.Windows.Forms.Label
        Me.btnCropCancel = New System.Windows.Forms.Button
        Me.btnCropScale = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtSelectionHeight = New System.Windows.Forms.TextBox
        Me.lblCropHeightPix = New System.Windows.Forms.Label
        Me.txtSelectionWidth = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCropWidthPix = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.lblPrevimg = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblImageName = New System.Windows.Forms.Label
        Me.cropPictureBox = New System.Windows.Forms.PictureBox
        Me.panImageEditor = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlPicturebox = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pic_close = New System.Windows.Forms.PictureBox
        Me.pnlTitlebg = New System.Windows.Forms.Panel
        Me.pnlButtons.SuspendLayout()
        CType(Me.CroppedImagePicBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImagePreview.SuspendLayout()
        Me.grpDescription.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PictureBox2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PictureBox3.SuspendLayout()
        CType(Me.cropPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panImageEditor.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitlebg.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.BackColor = System.Drawing.Color.White
        Me.pnlButtons.Controls.Add(Me.lblHelp)
        Me.pnlButtons.Controls.Add(Me.lblRedo)
        Me.pnlButtons.Controls.Add(Me.lblUndo)
        Me.pnlButtons.Controls.Add(Me.lblFlip)
        Me.pnlButtons.Controls.Add(Me.lblRotate)
        Me.pnlButtons.Controls.Add(Me.lblCrop)
        Me.pnlButtons.Controls.Add(Me.lblSize)
        Me.pnlButtons.Controls.Add(Me.Panel6)
        Me.pnlButtons.Controls.Add(Me.Panel5)
        Me.pnlButtons.Controls.Add(Me.Panel4)
        Me.pnlButtons.Controls.Add(Me.btnSizeImage)
        Me.pnlButtons.Controls.Add(Me.Panel2)
        Me.pnlButtons.Controls.Add(Me.btnHelp)
        Me.pnlButtons.Controls.Add(Me.btnRedo)
        Me.pnlButtons.Controls.Add(Me.btnUndo)
        Me.pnlButtons.Controls.Add(Me.btnFlipHorizontal)
        Me.pnlButtons.Controls.Add(Me.btnFlipVertical)
        Me.pnlButtons.Controls.Add(Me.btnRotateClockwise)
        Me.pnlButtons.Controls.Add(Me.btnRotateCounterClockwise)
        Me.pnlButtons.Controls.Add(Me.btnCropImage)
        Me.pnlButtons.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlButtons.ForeColor = System.Drawing.Color.Black
        Me.pnlButtons.Location = New System.Drawing.Point(19, 40)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(451, 61)
        Me.pnlButtons.TabIndex = 46
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.ForeColor = System.Drawing.Color.Gray
        Me.lblHelp.Location = New System.Drawing.Point(398, 41)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(33, 15)
        Me.lblHelp.TabIndex = 27
        Me.lblHelp.Text = "Help"
        '
        'lblRedo
        '
        Me.lblRedo.AutoSize = True
        Me.lblRedo.ForeColor = System.Drawing.Color.Gray
        Me.lblRedo.Location = New System.Drawing.Point(306, 41)
        Me.lblRedo.Name = "lblRedo"
        Me.lblRedo.Size = New System.Drawing.Size(37, 15)
        Me.lblRedo.TabIndex = 25
        Me.lblRedo.Text = "Redo"
        '
        'lblUndo
        '
        Me.lblUndo.AutoSize = True
        Me.lblUndo.ForeColor = System.Drawing.Color.Gray
        Me.lblUndo.Location = New System.Drawing.Point(351, 41)
        Me.lblUndo.Name = "lblUndo"
        Me.lblUndo.Size = New System.Drawing.Size(37, 15)
        Me.lblUndo.TabIndex = 26
        Me.lblUndo.Text = "Undo"
        '
        'lblFlip
        '
        Me.lblFlip.AutoSize = True
        Me.lblFlip.ForeColor = System.Drawing.Color.Gray
        Me.lblFlip.Location = New System.Drawing.Point(230, 41)
        Me.lblFlip.Name = "lblFlip"
        Me.lblFlip.Size = New System.Drawing.Size(27, 15)
        Me.lblFlip.TabIndex = 24
        Me.lblFlip.Text = "Flip"
        '
        'lblRotate
        '
        Me.lblRotate.AutoSize = True
        Me.lblRotate.ForeColor = System.Drawing.Color.Gray
        Me.lblRotate.Location = New System.Drawing.Point(132, 41)
        Me.lblRotate.Name = "lblRotate"
        Me.lblRotate.Size = New System.Drawing.Size(43, 15)
        Me.lblRotate.TabIndex = 23
        Me.lblRotate.Text = "Rotate"
        '
        'lblCrop
        '
        Me.lblCrop.AutoSize = True
        Me.lblCrop.ForeColor = System.Drawing.Color.Gray
        Me.lblCrop.Location = New System.Drawing.Point(55, 41)
        Me.lblCrop.Name = "lblCrop"
        Me.lblCrop.Size = New System.Drawing.Size(34, 15)
        Me.lblCrop.TabIndex = 22
        Me.lblCrop.Text = "Crop"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.ForeColor = System.Drawing.Color.Gray
        Me.lblSize.Location = New System.Drawing.Point(6, 41)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(30, 15)
        Me.lblSize.TabIndex = 21
        Me.lblSize.Text = "Size"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightGray
        Me.Panel6.Location = New System.Drawing.Point(46, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 60)
        Me.Panel6.TabIndex = 31
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightGray
        Me.Panel5.Location = New System.Drawing.Point(99, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1, 60)
        Me.Panel5.TabIndex = 30
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightGray
        Me.Panel4.Location = New System.Drawing.Point(198, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1, 60)
        Me.Panel4.TabIndex = 29
        '
        'btnSizeImage
        '
        Me.btnSizeImage.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnSizeImage.BackColor = System.Drawing.Color.White
        Me.btnSizeImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSizeImage.GlowColor = System.Drawing.Color.White
        Me.btnSizeImage.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_size
        Me.btnSizeImage.InnerBorderColor = System.Drawing.Color.White
        Me.btnSizeImage.Location = New System.Drawing.Point(1, 4)
        Me.btnSizeImage.Name = "btnSizeImage"
        Me.btnSizeImage.Size = New System.Drawing.Size(40, 35)
        Me.btnSizeImage.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnSizeImage, "Size")
        Me.btnSizeImage.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Location = New System.Drawing.Point(296, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1, 60)
        Me.Panel2.TabIndex = 28
        '
        'btnHelp
        '
        Me.btnHelp.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnHelp.BackColor = System.Drawing.Color.White
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.GlowColor = System.Drawing.Color.White
        Me.btnHelp.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_help
        Me.btnHelp.InnerBorderColor = System.Drawing.Color.White
        Me.btnHelp.Location = New System.Drawing.Point(393, 4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 35)
        Me.btnHelp.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Help")
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnRedo
        '
        Me.btnRedo.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnRedo.BackColor = System.Drawing.Color.White
        Me.btnRedo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRedo.Enabled = False
        Me.btnRedo.GlowColor = System.Drawing.Color.White
        Me.btnRedo.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_redo
        Me.btnRedo.InnerBorderColor = System.Drawing.Color.White
        Me.btnRedo.Location = New System.Drawing.Point(303, 4)
        Me.btnRedo.Name = "btnRedo"
        Me.btnRedo.Size = New System.Drawing.Size(40, 35)
        Me.btnRedo.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnRedo, "Redo")
        Me.btnRedo.UseVisualStyleBackColor = False
        '
        'btnUndo
        '
        Me.btnUndo.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnUndo.BackColor = System.Drawing.Color.White
        Me.btnUndo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUndo.Enabled = False
        Me.btnUndo.GlowColor = System.Drawing.Color.White
        Me.btnUndo.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_undo
        Me.btnUndo.InnerBorderColor = System.Drawing.Color.White
        Me.btnUndo.Location = New System.Drawing.Point(348, 4)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(40, 35)
        Me.btnUndo.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnUndo, "Undo")
        Me.btnUndo.UseVisualStyleBackColor = False
        '
        'btnFlipHorizontal
        '
        Me.btnFlipHorizontal.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnFlipHorizontal.BackColor = System.Drawing.Color.White
        Me.btnFlipHorizontal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFlipHorizontal.GlowColor = System.Drawing.Color.White
        Me.btnFlipHorizontal.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_flipver
        Me.btnFlipHorizontal.InnerBorderColor = System.Drawing.Color.White
        Me.btnFlipHorizontal.Location = New System.Drawing.Point(249, 4)
        Me.btnFlipHorizontal.Name = "btnFlipHorizontal"
        Me.btnFlipHorizontal.Size = New System.Drawing.Size(40, 35)
        Me.btnFlipHorizontal.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnFlipHorizontal, "Flip horizontally")
        Me.btnFlipHorizontal.UseVisualStyleBackColor = False
        '
        'btnFlipVertical
        '
        Me.btnFlipVertical.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnFlipVertical.BackColor = System.Drawing.Color.White
        Me.btnFlipVertical.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFlipVertical.GlowColor = System.Drawing.Color.White
        Me.btnFlipVertical.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_fliphor
        Me.btnFlipVertical.InnerBorderColor = System.Drawing.Color.White
        Me.btnFlipVertical.Location = New System.Drawing.Point(205, 4)
        Me.btnFlipVertical.Name = "btnFlipVertical"
        Me.btnFlipVertical.Size = New System.Drawing.Size(40, 35)
        Me.btnFlipVertical.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnFlipVertical, "Flip vertically")
        Me.btnFlipVertical.UseVisualStyleBackColor = False
        '
        'btnRotateClockwise
        '
        Me.btnRotateClockwise.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnRotateClockwise.BackColor = System.Drawing.Color.White
        Me.btnRotateClockwise.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRotateClockwise.GlowColor = System.Drawing.Color.White
        Me.btnRotateClockwise.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_rotateright
        Me.btnRotateClockwise.InnerBorderColor = System.Drawing.Color.White
        Me.btnRotateClockwise.Location = New System.Drawing.Point(150, 4)
        Me.btnRotateClockwise.Name = "btnRotateClockwise"
        Me.btnRotateClockwise.Size = New System.Drawing.Size(40, 35)
        Me.btnRotateClockwise.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnRotateClockwise, "Rotate clockwise")
        Me.btnRotateClockwise.UseVisualStyleBackColor = False
        '
        'btnRotateCounterClockwise
        '
        Me.btnRotateCounterClockwise.AlternativeFocusBorderColor = System.Drawing.Color.White
        Me.btnRotateCounterClockwise.BackColor = System.Drawing.Color.White
        Me.btnRotateCounterClockwise.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRotateCounterClockwise.GlowColor = System.Drawing.Color.White
        Me.btnRotateCounterClockwise.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_rotateleft
        Me.btnRotateCounterClockwise.InnerBorderColor = System.Drawing.Color.White
        Me.btnRotateCounterClockwise.Location = New System.Drawing.Point(105, 4)
        Me.btnRotateCounterClockwise.Name = "btnRotateCounterClockwise"
        Me.btnRotateCounterClockwise.Size = New System.Drawing.Size(40, 35)
        Me.btnRotateCounterClockwise.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnRotateCounterClockwise, "Rotate counter-clockwise")
        Me.btnRotateCounterClockwise.UseVisualStyleBackColor = False
        '
        'btnCropImage
        '
        Me.btnCropImage.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnCropImage.BackColor = System.Drawing.Color.White
        Me.btnCropImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCropImage.GlowColor = System.Drawing.Color.White
        Me.btnCropImage.Image = Global.REngineCustomization.My.Resources.Resource.img_editor_crop
        Me.btnCropImage.InnerBorderColor = System.Drawing.Color.White
        Me.btnCropImage.Location = New System.Drawing.Point(52, 4)
        Me.btnCropImage.Name = "btnCropImage"
        Me.btnCropImage.Size = New System.Drawing.Size(40, 35)
        Me.btnCropImage.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnCropImage, "Crop the image")
        Me.btnCropImage.UseVisualStyleBackColor = False
        '
        'CroppedImagePicBox
        '
        Me.CroppedImagePicBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CroppedImagePicBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CroppedImagePicBox.Location = New System.Drawing.Point(0, 312)
        Me.CroppedImagePicBox.Name = "CroppedImagePicBox"
        Me.CroppedImagePicBox.Size = New System.Drawing.Size(235, 121)
        Me.CroppedImagePicBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CroppedImagePicBox.TabIndex = 51
        Me.CroppedImagePicBox.TabStop = False
        Me.CroppedImagePicBox.Visible = False
        '
        'grpImagePreview
        '
        Me.grpImagePreview.BackColor = System.Drawing.Color.White
        Me.grpImagePreview.Controls.Add(Me.grpDescription)
        Me.grpImagePreview.Controls.Add(Me.btnCropCancel)
        Me.grpImagePreview.Controls.Add(Me.btnCropScale)
        Me.grpImagePreview.Controls.Add(Me.Label9)
        Me.grpImagePreview.Controls.Add(Me.txtSelectionHeight)
        Me.grpImagePreview.Controls.Add(Me.lblCropHeightPix)
        Me.grpImagePreview.Controls.Add(Me.txtSelectionWidth)
        Me.grpImagePreview.Controls.Add(Me.Label7)
        Me.grpImagePreview.Controls.Add(Me.lblCropWidthPix)
        Me.grpImagePreview.Controls.Add(Me.Label5)
        Me.grpImagePreview.Controls.Add(Me.CroppedImagePicBox)
        Me.grpImagePreview.Controls.Add(Me.PictureBox3)
        Me.grpImagePreview.Location = New System.Drawing.Point(567, 69)
        Me.grpImagePreview.Name = "grpImagePreview"
        Me.grpImagePreview.Size = New System.Drawing.Size(235, 435)
        Me.grpImagePreview.TabIndex = 10
        Me.grpImagePreview.TabStop = False
        Me.grpImagePreview.Visible = False
        '
        'grpDescription
        '
        Me.grpDescription.BackColor = System.Drawing.Color.White
        Me.grpDescription.Controls.Add(Me.chkaspectRatio)
        Me.grpDescription.Controls.Add(Me.btnSizeCancel)
        Me.grpDescription.Controls.Add(Me.btnScale)
        Me.grpDescription.Controls.Add(Me.lblSizePix)
        Me.grpDescription.Controls.Add(Me.lblSizeHeightPix)
        Me.grpDescription.Controls.Add(Me.lblheight)
        Me.grpDescription.Controls.Add(Me.Label3)
        Me.grpDescription.Controls.Add(Me.txtHeight)
        Me.grpDescription.Controls.Add(Me.txtWidth)
        Me.grpDescription.Controls.Add(Me.lblwidth)
        Me.grpDescription.Controls.Add(Me.PictureBox2)
        Me.grpDescription.Location = New System.Drawing.Point(0, 1)
        Me.grpDescription.Name = "grpDescription"
        Me.grpDescription.Size = New System.Drawing.Size(235, 435)
        Me.grpDescription.TabIndex = 9
        Me.grpDescription.TabStop = False
        '
        'chkaspectRatio
        '
        Me.chkaspectRatio.AutoSize = True
        Me.chkaspectRatio.Checked = True
        Me.chkaspectRatio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkaspectRatio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkaspectRatio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkaspectRatio.Location = New System.Drawing.Point(37, 180)
        Me.chkaspectRatio.Name = "chkaspectRatio"
        Me.chkaspectRatio.Size = New System.Drawing.Size(139, 19)
        Me.chkaspectRatio.TabIndex = 13
        Me.chkaspectRatio.Text = "Maintain aspect ratio"
        Me.chkaspectRatio.UseVisualStyleBackColor = True
        '
        'btnSizeCancel
        '
        Me.btnSizeCancel.BackColor = System.Drawing.Color.White
        Me.btnSizeCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSizeCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSizeCancel.FlatAppearance.BorderSize = 0
        Me.btnSizeCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSizeCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSizeCancel.ForeColor = System.Drawing.Color.White
        Me.btnSizeCancel.Location = New System.Drawing.Point(113, 229)
        Me.btnSizeCancel.Name = "btnSizeCancel"
        Me.btnSizeCancel.Size = New System.Drawing.Size(65, 30)
        Me.btnSizeCancel.TabIndex = 15
        Me.btnSizeCancel.Text = "Cancel"
        Me.btnSizeCancel.UseVisualStyleBackColor = False
        '
        'btnScale
        '
        Me.btnScale.BackColor = System.Drawing.Color.White
        Me.btnScale.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnScale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScale.FlatAppearance.BorderSize = 0
        Me.btnScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnScale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScale.ForeColor = System.Drawing.Color.White
        Me.btnScale.Location = New System.Drawing.Point(33, 229)
        Me.btnScale.Name = "btnScale"
        Me.btnScale.Size = New System.Drawing.Size(65, 30)
        Me.btnScale.TabIndex = 14
        Me.btnScale.Text = "Apply"
        Me.btnScale.UseVisualStyleBackColor = False
        '
        'lblSizePix
        '
        Me.lblSizePix.AutoSize = True
        Me.lblSizePix.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizePix.Location = New System.Drawing.Point(32, 81)
        Me.lblSizePix.Name = "lblSizePix"
        Me.lblSizePix.Size = New System.Drawing.Size(47, 15)
        Me.lblSizePix.TabIndex = 37
        Me.lblSizePix.Text = "(pixels)"
        '
        'lblSizeHeightPix
        '
        Me.lblSizeHeightPix.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSizeHeightPix.Location = New System.Drawing.Point(32, 146)
        Me.lblSizeHeightPix.Name = "lblSizeHeightPix"
        Me.lblSizeHeightPix.Size = New System.Drawing.Size(53, 19)
        Me.lblSizeHeightPix.TabIndex = 39
        Me.lblSizeHeightPix.Text = "(pixels)"
        '
        'lblheight
        '
        Me.lblheight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblheight.Location = New System.Drawing.Point(34, 129)
        Me.lblheight.Name = "lblheight"
        Me.lblheight.Size = New System.Drawing.Size(44, 17)
        Me.lblheight.TabIndex = 38
        Me.lblheight.Text = "Height"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(124, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 23)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "x"
        '
        'txtHeight
        '
        Me.txtHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeight.Location = New System.Drawing.Point(107, 134)
        Me.txtHeight.MaxLength = 4
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(50, 21)
        Me.txtHeight.TabIndex = 12
        '
        'txtWidth
        '
        Me.txtWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWidth.Location = New System.Drawing.Point(107, 68)
        Me.txtWidth.MaxLength = 4
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(50, 21)
        Me.txtWidth.TabIndex = 11
        '
        'lblwidth
        '
        Me.lblwidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwidth.Location = New System.Drawing.Point(34, 63)
        Me.lblwidth.Name = "lblwidth"
        Me.lblwidth.Size = New System.Drawing.Size(44, 17)
        Me.lblwidth.TabIndex = 36
        Me.lblwidth.Text = "Width"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Controls.Add(Me.lblScaleIamge)
        Me.PictureBox2.Image = Global.REngineCustomization.My.Resources.Resource.image_editor_paneltopbar
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(235, 30)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 52
        Me.PictureBox2.TabStop = False
        '
        'lblScaleIamge
        '
        Me.lblScaleIamge.AutoSize = True
        Me.lblScaleIamge.BackColor = System.Drawing.Color.Transparent
        Me.lblScaleIamge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaleIamge.ForeColor = System.Drawing.Color.White
        Me.lblScaleIamge.Location = New System.Drawing.Point(4, 7)
        Me.lblScaleIamge.Name = "lblScaleIamge"
        Me.lblScaleIamge.Size = New System.Drawing.Size(36, 16)
        Me.lblScaleIamge.TabIndex = 34
        Me.lblScaleIamge.Text = "Size"
        '
        'btnCropCancel
        '
        Me.btnCropCancel.BackColor = System.Drawing.Color.White
        Me.btnCropCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCropCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCropCancel.FlatAppearance.BorderSize = 0
        Me.btnCropCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCropCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCropCancel.ForeColor = System.Drawing.Color.White
        Me.btnCropCancel.Location = New System.Drawing.Point(113, 229)
        Me.btnCropCancel.Name = "btnCropCancel"
        Me.btnCropCancel.Size = New System.Drawing.Size(65, 30)
        Me.btnCropCancel.TabIndex = 15
        Me.btnCropCancel.Text = "Cancel"
        Me.btnCropCancel.UseVisualStyleBackColor = False
        '
        'btnCropScale
        '
        Me.btnCropScale.BackColor = System.Drawing.Color.White
        Me.btnCropScale.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCropScale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCropScale.FlatAppearance.BorderSize = 0
        Me.btnCropScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCropScale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCropScale.ForeColor = System.Drawing.Color.White
        Me.btnCropScale.Location = New System.Drawing.Point(33, 229)
        Me.btnCropScale.Name = "btnCropScale"
        Me.btnCropScale.Size = New System.Drawing.Size(65, 30)
        Me.btnCropScale.TabIndex = 14
        Me.btnCropScale.Text = "Apply"
        Me.btnCropScale.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(124, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 23)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "x"
        '
        'txtSelectionHeight
        '
        Me.txtSelectionHeight.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSelectionHeight.Enabled = False
        Me.txtSelectionHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectionHeight.Location = New System.Drawing.Point(107, 134)
        Me.txtSelectionHeight.Name = "txtSelectionHeight"
        Me.txtSelectionHeight.Size = New System.Drawing.Size(50, 21)
        Me.txtSelectionHeight.TabIndex = 12
        Me.txtSelectionHeight.Text = "0"
        '
        'lblCropHeightPix
        '
        Me.lblCropHeightPix.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropHeightPix.Location = New System.Drawing.Point(32, 146)
        Me.lblCropHeightPix.Name = "lblCropHeightPix"
        Me.lblCropHeightPix.Size = New System.Drawing.Size(53, 19)
        Me.lblCropHeightPix.TabIndex = 43
        Me.lblCropHeightPix.Text = "(pixels)"
        '
        'txtSelectionWidth
        '
        Me.txtSelectionWidth.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSelectionWidth.Enabled = False
        Me.txtSelectionWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectionWidth.Location = New System.Drawing.Point(107, 68)
        Me.txtSelectionWidth.Name = "txtSelectionWidth"
        Me.txtSelectionWidth.Size = New System.Drawing.Size(50, 21)
        Me.txtSelectionWidth.TabIndex = 11
        Me.txtSelectionWidth.Text = "0"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(34, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 17)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "Height"
        '
        'lblCropWidthPix
        '
        Me.lblCropWidthPix.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropWidthPix.Location = New System.Drawing.Point(32, 81)
        Me.lblCropWidthPix.Name = "lblCropWidthPix"
        Me.lblCropWidthPix.Size = New System.Drawing.Size(53, 19)
        Me.lblCropWidthPix.TabIndex = 41
        Me.lblCropWidthPix.Text = "(pixels)"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(34, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 17)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Width"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = Global.REngineCustomization.My.Resources.Resource.image_editor_paneltopbar
        Me.PictureBox3.Controls.Add(Me.lblPrevimg)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(235, 30)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 53
        Me.PictureBox3.TabStop = False
        '
        'lblPrevimg
        '
        Me.lblPrevimg.AutoSize = True
        Me.lblPrevimg.BackColor = System.Drawing.Color.Transparent
        Me.lblPrevimg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevimg.ForeColor = System.Drawing.Color.Transparent
        Me.lblPrevimg.Location = New System.Drawing.Point(6, 8)
        Me.lblPrevimg.Name = "lblPrevimg"
        Me.lblPrevimg.Size = New System.Drawing.Size(34, 15)
        Me.lblPrevimg.TabIndex = 35
        Me.lblPrevimg.Text = "Crop"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(573, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 15)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Image Name :"
        '
        'lblImageName
        '
        Me.lblImageName.AutoEllipsis = True
        Me.lblImageName.BackColor = System.Drawing.Color.White
        Me.lblImageName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImageName.Location = New System.Drawing.Point(652, 25)
        Me.lblImageName.Name = "lblImageName"
        Me.lblImageName.Size = New System.Drawing.Size(130, 15)
        Me.lblImageName.TabIndex = 33
        Me.lblImageName.Text = "ImageName"
        '
        'cropPictureBox
        '
        Me.cropPictureBox.BackColor = System.Drawing.Color.White
        Me.cropPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cropPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cropPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.cropPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.cropPictureBox.Name = "cropPictureBox"
        Me.cropPictureBox.Size = New System.Drawing.Size(529, 420)
        Me.cropPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cropPictureBox.TabIndex = 3
        Me.cropPictureBox.TabStop = False
        '
        'panImageEditor
        '
        Me.panImageEditor.BackColor = System.Drawing.Color.White
        Me.panImageEditor.Controls.Add(Me.cropPictureBox)
        Me.panImageEditor.Location = New System.Drawing.Point(24, 114)
        Me.panImageEditor.Name = "panImageEditor"
        Me.panImageEditor.Size = New System.Drawing.Size(529, 420)
        Me.panImageEditor.TabIndex = 54
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlPicturebox)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.lblImageName)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.grpImagePreview)
        Me.Panel1.Location = New System.Drawing.Point(5, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(820, 551)
        Me.Panel1.TabIndex = 47
        '
        'pnlPicturebox
        '
        Me.pnlPicturebox.ForeColor = System.Drawing.Color.Transparent
        Me.pnlPicturebox.Location = New System.Drawing.Point(10, 70)
        Me.pnlPicturebox.Name = "pnlPicturebox"
        Me.pnlPicturebox.Size = New System.Drawing.Size(545, 436)
        Me.pnlPicturebox.TabIndex = 18
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(712, 513)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 30)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.White
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(608, 513)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(89, 30)
        Me.btnSave.TabIndex = 16
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(12, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(89, 16)
        Me.lblTitle.TabIndex = 55
        Me.lblTitle.Text = "Image Editor"
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = Global.REngineCustomization.My.Resources.Resource.closebtn_2ndlevel1
        Me.pic_close.Location = New System.Drawing.Point(809, 6)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 19
        Me.pic_close.TabStop = False
        '
        'pnlTitlebg
        '
        Me.pnlTitlebg.BackColor = System.Drawing.Color.White
        Me.pnlTitlebg.Controls.Add(Me.lblTitle)
        Me.pnlTitlebg.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitlebg.Name = "pnlTitlebg"
        Me.pnlTitlebg.Size = New System.Drawing.Size(830, 30)
        Me.pnlTitlebg.TabIndex = 20
        '
        'frmImageEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(830, 591)
        Me.Controls.Add(Me.pic_close)
        Me.Controls.Add(Me.panImageEditor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTitlebg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = CLASSNAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlButtons.PerformLayout()
        CType(Me.CroppedImagePicBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImagePreview.ResumeLayout(False)
        Me.grpImagePreview.PerformLayout()
        Me.grpDescription.ResumeLayout(False)
        Me.grpDescription.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PictureBox2.ResumeLayout(False)
        Me.PictureBox2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PictureBox3.ResumeLayout(False)
        Me.PictureBox3.PerformLayout()
        CType(Me.cropPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panImageEditor.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitlebg.ResumeLayout(False)
        Me.pnlTitlebg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
