<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextToImage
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
        Me.components = New System.ComponentModel.Container()
        Me.cmdCapture = New System.Windows.Forms.Button()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblWidthValue = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkRTL = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.SnapHelp = New System.Windows.Forms.HelpProvider()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New RichTextControl()
        Me.pnlTitlebg = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pic_close = New System.Windows.Forms.PictureBox()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlTitlebg.SuspendLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCapture
        '
        Me.cmdCapture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCapture.BackColor = System.Drawing.Color.DarkGray
        Me.cmdCapture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCapture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCapture.FlatAppearance.BorderSize = 0
        Me.cmdCapture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCapture.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCapture.ForeColor = System.Drawing.Color.White
        Me.cmdCapture.Location = New System.Drawing.Point(200, 133)
        Me.cmdCapture.Name = "cmdCapture"
        Me.cmdCapture.Size = New System.Drawing.Size(133, 30)
        Me.cmdCapture.TabIndex = 3
        Me.cmdCapture.Text = "Capture text to image"
        Me.cmdCapture.UseVisualStyleBackColor = False
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.Location = New System.Drawing.Point(9, 128)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Minimum = 10
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(86, 45)
        Me.TrackBar1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TrackBar1, "Slide to change opacity of the window.")
        Me.TrackBar1.Value = 100
        Me.TrackBar1.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblWidthValue})
        Me.StatusStrip1.Location = New System.Drawing.Point(11, 123)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(17, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblWidthValue
        '
        Me.lblWidthValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblWidthValue.ForeColor = System.Drawing.Color.DarkGray
        Me.lblWidthValue.Name = "lblWidthValue"
        Me.lblWidthValue.Size = New System.Drawing.Size(0, 17)
        '
        'chkRTL
        '
        Me.chkRTL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRTL.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRTL.Location = New System.Drawing.Point(20, 147)
        Me.chkRTL.Name = "chkRTL"
        Me.chkRTL.Size = New System.Drawing.Size(91, 24)
        Me.chkRTL.TabIndex = 8
        Me.chkRTL.Text = "Right to Left"
        Me.ToolTip1.SetToolTip(Me.chkRTL, "Right to Left")
        Me.chkRTL.UseVisualStyleBackColor = True
        Me.chkRTL.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackColor = System.Drawing.Color.DarkGray
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.Color.White
        Me.btnHelp.Location = New System.Drawing.Point(132, 133)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(57, 30)
        Me.btnHelp.TabIndex = 7
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.cmdCapture)
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Controls.Add(Me.TrackBar1)
        Me.Panel1.Controls.Add(Me.chkRTL)
        Me.Panel1.Location = New System.Drawing.Point(7, 37)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(343, 174)
        Me.Panel1.TabIndex = 9
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.BlockNonTextElement = True
        Me.RichTextBox1.Bold = False
        Me.RichTextBox1.Bullet = False
        Me.RichTextBox1.CenterAllignment = False
        Me.RichTextBox1.FontName = "Microsoft Sans Serif"
        Me.RichTextBox1.FontSize = "9"
        Me.RichTextBox1.IsRTL = False
        Me.RichTextBox1.Italic = False
        Me.RichTextBox1.LeftAllignment = False
        Me.RichTextBox1.Location = New System.Drawing.Point(9, 11)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.RightAllignment = False
        Me.RichTextBox1.Size = New System.Drawing.Size(324, 111)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Underline = False
        '
        'pnlTitlebg
        '
        Me.pnlTitlebg.BackColor = System.Drawing.Color.White
        Me.pnlTitlebg.Controls.Add(Me.lblTitle)
        Me.pnlTitlebg.Controls.Add(Me.pic_close)
        Me.pnlTitlebg.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitlebg.Name = "pnlTitlebg"
        Me.pnlTitlebg.Size = New System.Drawing.Size(357, 30)
        Me.pnlTitlebg.TabIndex = 106
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(4, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(129, 15)
        Me.lblTitle.TabIndex = 21
        Me.lblTitle.Text = "Capture text to image"
        '
        'pic_close
        '
        Me.pic_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resource.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(338, 9)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 20
        Me.pic_close.TabStop = False
        '
        'frmTextToImage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(357, 217)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTitlebg)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTextToImage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlTitlebg.ResumeLayout(False)
        Me.pnlTitlebg.PerformLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCapture As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As RichTextControl
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblWidthValue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents SnapHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents chkRTL As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTitlebg As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
End Class
