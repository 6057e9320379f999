<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteractivityEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteractivityEditor))
        Me.axInteractivity = New AxShockwaveFlashObjects.AxShockwaveFlash
        Me.lblInformationText = New System.Windows.Forms.Label
        Me.ctxmnuInteraction = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctsmnuDetailedCustomization = New System.Windows.Forms.ToolStripMenuItem
        Me.ctsmnuWizardCustomization = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxPublish = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSaveInteractivity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.axInteractivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxmnuInteraction.SuspendLayout()
        Me.SuspendLayout()
        '
        'axInteractivity
        '
        Me.axInteractivity.BackColor = System.Drawing.SystemColors.Window
        Me.axInteractivity.Enabled = True
        Me.axInteractivity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.axInteractivity.Location = New System.Drawing.Point(8, 8)
        Me.axInteractivity.Name = "axInteractivity"
        Me.axInteractivity.OcxState = CType(resources.GetObject("axInteractivity.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axInteractivity.Size = New System.Drawing.Size(536, 440)
        Me.axInteractivity.TabIndex = 22
        Me.axInteractivity.TabStop = False
        Me.axInteractivity.Visible = False
        '
        'lblInformationText
        '
        Me.lblInformationText.BackColor = System.Drawing.Color.Transparent
        Me.lblInformationText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInformationText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblInformationText.ForeColor = System.Drawing.Color.White
        Me.lblInformationText.Location = New System.Drawing.Point(0, 480)
        Me.lblInformationText.Name = "lblInformationText"
        Me.lblInformationText.Size = New System.Drawing.Size(780, 20)
        Me.lblInformationText.TabIndex = 39
        '
        'ctxmnuInteraction
        '
        Me.ctxmnuInteraction.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctsmnuDetailedCustomization, Me.ctsmnuWizardCustomization, Me.ToolStripSeparator1, Me.ctxPreview, Me.ctxPublish, Me.ToolStripSeparator2, Me.mnuSaveInteractivity, Me.mnuDelete, Me.ToolStripSeparator3, Me.mnuClose})
        Me.ctxmnuInteraction.Name = "ctxmnuInteraction"
        Me.ctxmnuInteraction.Size = New System.Drawing.Size(236, 176)
        '
        'ctsmnuDetailedCustomization
        '
        Me.ctsmnuDetailedCustomization.Name = "ctsmnuDetailedCustomization"
        Me.ctsmnuDetailedCustomization.Size = New System.Drawing.Size(235, 22)
        Me.ctsmnuDetailedCustomization.Text = "Detailed Customization..."
        '
        'ctsmnuWizardCustomization
        '
        Me.ctsmnuWizardCustomization.Name = "ctsmnuWizardCustomization"
        Me.ctsmnuWizardCustomization.Size = New System.Drawing.Size(235, 22)
        Me.ctsmnuWizardCustomization.Text = "Wizard-based Customization..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(232, 6)
        '
        'ctxPreview
        '
        Me.ctxPreview.Image = CType(resources.GetObject("ctxPreview.Image"), System.Drawing.Image)
        Me.ctxPreview.Name = "ctxPreview"
        Me.ctxPreview.Size = New System.Drawing.Size(235, 22)
        Me.ctxPreview.Text = "Preview"
        '
        'ctxPublish
        '
        Me.ctxPublish.Image = CType(resources.GetObject("ctxPublish.Image"), System.Drawing.Image)
        Me.ctxPublish.Name = "ctxPublish"
        Me.ctxPublish.Size = New System.Drawing.Size(235, 22)
        Me.ctxPublish.Text = "Publish..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(232, 6)
        '
        'mnuSaveInteractivity
        '
        Me.mnuSaveInteractivity.Image = CType(resources.GetObject("mnuSaveInteractivity.Image"), System.Drawing.Image)
        Me.mnuSaveInteractivity.Name = "mnuSaveInteractivity"
        Me.mnuSaveInteractivity.Size = New System.Drawing.Size(235, 22)
        Me.mnuSaveInteractivity.Text = "&Save"
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = CType(resources.GetObject("mnuDelete.Image"), System.Drawing.Image)
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(235, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(232, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(235, 22)
        Me.mnuClose.Text = "Close"
        '
        'InteractivityEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(72, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(780, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInformationText)
        Me.Controls.Add(Me.axInteractivity)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InteractivityEditor"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.axInteractivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxmnuInteraction.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctxmnuInteraction As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctsmnuDetailedCustomization As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctsmnuWizardCustomization As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPublish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSaveInteractivity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents axInteractivity As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents lblInformationText As System.Windows.Forms.Label
End Class
