<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanMediaExplorerView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanMediaExplorerView))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panIntContainer = New System.Windows.Forms.Panel()
        Me.picXML = New System.Windows.Forms.PictureBox()
        Me.picSnap = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAddRemove = New System.Windows.Forms.ToolStripButton()
        Me.btnInsertInt = New System.Windows.Forms.ToolStripButton()
        Me.btnInfo = New System.Windows.Forms.ToolStripButton()
        Me.picFlexi = New System.Windows.Forms.PictureBox()
        Me.picSound = New System.Windows.Forms.PictureBox()
        Me.pic508 = New System.Windows.Forms.PictureBox()
        Me.picHTML5 = New System.Windows.Forms.PictureBox()
        Me.picSampleImage = New System.Windows.Forms.PictureBox()
        Me.lblIntDescription = New System.Windows.Forms.Label()
        Me.panInteractivity = New System.Windows.Forms.Panel()
        Me.ax = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.lblInteractivityName = New System.Windows.Forms.Label()
        Me.lblPreview_bg = New System.Windows.Forms.Label()
        Me.pnlItemDescription = New System.Windows.Forms.Panel()
        Me.lblDescriptionTitle = New System.Windows.Forms.Label()
        Me.panCatContainer = New System.Windows.Forms.Panel()
        Me.pnlCategoryDesc = New System.Windows.Forms.Panel()
        Me.picCatImage = New System.Windows.Forms.PictureBox()
        Me.lblCatagoryTitle = New System.Windows.Forms.Label()
        Me.lblCatagoryDesc = New System.Windows.Forms.Label()
        Me.panIntContainer.SuspendLayout()
        CType(Me.picXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSnap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.picFlexi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic508, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHTML5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSampleImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panInteractivity.SuspendLayout()
        CType(Me.ax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItemDescription.SuspendLayout()
        Me.panCatContainer.SuspendLayout()
        Me.pnlCategoryDesc.SuspendLayout()
        CType(Me.picCatImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panIntContainer
        '
        Me.panIntContainer.Controls.Add(Me.picXML)
        Me.panIntContainer.Controls.Add(Me.picSnap)
        Me.panIntContainer.Controls.Add(Me.ToolStrip1)
        Me.panIntContainer.Controls.Add(Me.picFlexi)
        Me.panIntContainer.Controls.Add(Me.picSound)
        Me.panIntContainer.Controls.Add(Me.pic508)
        Me.panIntContainer.Controls.Add(Me.picHTML5)
        Me.panIntContainer.Controls.Add(Me.lblIntDescription)
        Me.panIntContainer.Controls.Add(Me.panInteractivity)
        Me.panIntContainer.Controls.Add(Me.lblInteractivityName)
        Me.panIntContainer.Controls.Add(Me.lblPreview_bg)
        Me.panIntContainer.Controls.Add(Me.pnlItemDescription)
        Me.panIntContainer.Location = New System.Drawing.Point(0, 0)
        Me.panIntContainer.Name = "panIntContainer"
        Me.panIntContainer.Size = New System.Drawing.Size(610, 569)
        Me.panIntContainer.TabIndex = 0
        '
        'picXML
        '
        Me.picXML.BackColor = System.Drawing.Color.Transparent
        Me.picXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picXML.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picXML.Image = My.Resources.Resources.icon_import
        Me.picXML.Location = New System.Drawing.Point(469, 48)
        Me.picXML.Name = "picXML"
        Me.picXML.Size = New System.Drawing.Size(16, 16)
        Me.picXML.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picXML.TabIndex = 140
        Me.picXML.TabStop = False
        Me.picXML.Visible = False
        '
        'picSnap
        '
        Me.picSnap.BackColor = System.Drawing.Color.Transparent
        Me.picSnap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSnap.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSnap.Image = My.Resources.Resources.captur_icon
        Me.picSnap.Location = New System.Drawing.Point(489, 48)
        Me.picSnap.Name = "picSnap"
        Me.picSnap.Size = New System.Drawing.Size(16, 16)
        Me.picSnap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSnap.TabIndex = 139
        Me.picSnap.TabStop = False
        Me.picSnap.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.BackgroundImage = My.Resources.Resources.tab1
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddRemove, Me.btnInsertInt, Me.btnInfo})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(39, 45)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(342, 25)
        Me.ToolStrip1.TabIndex = 137
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAddRemove
        '
        Me.btnAddRemove.ForeColor = System.Drawing.Color.Black
        Me.btnAddRemove.Image = My.Resources.Resources.mnuAddToMyFavorites_Image
        Me.btnAddRemove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddRemove.Name = "btnAddRemove"
        Me.btnAddRemove.Size = New System.Drawing.Size(117, 22)
        Me.btnAddRemove.Text = "Add To Favorites"
        '
        'btnInsertInt
        '
        Me.btnInsertInt.ForeColor = System.Drawing.Color.Black
        Me.btnInsertInt.Image = My.Resources.Resources.mnuInsert_Image
        Me.btnInsertInt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsertInt.Name = "btnInsertInt"
        Me.btnInsertInt.Size = New System.Drawing.Size(58, 22)
        Me.btnInsertInt.Text = "Insert"
        '
        'btnInfo
        '
        Me.btnInfo.ForeColor = System.Drawing.Color.Black
        Me.btnInfo.Image = My.Resources.Resources.mnuAssetsInformation_Image
        Me.btnInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(164, 22)
        Me.btnInfo.Text = "Information and checklist"
        '
        'picFlexi
        '
        Me.picFlexi.BackColor = System.Drawing.Color.Transparent
        Me.picFlexi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFlexi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFlexi.Image = CType(resources.GetObject("picFlexi.Image"), System.Drawing.Image)
        Me.picFlexi.Location = New System.Drawing.Point(509, 48)
        Me.picFlexi.Name = "picFlexi"
        Me.picFlexi.Size = New System.Drawing.Size(16, 16)
        Me.picFlexi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFlexi.TabIndex = 136
        Me.picFlexi.TabStop = False
        Me.picFlexi.Visible = False
        '
        'picSound
        '
        Me.picSound.BackColor = System.Drawing.Color.Transparent
        Me.picSound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSound.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSound.Image = CType(resources.GetObject("picSound.Image"), System.Drawing.Image)
        Me.picSound.Location = New System.Drawing.Point(529, 48)
        Me.picSound.Name = "picSound"
        Me.picSound.Size = New System.Drawing.Size(16, 16)
        Me.picSound.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSound.TabIndex = 135
        Me.picSound.TabStop = False
        Me.picSound.Visible = False
        '
        'pic508
        '
        Me.pic508.BackColor = System.Drawing.Color.Transparent
        Me.pic508.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic508.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic508.Image = CType(resources.GetObject("pic508.Image"), System.Drawing.Image)
        Me.pic508.Location = New System.Drawing.Point(549, 48)
        Me.pic508.Name = "pic508"
        Me.pic508.Size = New System.Drawing.Size(16, 16)
        Me.pic508.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic508.TabIndex = 134
        Me.pic508.TabStop = False
        Me.pic508.Visible = False
        '
        'picHTML5
        '
        Me.picHTML5.BackColor = System.Drawing.Color.Transparent
        Me.picHTML5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHTML5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picHTML5.Image = My.Resources.Resources.icon_html5
        Me.picHTML5.Location = New System.Drawing.Point(449, 48)
        Me.picHTML5.Name = "picHTML5"
        Me.picHTML5.Size = New System.Drawing.Size(16, 16)
        Me.picHTML5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHTML5.TabIndex = 141
        Me.picHTML5.TabStop = False
        Me.picHTML5.Visible = False
        '
        'picSampleImage
        '
        Me.picSampleImage.BackColor = System.Drawing.Color.Transparent
        Me.picSampleImage.Location = New System.Drawing.Point(0, 0)
        Me.picSampleImage.Name = "picSampleImage"
        Me.picSampleImage.Size = New System.Drawing.Size(534, 362)
        Me.picSampleImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSampleImage.TabIndex = 141
        Me.picSampleImage.TabStop = False
        Me.picSampleImage.Visible = False
        '
        'lblIntDescription
        '
        Me.lblIntDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblIntDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntDescription.ForeColor = System.Drawing.Color.Black
        Me.lblIntDescription.Location = New System.Drawing.Point(14, 484)
        Me.lblIntDescription.Name = "lblIntDescription"
        Me.lblIntDescription.Size = New System.Drawing.Size(579, 76)
        Me.lblIntDescription.TabIndex = 7
        Me.lblIntDescription.Text = "lblDescriptionText"
        Me.lblIntDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panInteractivity
        '
        Me.panInteractivity.Controls.Add(Me.ax)
        Me.panInteractivity.Controls.Add(Me.picSampleImage)
        Me.panInteractivity.Location = New System.Drawing.Point(33, 70)
        Me.panInteractivity.Name = "panInteractivity"
        Me.panInteractivity.Size = New System.Drawing.Size(534, 362)
        Me.panInteractivity.TabIndex = 6
        '
        'ax
        '
        Me.ax.Enabled = True
        Me.ax.Location = New System.Drawing.Point(3, -10)
        Me.ax.Name = "ax"
        Me.ax.OcxState = CType(resources.GetObject("ax.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ax.Size = New System.Drawing.Size(528, 370)
        Me.ax.TabIndex = 2
        '
        'lblInteractivityName
        '
        Me.lblInteractivityName.BackColor = System.Drawing.Color.Transparent
        Me.lblInteractivityName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInteractivityName.ForeColor = System.Drawing.Color.White
        Me.lblInteractivityName.Location = New System.Drawing.Point(33, 5)
        Me.lblInteractivityName.Name = "lblInteractivityName"
        Me.lblInteractivityName.Size = New System.Drawing.Size(561, 22)
        Me.lblInteractivityName.TabIndex = 5
        '
        'lblPreview_bg
        '
        Me.lblPreview_bg.Location = New System.Drawing.Point(15, 530)
        Me.lblPreview_bg.Name = "lblPreview_bg"
        Me.lblPreview_bg.Size = New System.Drawing.Size(570, 13)
        Me.lblPreview_bg.TabIndex = 9
        '
        'pnlItemDescription
        '
        Me.pnlItemDescription.Controls.Add(Me.lblDescriptionTitle)
        Me.pnlItemDescription.Location = New System.Drawing.Point(-1, 451)
        Me.pnlItemDescription.Name = "pnlItemDescription"
        Me.pnlItemDescription.Size = New System.Drawing.Size(611, 26)
        Me.pnlItemDescription.TabIndex = 138
        '
        'lblDescriptionTitle
        '
        Me.lblDescriptionTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblDescriptionTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescriptionTitle.ForeColor = System.Drawing.Color.White
        Me.lblDescriptionTitle.Location = New System.Drawing.Point(9, 3)
        Me.lblDescriptionTitle.Name = "lblDescriptionTitle"
        Me.lblDescriptionTitle.Size = New System.Drawing.Size(185, 17)
        Me.lblDescriptionTitle.TabIndex = 4
        Me.lblDescriptionTitle.Text = "Description"
        '
        'panCatContainer
        '
        Me.panCatContainer.Controls.Add(Me.pnlCategoryDesc)
        Me.panCatContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCatContainer.Location = New System.Drawing.Point(0, 0)
        Me.panCatContainer.Name = "panCatContainer"
        Me.panCatContainer.Size = New System.Drawing.Size(610, 569)
        Me.panCatContainer.TabIndex = 1
        '
        'pnlCategoryDesc
        '
        Me.pnlCategoryDesc.BackgroundImage = My.Resources.Resources.bg_description
        Me.pnlCategoryDesc.Controls.Add(Me.picCatImage)
        Me.pnlCategoryDesc.Controls.Add(Me.lblCatagoryTitle)
        Me.pnlCategoryDesc.Controls.Add(Me.lblCatagoryDesc)
        Me.pnlCategoryDesc.Location = New System.Drawing.Point(0, 165)
        Me.pnlCategoryDesc.Name = "pnlCategoryDesc"
        Me.pnlCategoryDesc.Size = New System.Drawing.Size(610, 206)
        Me.pnlCategoryDesc.TabIndex = 9
        '
        'picCatImage
        '
        Me.picCatImage.BackColor = System.Drawing.Color.Transparent
        Me.picCatImage.Location = New System.Drawing.Point(41, 74)
        Me.picCatImage.Name = "picCatImage"
        Me.picCatImage.Size = New System.Drawing.Size(100, 84)
        Me.picCatImage.TabIndex = 8
        Me.picCatImage.TabStop = False
        '
        'lblCatagoryTitle
        '
        Me.lblCatagoryTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblCatagoryTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatagoryTitle.ForeColor = System.Drawing.Color.White
        Me.lblCatagoryTitle.Location = New System.Drawing.Point(7, 4)
        Me.lblCatagoryTitle.Name = "lblCatagoryTitle"
        Me.lblCatagoryTitle.Size = New System.Drawing.Size(581, 22)
        Me.lblCatagoryTitle.TabIndex = 4
        Me.lblCatagoryTitle.Text = "Label4"
        '
        'lblCatagoryDesc
        '
        Me.lblCatagoryDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblCatagoryDesc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatagoryDesc.ForeColor = System.Drawing.Color.Black
        Me.lblCatagoryDesc.Location = New System.Drawing.Point(174, 50)
        Me.lblCatagoryDesc.Name = "lblCatagoryDesc"
        Me.lblCatagoryDesc.Size = New System.Drawing.Size(421, 145)
        Me.lblCatagoryDesc.TabIndex = 7
        Me.lblCatagoryDesc.Text = "lblDescriptionText"
        Me.lblCatagoryDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanMediaExplorerView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.panIntContainer)
        Me.Controls.Add(Me.panCatContainer)
        Me.Name = "PanMediaExplorerView"
        Me.Size = New System.Drawing.Size(610, 569)
        Me.panIntContainer.ResumeLayout(False)
        Me.panIntContainer.PerformLayout()
        CType(Me.picXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSnap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.picFlexi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic508, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHTML5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSampleImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panInteractivity.ResumeLayout(False)
        CType(Me.ax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItemDescription.ResumeLayout(False)
        Me.panCatContainer.ResumeLayout(False)
        Me.pnlCategoryDesc.ResumeLayout(False)
        CType(Me.picCatImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panIntContainer As System.Windows.Forms.Panel
    Friend WithEvents panInteractivity As System.Windows.Forms.Panel
    Friend WithEvents lblInteractivityName As System.Windows.Forms.Label
    Friend WithEvents lblDescriptionTitle As System.Windows.Forms.Label
    Friend WithEvents lblIntDescription As System.Windows.Forms.Label
    Friend WithEvents panCatContainer As System.Windows.Forms.Panel
    Friend WithEvents lblCatagoryDesc As System.Windows.Forms.Label
    Friend WithEvents lblCatagoryTitle As System.Windows.Forms.Label
    Friend WithEvents picCatImage As System.Windows.Forms.PictureBox
    Friend WithEvents ax As AxShockwaveFlashObjects.AxShockwaveFlash
    Public WithEvents picFlexi As PictureBox
    Public WithEvents picSound As PictureBox
    Public WithEvents pic508 As PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAddRemove As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInsertInt As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPreview_bg As System.Windows.Forms.Label
    Friend WithEvents pnlItemDescription As System.Windows.Forms.Panel
    Friend WithEvents pnlCategoryDesc As System.Windows.Forms.Panel
    Public WithEvents picSnap As PictureBox
    Public WithEvents picXML As PictureBox
    Public WithEvents picHTML5 As PictureBox
    Public WithEvents picSampleImage As PictureBox
End Class
