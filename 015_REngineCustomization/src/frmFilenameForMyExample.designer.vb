Partial Class frmFilenameForMyExample
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnOk As System.Windows.Forms.PictureBox
    Friend WithEvents btnOkOver As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTitlebg As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnOkNew As System.Windows.Forms.Button
    Friend WithEvents btnCancelNew As System.Windows.Forms.Button
    Friend WithEvents btnCancelOver As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilenameForMyExample))
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnOk = New System.Windows.Forms.PictureBox()
        Me.btnOkOver = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New System.Windows.Forms.PictureBox()
        Me.btnCancelOver = New System.Windows.Forms.PictureBox()
        Me.btnOkNew = New System.Windows.Forms.Button()
        Me.btnCancelNew = New System.Windows.Forms.Button()
        Me.pnlTitlebg = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pic_close = New System.Windows.Forms.PictureBox()
        Me.PnlMain = New System.Windows.Forms.Panel()
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOkOver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancelOver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitlebg.SuspendLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFilename
        '
        Me.txtFilename.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilename.Location = New System.Drawing.Point(133, 19)
        Me.txtFilename.MaxLength = 50
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(208, 21)
        Me.txtFilename.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.White
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(8, 21)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(120, 16)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Template Name"
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(133, 186)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(0, 0)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOk, "OK")
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(197, 250)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(0, 0)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel")
        '
        'btnOk
        '
        Me.btnOk.BackgroundImage = CType(resources.GetObject("btnOk.BackgroundImage"), System.Drawing.Image)
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.Location = New System.Drawing.Point(192, 91)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(65, 25)
        Me.btnOk.TabIndex = 4
        Me.btnOk.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnOk, "OK")
        '
        'btnOkOver
        '
        Me.btnOkOver.BackgroundImage = CType(resources.GetObject("btnOkOver.BackgroundImage"), System.Drawing.Image)
        Me.btnOkOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOkOver.Location = New System.Drawing.Point(192, 91)
        Me.btnOkOver.Name = "btnOkOver"
        Me.btnOkOver.Size = New System.Drawing.Size(65, 25)
        Me.btnOkOver.TabIndex = 5
        Me.btnOkOver.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnOkOver, "OK")
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.Location = New System.Drawing.Point(276, 91)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel")
        '
        'btnCancelOver
        '
        Me.btnCancelOver.BackgroundImage = CType(resources.GetObject("btnCancelOver.BackgroundImage"), System.Drawing.Image)
        Me.btnCancelOver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelOver.Location = New System.Drawing.Point(276, 91)
        Me.btnCancelOver.Name = "btnCancelOver"
        Me.btnCancelOver.Size = New System.Drawing.Size(65, 25)
        Me.btnCancelOver.TabIndex = 7
        Me.btnCancelOver.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnCancelOver, "Cancel")
        '
        'btnOkNew
        '
        Me.btnOkNew.BackColor = System.Drawing.Color.White
        Me.btnOkNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOkNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOkNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOkNew.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkNew.ForeColor = System.Drawing.Color.White
        Me.btnOkNew.Location = New System.Drawing.Point(181, 48)
        Me.btnOkNew.Name = "btnOkNew"
        Me.btnOkNew.Size = New System.Drawing.Size(73, 30)
        Me.btnOkNew.TabIndex = 105
        Me.btnOkNew.Text = "&OK"
        Me.btnOkNew.UseVisualStyleBackColor = False
        '
        'btnCancelNew
        '
        Me.btnCancelNew.BackColor = System.Drawing.Color.White
        Me.btnCancelNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancelNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelNew.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelNew.ForeColor = System.Drawing.Color.White
        Me.btnCancelNew.Location = New System.Drawing.Point(266, 48)
        Me.btnCancelNew.Name = "btnCancelNew"
        Me.btnCancelNew.Size = New System.Drawing.Size(75, 30)
        Me.btnCancelNew.TabIndex = 106
        Me.btnCancelNew.Text = "&Cancel"
        Me.btnCancelNew.UseVisualStyleBackColor = False
        '
        'pnlTitlebg
        '
        Me.pnlTitlebg.BackColor = System.Drawing.Color.White
        Me.pnlTitlebg.Controls.Add(Me.lblTitle)
        Me.pnlTitlebg.Controls.Add(Me.pic_close)
        Me.pnlTitlebg.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitlebg.Name = "pnlTitlebg"
        Me.pnlTitlebg.Size = New System.Drawing.Size(361, 30)
        Me.pnlTitlebg.TabIndex = 105
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(4, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(130, 15)
        Me.lblTitle.TabIndex = 21
        Me.lblTitle.Text = "Save to My Templates"
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resource.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(343, 9)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 20
        Me.pic_close.TabStop = False
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.White
        Me.PnlMain.Controls.Add(Me.btnCancelNew)
        Me.PnlMain.Controls.Add(Me.btnOkNew)
        Me.PnlMain.Controls.Add(Me.lblName)
        Me.PnlMain.Controls.Add(Me.btnCancel)
        Me.PnlMain.Controls.Add(Me.btnOk)
        Me.PnlMain.Controls.Add(Me.cmdCancel)
        Me.PnlMain.Controls.Add(Me.cmdOk)
        Me.PnlMain.Controls.Add(Me.txtFilename)
        Me.PnlMain.Controls.Add(Me.btnCancelOver)
        Me.PnlMain.Controls.Add(Me.btnOkOver)
        Me.PnlMain.Location = New System.Drawing.Point(6, 37)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(349, 86)
        Me.PnlMain.TabIndex = 106
        '
        'frmFilenameForMyExample
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(361, 130)
        Me.Controls.Add(Me.pnlTitlebg)
        Me.Controls.Add(Me.PnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilenameForMyExample"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Save to My Examples"
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOkOver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancelOver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitlebg.ResumeLayout(False)
        Me.pnlTitlebg.PerformLayout()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlMain.ResumeLayout(False)
        Me.PnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
