Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyBelrivoExplorer
    Inherits System.Windows.Forms.Form

    Private Const CLASSNAME As String = "MyBelrivoExplorer"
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents axInteractivity As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents blPreview As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Public WithEvents txtCIMPath As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents listRecentCIMFiles As System.Windows.Forms.ListBox
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel1 As System.Windows.Forms.Button
    Friend WithEvents picCancel As System.Windows.Forms.PictureBox
    Friend WithEvents picCanelOver As System.Windows.Forms.PictureBox
    Friend WithEvents picOk As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOk1 As System.Windows.Forms.Button
    Friend WithEvents picokover As System.Windows.Forms.PictureBox
    Friend WithEvents panPreviewBorder As System.Windows.Forms.Panel
    Friend WithEvents lblSelectPath As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyBelrivoExplorer))
        Me.lblSelectPath = New System.Windows.Forms.Label()
        Me.listRecentCIMFiles = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.axInteractivity = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.blPreview = New System.Windows.Forms.Label()
        Me.txtCIMPath = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picCancel = New System.Windows.Forms.PictureBox()
        Me.picCanelOver = New System.Windows.Forms.PictureBox()
        Me.picOk = New System.Windows.Forms.PictureBox()
        Me.picokover = New System.Windows.Forms.PictureBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.cmdCancel1 = New System.Windows.Forms.Button()
        Me.cmdOk1 = New System.Windows.Forms.Button()
        Me.panPreviewBorder = New System.Windows.Forms.Panel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.axInteractivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCanelOver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picokover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPreviewBorder.SuspendLayout()
        Me.SuspendLayout()
        Me.lblSelectPath.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectPath.Location = New System.Drawing.Point(7, 16)
        Me.lblSelectPath.Name = "lblSelectPath"
        Me.lblSelectPath.Size = New System.Drawing.Size(96, 23)
        Me.lblSelectPath.TabIndex = 2333
        Me.lblSelectPath.Text = "Select Path:"
        Me.listRecentCIMFiles.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listRecentCIMFiles.HorizontalScrollbar = True
        Me.listRecentCIMFiles.ItemHeight = 15
        Me.listRecentCIMFiles.Location = New System.Drawing.Point(7, 148)
        Me.listRecentCIMFiles.Name = "listRecentCIMFiles"
        Me.listRecentCIMFiles.Size = New System.Drawing.Size(249, 199)
        Me.listRecentCIMFiles.TabIndex = 3
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Recently opened Interaction Models"
        Me.axInteractivity.BackColor = System.Drawing.SystemColors.Window
        Me.axInteractivity.Enabled = True
        Me.axInteractivity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.axInteractivity.Location = New System.Drawing.Point(0, 0)
        Me.axInteractivity.Name = "axInteractivity"
        Me.axInteractivity.OcxState = CType(resources.GetObject("axInteractivity.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axInteractivity.Size = New System.Drawing.Size(320, 208)
        Me.axInteractivity.TabIndex = 23
        Me.axInteractivity.TabStop = False
        Me.blPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blPreview.Location = New System.Drawing.Point(263, 128)
        Me.blPreview.Name = "blPreview"
        Me.blPreview.Size = New System.Drawing.Size(56, 17)
        Me.blPreview.TabIndex = 25
        Me.blPreview.Text = "Preview"
        Me.txtCIMPath.BackColor = System.Drawing.Color.White
        Me.txtCIMPath.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCIMPath.Location = New System.Drawing.Point(112, 16)
        Me.txtCIMPath.Name = "txtCIMPath"
        Me.txtCIMPath.ReadOnly = True
        Me.txtCIMPath.Size = New System.Drawing.Size(416, 21)
        Me.txtCIMPath.TabIndex = 1
        Me.txtCIMPath.TabStop = False
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowse.Location = New System.Drawing.Point(536, 14)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(32, 23)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "..."
        Me.ToolTip1.SetToolTip(Me.cmdBrowse, "Browse .CIM file")
        Me.cmdBrowse.UseVisualStyleBackColor = False
        Me.picCancel.BackColor = System.Drawing.SystemColors.Control
        Me.picCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCancel.Image = CType(resources.GetObject("picCancel.Image"), System.Drawing.Image)
        Me.picCancel.Location = New System.Drawing.Point(496, 356)
        Me.picCancel.Name = "picCancel"
        Me.picCancel.Size = New System.Drawing.Size(73, 26)
        Me.picCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCancel.TabIndex = 77
        Me.picCancel.TabStop = False
        Me.picCancel.Text = "PictureBox1"
        Me.ToolTip1.SetToolTip(Me.picCancel, "Cancel")
        Me.picCanelOver.BackColor = System.Drawing.SystemColors.Control
        Me.picCanelOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCanelOver.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCanelOver.Image = CType(resources.GetObject("picCanelOver.Image"), System.Drawing.Image)
        Me.picCanelOver.Location = New System.Drawing.Point(496, 356)
        Me.picCanelOver.Name = "picCanelOver"
        Me.picCanelOver.Size = New System.Drawing.Size(73, 26)
        Me.picCanelOver.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCanelOver.TabIndex = 79
        Me.picCanelOver.TabStop = False
        Me.picCanelOver.Text = "PictureBox1"
        Me.ToolTip1.SetToolTip(Me.picCanelOver, "Cancel")
        Me.picOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picOk.Image = CType(resources.GetObject("picOk.Image"), System.Drawing.Image)
        Me.picOk.Location = New System.Drawing.Point(424, 356)
        Me.picOk.Name = "picOk"
        Me.picOk.Size = New System.Drawing.Size(63, 26)
        Me.picOk.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picOk.TabIndex = 80
        Me.picOk.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picOk, "OK")
        Me.picokover.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picokover.Image = CType(resources.GetObject("picokover.Image"), System.Drawing.Image)
        Me.picokover.Location = New System.Drawing.Point(424, 356)
        Me.picokover.Name = "picokover"
        Me.picokover.Size = New System.Drawing.Size(63, 26)
        Me.picokover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picokover.TabIndex = 81
        Me.picokover.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picokover, "OK")
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(7, 51)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(88, 22)
        Me.lblDesc.TabIndex = 333333
        Me.lblDesc.Text = "Description:"
        Me.txtDescription.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(112, 48)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(456, 64)
        Me.txtDescription.TabIndex = 32
        Me.txtDescription.TabStop = False
        Me.txtDescription.Text = "Interaction Model description will come here."
        Me.cmdCancel1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel1.Location = New System.Drawing.Point(520, 356)
        Me.cmdCancel1.Name = "cmdCancel1"
        Me.cmdCancel1.Size = New System.Drawing.Size(48, 16)
        Me.cmdCancel1.TabIndex = 5
        Me.cmdCancel1.Text = "&Cancel"
        Me.cmdOk1.Location = New System.Drawing.Point(440, 356)
        Me.cmdOk1.Name = "cmdOk1"
        Me.cmdOk1.Size = New System.Drawing.Size(32, 16)
        Me.cmdOk1.TabIndex = 4
        Me.cmdOk1.Text = "O&K"
        Me.panPreviewBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPreviewBorder.Controls.Add(Me.axInteractivity)
        Me.panPreviewBorder.Location = New System.Drawing.Point(264, 148)
        Me.panPreviewBorder.Name = "panPreviewBorder"
        Me.panPreviewBorder.Size = New System.Drawing.Size(304, 199)
        Me.panPreviewBorder.TabIndex = 83
        Me.AcceptButton = Me.cmdOk1
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.cmdCancel1
        Me.ClientSize = New System.Drawing.Size(578, 392)
        Me.Controls.Add(Me.panPreviewBorder)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtCIMPath)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.blPreview)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.listRecentCIMFiles)
        Me.Controls.Add(Me.lblSelectPath)
        Me.Controls.Add(Me.picOk)
        Me.Controls.Add(Me.picokover)
        Me.Controls.Add(Me.picCancel)
        Me.Controls.Add(Me.picCanelOver)
        Me.Controls.Add(Me.cmdCancel1)
        Me.Controls.Add(Me.cmdOk1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = CLASSNAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MyBelrivo Explorer"
        CType(Me.axInteractivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCanelOver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picokover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPreviewBorder.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
