<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteractivityHolder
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

    Friend WithEvents ctxInteraction As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctsmnuDetailedCustomization As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctsmnuWizardCustomization As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPublish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteractivityHolder))
        Me.mainpanel = New System.Windows.Forms.Panel()
        Me.interactivityPanel = New System.Windows.Forms.Panel()
        Me.axInteractivity = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.ctxInteraction = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctsmnuDetailedCustomization = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctsmnuWizardCustomization = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPublish = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mainpanel.SuspendLayout()
        Me.interactivityPanel.SuspendLayout()
        CType(Me.axInteractivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxInteraction.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainpanel
        '
        Me.mainpanel.Controls.Add(Me.interactivityPanel)
        Me.mainpanel.Location = New System.Drawing.Point(8, 8)
        Me.mainpanel.Name = "mainpanel"
        Me.mainpanel.Size = New System.Drawing.Size(552, 456)
        Me.mainpanel.TabIndex = 0
        '
        'interactivityPanel
        '
        Me.interactivityPanel.Controls.Add(Me.axInteractivity)
        Me.interactivityPanel.Location = New System.Drawing.Point(8, 8)
        Me.interactivityPanel.Name = "interactivityPanel"
        Me.interactivityPanel.Size = New System.Drawing.Size(536, 440)
        Me.interactivityPanel.TabIndex = 0
        '
        'axInteractivity
        '
        Me.axInteractivity.Enabled = True
        Me.axInteractivity.Location = New System.Drawing.Point(16, 8)
        Me.axInteractivity.Name = "axInteractivity"
        Me.axInteractivity.OcxState = CType(resources.GetObject("axInteractivity.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axInteractivity.Size = New System.Drawing.Size(512, 424)
        Me.axInteractivity.TabIndex = 22
        Me.axInteractivity.TabStop = False
        '
        'ctxInteraction
        '
        Me.ctxInteraction.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctsmnuDetailedCustomization, Me.ctsmnuWizardCustomization, Me.ToolStripSeparator1, Me.ctxPreview, Me.ctxPublish, Me.ToolStripSeparator2, Me.mnuSave, Me.mnuDelete, Me.ToolStripSeparator3, Me.mnuClose})
        Me.ctxInteraction.Name = "ctxInteraction"
        Me.ctxInteraction.Size = New System.Drawing.Size(223, 176)
        '
        'ctsmnuDetailedCustomization
        '
        Me.ctsmnuDetailedCustomization.Name = "ctsmnuDetailedCustomization"
        Me.ctsmnuDetailedCustomization.Size = New System.Drawing.Size(222, 22)
        Me.ctsmnuDetailedCustomization.Text = "Detailed Customization..."
        '
        'ctsmnuWizardCustomization
        '
        Me.ctsmnuWizardCustomization.Name = "ctsmnuWizardCustomization"
        Me.ctsmnuWizardCustomization.Size = New System.Drawing.Size(222, 22)
        Me.ctsmnuWizardCustomization.Text = "Wizard-based Customization..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(219, 6)
        '
        'ctxPreview
        '
        Me.ctxPreview.Name = "ctxPreview"
        Me.ctxPreview.Size = New System.Drawing.Size(222, 22)
        Me.ctxPreview.Text = "Preview"
        '
        'ctxPublish
        '
        Me.ctxPublish.Name = "ctxPublish"
        Me.ctxPublish.Size = New System.Drawing.Size(222, 22)
        Me.ctxPublish.Text = "Publish ..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(219, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(222, 22)
        Me.mnuSave.Text = "&Save"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(222, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(219, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(222, 22)
        Me.mnuClose.Text = "Close"
        '
        'InteractivityHolder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(584, 480)
        Me.ControlBox = False
        Me.Controls.Add(Me.mainpanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InteractivityHolder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.mainpanel.ResumeLayout(False)
        Me.interactivityPanel.ResumeLayout(False)
        CType(Me.axInteractivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxInteraction.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mainpanel As System.Windows.Forms.Panel
    Friend WithEvents interactivityPanel As System.Windows.Forms.Panel
    Public WithEvents axInteractivity As AxShockwaveFlashObjects.AxShockwaveFlash

End Class
