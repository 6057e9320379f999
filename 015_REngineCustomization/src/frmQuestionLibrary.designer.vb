Imports System.Windows.Forms
Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuestionLibrary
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
    Private WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Private WithEvents saveFileDialog As System.Windows.Forms.SaveFileDialog
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.openFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.gblQuestionTreeView = New System.Windows.Forms.TreeView()
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAddQuestion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsModifyFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsModifyQuestion = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDeleteQuestion = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpBxQuestion = New System.Windows.Forms.GroupBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlOptionList = New System.Windows.Forms.Panel()
        Me.label1 = New System.Windows.Forms.Label()
        Me.cmbBxOptionCount = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtBxQuestion = New System.Windows.Forms.TextBox()
        Me.txtNoQuestion = New System.Windows.Forms.TextBox()
        Me.contextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Help_QuestionLibrary = New System.Windows.Forms.HelpProvider()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlMenuStripContainer = New System.Windows.Forms.Panel()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.picCloseButton = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.pnlQuestionContainer = New System.Windows.Forms.Panel()
        Me.pnlQuestionDetails = New System.Windows.Forms.Panel()
        Me.menuStrip1.SuspendLayout()
        Me.grpBxQuestion.SuspendLayout()
        Me.contextMenuStrip.SuspendLayout()
        Me.pnlMenuStripContainer.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        CType(Me.picCloseButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'openFileDialog
        '
        Me.openFileDialog.FileName = "openFileDialog"
        '
        'gblQuestionTreeView
        '
        Me.gblQuestionTreeView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gblQuestionTreeView.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.gblQuestionTreeView.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.gblQuestionTreeView.Location = New System.Drawing.Point(22, 135)
        Me.gblQuestionTreeView.Name = "gblQuestionTreeView"
        Me.gblQuestionTreeView.Size = New System.Drawing.Size(317, 284)
        Me.gblQuestionTreeView.TabIndex = 0
        '
        'menuStrip1
        '
        Me.menuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(802, 24)
        Me.menuStrip1.TabIndex = 11
        Me.menuStrip1.Text = "menuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportToolStripMenuItem, Me.ToolStripSeparator1, Me.ExportToolStripMenuItem, Me.ToolStripSeparator2, Me.CloseToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.OptionsToolStripMenuItem.Text = "&File"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ImportToolStripMenuItem.Text = "Import from CSV"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ExportToolStripMenuItem.Text = "Export to CSV"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(160, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ModifyToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAddFolder, Me.tsAddQuestion})
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'tsAddFolder
        '
        Me.tsAddFolder.Name = "tsAddFolder"
        Me.tsAddFolder.Size = New System.Drawing.Size(149, 22)
        Me.tsAddFolder.Text = "New Folder"
        '
        'tsAddQuestion
        '
        Me.tsAddQuestion.Name = "tsAddQuestion"
        Me.tsAddQuestion.Size = New System.Drawing.Size(149, 22)
        Me.tsAddQuestion.Text = "New Question"
        '
        'ModifyToolStripMenuItem
        '
        Me.ModifyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsModifyFolder, Me.tsModifyQuestion})
        Me.ModifyToolStripMenuItem.Name = "ModifyToolStripMenuItem"
        Me.ModifyToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ModifyToolStripMenuItem.Text = "Modify"
        '
        'tsModifyFolder
        '
        Me.tsModifyFolder.Name = "tsModifyFolder"
        Me.tsModifyFolder.Size = New System.Drawing.Size(165, 22)
        Me.tsModifyFolder.Text = "Existing  Folder "
        '
        'tsModifyQuestion
        '
        Me.tsModifyQuestion.Name = "tsModifyQuestion"
        Me.tsModifyQuestion.Size = New System.Drawing.Size(165, 22)
        Me.tsModifyQuestion.Text = "Existing Question"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsDeleteFolder, Me.tsDeleteQuestion})
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'tsDeleteFolder
        '
        Me.tsDeleteFolder.Name = "tsDeleteFolder"
        Me.tsDeleteFolder.Size = New System.Drawing.Size(122, 22)
        Me.tsDeleteFolder.Text = "Folder"
        '
        'tsDeleteQuestion
        '
        Me.tsDeleteQuestion.Name = "tsDeleteQuestion"
        Me.tsDeleteQuestion.Size = New System.Drawing.Size(122, 22)
        Me.tsDeleteQuestion.Text = "Question"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'grpBxQuestion
        '
        Me.grpBxQuestion.BackColor = System.Drawing.Color.White
        Me.grpBxQuestion.Controls.Add(Me.btnHelp)
        Me.grpBxQuestion.Controls.Add(Me.btnCancel)
        Me.grpBxQuestion.Controls.Add(Me.btnUpdate)
        Me.grpBxQuestion.Controls.Add(Me.btnOk)
        Me.grpBxQuestion.Controls.Add(Me.pnlOptionList)
        Me.grpBxQuestion.Controls.Add(Me.label1)
        Me.grpBxQuestion.Controls.Add(Me.cmbBxOptionCount)
        Me.grpBxQuestion.Controls.Add(Me.label2)
        Me.grpBxQuestion.Controls.Add(Me.txtBxQuestion)
        Me.grpBxQuestion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBxQuestion.Location = New System.Drawing.Point(367, 61)
        Me.grpBxQuestion.Name = "grpBxQuestion"
        Me.grpBxQuestion.Size = New System.Drawing.Size(437, 359)
        Me.grpBxQuestion.TabIndex = 2
        Me.grpBxQuestion.TabStop = False
        Me.grpBxQuestion.Text = "Question Details"
        '
        'btnHelp
        '
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnHelp.Location = New System.Drawing.Point(350, 321)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 30)
        Me.btnHelp.TabIndex = 23
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnCancel.Location = New System.Drawing.Point(269, 321)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 30)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnUpdate
        '
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnUpdate.Location = New System.Drawing.Point(188, 321)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 30)
        Me.btnUpdate.TabIndex = 21
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatAppearance.BorderSize = 0
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnOk.Location = New System.Drawing.Point(188, 321)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 30)
        Me.btnOk.TabIndex = 20
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlOptionList
        '
        Me.pnlOptionList.AutoScroll = True
        Me.pnlOptionList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOptionList.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlOptionList.Location = New System.Drawing.Point(16, 173)
        Me.pnlOptionList.Name = "pnlOptionList"
        Me.pnlOptionList.Size = New System.Drawing.Size(408, 135)
        Me.pnlOptionList.TabIndex = 2
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(13, 20)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(60, 15)
        Me.label1.TabIndex = 5
        Me.label1.Text = "Question:"
        '
        'cmbBxOptionCount
        '
        Me.cmbBxOptionCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBxOptionCount.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBxOptionCount.FormattingEnabled = True
        Me.cmbBxOptionCount.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7"})
        Me.cmbBxOptionCount.Location = New System.Drawing.Point(130, 146)
        Me.cmbBxOptionCount.Name = "cmbBxOptionCount"
        Me.cmbBxOptionCount.Size = New System.Drawing.Size(37, 23)
        Me.cmbBxOptionCount.TabIndex = 1
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(13, 151)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(114, 15)
        Me.label2.TabIndex = 6
        Me.label2.Text = "Number of Options:"
        '
        'txtBxQuestion
        '
        Me.txtBxQuestion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtBxQuestion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.RecentlyUsedList
        Me.txtBxQuestion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBxQuestion.HideSelection = False
        Me.txtBxQuestion.Location = New System.Drawing.Point(16, 39)
        Me.txtBxQuestion.MaxLength = 200
        Me.txtBxQuestion.Multiline = True
        Me.txtBxQuestion.Name = "txtBxQuestion"
        Me.txtBxQuestion.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtBxQuestion.Size = New System.Drawing.Size(408, 89)
        Me.txtBxQuestion.TabIndex = 0
        '
        'txtNoQuestion
        '
        Me.txtNoQuestion.BackColor = System.Drawing.Color.White
        Me.txtNoQuestion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNoQuestion.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtNoQuestion.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtNoQuestion.Location = New System.Drawing.Point(33, 225)
        Me.txtNoQuestion.Multiline = True
        Me.txtNoQuestion.Name = "txtNoQuestion"
        Me.txtNoQuestion.ReadOnly = True
        Me.txtNoQuestion.Size = New System.Drawing.Size(298, 49)
        Me.txtNoQuestion.TabIndex = 12
        Me.txtNoQuestion.Text = "There are no questions added to the library."
        Me.txtNoQuestion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'contextMenuStrip
        '
        Me.contextMenuStrip.AutoSize = False
        Me.contextMenuStrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.contextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_Add, Me.cms_Modify, Me.cms_Delete})
        Me.contextMenuStrip.Name = "contextMenuStrip"
        Me.contextMenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.contextMenuStrip.ShowImageMargin = False
        Me.contextMenuStrip.Size = New System.Drawing.Size(100, 92)
        '
        'cms_Add
        '
        Me.cms_Add.AutoSize = False
        Me.cms_Add.Name = "cms_Add"
        Me.cms_Add.Size = New System.Drawing.Size(100, 22)
        Me.cms_Add.Text = "Add"
        '
        'cms_Modify
        '
        Me.cms_Modify.AutoSize = False
        Me.cms_Modify.Name = "cms_Modify"
        Me.cms_Modify.Size = New System.Drawing.Size(100, 22)
        Me.cms_Modify.Text = "Modify"
        '
        'cms_Delete
        '
        Me.cms_Delete.AutoSize = False
        Me.cms_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cms_Delete.Name = "cms_Delete"
        Me.cms_Delete.Size = New System.Drawing.Size(100, 22)
        Me.cms_Delete.Text = "Delete"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(246, 369)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(66, 16)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(32, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(306, 49)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Use Question Library to add folders and questions. Easily modify / delete folders " & _
            "or questions. Import questions from external sources or export to .CSV file."
        '
        'pnlMenuStripContainer
        '
        Me.pnlMenuStripContainer.Controls.Add(Me.menuStrip1)
        Me.pnlMenuStripContainer.Location = New System.Drawing.Point(7, 26)
        Me.pnlMenuStripContainer.Name = "pnlMenuStripContainer"
        Me.pnlMenuStripContainer.Size = New System.Drawing.Size(802, 24)
        Me.pnlMenuStripContainer.TabIndex = 16
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.picCloseButton)
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(819, 24)
        Me.pnlTitle.TabIndex = 18
        '
        'picCloseButton
        '
        Me.picCloseButton.BackColor = System.Drawing.Color.Transparent
        Me.picCloseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCloseButton.Image = My.Resources.Resource.closebtn_2ndlevel
        Me.picCloseButton.Location = New System.Drawing.Point(794, 5)
        Me.picCloseButton.Name = "picCloseButton"
        Me.picCloseButton.Size = New System.Drawing.Size(13, 16)
        Me.picCloseButton.TabIndex = 3
        Me.picCloseButton.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTitle.Location = New System.Drawing.Point(4, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(103, 16)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Question Library"
        '
        'btnInsert
        '
        Me.btnInsert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInsert.FlatAppearance.BorderSize = 0
        Me.btnInsert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInsert.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInsert.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnInsert.Location = New System.Drawing.Point(23, 439)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(132, 30)
        Me.btnInsert.TabIndex = 19
        Me.btnInsert.Text = "Use this question"
        Me.btnInsert.UseVisualStyleBackColor = False
        '
        'pnlQuestionContainer
        '
        Me.pnlQuestionContainer.BackColor = System.Drawing.Color.White
        Me.pnlQuestionContainer.Location = New System.Drawing.Point(7, 56)
        Me.pnlQuestionContainer.Name = "pnlQuestionContainer"
        Me.pnlQuestionContainer.Size = New System.Drawing.Size(345, 374)
        Me.pnlQuestionContainer.TabIndex = 20
        '
        'pnlQuestionDetails
        '
        Me.pnlQuestionDetails.BackColor = System.Drawing.Color.White
        Me.pnlQuestionDetails.Location = New System.Drawing.Point(361, 56)
        Me.pnlQuestionDetails.Name = "pnlQuestionDetails"
        Me.pnlQuestionDetails.Size = New System.Drawing.Size(448, 374)
        Me.pnlQuestionDetails.TabIndex = 21
        '
        'frmQuestionLibrary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(819, 481)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.pnlMenuStripContainer)
        Me.Controls.Add(Me.txtNoQuestion)
        Me.Controls.Add(Me.grpBxQuestion)
        Me.Controls.Add(Me.gblQuestionTreeView)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pnlQuestionContainer)
        Me.Controls.Add(Me.pnlQuestionDetails)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuestionLibrary"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.grpBxQuestion.ResumeLayout(False)
        Me.grpBxQuestion.PerformLayout()
        Me.contextMenuStrip.ResumeLayout(False)
        Me.pnlMenuStripContainer.ResumeLayout(False)
        Me.pnlMenuStripContainer.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.picCloseButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents gblQuestionTreeView As System.Windows.Forms.TreeView
    Private WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents grpBxQuestion As System.Windows.Forms.GroupBox
    Private WithEvents pnlOptionList As System.Windows.Forms.Panel
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents cmbBxOptionCount As System.Windows.Forms.ComboBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents txtBxQuestion As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAddQuestion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsModifyFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsModifyQuestion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDeleteFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDeleteQuestion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtNoQuestion As System.Windows.Forms.TextBox
    Friend WithEvents contextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Help_QuestionLibrary As HelpProvider
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlMenuStripContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents picCloseButton As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnInsert As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents pnlQuestionContainer As Panel
    Friend WithEvents pnlQuestionDetails As Panel
End Class
