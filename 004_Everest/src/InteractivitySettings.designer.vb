Partial Class InteractivitySettings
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
    Friend WithEvents txtInteractivitytop As System.Windows.Forms.TextBox
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtInteractivityLeft As System.Windows.Forms.TextBox
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents txtInteractivityWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblLayout As System.Windows.Forms.Label
    Friend WithEvents txtInteractivityHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtInteractivitytop = New System.Windows.Forms.TextBox
        Me.lblTop = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.txtInteractivityLeft = New System.Windows.Forms.TextBox
        Me.lblLeft = New System.Windows.Forms.Label
        Me.txtInteractivityWidth = New System.Windows.Forms.TextBox
        Me.lblWidth = New System.Windows.Forms.Label
        Me.lblLayout = New System.Windows.Forms.Label
        Me.txtInteractivityHeight = New System.Windows.Forms.TextBox
        Me.lblHeight = New System.Windows.Forms.Label
        Me.panHeading = New System.Windows.Forms.Panel
        Me.lblSettingHeading = New System.Windows.Forms.Label
        Me.btnRestoreDefaultSize = New RaptivityButton.VistaButton
        Me.panHeading.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtInteractivitytop
        '
        Me.txtInteractivitytop.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtInteractivitytop.Location = New System.Drawing.Point(168, 112)
        Me.txtInteractivitytop.Name = "txtInteractivitytop"
        Me.txtInteractivitytop.Size = New System.Drawing.Size(48, 21)
        Me.txtInteractivitytop.TabIndex = 4
        Me.txtInteractivitytop.Visible = False
        '
        'lblTop
        '
        Me.lblTop.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTop.Location = New System.Drawing.Point(168, 112)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(40, 24)
        Me.lblTop.TabIndex = 39
        Me.lblTop.Text = "Top"
        Me.lblTop.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(160, 112)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(64, 32)
        Me.lblLocation.TabIndex = 38
        Me.lblLocation.Text = "Location"
        Me.lblLocation.Visible = False
        '
        'txtInteractivityLeft
        '
        Me.txtInteractivityLeft.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtInteractivityLeft.Location = New System.Drawing.Point(168, 112)
        Me.txtInteractivityLeft.Name = "txtInteractivityLeft"
        Me.txtInteractivityLeft.Size = New System.Drawing.Size(48, 21)
        Me.txtInteractivityLeft.TabIndex = 3
        Me.txtInteractivityLeft.Visible = False
        '
        'lblLeft
        '
        Me.lblLeft.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLeft.ForeColor = System.Drawing.Color.White
        Me.lblLeft.Location = New System.Drawing.Point(8, 144)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(40, 24)
        Me.lblLeft.TabIndex = 36
        Me.lblLeft.Text = "Left"
        Me.lblLeft.Visible = False
        '
        'txtInteractivityWidth
        '
        Me.txtInteractivityWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtInteractivityWidth.Location = New System.Drawing.Point(128, 42)
        Me.txtInteractivityWidth.MaxLength = 4
        Me.txtInteractivityWidth.Name = "txtInteractivityWidth"
        Me.txtInteractivityWidth.Size = New System.Drawing.Size(64, 21)
        Me.txtInteractivityWidth.TabIndex = 1
        '
        'lblWidth
        '
        Me.lblWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWidth.ForeColor = System.Drawing.Color.White
        Me.lblWidth.Location = New System.Drawing.Point(9, 42)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(111, 24)
        Me.lblWidth.TabIndex = 34
        Me.lblWidth.Text = "Target View Width"
        '
        'lblLayout
        '
        Me.lblLayout.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayout.Location = New System.Drawing.Point(208, 32)
        Me.lblLayout.Name = "lblLayout"
        Me.lblLayout.Size = New System.Drawing.Size(10, 32)
        Me.lblLayout.TabIndex = 33
        Me.lblLayout.Text = "View Size"
        Me.lblLayout.Visible = False
        '
        'txtInteractivityHeight
        '
        Me.txtInteractivityHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtInteractivityHeight.Location = New System.Drawing.Point(128, 73)
        Me.txtInteractivityHeight.MaxLength = 4
        Me.txtInteractivityHeight.Name = "txtInteractivityHeight"
        Me.txtInteractivityHeight.Size = New System.Drawing.Size(64, 21)
        Me.txtInteractivityHeight.TabIndex = 2
        '
        'lblHeight
        '
        Me.lblHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeight.ForeColor = System.Drawing.Color.White
        Me.lblHeight.Location = New System.Drawing.Point(9, 73)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(111, 16)
        Me.lblHeight.TabIndex = 31
        Me.lblHeight.Text = "Target View Height"
        '
        'panHeading
        '
        Me.panHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHeading.BackColor = System.Drawing.Color.Transparent
        Me.panHeading.BackgroundImage = My.Resources.Resources.tabHeader
        Me.panHeading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panHeading.Controls.Add(Me.lblSettingHeading)
        Me.panHeading.Location = New System.Drawing.Point(0, 0)
        Me.panHeading.Name = "panHeading"
        Me.panHeading.Size = New System.Drawing.Size(232, 29)
        Me.panHeading.TabIndex = 46
        '
        'lblSettingHeading
        '
        Me.lblSettingHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSettingHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblSettingHeading.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettingHeading.ForeColor = System.Drawing.Color.White
        Me.lblSettingHeading.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblSettingHeading.Location = New System.Drawing.Point(0, 0)
        Me.lblSettingHeading.Name = "lblSettingHeading"
        Me.lblSettingHeading.Size = New System.Drawing.Size(230, 27)
        Me.lblSettingHeading.TabIndex = 32
        Me.lblSettingHeading.Text = "Target View Size"
        Me.lblSettingHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRestoreDefaultSize
        '
        Me.btnRestoreDefaultSize.AlternativeFocusBorderColor = System.Drawing.Color.Transparent
        Me.btnRestoreDefaultSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(17, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.btnRestoreDefaultSize.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRestoreDefaultSize.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.btnRestoreDefaultSize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRestoreDefaultSize.Location = New System.Drawing.Point(9, 105)
        Me.btnRestoreDefaultSize.Name = "btnRestoreDefaultSize"
        Me.btnRestoreDefaultSize.OuterBorderColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnRestoreDefaultSize.Size = New System.Drawing.Size(191, 31)
        Me.btnRestoreDefaultSize.TabIndex = 47
        Me.btnRestoreDefaultSize.Text = " &Restore Default Size"
        Me.btnRestoreDefaultSize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRestoreDefaultSize.UseVisualStyleBackColor = False
        '
        'InteractivitySettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(232, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnRestoreDefaultSize)
        Me.Controls.Add(Me.panHeading)
        Me.Controls.Add(Me.txtInteractivitytop)
        Me.Controls.Add(Me.txtInteractivityLeft)
        Me.Controls.Add(Me.txtInteractivityWidth)
        Me.Controls.Add(Me.txtInteractivityHeight)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.lblLayout)
        Me.Controls.Add(Me.lblHeight)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = CLASSNAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.panHeading.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panHeading As System.Windows.Forms.Panel
    Friend WithEvents lblSettingHeading As System.Windows.Forms.Label
    Friend WithEvents btnRestoreDefaultSize As RaptivityButton.VistaButton
End Class
