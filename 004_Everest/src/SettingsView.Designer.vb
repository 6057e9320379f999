<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsView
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
        Me.lblIntSettings = New System.Windows.Forms.Label
        Me.chkAlignment = New System.Windows.Forms.CheckBox
        Me.picSeperator = New System.Windows.Forms.PictureBox
        Me.lblGlobalSetting = New System.Windows.Forms.Label
        Me.chkGlobalSettings = New System.Windows.Forms.CheckBox
        Me.btnChangeSetting = New System.Windows.Forms.Button
        Me.picSettingsClose = New System.Windows.Forms.PictureBox
        CType(Me.picSeperator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSettingsClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblIntSettings
        '
        Me.lblIntSettings.AutoSize = True
        Me.lblIntSettings.BackColor = System.Drawing.Color.Transparent
        Me.lblIntSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntSettings.Location = New System.Drawing.Point(9, 13)
        Me.lblIntSettings.Margin = New System.Windows.Forms.Padding(0)
        Me.lblIntSettings.Name = "lblIntSettings"
        Me.lblIntSettings.Size = New System.Drawing.Size(155, 15)
        Me.lblIntSettings.TabIndex = 0
        Me.lblIntSettings.Text = "Interaction Text Alignment"
        '
        'chkAlignment
        '
        Me.chkAlignment.AutoSize = True
        Me.chkAlignment.BackColor = System.Drawing.Color.Transparent
        Me.chkAlignment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlignment.Location = New System.Drawing.Point(11, 36)
        Me.chkAlignment.Name = "chkAlignment"
        Me.chkAlignment.Size = New System.Drawing.Size(91, 19)
        Me.chkAlignment.TabIndex = 1
        Me.chkAlignment.Text = "Right to Left"
        Me.chkAlignment.UseVisualStyleBackColor = False
        '
        'picSeperator
        '
        Me.picSeperator.BackColor = System.Drawing.Color.Transparent
        Me.picSeperator.Image = My.Resources.Resources.divider_menu
        Me.picSeperator.Location = New System.Drawing.Point(172, 6)
        Me.picSeperator.Name = "picSeperator"
        Me.picSeperator.Size = New System.Drawing.Size(4, 75)
        Me.picSeperator.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSeperator.TabIndex = 38
        Me.picSeperator.TabStop = False
        '
        'lblGlobalSetting
        '
        Me.lblGlobalSetting.AutoSize = True
        Me.lblGlobalSetting.BackColor = System.Drawing.Color.Transparent
        Me.lblGlobalSetting.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGlobalSetting.Location = New System.Drawing.Point(186, 13)
        Me.lblGlobalSetting.Name = "lblGlobalSetting"
        Me.lblGlobalSetting.Size = New System.Drawing.Size(92, 15)
        Me.lblGlobalSetting.TabIndex = 39
        Me.lblGlobalSetting.Text = "Global Settings"
        '
        'chkGlobalSettings
        '
        Me.chkGlobalSettings.AutoSize = True
        Me.chkGlobalSettings.BackColor = System.Drawing.Color.Transparent
        Me.chkGlobalSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGlobalSettings.Location = New System.Drawing.Point(188, 36)
        Me.chkGlobalSettings.Name = "chkGlobalSettings"
        Me.chkGlobalSettings.Size = New System.Drawing.Size(142, 19)
        Me.chkGlobalSettings.TabIndex = 40
        Me.chkGlobalSettings.Text = "Apply Global Settings"
        Me.chkGlobalSettings.UseVisualStyleBackColor = False
        '
        'btnChangeSetting
        '
        Me.btnChangeSetting.BackColor = System.Drawing.Color.Transparent
        Me.btnChangeSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChangeSetting.FlatAppearance.BorderSize = 0
        Me.btnChangeSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeSetting.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeSetting.ForeColor = System.Drawing.Color.White
        Me.btnChangeSetting.Location = New System.Drawing.Point(188, 58)
        Me.btnChangeSetting.Name = "btnChangeSetting"
        Me.btnChangeSetting.Size = New System.Drawing.Size(159, 25)
        Me.btnChangeSetting.TabIndex = 41
        Me.btnChangeSetting.Text = "Change Global Settings"
        Me.btnChangeSetting.UseVisualStyleBackColor = False
        '
        'picSettingsClose
        '
        Me.picSettingsClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSettingsClose.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.picSettingsClose.Location = New System.Drawing.Point(351, 6)
        Me.picSettingsClose.Name = "picSettingsClose"
        Me.picSettingsClose.Size = New System.Drawing.Size(12, 12)
        Me.picSettingsClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSettingsClose.TabIndex = 42
        Me.picSettingsClose.TabStop = False
        '
        'SettingsView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.bg_secondlevel_tooltip
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(369, 90)
        Me.ControlBox = False
        Me.Controls.Add(Me.picSettingsClose)
        Me.Controls.Add(Me.btnChangeSetting)
        Me.Controls.Add(Me.chkGlobalSettings)
        Me.Controls.Add(Me.lblGlobalSetting)
        Me.Controls.Add(Me.picSeperator)
        Me.Controls.Add(Me.chkAlignment)
        Me.Controls.Add(Me.lblIntSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(15, 104)
        Me.Name = "SettingsView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.picSeperator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSettingsClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblIntSettings As System.Windows.Forms.Label
    Friend WithEvents chkAlignment As System.Windows.Forms.CheckBox
    Friend WithEvents picSeperator As System.Windows.Forms.PictureBox
    Friend WithEvents lblGlobalSetting As System.Windows.Forms.Label
    Friend WithEvents chkGlobalSettings As System.Windows.Forms.CheckBox
    Friend WithEvents btnChangeSetting As System.Windows.Forms.Button
    Friend WithEvents picSettingsClose As System.Windows.Forms.PictureBox

End Class
