<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExpiryNotification
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.picClose = New System.Windows.Forms.PictureBox
        Me.lblNotifyText = New System.Windows.Forms.Label
        Me.lblContactSupport = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblcontactSupport1 = New System.Windows.Forms.Label
        Me.lnlRapSite = New System.Windows.Forms.LinkLabel
        Me.lbllineSep = New System.Windows.Forms.Label
        Me.picNotifyIcon = New System.Windows.Forms.PictureBox
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNotifyIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picClose
        '
        Me.picClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picClose.Location = New System.Drawing.Point(326, 7)
        Me.picClose.Margin = New System.Windows.Forms.Padding(0)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(19, 19)
        Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picClose.TabIndex = 0
        Me.picClose.TabStop = False
        '
        'lblNotifyText
        '
        Me.lblNotifyText.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotifyText.Location = New System.Drawing.Point(57, 28)
        Me.lblNotifyText.Name = "lblNotifyText"
        Me.lblNotifyText.Size = New System.Drawing.Size(263, 40)
        Me.lblNotifyText.TabIndex = 1
        '
        'lblContactSupport
        '
        Me.lblContactSupport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(56, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.lblContactSupport.Location = New System.Drawing.Point(16, 82)
        Me.lblContactSupport.Name = "lblContactSupport"
        Me.lblContactSupport.Size = New System.Drawing.Size(330, 40)
        Me.lblContactSupport.TabIndex = 2
        Me.lblContactSupport.Text = "fghfgdfgdfg"
        '
        'lblcontactSupport1
        '
        Me.lblcontactSupport1.AutoSize = True
        Me.lblcontactSupport1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(56, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.lblcontactSupport1.Location = New System.Drawing.Point(143, 98)
        Me.lblcontactSupport1.Name = "lblcontactSupport1"
        Me.lblcontactSupport1.Size = New System.Drawing.Size(76, 13)
        Me.lblcontactSupport1.TabIndex = 3
        Me.lblcontactSupport1.Text = "fgdfgdfgdfgfdg"
        '
        'lnlRapSite
        '
        Me.lnlRapSite.AutoSize = True
        Me.lnlRapSite.Location = New System.Drawing.Point(77, 98)
        Me.lnlRapSite.Name = "lnlRapSite"
        Me.lnlRapSite.Size = New System.Drawing.Size(54, 13)
        Me.lnlRapSite.TabIndex = 4
        Me.lnlRapSite.TabStop = True
        Me.lnlRapSite.Text = "Click here"
        '
        'lbllineSep
        '
        Me.lbllineSep.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.lbllineSep.ForeColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.lbllineSep.Location = New System.Drawing.Point(8, 72)
        Me.lbllineSep.Name = "lbllineSep"
        Me.lbllineSep.Size = New System.Drawing.Size(332, 1)
        Me.lbllineSep.TabIndex = 5
        '
        'picNotifyIcon
        '
        Me.picNotifyIcon.Location = New System.Drawing.Point(16, 28)
        Me.picNotifyIcon.Name = "picNotifyIcon"
        Me.picNotifyIcon.Size = New System.Drawing.Size(40, 40)
        Me.picNotifyIcon.TabIndex = 6
        Me.picNotifyIcon.TabStop = False
        '
        'ExpiryNotification
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.Controls.Add(Me.picNotifyIcon)
        Me.Controls.Add(Me.lbllineSep)
        Me.Controls.Add(Me.lnlRapSite)
        Me.Controls.Add(Me.lblcontactSupport1)
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.lblContactSupport)
        Me.Controls.Add(Me.lblNotifyText)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ExpiryNotification"
        Me.Size = New System.Drawing.Size(353, 126)
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNotifyIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNotifyText As System.Windows.Forms.Label
    Friend WithEvents lblContactSupport As System.Windows.Forms.Label
    Public WithEvents picClose As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblcontactSupport1 As System.Windows.Forms.Label
    Friend WithEvents lnlRapSite As System.Windows.Forms.LinkLabel
    Friend WithEvents lbllineSep As System.Windows.Forms.Label
    Friend WithEvents picNotifyIcon As System.Windows.Forms.PictureBox

End Class
