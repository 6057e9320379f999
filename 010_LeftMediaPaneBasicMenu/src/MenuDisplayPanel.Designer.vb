<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuDisplayPanel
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
        Me.mnuInteractionModels = New BasicContorls.RaptivityMenu
        Me.mnuAllSelectCategories = New BasicContorls.RaptivityMenu
        Me.mnuAllSelectPacks = New BasicContorls.RaptivityMenu
        Me.mnuAllCategories = New BasicContorls.RaptivityMenu
        Me.mnuAllPacks = New BasicContorls.RaptivityMenu
        Me.SuspendLayout()
        '
        'mnuInteractionModels
        '
        Me.mnuInteractionModels.BackColor = System.Drawing.Color.Transparent
        Me.mnuInteractionModels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuInteractionModels.IsSeparatorNeeded = True
        Me.mnuInteractionModels.Location = New System.Drawing.Point(0, 104)
        Me.mnuInteractionModels.Margin = New System.Windows.Forms.Padding(9, 7, 9, 7)
        Me.mnuInteractionModels.MenuBackColor = System.Drawing.Color.Transparent
        Me.mnuInteractionModels.MenuDisplayText = "All Intercation Models"
        Me.mnuInteractionModels.MenuForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuInteractionModels.MenuIconImage = Nothing
        Me.mnuInteractionModels.Name = "mnuInteractionModels"
        Me.mnuInteractionModels.SeparatorBackColor = System.Drawing.SystemColors.ControlDark
        Me.mnuInteractionModels.SeparatorImage = Nothing
        Me.mnuInteractionModels.Size = New System.Drawing.Size(232, 26)
        Me.mnuInteractionModels.TabIndex = 4
        '
        'mnuAllSelectCategories
        '
        Me.mnuAllSelectCategories.BackColor = System.Drawing.Color.Transparent
        Me.mnuAllSelectCategories.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuAllSelectCategories.IsSeparatorNeeded = False
        Me.mnuAllSelectCategories.Location = New System.Drawing.Point(0, 78)
        Me.mnuAllSelectCategories.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.mnuAllSelectCategories.MenuBackColor = System.Drawing.Color.Transparent
        Me.mnuAllSelectCategories.MenuDisplayText = "All Select Categories"
        Me.mnuAllSelectCategories.MenuForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuAllSelectCategories.MenuIconImage = Nothing
        Me.mnuAllSelectCategories.Name = "mnuAllSelectCategories"
        Me.mnuAllSelectCategories.SeparatorBackColor = System.Drawing.SystemColors.ControlDark
        Me.mnuAllSelectCategories.SeparatorImage = Nothing
        Me.mnuAllSelectCategories.Size = New System.Drawing.Size(232, 26)
        Me.mnuAllSelectCategories.TabIndex = 3
        '
        'mnuAllSelectPacks
        '
        Me.mnuAllSelectPacks.BackColor = System.Drawing.Color.Transparent
        Me.mnuAllSelectPacks.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuAllSelectPacks.IsSeparatorNeeded = True
        Me.mnuAllSelectPacks.Location = New System.Drawing.Point(0, 52)
        Me.mnuAllSelectPacks.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.mnuAllSelectPacks.MenuBackColor = System.Drawing.Color.Transparent
        Me.mnuAllSelectPacks.MenuDisplayText = "All Select Packs"
        Me.mnuAllSelectPacks.MenuForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuAllSelectPacks.MenuIconImage = Nothing
        Me.mnuAllSelectPacks.Name = "mnuAllSelectPacks"
        Me.mnuAllSelectPacks.SeparatorBackColor = System.Drawing.SystemColors.ControlDark
        Me.mnuAllSelectPacks.SeparatorImage = Nothing
        Me.mnuAllSelectPacks.Size = New System.Drawing.Size(232, 26)
        Me.mnuAllSelectPacks.TabIndex = 2
        '
        'mnuAllCategories
        '
        Me.mnuAllCategories.BackColor = System.Drawing.Color.Transparent
        Me.mnuAllCategories.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuAllCategories.IsSeparatorNeeded = False
        Me.mnuAllCategories.Location = New System.Drawing.Point(0, 26)
        Me.mnuAllCategories.Margin = New System.Windows.Forms.Padding(5)
        Me.mnuAllCategories.MenuBackColor = System.Drawing.Color.Transparent
        Me.mnuAllCategories.MenuDisplayText = "All Categories"
        Me.mnuAllCategories.MenuForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuAllCategories.MenuIconImage = Nothing
        Me.mnuAllCategories.Name = "mnuAllCategories"
        Me.mnuAllCategories.SeparatorBackColor = System.Drawing.SystemColors.ControlDark
        Me.mnuAllCategories.SeparatorImage = Nothing
        Me.mnuAllCategories.Size = New System.Drawing.Size(232, 26)
        Me.mnuAllCategories.TabIndex = 1
        '
        'mnuAllPacks
        '
        Me.mnuAllPacks.BackColor = System.Drawing.Color.Transparent
        Me.mnuAllPacks.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuAllPacks.IsSeparatorNeeded = False
        Me.mnuAllPacks.Location = New System.Drawing.Point(0, 0)
        Me.mnuAllPacks.Margin = New System.Windows.Forms.Padding(4)
        Me.mnuAllPacks.MenuBackColor = System.Drawing.Color.Transparent
        Me.mnuAllPacks.MenuDisplayText = "All Packs"
        Me.mnuAllPacks.MenuForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.mnuAllPacks.MenuIconImage = Nothing
        Me.mnuAllPacks.Name = "mnuAllPacks"
        Me.mnuAllPacks.SeparatorBackColor = System.Drawing.SystemColors.ControlDark
        Me.mnuAllPacks.SeparatorImage = Nothing
        Me.mnuAllPacks.Size = New System.Drawing.Size(232, 26)
        Me.mnuAllPacks.TabIndex = 0
        '
        'MenuDisplayPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.PeachPuff
        Me.Controls.Add(Me.mnuInteractionModels)
        Me.Controls.Add(Me.mnuAllSelectCategories)
        Me.Controls.Add(Me.mnuAllSelectPacks)
        Me.Controls.Add(Me.mnuAllCategories)
        Me.Controls.Add(Me.mnuAllPacks)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = CLASSNAME
        Me.Size = New System.Drawing.Size(232, 131)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuAllPacks As BasicContorls.RaptivityMenu
    Friend WithEvents mnuAllCategories As BasicContorls.RaptivityMenu
    Friend WithEvents mnuAllSelectCategories As BasicContorls.RaptivityMenu
    Friend WithEvents mnuInteractionModels As BasicContorls.RaptivityMenu
    Friend WithEvents mnuAllSelectPacks As BasicContorls.RaptivityMenu
End Class
