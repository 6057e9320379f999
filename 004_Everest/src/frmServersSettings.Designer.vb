<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServersSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents hlpInteractivitySetting As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdRestoreDefault As System.Windows.Forms.Button
    Friend WithEvents btnFocus As System.Windows.Forms.Button
    Friend WithEvents txtServerIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblServerIPAddress As System.Windows.Forms.Label
    Friend WithEvents chkBoxOffDomain As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picClose As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServersSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.hlpInteractivitySetting = New System.Windows.Forms.HelpProvider()
        Me.cmdRestoreDefault = New System.Windows.Forms.Button()
        Me.btnFocus = New System.Windows.Forms.Button()
        Me.txtServerIPAddress = New System.Windows.Forms.TextBox()
        Me.lblServerIPAddress = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkBoxOffDomain = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.picClose = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(273, 117)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(65, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'CmdOk
        '
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdOk.FlatAppearance.BorderSize = 0
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.Color.White
        Me.CmdOk.Location = New System.Drawing.Point(193, 117)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(65, 25)
        Me.CmdOk.TabIndex = 2
        Me.CmdOk.Text = "O&K"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'cmdRestoreDefault
        '
        Me.cmdRestoreDefault.Location = New System.Drawing.Point(80, 200)
        Me.cmdRestoreDefault.Name = "cmdRestoreDefault"
        Me.cmdRestoreDefault.Size = New System.Drawing.Size(8, 8)
        Me.cmdRestoreDefault.TabIndex = 4
        Me.cmdRestoreDefault.Text = "cmdRestoreDefault"
        Me.cmdRestoreDefault.Visible = False
        '
        'btnFocus
        '
        Me.btnFocus.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnFocus.Location = New System.Drawing.Point(328, 161)
        Me.btnFocus.Name = "btnFocus"
        Me.btnFocus.Size = New System.Drawing.Size(8, 8)
        Me.btnFocus.TabIndex = 99
        Me.btnFocus.Text = "Button1"
        Me.btnFocus.Visible = False
        '
        'txtServerIPAddress
        '
        Me.txtServerIPAddress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerIPAddress.Location = New System.Drawing.Point(155, 60)
        Me.txtServerIPAddress.MaxLength = 500
        Me.txtServerIPAddress.Name = "txtServerIPAddress"
        Me.txtServerIPAddress.Size = New System.Drawing.Size(145, 22)
        Me.txtServerIPAddress.TabIndex = 100
        '
        'lblServerIPAddress
        '
        Me.lblServerIPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblServerIPAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerIPAddress.Location = New System.Drawing.Point(13, 58)
        Me.lblServerIPAddress.Name = "lblServerIPAddress"
        Me.lblServerIPAddress.Size = New System.Drawing.Size(126, 22)
        Me.lblServerIPAddress.TabIndex = 101
        Me.lblServerIPAddress.Text = "Server IP Address/"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(324, 50)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "Enter the IP address/machine name of the Raptivity Network Server to which you wi" & _
            "sh to connect for activating your copy and start using Raptivity."
        '
        'chkBoxOffDomain
        '
        Me.chkBoxOffDomain.AutoSize = True
        Me.chkBoxOffDomain.BackColor = System.Drawing.Color.Transparent
        Me.chkBoxOffDomain.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoxOffDomain.Location = New System.Drawing.Point(17, 94)
        Me.chkBoxOffDomain.Name = "chkBoxOffDomain"
        Me.chkBoxOffDomain.Size = New System.Drawing.Size(249, 19)
        Me.chkBoxOffDomain.TabIndex = 104
        Me.chkBoxOffDomain.Text = "The server is outside Local Area Network"
        Me.chkBoxOffDomain.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 16)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "Machine Name"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Controls.Add(Me.chkBoxOffDomain)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.txtServerIPAddress)
        Me.pnlMain.Controls.Add(Me.lblServerIPAddress)
        Me.pnlMain.Controls.Add(Me.btnFocus)
        Me.pnlMain.Controls.Add(Me.CmdOk)
        Me.pnlMain.Controls.Add(Me.cmdCancel)
        Me.pnlMain.Controls.Add(Me.cmdRestoreDefault)
        Me.pnlMain.Location = New System.Drawing.Point(5, 30)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(347, 144)
        Me.pnlMain.TabIndex = 106
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.picClose)
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(357, 25)
        Me.pnlTitle.TabIndex = 107
        '
        'picClose
        '
        Me.picClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picClose.Location = New System.Drawing.Point(338, 6)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(12, 12)
        Me.picClose.TabIndex = 1
        Me.picClose.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(5, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(105, 16)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Server Settings"
        '
        'frmServersSettings
        '
        Me.AcceptButton = Me.CmdOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(357, 178)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpInteractivitySetting.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServersSettings"
        Me.hlpInteractivitySetting.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
