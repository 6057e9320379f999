<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnapControl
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
        Me.cmdCapture = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdCapture
        '
        Me.cmdCapture.FlatAppearance.BorderSize = 0
        Me.cmdCapture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCapture.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCapture.ForeColor = System.Drawing.Color.White
        Me.cmdCapture.Location = New System.Drawing.Point(0, 0)
        Me.cmdCapture.Name = "cmdCapture"
        Me.cmdCapture.Size = New System.Drawing.Size(140, 30)
        Me.cmdCapture.TabIndex = 0
        Me.cmdCapture.Text = "Capture text to image"
        Me.cmdCapture.UseVisualStyleBackColor = True
        '
        'SnapControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.cmdCapture)
        Me.Name = "SnapControl"
        Me.Size = New System.Drawing.Size(141, 30)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCapture As System.Windows.Forms.Button

End Class
