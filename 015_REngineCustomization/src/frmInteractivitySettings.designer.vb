Partial Class frmInteractivitySettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnRestoreDefault As RaptivityButton.VistaButton
    Friend WithEvents btnOkNew As RaptivityButton.VistaButton
    Friend WithEvents btnCancelNew As RaptivityButton.VistaButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblViewWidth As System.Windows.Forms.Label
    Friend WithEvents lblViewHeight As System.Windows.Forms.Label
    Friend WithEvents txtViewHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtViewWidth As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnFocus As System.Windows.Forms.Button
    Public WithEvents hlpInteractivitySetting As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInteractivitySettings))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtViewWidth = New System.Windows.Forms.TextBox
        Me.txtViewHeight = New System.Windows.Forms.TextBox
        Me.lblViewHeight = New System.Windows.Forms.Label
        Me.lblViewWidth = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancelNew = New RaptivityButton.VistaButton
        Me.btnOkNew = New RaptivityButton.VistaButton
        Me.btnRestoreDefault = New RaptivityButton.VistaButton
        Me.btnFocus = New System.Windows.Forms.Button
        Me.hlpInteractivitySetting = New System.Windows.Forms.HelpProvider
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtViewWidth)
        Me.GroupBox2.Controls.Add(Me.txtViewHeight)
        Me.GroupBox2.Controls.Add(Me.lblViewHeight)
        Me.GroupBox2.Controls.Add(Me.lblViewWidth)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(13, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(310, 96)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'txtViewWidth
        '
        Me.txtViewWidth.Location = New System.Drawing.Point(159, 26)
        Me.txtViewWidth.MaxLength = 4
        Me.txtViewWidth.Name = "txtViewWidth"
        Me.txtViewWidth.Size = New System.Drawing.Size(100, 22)
        Me.txtViewWidth.TabIndex = 0
        '
        'txtViewHeight
        '
        Me.txtViewHeight.Location = New System.Drawing.Point(159, 58)
        Me.txtViewHeight.MaxLength = 4
        Me.txtViewHeight.Name = "txtViewHeight"
        Me.txtViewHeight.Size = New System.Drawing.Size(100, 22)
        Me.txtViewHeight.TabIndex = 1
        '
        'lblViewHeight
        '
        Me.lblViewHeight.Location = New System.Drawing.Point(17, 58)
        Me.lblViewHeight.Name = "lblViewHeight"
        Me.lblViewHeight.Size = New System.Drawing.Size(126, 23)
        Me.lblViewHeight.TabIndex = 55
        Me.lblViewHeight.Text = "Target View Height"
        '
        'lblViewWidth
        '
        Me.lblViewWidth.Location = New System.Drawing.Point(17, 26)
        Me.lblViewWidth.Name = "lblViewWidth"
        Me.lblViewWidth.Size = New System.Drawing.Size(126, 23)
        Me.lblViewWidth.TabIndex = 66
        Me.lblViewWidth.Text = "Target View Width"
        '
        'btnCancelNew
        '
        Me.btnCancelNew.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelNew.GlowColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnCancelNew.Location = New System.Drawing.Point(247, 117)
        Me.btnCancelNew.Name = "btnCancelNew"
        Me.btnCancelNew.Size = New System.Drawing.Size(65, 24)
        Me.btnCancelNew.TabIndex = 102
        Me.btnCancelNew.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancelNew, "Cancel")
        Me.btnCancelNew.UseVisualStyleBackColor = True
        '
        'btnOkNew
        '
        Me.btnOkNew.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkNew.GlowColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnOkNew.Location = New System.Drawing.Point(174, 116)
        Me.btnOkNew.Name = "btnOkNew"
        Me.btnOkNew.Size = New System.Drawing.Size(65, 24)
        Me.btnOkNew.TabIndex = 101
        Me.btnOkNew.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.btnOkNew, "OK")
        Me.btnOkNew.UseVisualStyleBackColor = True
        '
        'btnRestoreDefault
        '
        Me.btnRestoreDefault.Enabled = False
        Me.btnRestoreDefault.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRestoreDefault.GlowColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnRestoreDefault.Location = New System.Drawing.Point(20, 116)
        Me.btnRestoreDefault.Name = "btnRestoreDefault"
        Me.btnRestoreDefault.Size = New System.Drawing.Size(144, 24)
        Me.btnRestoreDefault.TabIndex = 100
        Me.btnRestoreDefault.Text = "&Restore Default Size"
        Me.ToolTip1.SetToolTip(Me.btnRestoreDefault, "Restore Default Size")
        Me.btnRestoreDefault.UseVisualStyleBackColor = True
        '
        'btnFocus
        '
        Me.btnFocus.Location = New System.Drawing.Point(328, 161)
        Me.btnFocus.Name = "btnFocus"
        Me.btnFocus.Size = New System.Drawing.Size(8, 8)
        Me.btnFocus.TabIndex = 99
        Me.btnFocus.Text = "Button1"
        Me.btnFocus.Visible = False
        '
        'frmInteractivitySettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(338, 151)
        Me.Controls.Add(Me.btnCancelNew)
        Me.Controls.Add(Me.btnOkNew)
        Me.Controls.Add(Me.btnRestoreDefault)
        Me.Controls.Add(Me.btnFocus)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpInteractivitySetting.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInteractivitySettings"
        Me.hlpInteractivitySetting.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Target View Size"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
