<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInteractionWizard
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents lblHeading As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInteractionWizard))
        Me.lblHeading = New System.Windows.Forms.Label()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdFinish = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSavetoMyExamples = New System.Windows.Forms.Button()
        Me.cmdSettings = New System.Windows.Forms.Button()
        Me.btnSpellChecker = New System.Windows.Forms.Button()
        Me.btnShowFlockPod = New System.Windows.Forms.Button()
        Me.chkRightLeftAlign = New System.Windows.Forms.CheckBox()
        Me.fraWelcome = New System.Windows.Forms.GroupBox()
        Me.lblRtoLDescription = New System.Windows.Forms.Label()
        Me.lblSettings = New System.Windows.Forms.Label()
        Me.lblClickToNext = New System.Windows.Forms.Label()
        Me.lblInteractionHelp = New System.Windows.Forms.Label()
        Me.axWizardPreview = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.hlpWizard = New System.Windows.Forms.HelpProvider()
        Me.fraCompliance = New System.Windows.Forms.GroupBox()
        Me.lblComplianceHelp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkIsCompliantRequired = New System.Windows.Forms.CheckBox()
        Me.lblIsCompliant = New System.Windows.Forms.Label()
        Me.chkApplyGlobalSettings = New System.Windows.Forms.CheckBox()
        Me.fraWelcome.SuspendLayout()
        CType(Me.axWizardPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCompliance.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeading
        '
        Me.lblHeading.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeading.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeading.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeading.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeading.Location = New System.Drawing.Point(280, 14)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeading.Size = New System.Drawing.Size(169, 16)
        Me.lblHeading.TabIndex = 20
        Me.lblHeading.Text = "Welcome"
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.Location = New System.Drawing.Point(286, 288)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(64, 24)
        Me.cmdHelp.TabIndex = 2
        Me.cmdHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help")
        '
        'cmdFinish
        '
        Me.cmdFinish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFinish.Location = New System.Drawing.Point(598, 288)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(64, 24)
        Me.cmdFinish.TabIndex = 6
        Me.cmdFinish.Text = "&Finish"
        Me.cmdFinish.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ToolTip1.SetToolTip(Me.cmdFinish, "Finish")
        '
        'cmdNext
        '
        Me.cmdNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(520, 288)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(64, 24)
        Me.cmdNext.TabIndex = 5
        Me.cmdNext.Text = "&Next"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "Next")
        '
        'cmdBack
        '
        Me.cmdBack.Enabled = False
        Me.cmdBack.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(442, 288)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(64, 24)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "&Back"
        Me.ToolTip1.SetToolTip(Me.cmdBack, "Back")
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(364, 288)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel")
        '
        'cmdPreview
        '
        Me.cmdPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPreview.Location = New System.Drawing.Point(10, 288)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(112, 24)
        Me.cmdPreview.TabIndex = 0
        Me.cmdPreview.Text = "Full Size &Preview"
        Me.ToolTip1.SetToolTip(Me.cmdPreview, "Full Size Preview")
        '
        'cmdSavetoMyExamples
        '
        Me.cmdSavetoMyExamples.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSavetoMyExamples.Location = New System.Drawing.Point(136, 288)
        Me.cmdSavetoMyExamples.Name = "cmdSavetoMyExamples"
        Me.cmdSavetoMyExamples.Size = New System.Drawing.Size(136, 24)
        Me.cmdSavetoMyExamples.TabIndex = 1
        Me.cmdSavetoMyExamples.Text = "&Save to My Examples"
        Me.ToolTip1.SetToolTip(Me.cmdSavetoMyExamples, "Save to My Examples")
        '
        'cmdSettings
        '
        Me.cmdSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSettings.Location = New System.Drawing.Point(240, 160)
        Me.cmdSettings.Name = "cmdSettings"
        Me.cmdSettings.Size = New System.Drawing.Size(134, 24)
        Me.cmdSettings.TabIndex = 7
        Me.cmdSettings.Text = "&Target View Size"
        Me.ToolTip1.SetToolTip(Me.cmdSettings, "Target View Size")
        '
        'btnSpellChecker
        '
        Me.btnSpellChecker.Image = CType(resources.GetObject("btnSpellChecker.Image"), System.Drawing.Image)
        Me.btnSpellChecker.Location = New System.Drawing.Point(636, 8)
        Me.btnSpellChecker.Name = "btnSpellChecker"
        Me.btnSpellChecker.Size = New System.Drawing.Size(28, 28)
        Me.btnSpellChecker.TabIndex = 101
        Me.btnSpellChecker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnSpellChecker, "Run Spell Check")
        '
        'btnShowFlockPod
        '
        Me.btnShowFlockPod.Image = CType(resources.GetObject("btnShowFlockPod.Image"), System.Drawing.Image)
        Me.btnShowFlockPod.Location = New System.Drawing.Point(245, 8)
        Me.btnShowFlockPod.Name = "btnShowFlockPod"
        Me.btnShowFlockPod.Size = New System.Drawing.Size(28, 28)
        Me.btnShowFlockPod.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.btnShowFlockPod, "On-the-spot Community")
        Me.btnShowFlockPod.Visible = False
        '
        'chkRightLeftAlign
        '
        Me.chkRightLeftAlign.AutoSize = True
        Me.chkRightLeftAlign.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRightLeftAlign.Location = New System.Drawing.Point(19, 29)
        Me.chkRightLeftAlign.Name = "chkRightLeftAlign"
        Me.chkRightLeftAlign.Size = New System.Drawing.Size(120, 19)
        Me.chkRightLeftAlign.TabIndex = 105
        Me.chkRightLeftAlign.Text = "Right to Left Align"
        Me.chkRightLeftAlign.UseVisualStyleBackColor = True
        '
        'fraWelcome
        '
        Me.fraWelcome.BackColor = System.Drawing.SystemColors.Control
        Me.fraWelcome.Controls.Add(Me.lblRtoLDescription)
        Me.fraWelcome.Controls.Add(Me.chkRightLeftAlign)
        Me.fraWelcome.Controls.Add(Me.lblSettings)
        Me.fraWelcome.Controls.Add(Me.cmdSettings)
        Me.fraWelcome.Controls.Add(Me.lblClickToNext)
        Me.fraWelcome.Controls.Add(Me.lblInteractionHelp)
        Me.fraWelcome.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraWelcome.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraWelcome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraWelcome.Location = New System.Drawing.Point(280, 36)
        Me.fraWelcome.Name = "fraWelcome"
        Me.fraWelcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraWelcome.Size = New System.Drawing.Size(384, 240)
        Me.fraWelcome.TabIndex = 100
        Me.fraWelcome.TabStop = False
        '
        'lblRtoLDescription
        '
        Me.lblRtoLDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRtoLDescription.Location = New System.Drawing.Point(16, 51)
        Me.lblRtoLDescription.Name = "lblRtoLDescription"
        Me.lblRtoLDescription.Size = New System.Drawing.Size(350, 40)
        Me.lblRtoLDescription.TabIndex = 107
        Me.lblRtoLDescription.Text = "Select this option if you plan to customize content in right to left aligned lang" &
    "uages such as Arabic."
        '
        'lblSettings
        '
        Me.lblSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettings.Location = New System.Drawing.Point(16, 110)
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.Size = New System.Drawing.Size(360, 47)
        Me.lblSettings.TabIndex = 50
        Me.lblSettings.Text = "If you wish to change the interactivity view size, click 'Target View Size'. To v" &
    "iew the interactivity in target view size click 'Full Size Preview'."
        Me.lblSettings.Visible = False
        '
        'lblClickToNext
        '
        Me.lblClickToNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClickToNext.Location = New System.Drawing.Point(16, 209)
        Me.lblClickToNext.Name = "lblClickToNext"
        Me.lblClickToNext.Size = New System.Drawing.Size(210, 18)
        Me.lblClickToNext.TabIndex = 48
        Me.lblClickToNext.Text = "Click Next to continue."
        '
        'lblInteractionHelp
        '
        Me.lblInteractionHelp.BackColor = System.Drawing.SystemColors.Control
        Me.lblInteractionHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInteractionHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInteractionHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInteractionHelp.Location = New System.Drawing.Point(4, 13)
        Me.lblInteractionHelp.Name = "lblInteractionHelp"
        Me.lblInteractionHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInteractionHelp.Size = New System.Drawing.Size(10, 10)
        Me.lblInteractionHelp.TabIndex = 90
        Me.lblInteractionHelp.Text = "Here to show the interaction text"
        Me.lblInteractionHelp.Visible = False
        '
        'axWizardPreview
        '
        Me.axWizardPreview.Enabled = True
        Me.axWizardPreview.Location = New System.Drawing.Point(8, 65)
        Me.axWizardPreview.Name = "axWizardPreview"
        Me.axWizardPreview.OcxState = CType(resources.GetObject("axWizardPreview.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axWizardPreview.Size = New System.Drawing.Size(264, 232)
        Me.axWizardPreview.TabIndex = 21
        Me.axWizardPreview.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(216, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Interactivity Preview"
        '
        'fraCompliance
        '
        Me.fraCompliance.BackColor = System.Drawing.SystemColors.Control
        Me.fraCompliance.Controls.Add(Me.lblComplianceHelp)
        Me.fraCompliance.Controls.Add(Me.Label2)
        Me.fraCompliance.Controls.Add(Me.chkIsCompliantRequired)
        Me.fraCompliance.Controls.Add(Me.lblIsCompliant)
        Me.fraCompliance.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraCompliance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCompliance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCompliance.Location = New System.Drawing.Point(280, 36)
        Me.fraCompliance.Name = "fraCompliance"
        Me.fraCompliance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCompliance.Size = New System.Drawing.Size(384, 240)
        Me.fraCompliance.TabIndex = 23
        Me.fraCompliance.TabStop = False
        '
        'lblComplianceHelp
        '
        Me.lblComplianceHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComplianceHelp.Location = New System.Drawing.Point(150, 100)
        Me.lblComplianceHelp.Name = "lblComplianceHelp"
        Me.lblComplianceHelp.Size = New System.Drawing.Size(210, 100)
        Me.lblComplianceHelp.TabIndex = 80
        Me.lblComplianceHelp.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 24)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Note"
        '
        'chkIsCompliantRequired
        '
        Me.chkIsCompliantRequired.Location = New System.Drawing.Point(150, 24)
        Me.chkIsCompliantRequired.Name = "chkIsCompliantRequired"
        Me.chkIsCompliantRequired.Size = New System.Drawing.Size(100, 24)
        Me.chkIsCompliantRequired.TabIndex = 82
        Me.chkIsCompliantRequired.TabStop = False
        '
        'lblIsCompliant
        '
        Me.lblIsCompliant.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIsCompliant.Location = New System.Drawing.Point(16, 24)
        Me.lblIsCompliant.Name = "lblIsCompliant"
        Me.lblIsCompliant.Size = New System.Drawing.Size(104, 40)
        Me.lblIsCompliant.TabIndex = 83
        Me.lblIsCompliant.Text = "508 and W3C Compliant"
        '
        'chkApplyGlobalSettings
        '
        Me.chkApplyGlobalSettings.Location = New System.Drawing.Point(455, 12)
        Me.chkApplyGlobalSettings.Name = "chkApplyGlobalSettings"
        Me.chkApplyGlobalSettings.Size = New System.Drawing.Size(175, 20)
        Me.chkApplyGlobalSettings.TabIndex = 103
        Me.chkApplyGlobalSettings.Text = "Apply Global Settings"
        Me.chkApplyGlobalSettings.UseVisualStyleBackColor = True
        '
        'frmInteractionWizard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(674, 327)
        Me.Controls.Add(Me.chkApplyGlobalSettings)
        Me.Controls.Add(Me.fraWelcome)
        Me.Controls.Add(Me.btnShowFlockPod)
        Me.Controls.Add(Me.btnSpellChecker)
        Me.Controls.Add(Me.cmdSavetoMyExamples)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.axWizardPreview)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdFinish)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.lblHeading)
        Me.Controls.Add(Me.fraCompliance)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpWizard.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInteractionWizard"
        Me.hlpWizard.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.fraWelcome.ResumeLayout(False)
        Me.fraWelcome.PerformLayout()
        CType(Me.axWizardPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCompliance.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdFinish As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Public WithEvents fraWelcome As System.Windows.Forms.GroupBox
    Friend WithEvents lblClickToNext As System.Windows.Forms.Label
    Public WithEvents lblInteractionHelp As System.Windows.Forms.Label

    Public WithEvents axWizardPreview As AxShockwaveFlashObjects.AxShockwaveFlash

    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents hlpWizard As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdSavetoMyExamples As System.Windows.Forms.Button

    Public WithEvents fraCompliance As System.Windows.Forms.GroupBox
    Friend WithEvents lblIsCompliant As System.Windows.Forms.Label

    Friend WithEvents chkIsCompliantRequired As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblComplianceHelp As System.Windows.Forms.Label

    Friend WithEvents cmdSettings As System.Windows.Forms.Button
    Friend WithEvents lblSettings As System.Windows.Forms.Label
    Friend WithEvents btnSpellChecker As System.Windows.Forms.Button
    Friend WithEvents chkApplyGlobalSettings As System.Windows.Forms.CheckBox
    Friend WithEvents chkRightLeftAlign As System.Windows.Forms.CheckBox
    Friend WithEvents lblRtoLDescription As System.Windows.Forms.Label
    Friend WithEvents btnShowFlockPod As System.Windows.Forms.Button
#End Region
End Class
