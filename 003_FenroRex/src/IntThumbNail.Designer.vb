<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IntThumbNail
    Inherits ThumbnailInterface.ThumbnailBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IntThumbNail))
        Me.panFlash = New System.Windows.Forms.Panel
        Me.lblIntName = New System.Windows.Forms.LinkLabel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picXML = New System.Windows.Forms.PictureBox
        Me.picSnapEnabled = New System.Windows.Forms.PictureBox
        Me.picFlexi = New System.Windows.Forms.PictureBox
        Me.picSound = New System.Windows.Forms.PictureBox
        Me.pic508 = New System.Windows.Forms.PictureBox
        Me.picHTML5 = New System.Windows.Forms.PictureBox
        CType(Me.picXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSnapEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlexi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic508, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHTML5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panFlash
        '
        Me.panFlash.Location = New System.Drawing.Point(13, 20)
        Me.panFlash.Name = "panFlash"
        Me.panFlash.Size = New System.Drawing.Size(229, 160)
        Me.panFlash.TabIndex = 6
        '
        'lblIntName
        '
        Me.lblIntName.BackColor = System.Drawing.Color.Transparent
        Me.lblIntName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntName.Location = New System.Drawing.Point(10, 180)
        Me.lblIntName.Name = "lblIntName"
        Me.lblIntName.Size = New System.Drawing.Size(235, 36)
        Me.lblIntName.TabIndex = 5
        Me.lblIntName.TabStop = True
        Me.lblIntName.Text = "This is the label This is the labelThis is the labelThis is the label"
        Me.lblIntName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picXML
        '
        Me.picXML.BackColor = System.Drawing.Color.Transparent
        Me.picXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picXML.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picXML.Image = My.Resources.Resources.icon_import
        Me.picXML.Location = New System.Drawing.Point(147, 0)
        Me.picXML.Name = "picXML"
        Me.picXML.Size = New System.Drawing.Size(16, 16)
        Me.picXML.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picXML.TabIndex = 135
        Me.picXML.TabStop = False
        Me.picXML.Visible = False
        '
        'picSnapEnabled
        '
        Me.picSnapEnabled.BackColor = System.Drawing.Color.Transparent
        Me.picSnapEnabled.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSnapEnabled.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSnapEnabled.Image = My.Resources.Resources.captur_icon
        Me.picSnapEnabled.Location = New System.Drawing.Point(167, 0)
        Me.picSnapEnabled.Name = "picSnapEnabled"
        Me.picSnapEnabled.Size = New System.Drawing.Size(16, 16)
        Me.picSnapEnabled.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSnapEnabled.TabIndex = 134
        Me.picSnapEnabled.TabStop = False
        Me.picSnapEnabled.Visible = False
        '
        'picFlexi
        '
        Me.picFlexi.BackColor = System.Drawing.Color.Transparent
        Me.picFlexi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFlexi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFlexi.Image = CType(resources.GetObject("picFlexi.Image"), System.Drawing.Image)
        Me.picFlexi.Location = New System.Drawing.Point(187, 0)
        Me.picFlexi.Name = "picFlexi"
        Me.picFlexi.Size = New System.Drawing.Size(16, 16)
        Me.picFlexi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFlexi.TabIndex = 133
        Me.picFlexi.TabStop = False
        Me.picFlexi.Visible = False
        '
        'picSound
        '
        Me.picSound.BackColor = System.Drawing.Color.Transparent
        Me.picSound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSound.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSound.Image = CType(resources.GetObject("picSound.Image"), System.Drawing.Image)
        Me.picSound.Location = New System.Drawing.Point(207, 0)
        Me.picSound.Name = "picSound"
        Me.picSound.Size = New System.Drawing.Size(16, 16)
        Me.picSound.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSound.TabIndex = 132
        Me.picSound.TabStop = False
        Me.picSound.Visible = False
        '
        'pic508
        '
        Me.pic508.BackColor = System.Drawing.Color.Transparent
        Me.pic508.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic508.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic508.Image = CType(resources.GetObject("pic508.Image"), System.Drawing.Image)
        Me.pic508.Location = New System.Drawing.Point(227, 0)
        Me.pic508.Name = "pic508"
        Me.pic508.Size = New System.Drawing.Size(16, 16)
        Me.pic508.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic508.TabIndex = 131
        Me.pic508.TabStop = False
        Me.pic508.Visible = False
        '
        'picHTML5
        '
        Me.picHTML5.BackColor = System.Drawing.Color.Transparent
        Me.picHTML5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHTML5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picHTML5.Image = CType(resources.GetObject("picHTML5.Image"), System.Drawing.Image)
        Me.picHTML5.Location = New System.Drawing.Point(127, 0)
        Me.picHTML5.Name = "picHTML5"
        Me.picHTML5.Size = New System.Drawing.Size(16, 16)
        Me.picHTML5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHTML5.TabIndex = 136
        Me.picHTML5.TabStop = False
        Me.picHTML5.Visible = False
        '
        'IntThumbNail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.picXML)
        Me.Controls.Add(Me.picSnapEnabled)
        Me.Controls.Add(Me.picFlexi)
        Me.Controls.Add(Me.picSound)
        Me.Controls.Add(Me.pic508)
        Me.Controls.Add(Me.picHTML5)
        Me.Controls.Add(Me.panFlash)
        Me.Controls.Add(Me.lblIntName)
        Me.DoubleBuffered = True
        Me.Name = "IntThumbNail"
        Me.Size = New System.Drawing.Size(253, 219)
        CType(Me.picXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSnapEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlexi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic508, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHTML5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panFlash As System.Windows.Forms.Panel
    Friend WithEvents lblIntName As System.Windows.Forms.LinkLabel
    Public WithEvents picFlexi As System.Windows.Forms.PictureBox
    Public WithEvents picSound As System.Windows.Forms.PictureBox
    Public WithEvents pic508 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents picSnapEnabled As System.Windows.Forms.PictureBox
    Public WithEvents picXML As System.Windows.Forms.PictureBox
    Public WithEvents picHTML5 As System.Windows.Forms.PictureBox
End Class
