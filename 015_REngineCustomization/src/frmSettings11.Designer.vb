<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings11
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblViewWidth As System.Windows.Forms.Label
    Friend WithEvents lblViewHeight As System.Windows.Forms.Label
    Friend WithEvents txtViewHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtViewWidth As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnRestore As System.Windows.Forms.PictureBox
    Friend WithEvents btnRestore_Disabled As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings11))
        Me.btnOk = New System.Windows.Forms.PictureBox
        Me.btnCancel = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtViewWidth = New System.Windows.Forms.TextBox
        Me.txtViewHeight = New System.Windows.Forms.TextBox
        Me.lblViewHeight = New System.Windows.Forms.Label
        Me.lblViewWidth = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnRestore = New System.Windows.Forms.PictureBox
        Me.btnRestore_Disabled = New System.Windows.Forms.PictureBox
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.btnRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRestore_Disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Image = CType(resources.GetObject("btnOk.Image"), System.Drawing.Image)
        Me.btnOk.Location = New System.Drawing.Point(272, 128)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(63, 28)
        Me.btnOk.TabIndex = 4
        Me.btnOk.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnOk, "Ok")
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(344, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel")
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtViewWidth)
        Me.GroupBox2.Controls.Add(Me.txtViewHeight)
        Me.GroupBox2.Controls.Add(Me.lblViewHeight)
        Me.GroupBox2.Controls.Add(Me.lblViewWidth)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 111)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Interactivity View Size"
        '
        'txtViewWidth
        '
        Me.txtViewWidth.Location = New System.Drawing.Point(104, 40)
        Me.txtViewWidth.MaxLength = 4
        Me.txtViewWidth.Name = "txtViewWidth"
        Me.txtViewWidth.Size = New System.Drawing.Size(100, 22)
        Me.txtViewWidth.TabIndex = 0
        '
        'txtViewHeight
        '
        Me.txtViewHeight.Location = New System.Drawing.Point(104, 72)
        Me.txtViewHeight.MaxLength = 4
        Me.txtViewHeight.Name = "txtViewHeight"
        Me.txtViewHeight.Size = New System.Drawing.Size(100, 22)
        Me.txtViewHeight.TabIndex = 1
        '
        'lblViewHeight
        '
        Me.lblViewHeight.Location = New System.Drawing.Point(18, 72)
        Me.lblViewHeight.Name = "lblViewHeight"
        Me.lblViewHeight.Size = New System.Drawing.Size(80, 23)
        Me.lblViewHeight.TabIndex = 9
        Me.lblViewHeight.Text = "View Height"
        '
        'lblViewWidth
        '
        Me.lblViewWidth.Location = New System.Drawing.Point(18, 40)
        Me.lblViewWidth.Name = "lblViewWidth"
        Me.lblViewWidth.Size = New System.Drawing.Size(72, 23)
        Me.lblViewWidth.TabIndex = 8
        Me.lblViewWidth.Text = "View Width"
        '
        'btnRestore
        '
        Me.btnRestore.Image = CType(resources.GetObject("btnRestore.Image"), System.Drawing.Image)
        Me.btnRestore.Location = New System.Drawing.Point(112, 128)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(143, 24)
        Me.btnRestore.TabIndex = 8
        Me.btnRestore.TabStop = False
        '
        'btnRestore_Disabled
        '
        Me.btnRestore_Disabled.Image = CType(resources.GetObject("btnRestore_Disabled.Image"), System.Drawing.Image)
        Me.btnRestore_Disabled.Location = New System.Drawing.Point(112, 128)
        Me.btnRestore_Disabled.Name = "btnRestore_Disabled"
        Me.btnRestore_Disabled.Size = New System.Drawing.Size(143, 24)
        Me.btnRestore_Disabled.TabIndex = 9
        Me.btnRestore_Disabled.TabStop = False
        '
        'frmSettings11
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(416, 157)
        Me.Controls.Add(Me.btnRestore_Disabled)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings11"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Interactivity Settings"
        Me.TopMost = True
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.btnRestore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRestore_Disabled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
