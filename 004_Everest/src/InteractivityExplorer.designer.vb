<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteractivityExplorer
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

    Friend WithEvents _ImageList As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteractivityExplorer))
        Me._ImageList = New System.Windows.Forms.ImageList(Me.components)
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
        Me.panTree = New System.Windows.Forms.Panel()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.tvWorkspaceTree = New System.Windows.Forms.TreeView()
        Me.panHeading = New System.Windows.Forms.Panel()
        Me.lblSettingHeading = New System.Windows.Forms.Label()
        Me.ctxInteraction.SuspendLayout()
        Me.panTree.SuspendLayout()
        Me.panHeading.SuspendLayout()
        Me.SuspendLayout()
        '
        '_ImageList
        '
        Me._ImageList.ImageStream = CType(resources.GetObject("_ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me._ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me._ImageList.Images.SetKeyName(0, "Raptivity.ico")
        Me._ImageList.Images.SetKeyName(1, "icon_newinteract16.png")
        Me._ImageList.Images.SetKeyName(2, "icon_openinteract16.png")
        Me._ImageList.Images.SetKeyName(3, "icon_interacivity16.png")
        Me._ImageList.Images.SetKeyName(4, "")
        Me._ImageList.Images.SetKeyName(5, "")
        Me._ImageList.Images.SetKeyName(6, "")
        Me._ImageList.Images.SetKeyName(7, "")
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
        Me.ctxPreview.Image = CType(resources.GetObject("ctxPreview.Image"), System.Drawing.Image)
        Me.ctxPreview.Name = "ctxPreview"
        Me.ctxPreview.Size = New System.Drawing.Size(222, 22)
        Me.ctxPreview.Text = "Preview"
        '
        'ctxPublish
        '
        Me.ctxPublish.Image = CType(resources.GetObject("ctxPublish.Image"), System.Drawing.Image)
        Me.ctxPublish.Name = "ctxPublish"
        Me.ctxPublish.Size = New System.Drawing.Size(222, 22)
        Me.ctxPublish.Text = "Publish..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(219, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Image = CType(resources.GetObject("mnuSave.Image"), System.Drawing.Image)
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(222, 22)
        Me.mnuSave.Text = "&Save"
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = CType(resources.GetObject("mnuDelete.Image"), System.Drawing.Image)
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
        'panTree
        '
        Me.panTree.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.panTree.Controls.Add(Me.lblBottom)
        Me.panTree.Controls.Add(Me.lblTop)
        Me.panTree.Controls.Add(Me.tvWorkspaceTree)
        Me.panTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panTree.Location = New System.Drawing.Point(0, 29)
        Me.panTree.Name = "panTree"
        Me.panTree.Size = New System.Drawing.Size(536, 467)
        Me.panTree.TabIndex = 37
        '
        'lblBottom
        '
        Me.lblBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBottom.Location = New System.Drawing.Point(0, 466)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(536, 1)
        Me.lblBottom.TabIndex = 9
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTop.Location = New System.Drawing.Point(0, 0)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(536, 1)
        Me.lblTop.TabIndex = 8
        Me.lblTop.Text = "lblTop"
        '
        'tvWorkspaceTree
        '
        Me.tvWorkspaceTree.BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.tvWorkspaceTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvWorkspaceTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvWorkspaceTree.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvWorkspaceTree.ForeColor = System.Drawing.Color.White
        Me.tvWorkspaceTree.HideSelection = False
        Me.tvWorkspaceTree.ItemHeight = 18
        Me.tvWorkspaceTree.LineColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.tvWorkspaceTree.Location = New System.Drawing.Point(0, 0)
        Me.tvWorkspaceTree.Name = "tvWorkspaceTree"
        Me.tvWorkspaceTree.Size = New System.Drawing.Size(536, 467)
        Me.tvWorkspaceTree.TabIndex = 7
        '
        'panHeading
        '
        Me.panHeading.BackColor = System.Drawing.Color.Transparent
        Me.panHeading.BackgroundImage = My.Resources.Resources.tabHeader
        Me.panHeading.Controls.Add(Me.lblSettingHeading)
        Me.panHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.panHeading.Location = New System.Drawing.Point(0, 0)
        Me.panHeading.Name = "panHeading"
        Me.panHeading.Size = New System.Drawing.Size(536, 29)
        Me.panHeading.TabIndex = 10
        '
        'lblSettingHeading
        '
        Me.lblSettingHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblSettingHeading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSettingHeading.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettingHeading.ForeColor = System.Drawing.Color.White
        Me.lblSettingHeading.Location = New System.Drawing.Point(0, 0)
        Me.lblSettingHeading.Name = "lblSettingHeading"
        Me.lblSettingHeading.Size = New System.Drawing.Size(536, 29)
        Me.lblSettingHeading.TabIndex = 35
        Me.lblSettingHeading.Text = "Interactivity Explorer"
        Me.lblSettingHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InteractivityExplorer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(536, 496)
        Me.ControlBox = False
        Me.Controls.Add(Me.panTree)
        Me.Controls.Add(Me.panHeading)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InteractivityExplorer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ctxInteraction.ResumeLayout(False)
        Me.panTree.ResumeLayout(False)
        Me.panHeading.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents panHeading As System.Windows.Forms.Panel
    Friend WithEvents lblSettingHeading As System.Windows.Forms.Label
    Friend WithEvents panTree As System.Windows.Forms.Panel
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents tvWorkspaceTree As System.Windows.Forms.TreeView
End Class
