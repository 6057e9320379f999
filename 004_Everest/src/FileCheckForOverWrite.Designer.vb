Partial Class FileCheckForOverWrite
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdYes As System.Windows.Forms.Button
    Friend WithEvents cmdYesAll As System.Windows.Forms.Button
    Friend WithEvents cmdNo As System.Windows.Forms.Button
    Friend WithEvents cmdNotoall As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileCheckForOverWrite))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.cmdYesAll = New System.Windows.Forms.Button()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.cmdNotoall = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(24, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(384, 36)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Label1"
        '
        'cmdYes
        '
        Me.cmdYes.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdYes.Location = New System.Drawing.Point(17, 56)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(75, 23)
        Me.cmdYes.TabIndex = 1
        Me.cmdYes.Text = "&Yes"
        Me.ToolTip1.SetToolTip(Me.cmdYes, "Yes")
        Me.cmdYes.UseVisualStyleBackColor = False
        '
        'cmdYesAll
        '
        Me.cmdYesAll.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdYesAll.Location = New System.Drawing.Point(123, 56)
        Me.cmdYesAll.Name = "cmdYesAll"
        Me.cmdYesAll.Size = New System.Drawing.Size(75, 23)
        Me.cmdYesAll.TabIndex = 2
        Me.cmdYesAll.Text = "Yes&All"
        Me.ToolTip1.SetToolTip(Me.cmdYesAll, "YesAll")
        Me.cmdYesAll.UseVisualStyleBackColor = False
        '
        'cmdNo
        '
        Me.cmdNo.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdNo.Location = New System.Drawing.Point(229, 56)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 23)
        Me.cmdNo.TabIndex = 3
        Me.cmdNo.Text = "&No"
        Me.ToolTip1.SetToolTip(Me.cmdNo, "No")
        Me.cmdNo.UseVisualStyleBackColor = False
        '
        'cmdNotoall
        '
        Me.cmdNotoall.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdNotoall.Location = New System.Drawing.Point(335, 56)
        Me.cmdNotoall.Name = "cmdNotoall"
        Me.cmdNotoall.Size = New System.Drawing.Size(75, 23)
        Me.cmdNotoall.TabIndex = 4
        Me.cmdNotoall.Text = "N&oAll"
        Me.ToolTip1.SetToolTip(Me.cmdNotoall, "NoAll")
        Me.cmdNotoall.UseVisualStyleBackColor = False
        '
        'FileCheckForOverWrite
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(434, 87)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdNotoall)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYesAll)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FileCheckForOverWrite"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Overwrite Assets"
        Me.ResumeLayout(False)

    End Sub
End Class
