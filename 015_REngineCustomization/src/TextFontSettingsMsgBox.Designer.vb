<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextFontSettingsMsgBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextFontSettingsMsgBox))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.picInformation = New System.Windows.Forms.PictureBox()
        Me.lblMessage1 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.picSettingsClose = New System.Windows.Forms.PictureBox()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.pnlTextContainer = New System.Windows.Forms.Panel()
        CType(Me.picInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSettingsClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.Transparent
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatAppearance.BorderSize = 0
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(263, 82)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'picInformation
        '
        Me.picInformation.BackColor = System.Drawing.Color.White
        Me.picInformation.Image = CType(resources.GetObject("picInformation.Image"), System.Drawing.Image)
        Me.picInformation.Location = New System.Drawing.Point(9, 33)
        Me.picInformation.Name = "picInformation"
        Me.picInformation.Size = New System.Drawing.Size(31, 31)
        Me.picInformation.TabIndex = 1
        Me.picInformation.TabStop = False
        '
        'lblMessage1
        '
        Me.lblMessage1.BackColor = System.Drawing.Color.White
        Me.lblMessage1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage1.ForeColor = System.Drawing.Color.Black
        Me.lblMessage1.Location = New System.Drawing.Point(51, 39)
        Me.lblMessage1.Name = "lblMessage1"
        Me.lblMessage1.Size = New System.Drawing.Size(531, 35)
        Me.lblMessage1.TabIndex = 2
        Me.lblMessage1.Text = "Global settings saved successfully.To apply these settings, please select ‘Apply " & _
            "global settings’ option from the Settings icon on the toolbar." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(12, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(45, 15)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Label1"
        '
        'picSettingsClose
        '
        Me.picSettingsClose.BackColor = System.Drawing.Color.Transparent
        Me.picSettingsClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSettingsClose.Image = Global.REngineCustomization.My.Resources.Resource.closebtn_2ndlevel
        Me.picSettingsClose.Location = New System.Drawing.Point(606, 6)
        Me.picSettingsClose.Name = "picSettingsClose"
        Me.picSettingsClose.Size = New System.Drawing.Size(11, 12)
        Me.picSettingsClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSettingsClose.TabIndex = 43
        Me.picSettingsClose.TabStop = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.White
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Controls.Add(Me.picSettingsClose)
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(624, 23)
        Me.pnlTitle.TabIndex = 44
        '
        'pnlTextContainer
        '
        Me.pnlTextContainer.BackColor = System.Drawing.Color.White
        Me.pnlTextContainer.Location = New System.Drawing.Point(5, 29)
        Me.pnlTextContainer.Name = "pnlTextContainer"
        Me.pnlTextContainer.Size = New System.Drawing.Size(610, 80)
        Me.pnlTextContainer.TabIndex = 45
        '
        'TextFontSettingsMsgBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(622, 116)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.lblMessage1)
        Me.Controls.Add(Me.picInformation)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.pnlTextContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextFontSettingsMsgBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSettingsClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents picInformation As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessage1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picSettingsClose As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnlTextContainer As System.Windows.Forms.Panel
End Class
