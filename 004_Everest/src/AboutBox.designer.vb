Partial Class AboutBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblBottomText As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lnkMailRaptivity As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUpdatedVersion As System.Windows.Forms.Label
    Friend WithEvents lblDot As System.Windows.Forms.Label
    Friend WithEvents lblDot1 As System.Windows.Forms.Label
    Friend WithEvents lblSerialKey As System.Windows.Forms.Label
    Friend WithEvents lblWriteus As System.Windows.Forms.Label
    Friend WithEvents lblRemainingDays As System.Windows.Forms.Label
    Friend WithEvents pnlInst1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTitlebg As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pnlWarning As System.Windows.Forms.Panel
    Friend WithEvents pic_Warning As System.Windows.Forms.PictureBox
    Friend WithEvents pnllogo As System.Windows.Forms.Panel
    Friend WithEvents pic_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersionNo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSerialkeyno As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnOk = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlInst1 = New System.Windows.Forms.Panel
        Me.pnllogo = New System.Windows.Forms.Panel
        Me.txtSerialkeyno = New System.Windows.Forms.TextBox
        Me.lblVersionNo = New System.Windows.Forms.Label
        Me.pic_Logo = New System.Windows.Forms.PictureBox
        Me.lblRemainingDays = New System.Windows.Forms.Label
        Me.lblSerialKey = New System.Windows.Forms.Label
        Me.lblUpdatedVersion = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.pnlWarning = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.pic_Warning = New System.Windows.Forms.PictureBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lblWriteus = New System.Windows.Forms.Label
        Me.lblDot1 = New System.Windows.Forms.Label
        Me.lblDot = New System.Windows.Forms.Label
        Me.lnkMailRaptivity = New System.Windows.Forms.LinkLabel
        Me.lblBottomText = New System.Windows.Forms.Label
        Me.pnlTitlebg = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pic_close = New System.Windows.Forms.PictureBox
        Me.pnlInst1.SuspendLayout()
        Me.pnllogo.SuspendLayout()
        CType(Me.pic_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWarning.SuspendLayout()
        CType(Me.pic_Warning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitlebg.SuspendLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.White
        Me.btnOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(490, 218)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(66, 30)
        Me.btnOk.TabIndex = 22
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 24)
        Me.Label2.TabIndex = 0
        '
        'pnlInst1
        '
        Me.pnlInst1.BackColor = System.Drawing.SystemColors.Window
        Me.pnlInst1.Controls.Add(Me.pnllogo)
        Me.pnlInst1.Controls.Add(Me.pnlWarning)
        Me.pnlInst1.Controls.Add(Me.btnOk)
        Me.pnlInst1.Controls.Add(Me.lblWriteus)
        Me.pnlInst1.Controls.Add(Me.lblDot1)
        Me.pnlInst1.Controls.Add(Me.lblDot)
        Me.pnlInst1.Controls.Add(Me.lnkMailRaptivity)
        Me.pnlInst1.Controls.Add(Me.lblBottomText)
        Me.pnlInst1.Location = New System.Drawing.Point(6, 37)
        Me.pnlInst1.Name = "pnlInst1"
        Me.pnlInst1.Size = New System.Drawing.Size(567, 256)
        Me.pnlInst1.TabIndex = 0
        '
        'pnllogo
        '
        Me.pnllogo.Controls.Add(Me.txtSerialkeyno)
        Me.pnllogo.Controls.Add(Me.lblVersionNo)
        Me.pnllogo.Controls.Add(Me.pic_Logo)
        Me.pnllogo.Controls.Add(Me.lblRemainingDays)
        Me.pnllogo.Controls.Add(Me.lblSerialKey)
        Me.pnllogo.Controls.Add(Me.lblUpdatedVersion)
        Me.pnllogo.Controls.Add(Me.lblVersion)
        Me.pnllogo.Location = New System.Drawing.Point(11, 10)
        Me.pnllogo.Name = "pnllogo"
        Me.pnllogo.Size = New System.Drawing.Size(545, 87)
        Me.pnllogo.TabIndex = 24
        '
        'txtSerialkeyno
        '
        Me.txtSerialkeyno.BackColor = System.Drawing.Color.White
        Me.txtSerialkeyno.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSerialkeyno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerialkeyno.Location = New System.Drawing.Point(287, 41)
        Me.txtSerialkeyno.Name = "txtSerialkeyno"
        Me.txtSerialkeyno.ReadOnly = True
        Me.txtSerialkeyno.Size = New System.Drawing.Size(252, 15)
        Me.txtSerialkeyno.TabIndex = 24
        '
        'lblVersionNo
        '
        Me.lblVersionNo.AutoSize = True
        Me.lblVersionNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionNo.Location = New System.Drawing.Point(285, 14)
        Me.lblVersionNo.Name = "lblVersionNo"
        Me.lblVersionNo.Size = New System.Drawing.Size(0, 16)
        Me.lblVersionNo.TabIndex = 23
        '
        'pic_Logo
        '
        Me.pic_Logo.Image = My.Resources.Resources.Logo_raptivity
        Me.pic_Logo.Location = New System.Drawing.Point(8, 12)
        Me.pic_Logo.Name = "pic_Logo"
        Me.pic_Logo.Size = New System.Drawing.Size(152, 63)
        Me.pic_Logo.TabIndex = 22
        Me.pic_Logo.TabStop = False
        '
        'lblRemainingDays
        '
        Me.lblRemainingDays.AutoSize = True
        Me.lblRemainingDays.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemainingDays.Location = New System.Drawing.Point(202, 66)
        Me.lblRemainingDays.Name = "lblRemainingDays"
        Me.lblRemainingDays.Size = New System.Drawing.Size(98, 14)
        Me.lblRemainingDays.TabIndex = 21
        Me.lblRemainingDays.Text = "Remaining Day(s): "
        Me.lblRemainingDays.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSerialKey
        '
        Me.lblSerialKey.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialKey.Location = New System.Drawing.Point(202, 39)
        Me.lblSerialKey.Name = "lblSerialKey"
        Me.lblSerialKey.Size = New System.Drawing.Size(92, 19)
        Me.lblSerialKey.TabIndex = 17
        Me.lblSerialKey.Text = "Serial Key   :"
        Me.lblSerialKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUpdatedVersion
        '
        Me.lblUpdatedVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdatedVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdatedVersion.ForeColor = System.Drawing.Color.Black
        Me.lblUpdatedVersion.Location = New System.Drawing.Point(203, 69)
        Me.lblUpdatedVersion.Name = "lblUpdatedVersion"
        Me.lblUpdatedVersion.Size = New System.Drawing.Size(309, 16)
        Me.lblUpdatedVersion.TabIndex = 11
        Me.lblUpdatedVersion.Text = "Update Versions:"
        Me.lblUpdatedVersion.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Black
        Me.lblVersion.Location = New System.Drawing.Point(202, 12)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(83, 14)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Version       :"
        '
        'pnlWarning
        '
        Me.pnlWarning.Controls.Add(Me.Label1)
        Me.pnlWarning.Controls.Add(Me.pic_Warning)
        Me.pnlWarning.Controls.Add(Me.TextBox1)
        Me.pnlWarning.Location = New System.Drawing.Point(11, 134)
        Me.pnlWarning.Name = "pnlWarning"
        Me.pnlWarning.Size = New System.Drawing.Size(545, 77)
        Me.pnlWarning.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(70, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Warning:"
        '
        'pic_Warning
        '
        Me.pic_Warning.Image = My.Resources.Resources.warring_icon
        Me.pic_Warning.Location = New System.Drawing.Point(9, 11)
        Me.pic_Warning.Name = "pic_Warning"
        Me.pic_Warning.Size = New System.Drawing.Size(52, 48)
        Me.pic_Warning.TabIndex = 8
        Me.pic_Warning.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(70, 8)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(472, 59)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'lblWriteus
        '
        Me.lblWriteus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWriteus.Location = New System.Drawing.Point(9, 108)
        Me.lblWriteus.Name = "lblWriteus"
        Me.lblWriteus.Size = New System.Drawing.Size(153, 14)
        Me.lblWriteus.TabIndex = 18
        Me.lblWriteus.Text = "For technical queries, contact: "
        '
        'lblDot1
        '
        Me.lblDot1.Location = New System.Drawing.Point(317, 368)
        Me.lblDot1.Name = "lblDot1"
        Me.lblDot1.Size = New System.Drawing.Size(16, 18)
        Me.lblDot1.TabIndex = 16
        Me.lblDot1.Text = "."
        '
        'lblDot
        '
        Me.lblDot.BackColor = System.Drawing.Color.Transparent
        Me.lblDot.Location = New System.Drawing.Point(397, 298)
        Me.lblDot.Name = "lblDot"
        Me.lblDot.Size = New System.Drawing.Size(16, 23)
        Me.lblDot.TabIndex = 13
        Me.lblDot.Text = "."
        '
        'lnkMailRaptivity
        '
        Me.lnkMailRaptivity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMailRaptivity.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lnkMailRaptivity.Location = New System.Drawing.Point(160, 107)
        Me.lnkMailRaptivity.Name = "lnkMailRaptivity"
        Me.lnkMailRaptivity.Size = New System.Drawing.Size(137, 16)
        Me.lnkMailRaptivity.TabIndex = 10
        Me.lnkMailRaptivity.TabStop = True
        Me.lnkMailRaptivity.Text = "support@vendor.example"
        '
        'lblBottomText
        '
        Me.lblBottomText.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBottomText.Location = New System.Drawing.Point(8, 218)
        Me.lblBottomText.Name = "lblBottomText"
        Me.lblBottomText.Size = New System.Drawing.Size(459, 28)
        Me.lblBottomText.TabIndex = 1
        Me.lblBottomText.Text = "COPYRIGHT DALDANIA"
        '
        'pnlTitlebg
        '
        Me.pnlTitlebg.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitlebg.Controls.Add(Me.lblTitle)
        Me.pnlTitlebg.Controls.Add(Me.pic_close)
        Me.pnlTitlebg.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitlebg.Name = "pnlTitlebg"
        Me.pnlTitlebg.Size = New System.Drawing.Size(580, 30)
        Me.pnlTitlebg.TabIndex = 57
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(4, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(0, 16)
        Me.lblTitle.TabIndex = 21
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(561, 9)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 20
        Me.pic_close.TabStop = False
        '
        'AboutBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(580, 300)
        Me.Controls.Add(Me.pnlTitlebg)
        Me.Controls.Add(Me.pnlInst1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlInst1.ResumeLayout(False)
        Me.pnllogo.ResumeLayout(False)
        Me.pnllogo.PerformLayout()
        CType(Me.pic_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWarning.ResumeLayout(False)
        Me.pnlWarning.PerformLayout()
        CType(Me.pic_Warning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitlebg.ResumeLayout(False)
        Me.pnlTitlebg.PerformLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
