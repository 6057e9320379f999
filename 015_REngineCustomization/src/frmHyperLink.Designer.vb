<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHyperLink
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
        Me.lblDispText = New System.Windows.Forms.Label
        Me.txtDisplayText = New System.Windows.Forms.TextBox
        Me.lbllinkto = New System.Windows.Forms.Label
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDispText
        '
        Me.lblDispText.AutoSize = True
        Me.lblDispText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispText.Location = New System.Drawing.Point(4, 12)
        Me.lblDispText.Name = "lblDispText"
        Me.lblDispText.Size = New System.Drawing.Size(93, 15)
        Me.lblDispText.TabIndex = 0
        Me.lblDispText.Text = "Text to display : "
        '
        'txtDisplayText
        '
        Me.txtDisplayText.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtDisplayText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisplayText.Location = New System.Drawing.Point(97, 9)
        Me.txtDisplayText.Name = "txtDisplayText"
        Me.txtDisplayText.ReadOnly = True
        Me.txtDisplayText.Size = New System.Drawing.Size(354, 21)
        Me.txtDisplayText.TabIndex = 1
        '
        'lbllinkto
        '
        Me.lbllinkto.AutoSize = True
        Me.lbllinkto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllinkto.Location = New System.Drawing.Point(4, 43)
        Me.lbllinkto.Name = "lbllinkto"
        Me.lbllinkto.Size = New System.Drawing.Size(70, 15)
        Me.lbllinkto.TabIndex = 2
        Me.lbllinkto.Text = "Enter URL :"
        '
        'txtURL
        '
        Me.txtURL.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.Location = New System.Drawing.Point(97, 40)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(353, 21)
        Me.txtURL.TabIndex = 3
        Me.txtURL.Text = "http://"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(275, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "O&K"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(371, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmHyperLink
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(458, 106)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.lbllinkto)
        Me.Controls.Add(Me.txtDisplayText)
        Me.Controls.Add(Me.lblDispText)
        Me.Name = "frmHyperLink"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HyperLink"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDispText As System.Windows.Forms.Label
    Friend WithEvents txtDisplayText As System.Windows.Forms.TextBox
    Friend WithEvents lbllinkto As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
