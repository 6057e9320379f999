<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScormAiccWorker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.rbtScorm12 = New System.Windows.Forms.RadioButton
        Me.rbtScorm2004 = New System.Windows.Forms.RadioButton
        Me.rbtAicc = New System.Windows.Forms.RadioButton
        Me.lblSCORMAICCNote = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPublish = New RaptivityButton.VistaButton
        Me.rbtTincan = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'rbtScorm12
        '
        Me.rbtScorm12.AutoSize = True
        Me.rbtScorm12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtScorm12.Location = New System.Drawing.Point(11, 58)
        Me.rbtScorm12.Name = "rbtScorm12"
        Me.rbtScorm12.Size = New System.Drawing.Size(226, 19)
        Me.rbtScorm12.TabIndex = 0
        Me.rbtScorm12.Tag = "SCORM 1.2"
        Me.rbtScorm12.Text = "Publish with SCORM 1.2 compliance"
        Me.rbtScorm12.UseVisualStyleBackColor = True
        '
        'rbtScorm2004
        '
        Me.rbtScorm2004.AutoSize = True
        Me.rbtScorm2004.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtScorm2004.Location = New System.Drawing.Point(11, 89)
        Me.rbtScorm2004.Name = "rbtScorm2004"
        Me.rbtScorm2004.Size = New System.Drawing.Size(237, 19)
        Me.rbtScorm2004.TabIndex = 1
        Me.rbtScorm2004.Tag = "SCORM 2004"
        Me.rbtScorm2004.Text = "Publish with SCORM 2004 compliance"
        Me.rbtScorm2004.UseVisualStyleBackColor = True
        '
        'rbtAicc
        '
        Me.rbtAicc.AutoSize = True
        Me.rbtAicc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAicc.Location = New System.Drawing.Point(11, 122)
        Me.rbtAicc.Name = "rbtAicc"
        Me.rbtAicc.Size = New System.Drawing.Size(227, 19)
        Me.rbtAicc.TabIndex = 2
        Me.rbtAicc.Tag = "AICC"
        Me.rbtAicc.Text = "Publish with AICC level 1 compliance"
        Me.rbtAicc.UseVisualStyleBackColor = True
        '
        'lblSCORMAICCNote
        '
        Me.lblSCORMAICCNote.BackColor = System.Drawing.Color.Transparent
        Me.lblSCORMAICCNote.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCORMAICCNote.Location = New System.Drawing.Point(8, 20)
        Me.lblSCORMAICCNote.Name = "lblSCORMAICCNote"
        Me.lblSCORMAICCNote.Size = New System.Drawing.Size(601, 28)
        Me.lblSCORMAICCNote.TabIndex = 114
        Me.lblSCORMAICCNote.Text = "Label1"
        Me.lblSCORMAICCNote.Visible = False
        '
        'cmdPublish
        '
        Me.cmdPublish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPublish.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.cmdPublish.Location = New System.Drawing.Point(512, 129)
        Me.cmdPublish.Name = "cmdPublish"
        Me.cmdPublish.Size = New System.Drawing.Size(84, 23)
        Me.cmdPublish.TabIndex = 117
        Me.cmdPublish.Text = "&Publish"
        Me.cmdPublish.ToolTipText = "Publish"
        Me.cmdPublish.UseVisualStyleBackColor = True
        '
        'rbtTincan
        '
        Me.rbtTincan.AutoSize = True
        Me.rbtTincan.Checked = True
        Me.rbtTincan.Location = New System.Drawing.Point(11, 27)
        Me.rbtTincan.Name = "rbtTincan"
        Me.rbtTincan.Size = New System.Drawing.Size(145, 17)
        Me.rbtTincan.TabIndex = 118
        Me.rbtTincan.TabStop = True
        Me.rbtTincan.Text = "Publish with Tin Can 0.95"
        Me.rbtTincan.UseVisualStyleBackColor = True
        '
        'ScormAiccWorker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.rbtTincan)
        Me.Controls.Add(Me.cmdPublish)
        Me.Controls.Add(Me.lblSCORMAICCNote)
        Me.Controls.Add(Me.rbtAicc)
        Me.Controls.Add(Me.rbtScorm2004)
        Me.Controls.Add(Me.rbtScorm12)
        Me.Name = "ScormAiccWorker"
        Me.Size = New System.Drawing.Size(610, 166)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents rbtScorm12 As System.Windows.Forms.RadioButton
    Public WithEvents rbtScorm2004 As System.Windows.Forms.RadioButton
    Public WithEvents rbtAicc As System.Windows.Forms.RadioButton
    Friend WithEvents lblSCORMAICCNote As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdPublish As RaptivityButton.VistaButton
    Public WithEvents rbtTincan As System.Windows.Forms.RadioButton

End Class
