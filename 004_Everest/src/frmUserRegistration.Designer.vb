<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserRegistration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbCountry = New System.Windows.Forms.ComboBox
        Me.txtOrganization = New System.Windows.Forms.TextBox
        Me.txtUserEmail = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblOrganization = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.ErrorProviderForName = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrorProviderForEmail = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrorProviderForCountry = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnlmain = New System.Windows.Forms.Panel
        Me.pic_Logo = New System.Windows.Forms.PictureBox
        Me.pnlIcon = New System.Windows.Forms.Panel
        Me.lblReg = New System.Windows.Forms.Label
        Me.lblRegistrationFailed = New System.Windows.Forms.Label
        Me.btnRegisterNow = New System.Windows.Forms.Button
        Me.btnRegisterLater = New System.Windows.Forms.Button
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.pnlTitlebg = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pic_close = New System.Windows.Forms.PictureBox
        CType(Me.ErrorProviderForName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProviderForEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProviderForCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlmain.SuspendLayout()
        CType(Me.pic_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        Me.pnlTitlebg.SuspendLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(17, 93)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(211, 15)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Field(s) marked with * are mandatory."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(15, 219)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 15)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(15, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 15)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "*"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(15, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 15)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "*"
        '
        'cmbCountry
        '
        Me.cmbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCountry.FormattingEnabled = True
        Me.cmbCountry.Location = New System.Drawing.Point(118, 215)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Size = New System.Drawing.Size(321, 23)
        Me.cmbCountry.Sorted = True
        Me.cmbCountry.TabIndex = 4
        '
        'txtOrganization
        '
        Me.txtOrganization.Location = New System.Drawing.Point(118, 184)
        Me.txtOrganization.MaxLength = 100
        Me.txtOrganization.Name = "txtOrganization"
        Me.txtOrganization.Size = New System.Drawing.Size(321, 21)
        Me.txtOrganization.TabIndex = 3
        '
        'txtUserEmail
        '
        Me.txtUserEmail.Location = New System.Drawing.Point(118, 151)
        Me.txtUserEmail.MaxLength = 100
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.Size = New System.Drawing.Size(321, 21)
        Me.txtUserEmail.TabIndex = 2
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblCountry.Location = New System.Drawing.Point(23, 218)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(52, 15)
        Me.lblCountry.TabIndex = 19
        Me.lblCountry.Text = "Country:"
        '
        'lblOrganization
        '
        Me.lblOrganization.AutoSize = True
        Me.lblOrganization.BackColor = System.Drawing.Color.Transparent
        Me.lblOrganization.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOrganization.Location = New System.Drawing.Point(22, 186)
        Me.lblOrganization.Name = "lblOrganization"
        Me.lblOrganization.Size = New System.Drawing.Size(79, 15)
        Me.lblOrganization.TabIndex = 18
        Me.lblOrganization.Text = "Organization:"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblEmail.Location = New System.Drawing.Point(23, 154)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(90, 15)
        Me.lblEmail.TabIndex = 17
        Me.lblEmail.Text = "Email Address:"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblName.Location = New System.Drawing.Point(23, 120)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(44, 15)
        Me.lblName.TabIndex = 16
        Me.lblName.Text = "Name:"
        '
        'ErrorProviderForName
        '
        Me.ErrorProviderForName.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProviderForName.ContainerControl = Me
        '
        'ErrorProviderForEmail
        '
        Me.ErrorProviderForEmail.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProviderForEmail.ContainerControl = Me
        '
        'ErrorProviderForCountry
        '
        Me.ErrorProviderForCountry.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProviderForCountry.ContainerControl = Me
        '
        'pnlmain
        '
        Me.pnlmain.BackColor = System.Drawing.Color.White
        Me.pnlmain.Controls.Add(Me.pic_Logo)
        Me.pnlmain.Controls.Add(Me.pnlIcon)
        Me.pnlmain.Controls.Add(Me.lblRegistrationFailed)
        Me.pnlmain.Controls.Add(Me.btnRegisterNow)
        Me.pnlmain.Controls.Add(Me.btnRegisterLater)
        Me.pnlmain.Controls.Add(Me.Label9)
        Me.pnlmain.Controls.Add(Me.Label7)
        Me.pnlmain.Controls.Add(Me.Label6)
        Me.pnlmain.Controls.Add(Me.Label5)
        Me.pnlmain.Controls.Add(Me.cmbCountry)
        Me.pnlmain.Controls.Add(Me.txtOrganization)
        Me.pnlmain.Controls.Add(Me.txtUserEmail)
        Me.pnlmain.Controls.Add(Me.txtUserName)
        Me.pnlmain.Controls.Add(Me.lblCountry)
        Me.pnlmain.Controls.Add(Me.lblOrganization)
        Me.pnlmain.Controls.Add(Me.lblEmail)
        Me.pnlmain.Controls.Add(Me.lblName)
        Me.ErrorProviderForCountry.SetIconAlignment(Me.pnlmain, System.Windows.Forms.ErrorIconAlignment.BottomLeft)
        Me.pnlmain.Location = New System.Drawing.Point(6, 38)
        Me.pnlmain.Name = "pnlmain"
        Me.pnlmain.Size = New System.Drawing.Size(453, 295)
        Me.pnlmain.TabIndex = 59
        '
        'pic_Logo
        '
        Me.pic_Logo.Image = My.Resources.Resources.Logo_raptivity
        Me.pic_Logo.Location = New System.Drawing.Point(9, 10)
        Me.pic_Logo.Name = "pic_Logo"
        Me.pic_Logo.Size = New System.Drawing.Size(152, 63)
        Me.pic_Logo.TabIndex = 33
        Me.pic_Logo.TabStop = False
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.lblReg)
        Me.pnlIcon.Location = New System.Drawing.Point(7, 8)
        Me.pnlIcon.Name = "pnlIcon"
        Me.pnlIcon.Size = New System.Drawing.Size(440, 69)
        Me.pnlIcon.TabIndex = 32
        '
        'lblReg
        '
        Me.lblReg.AutoSize = True
        Me.lblReg.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblReg.Location = New System.Drawing.Point(315, 23)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(95, 18)
        Me.lblReg.TabIndex = 0
        Me.lblReg.Text = "Registration"
        Me.lblReg.Visible = False
        '
        'lblRegistrationFailed
        '
        Me.lblRegistrationFailed.AutoSize = True
        Me.lblRegistrationFailed.BackColor = System.Drawing.Color.Transparent
        Me.lblRegistrationFailed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblRegistrationFailed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblRegistrationFailed.Location = New System.Drawing.Point(63, 246)
        Me.lblRegistrationFailed.Name = "lblRegistrationFailed"
        Me.lblRegistrationFailed.Size = New System.Drawing.Size(0, 16)
        Me.lblRegistrationFailed.TabIndex = 31
        '
        'btnRegisterNow
        '
        Me.btnRegisterNow.BackColor = System.Drawing.Color.White
        Me.btnRegisterNow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRegisterNow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRegisterNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegisterNow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegisterNow.ForeColor = System.Drawing.Color.White
        Me.btnRegisterNow.Location = New System.Drawing.Point(232, 255)
        Me.btnRegisterNow.Name = "btnRegisterNow"
        Me.btnRegisterNow.Size = New System.Drawing.Size(92, 30)
        Me.btnRegisterNow.TabIndex = 5
        Me.btnRegisterNow.Text = "Re&gister Now"
        Me.btnRegisterNow.UseVisualStyleBackColor = False
        '
        'btnRegisterLater
        '
        Me.btnRegisterLater.BackColor = System.Drawing.Color.White
        Me.btnRegisterLater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRegisterLater.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRegisterLater.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegisterLater.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegisterLater.ForeColor = System.Drawing.Color.White
        Me.btnRegisterLater.Location = New System.Drawing.Point(339, 255)
        Me.btnRegisterLater.Name = "btnRegisterLater"
        Me.btnRegisterLater.Size = New System.Drawing.Size(96, 30)
        Me.btnRegisterLater.TabIndex = 6
        Me.btnRegisterLater.Text = "Register Later"
        Me.btnRegisterLater.UseVisualStyleBackColor = False
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(118, 117)
        Me.txtUserName.MaxLength = 100
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(321, 21)
        Me.txtUserName.TabIndex = 1
        '
        'pnlTitlebg
        '
        Me.pnlTitlebg.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitlebg.Controls.Add(Me.lblTitle)
        Me.pnlTitlebg.Controls.Add(Me.pic_close)
        Me.pnlTitlebg.Location = New System.Drawing.Point(1, 1)
        Me.pnlTitlebg.Name = "pnlTitlebg"
        Me.pnlTitlebg.Size = New System.Drawing.Size(464, 30)
        Me.pnlTitlebg.TabIndex = 58
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(4, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(127, 15)
        Me.lblTitle.TabIndex = 21
        Me.lblTitle.Text = "Raptivity Registration"
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(446, 9)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 20
        Me.pic_close.TabStop = False
        '
        'frmUserRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(465, 339)
        Me.Controls.Add(Me.pnlmain)
        Me.Controls.Add(Me.pnlTitlebg)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmUserRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.ErrorProviderForName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProviderForEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProviderForCountry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlmain.ResumeLayout(False)
        Me.pnlmain.PerformLayout()
        CType(Me.pic_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        Me.pnlIcon.PerformLayout()
        Me.pnlTitlebg.ResumeLayout(False)
        Me.pnlTitlebg.PerformLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents txtOrganization As System.Windows.Forms.TextBox
    Friend WithEvents txtUserEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblOrganization As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents ErrorProviderForName As System.Windows.Forms.ErrorProvider
    Friend WithEvents ErrorProviderForEmail As System.Windows.Forms.ErrorProvider
    Friend WithEvents ErrorProviderForCountry As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnRegisterLater As System.Windows.Forms.Button
    Friend WithEvents btnRegisterNow As System.Windows.Forms.Button
    Friend WithEvents lblRegistrationFailed As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents pnlTitlebg As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents pnlmain As System.Windows.Forms.Panel
    Friend WithEvents pnlIcon As System.Windows.Forms.Panel
    Friend WithEvents pic_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lblReg As System.Windows.Forms.Label
End Class
