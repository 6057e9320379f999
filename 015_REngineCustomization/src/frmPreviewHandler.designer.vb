Partial Class frmPreviewHandler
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents axflaPreview As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnclose As RaptivityButton.VistaButton
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreviewHandler))
        Me.axflaPreview = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnclose = New RaptivityButton.VistaButton()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        CType(Me.axflaPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'axflaPreview
        '
        Me.axflaPreview.Enabled = True
        Me.axflaPreview.Location = New System.Drawing.Point(0, 0)
        Me.axflaPreview.Name = "axflaPreview"
        Me.axflaPreview.OcxState = CType(resources.GetObject("axflaPreview.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axflaPreview.Size = New System.Drawing.Size(784, 484)
        Me.axflaPreview.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(360, 644)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(0, 0)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'btnclose
        '
        Me.btnclose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnclose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnclose.GlowColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnclose.Location = New System.Drawing.Point(360, 512)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(65, 25)
        Me.btnclose.TabIndex = 9
        Me.btnclose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.btnclose, "Close")
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'PreviewPanel
        '
        Me.PreviewPanel.AutoScroll = True
        Me.PreviewPanel.BackColor = System.Drawing.Color.Silver
        Me.PreviewPanel.Controls.Add(Me.axflaPreview)
        Me.PreviewPanel.Location = New System.Drawing.Point(1, 1)
        Me.PreviewPanel.Name = "PreviewPanel"
        Me.PreviewPanel.Size = New System.Drawing.Size(784, 484)
        Me.PreviewPanel.TabIndex = 2
        '
        'frmPreviewHandler
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(784, 555)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.PreviewPanel)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreviewHandler"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Raptivity - "
        CType(Me.axflaPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
