<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionControl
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
        Me.OptionText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'OptionText
        '
        Me.OptionText.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionText.Location = New System.Drawing.Point(2, 2)
        Me.OptionText.MaxLength = 100
        Me.OptionText.Name = "OptionText"
        Me.OptionText.Size = New System.Drawing.Size(324, 21)
        Me.OptionText.TabIndex = 1
        Me.OptionText.Text = "Please enter some text"
        '
        'OptionControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.OptionText)
        Me.Name = "OptionControl"
        Me.Size = New System.Drawing.Size(328, 24)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents OptionText As System.Windows.Forms.TextBox

End Class
