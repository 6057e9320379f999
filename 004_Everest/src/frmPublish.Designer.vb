<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPublish
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbt_Flash = New System.Windows.Forms.RadioButton()
        Me.rbt_HTML5 = New System.Windows.Forms.RadioButton()
        Me.pic_close = New System.Windows.Forms.PictureBox()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbt_Flash
        '
        Me.rbt_Flash.AutoSize = True
        Me.rbt_Flash.BackColor = System.Drawing.Color.Transparent
        Me.rbt_Flash.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbt_Flash.Location = New System.Drawing.Point(12, 12)
        Me.rbt_Flash.Name = "rbt_Flash"
        Me.rbt_Flash.Size = New System.Drawing.Size(83, 19)
        Me.rbt_Flash.TabIndex = 0
        Me.rbt_Flash.Text = "With Flash"
        Me.rbt_Flash.UseVisualStyleBackColor = False
        '
        'rbt_HTML5
        '
        Me.rbt_HTML5.AutoSize = True
        Me.rbt_HTML5.BackColor = System.Drawing.Color.Transparent
        Me.rbt_HTML5.Enabled = False
        Me.rbt_HTML5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbt_HTML5.Location = New System.Drawing.Point(12, 36)
        Me.rbt_HTML5.Name = "rbt_HTML5"
        Me.rbt_HTML5.Size = New System.Drawing.Size(91, 19)
        Me.rbt_HTML5.TabIndex = 1
        Me.rbt_HTML5.Text = "With HTML5"
        Me.rbt_HTML5.UseVisualStyleBackColor = False
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(115, 6)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 49
        Me.pic_close.TabStop = False
        '
        'frmPublish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.bg_secondlevel_tooltip
        Me.ClientSize = New System.Drawing.Size(133, 65)
        Me.ControlBox = False
        Me.Controls.Add(Me.pic_close)
        Me.Controls.Add(Me.rbt_HTML5)
        Me.Controls.Add(Me.rbt_Flash)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(286, 104)
        Me.Name = "frmPublish"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbt_Flash As System.Windows.Forms.RadioButton
    Friend WithEvents rbt_HTML5 As System.Windows.Forms.RadioButton
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
End Class
