<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenInteractivity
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
        Me.recentlySaved1 = New System.Windows.Forms.LinkLabel
        Me.recentlySaved2 = New System.Windows.Forms.LinkLabel
        Me.recentlySaved3 = New System.Windows.Forms.LinkLabel
        Me.recentlySaved4 = New System.Windows.Forms.LinkLabel
        Me.pic_close = New System.Windows.Forms.PictureBox
        Me.Icon4 = New System.Windows.Forms.PictureBox
        Me.Icon3 = New System.Windows.Forms.PictureBox
        Me.Icon2 = New System.Windows.Forms.PictureBox
        Me.Icon1 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Pic_OpenInteractivity = New System.Windows.Forms.PictureBox
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icon4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icon3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icon2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icon1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_OpenInteractivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'recentlySaved1
        '
        Me.recentlySaved1.ActiveLinkColor = System.Drawing.Color.Black
        Me.recentlySaved1.AutoEllipsis = True
        Me.recentlySaved1.BackColor = System.Drawing.Color.Transparent
        Me.recentlySaved1.DisabledLinkColor = System.Drawing.Color.Black
        Me.recentlySaved1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.recentlySaved1.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.recentlySaved1.LinkColor = System.Drawing.Color.Black
        Me.recentlySaved1.Location = New System.Drawing.Point(157, 11)
        Me.recentlySaved1.Name = "recentlySaved1"
        Me.recentlySaved1.Size = New System.Drawing.Size(145, 14)
        Me.recentlySaved1.TabIndex = 41
        Me.recentlySaved1.TabStop = True
        Me.recentlySaved1.Text = "LinkLabel1"
        Me.recentlySaved1.VisitedLinkColor = System.Drawing.Color.Black
        '
        'recentlySaved2
        '
        Me.recentlySaved2.ActiveLinkColor = System.Drawing.Color.Black
        Me.recentlySaved2.AutoEllipsis = True
        Me.recentlySaved2.BackColor = System.Drawing.Color.Transparent
        Me.recentlySaved2.DisabledLinkColor = System.Drawing.Color.Black
        Me.recentlySaved2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.recentlySaved2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.recentlySaved2.LinkColor = System.Drawing.Color.Black
        Me.recentlySaved2.Location = New System.Drawing.Point(157, 34)
        Me.recentlySaved2.Name = "recentlySaved2"
        Me.recentlySaved2.Size = New System.Drawing.Size(145, 14)
        Me.recentlySaved2.TabIndex = 43
        Me.recentlySaved2.TabStop = True
        Me.recentlySaved2.Text = "LinkLabel2"
        Me.recentlySaved2.VisitedLinkColor = System.Drawing.Color.Black
        '
        'recentlySaved3
        '
        Me.recentlySaved3.ActiveLinkColor = System.Drawing.Color.Black
        Me.recentlySaved3.AutoEllipsis = True
        Me.recentlySaved3.BackColor = System.Drawing.Color.Transparent
        Me.recentlySaved3.DisabledLinkColor = System.Drawing.Color.Black
        Me.recentlySaved3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.recentlySaved3.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.recentlySaved3.LinkColor = System.Drawing.Color.Black
        Me.recentlySaved3.Location = New System.Drawing.Point(157, 57)
        Me.recentlySaved3.Name = "recentlySaved3"
        Me.recentlySaved3.Size = New System.Drawing.Size(145, 14)
        Me.recentlySaved3.TabIndex = 44
        Me.recentlySaved3.TabStop = True
        Me.recentlySaved3.Text = "LinkLabel3"
        Me.recentlySaved3.VisitedLinkColor = System.Drawing.Color.Black
        '
        'recentlySaved4
        '
        Me.recentlySaved4.ActiveLinkColor = System.Drawing.Color.Black
        Me.recentlySaved4.AutoEllipsis = True
        Me.recentlySaved4.BackColor = System.Drawing.Color.Transparent
        Me.recentlySaved4.DisabledLinkColor = System.Drawing.Color.Black
        Me.recentlySaved4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.recentlySaved4.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.recentlySaved4.LinkColor = System.Drawing.Color.Black
        Me.recentlySaved4.Location = New System.Drawing.Point(157, 80)
        Me.recentlySaved4.Name = "recentlySaved4"
        Me.recentlySaved4.Size = New System.Drawing.Size(145, 14)
        Me.recentlySaved4.TabIndex = 45
        Me.recentlySaved4.TabStop = True
        Me.recentlySaved4.Text = "LinkLabel4"
        Me.recentlySaved4.VisitedLinkColor = System.Drawing.Color.Black
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(307, 6)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 48
        Me.pic_close.TabStop = False
        '
        'Icon4
        '
        Me.Icon4.BackColor = System.Drawing.Color.Transparent
        Me.Icon4.Image = My.Resources.Resources.round_bullet_7X7
        Me.Icon4.Location = New System.Drawing.Point(143, 84)
        Me.Icon4.Name = "Icon4"
        Me.Icon4.Size = New System.Drawing.Size(7, 7)
        Me.Icon4.TabIndex = 47
        Me.Icon4.TabStop = False
        Me.Icon4.Visible = False
        '
        'Icon3
        '
        Me.Icon3.BackColor = System.Drawing.Color.Transparent
        Me.Icon3.Image = My.Resources.Resources.round_bullet_7X7
        Me.Icon3.Location = New System.Drawing.Point(143, 61)
        Me.Icon3.Name = "Icon3"
        Me.Icon3.Size = New System.Drawing.Size(7, 7)
        Me.Icon3.TabIndex = 46
        Me.Icon3.TabStop = False
        Me.Icon3.Visible = False
        '
        'Icon2
        '
        Me.Icon2.BackColor = System.Drawing.Color.Transparent
        Me.Icon2.Image = My.Resources.Resources.round_bullet_7X7
        Me.Icon2.Location = New System.Drawing.Point(143, 38)
        Me.Icon2.Name = "Icon2"
        Me.Icon2.Size = New System.Drawing.Size(7, 7)
        Me.Icon2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Icon2.TabIndex = 42
        Me.Icon2.TabStop = False
        Me.Icon2.Visible = False
        '
        'Icon1
        '
        Me.Icon1.BackColor = System.Drawing.Color.Transparent
        Me.Icon1.Image = My.Resources.Resources.round_bullet_7X7
        Me.Icon1.Location = New System.Drawing.Point(143, 15)
        Me.Icon1.Name = "Icon1"
        Me.Icon1.Size = New System.Drawing.Size(7, 7)
        Me.Icon1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Icon1.TabIndex = 40
        Me.Icon1.TabStop = False
        Me.Icon1.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources.divider_menu
        Me.PictureBox4.Location = New System.Drawing.Point(118, 12)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(4, 84)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 39
        Me.PictureBox4.TabStop = False
        '
        'Pic_OpenInteractivity
        '
        Me.Pic_OpenInteractivity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pic_OpenInteractivity.Image = My.Resources.Resources.open_interactivity_icon
        Me.Pic_OpenInteractivity.Location = New System.Drawing.Point(12, 12)
        Me.Pic_OpenInteractivity.Name = "Pic_OpenInteractivity"
        Me.Pic_OpenInteractivity.Size = New System.Drawing.Size(84, 78)
        Me.Pic_OpenInteractivity.TabIndex = 0
        Me.Pic_OpenInteractivity.TabStop = False
        '
        'frmOpenInteractivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.bg_secondlevel_tooltip
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(325, 110)
        Me.ControlBox = False
        Me.Controls.Add(Me.pic_close)
        Me.Controls.Add(Me.Icon4)
        Me.Controls.Add(Me.Icon3)
        Me.Controls.Add(Me.recentlySaved4)
        Me.Controls.Add(Me.recentlySaved3)
        Me.Controls.Add(Me.recentlySaved2)
        Me.Controls.Add(Me.Icon2)
        Me.Controls.Add(Me.recentlySaved1)
        Me.Controls.Add(Me.Icon1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Pic_OpenInteractivity)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(15, 104)
        Me.Name = "frmOpenInteractivity"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icon4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icon3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icon2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icon1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_OpenInteractivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pic_OpenInteractivity As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Icon1 As System.Windows.Forms.PictureBox
    Friend WithEvents recentlySaved1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Icon2 As System.Windows.Forms.PictureBox
    Friend WithEvents recentlySaved2 As System.Windows.Forms.LinkLabel
    Friend WithEvents recentlySaved3 As System.Windows.Forms.LinkLabel
    Friend WithEvents recentlySaved4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Icon3 As System.Windows.Forms.PictureBox
    Friend WithEvents Icon4 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
End Class
