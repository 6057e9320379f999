<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateInteractivity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.recentlyUsedContainer = New System.Windows.Forms.Panel
        Me.FreqUsed6 = New System.Windows.Forms.LinkLabel
        Me.FreqUsed5 = New System.Windows.Forms.LinkLabel
        Me.FreqUsed4 = New System.Windows.Forms.LinkLabel
        Me.FreqUsed3 = New System.Windows.Forms.LinkLabel
        Me.FreqUsed2 = New System.Windows.Forms.LinkLabel
        Me.FreqUsed1 = New System.Windows.Forms.LinkLabel
        Me.PicBoxFreqUsed6 = New System.Windows.Forms.PictureBox
        Me.PicBoxFreqUsed1 = New System.Windows.Forms.PictureBox
        Me.PicBoxFreqUsed3 = New System.Windows.Forms.PictureBox
        Me.PicBoxFreqUsed5 = New System.Windows.Forms.PictureBox
        Me.PicBoxFreqUsed4 = New System.Windows.Forms.PictureBox
        Me.PicBoxFreqUsed2 = New System.Windows.Forms.PictureBox
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.pic_close = New System.Windows.Forms.PictureBox
        Me.pic_createIM = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.picFrequentlyUsed = New System.Windows.Forms.PictureBox
        Me.recentlyUsedContainer.SuspendLayout()
        CType(Me.PicBoxFreqUsed6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxFreqUsed1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxFreqUsed3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxFreqUsed5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxFreqUsed4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxFreqUsed2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_createIM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFrequentlyUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'recentlyUsedContainer
        '
        Me.recentlyUsedContainer.BackColor = System.Drawing.Color.Transparent
        Me.recentlyUsedContainer.Controls.Add(Me.FreqUsed6)
        Me.recentlyUsedContainer.Controls.Add(Me.FreqUsed5)
        Me.recentlyUsedContainer.Controls.Add(Me.FreqUsed4)
        Me.recentlyUsedContainer.Controls.Add(Me.FreqUsed3)
        Me.recentlyUsedContainer.Controls.Add(Me.FreqUsed2)
        Me.recentlyUsedContainer.Controls.Add(Me.FreqUsed1)
        Me.recentlyUsedContainer.Controls.Add(Me.PicBoxFreqUsed6)
        Me.recentlyUsedContainer.Controls.Add(Me.PicBoxFreqUsed1)
        Me.recentlyUsedContainer.Controls.Add(Me.PicBoxFreqUsed3)
        Me.recentlyUsedContainer.Controls.Add(Me.PicBoxFreqUsed5)
        Me.recentlyUsedContainer.Controls.Add(Me.PicBoxFreqUsed4)
        Me.recentlyUsedContainer.Controls.Add(Me.PicBoxFreqUsed2)
        Me.recentlyUsedContainer.Location = New System.Drawing.Point(221, 1)
        Me.recentlyUsedContainer.Name = "recentlyUsedContainer"
        Me.recentlyUsedContainer.Size = New System.Drawing.Size(708, 108)
        Me.recentlyUsedContainer.TabIndex = 33
        '
        'FreqUsed6
        '
        Me.FreqUsed6.ActiveLinkColor = System.Drawing.Color.Black
        Me.FreqUsed6.AutoEllipsis = True
        Me.FreqUsed6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FreqUsed6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqUsed6.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FreqUsed6.LinkColor = System.Drawing.Color.Black
        Me.FreqUsed6.Location = New System.Drawing.Point(611, 73)
        Me.FreqUsed6.Name = "FreqUsed6"
        Me.FreqUsed6.Size = New System.Drawing.Size(82, 30)
        Me.FreqUsed6.TabIndex = 40
        Me.FreqUsed6.TabStop = True
        Me.FreqUsed6.Text = "FreqUsed6"
        Me.FreqUsed6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FreqUsed6.VisitedLinkColor = System.Drawing.Color.Black
        '
        'FreqUsed5
        '
        Me.FreqUsed5.ActiveLinkColor = System.Drawing.Color.Black
        Me.FreqUsed5.AutoEllipsis = True
        Me.FreqUsed5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FreqUsed5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqUsed5.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FreqUsed5.LinkColor = System.Drawing.Color.Black
        Me.FreqUsed5.Location = New System.Drawing.Point(495, 73)
        Me.FreqUsed5.Name = "FreqUsed5"
        Me.FreqUsed5.Size = New System.Drawing.Size(82, 30)
        Me.FreqUsed5.TabIndex = 39
        Me.FreqUsed5.TabStop = True
        Me.FreqUsed5.Text = "FreqUsed5"
        Me.FreqUsed5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FreqUsed5.VisitedLinkColor = System.Drawing.Color.Black
        '
        'FreqUsed4
        '
        Me.FreqUsed4.ActiveLinkColor = System.Drawing.Color.Black
        Me.FreqUsed4.AutoEllipsis = True
        Me.FreqUsed4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FreqUsed4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqUsed4.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FreqUsed4.LinkColor = System.Drawing.Color.Black
        Me.FreqUsed4.Location = New System.Drawing.Point(377, 73)
        Me.FreqUsed4.Name = "FreqUsed4"
        Me.FreqUsed4.Size = New System.Drawing.Size(82, 30)
        Me.FreqUsed4.TabIndex = 38
        Me.FreqUsed4.TabStop = True
        Me.FreqUsed4.Text = "FreqUsed4"
        Me.FreqUsed4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FreqUsed4.VisitedLinkColor = System.Drawing.Color.Black
        '
        'FreqUsed3
        '
        Me.FreqUsed3.ActiveLinkColor = System.Drawing.Color.Black
        Me.FreqUsed3.AutoEllipsis = True
        Me.FreqUsed3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FreqUsed3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqUsed3.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FreqUsed3.LinkColor = System.Drawing.Color.Black
        Me.FreqUsed3.Location = New System.Drawing.Point(255, 71)
        Me.FreqUsed3.Name = "FreqUsed3"
        Me.FreqUsed3.Size = New System.Drawing.Size(82, 30)
        Me.FreqUsed3.TabIndex = 37
        Me.FreqUsed3.TabStop = True
        Me.FreqUsed3.Text = "FreqUsed3"
        Me.FreqUsed3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FreqUsed3.VisitedLinkColor = System.Drawing.Color.Black
        '
        'FreqUsed2
        '
        Me.FreqUsed2.ActiveLinkColor = System.Drawing.Color.Black
        Me.FreqUsed2.AutoEllipsis = True
        Me.FreqUsed2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FreqUsed2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqUsed2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FreqUsed2.LinkColor = System.Drawing.Color.Black
        Me.FreqUsed2.Location = New System.Drawing.Point(134, 72)
        Me.FreqUsed2.Name = "FreqUsed2"
        Me.FreqUsed2.Size = New System.Drawing.Size(82, 30)
        Me.FreqUsed2.TabIndex = 36
        Me.FreqUsed2.TabStop = True
        Me.FreqUsed2.Text = "FreqUsed2"
        Me.FreqUsed2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FreqUsed2.VisitedLinkColor = System.Drawing.Color.Black
        '
        'FreqUsed1
        '
        Me.FreqUsed1.ActiveLinkColor = System.Drawing.Color.Black
        Me.FreqUsed1.AutoEllipsis = True
        Me.FreqUsed1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FreqUsed1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqUsed1.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.FreqUsed1.LinkColor = System.Drawing.Color.Black
        Me.FreqUsed1.Location = New System.Drawing.Point(19, 73)
        Me.FreqUsed1.Name = "FreqUsed1"
        Me.FreqUsed1.Size = New System.Drawing.Size(82, 30)
        Me.FreqUsed1.TabIndex = 34
        Me.FreqUsed1.TabStop = True
        Me.FreqUsed1.Text = "FreqUsed1"
        Me.FreqUsed1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FreqUsed1.VisitedLinkColor = System.Drawing.Color.Black
        '
        'PicBoxFreqUsed6
        '
        Me.PicBoxFreqUsed6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBoxFreqUsed6.Location = New System.Drawing.Point(613, 8)
        Me.PicBoxFreqUsed6.Name = "PicBoxFreqUsed6"
        Me.PicBoxFreqUsed6.Size = New System.Drawing.Size(80, 60)
        Me.PicBoxFreqUsed6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxFreqUsed6.TabIndex = 32
        Me.PicBoxFreqUsed6.TabStop = False
        '
        'PicBoxFreqUsed1
        '
        Me.PicBoxFreqUsed1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBoxFreqUsed1.Location = New System.Drawing.Point(20, 10)
        Me.PicBoxFreqUsed1.Name = "PicBoxFreqUsed1"
        Me.PicBoxFreqUsed1.Size = New System.Drawing.Size(80, 60)
        Me.PicBoxFreqUsed1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxFreqUsed1.TabIndex = 27
        Me.PicBoxFreqUsed1.TabStop = False
        '
        'PicBoxFreqUsed3
        '
        Me.PicBoxFreqUsed3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBoxFreqUsed3.Location = New System.Drawing.Point(255, 9)
        Me.PicBoxFreqUsed3.Name = "PicBoxFreqUsed3"
        Me.PicBoxFreqUsed3.Size = New System.Drawing.Size(80, 60)
        Me.PicBoxFreqUsed3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxFreqUsed3.TabIndex = 29
        Me.PicBoxFreqUsed3.TabStop = False
        '
        'PicBoxFreqUsed5
        '
        Me.PicBoxFreqUsed5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBoxFreqUsed5.Location = New System.Drawing.Point(497, 8)
        Me.PicBoxFreqUsed5.Name = "PicBoxFreqUsed5"
        Me.PicBoxFreqUsed5.Size = New System.Drawing.Size(80, 60)
        Me.PicBoxFreqUsed5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxFreqUsed5.TabIndex = 31
        Me.PicBoxFreqUsed5.TabStop = False
        '
        'PicBoxFreqUsed4
        '
        Me.PicBoxFreqUsed4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBoxFreqUsed4.Location = New System.Drawing.Point(377, 8)
        Me.PicBoxFreqUsed4.Name = "PicBoxFreqUsed4"
        Me.PicBoxFreqUsed4.Size = New System.Drawing.Size(80, 60)
        Me.PicBoxFreqUsed4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxFreqUsed4.TabIndex = 30
        Me.PicBoxFreqUsed4.TabStop = False
        '
        'PicBoxFreqUsed2
        '
        Me.PicBoxFreqUsed2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicBoxFreqUsed2.Location = New System.Drawing.Point(135, 9)
        Me.PicBoxFreqUsed2.Name = "PicBoxFreqUsed2"
        Me.PicBoxFreqUsed2.Size = New System.Drawing.Size(80, 60)
        Me.PicBoxFreqUsed2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxFreqUsed2.TabIndex = 28
        Me.PicBoxFreqUsed2.TabStop = False
        '
        'PrintDocument1
        '
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = Global.Everest.My.Resources.Resources.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(931, 6)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 41
        Me.pic_close.TabStop = False
        '
        'pic_createIM
        '
        Me.pic_createIM.BackColor = System.Drawing.Color.Transparent
        Me.pic_createIM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_createIM.Image = Global.Everest.My.Resources.Resources.new_interactivity_icon
        Me.pic_createIM.Location = New System.Drawing.Point(12, 10)
        Me.pic_createIM.Name = "pic_createIM"
        Me.pic_createIM.Size = New System.Drawing.Size(84, 78)
        Me.pic_createIM.TabIndex = 36
        Me.pic_createIM.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = Global.Everest.My.Resources.Resources.divider_menu
        Me.PictureBox3.Location = New System.Drawing.Point(106, 10)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(4, 84)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 34
        Me.PictureBox3.TabStop = False
        '
        'picFrequentlyUsed
        '
        Me.picFrequentlyUsed.BackColor = System.Drawing.Color.Transparent
        Me.picFrequentlyUsed.Image = Global.Everest.My.Resources.Resources.frequently_used_New
        Me.picFrequentlyUsed.Location = New System.Drawing.Point(117, 39)
        Me.picFrequentlyUsed.Name = "picFrequentlyUsed"
        Me.picFrequentlyUsed.Size = New System.Drawing.Size(100, 31)
        Me.picFrequentlyUsed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFrequentlyUsed.TabIndex = 35
        Me.picFrequentlyUsed.TabStop = False
        '
        'CreateInteractivity
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.Everest.My.Resources.Resources.bg_secondlevel_tooltip
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(949, 110)
        Me.ControlBox = False
        Me.Controls.Add(Me.pic_close)
        Me.Controls.Add(Me.pic_createIM)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.recentlyUsedContainer)
        Me.Controls.Add(Me.picFrequentlyUsed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(16, 104)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateInteractivity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.recentlyUsedContainer.ResumeLayout(False)
        CType(Me.PicBoxFreqUsed6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxFreqUsed1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxFreqUsed3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxFreqUsed5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxFreqUsed4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxFreqUsed2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_createIM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFrequentlyUsed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PicBoxFreqUsed1 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxFreqUsed2 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxFreqUsed3 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxFreqUsed4 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxFreqUsed5 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxFreqUsed6 As System.Windows.Forms.PictureBox
    Friend WithEvents recentlyUsedContainer As System.Windows.Forms.Panel
    Friend WithEvents FreqUsed1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents FreqUsed4 As System.Windows.Forms.LinkLabel
    Friend WithEvents FreqUsed3 As System.Windows.Forms.LinkLabel
    Friend WithEvents FreqUsed2 As System.Windows.Forms.LinkLabel
    Friend WithEvents picFrequentlyUsed As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_createIM As System.Windows.Forms.PictureBox
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents FreqUsed6 As System.Windows.Forms.LinkLabel
    Friend WithEvents FreqUsed5 As System.Windows.Forms.LinkLabel
End Class
