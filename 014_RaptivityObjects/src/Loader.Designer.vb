<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Loader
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
        Me.BufferedLabel1 = New RaptivityObjects.BufferedLabel
        Me.SuspendLayout()
        '
        'BufferedLabel1
        '
        Me.BufferedLabel1.BackColor = System.Drawing.Color.Maroon
        Me.BufferedLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BufferedLabel1.Image = Global.RaptivityObjects.My.Resources.Resources.Processing
        Me.BufferedLabel1.Location = New System.Drawing.Point(0, 0)
        Me.BufferedLabel1.Name = "BufferedLabel1"
        Me.BufferedLabel1.Size = New System.Drawing.Size(85, 70)
        Me.BufferedLabel1.TabIndex = 0
        '
        'Loader
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(85, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.BufferedLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Loader"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loading"
        Me.TransparencyKey = System.Drawing.Color.Maroon
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BufferedLabel1 As RaptivityObjects.BufferedLabel
End Class
