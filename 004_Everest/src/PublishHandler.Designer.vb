Partial Class PublishHandler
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
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents WebBrowserPreview As AxSHDocVw.AxWebBrowser
    Friend WithEvents panPreview As System.Windows.Forms.Panel
    Friend WithEvents axFlshInteraction As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picPreviewClose As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnlPreviewContainer As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PublishHandler))
        Me.cmdClose = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panPreview = New System.Windows.Forms.Panel
        Me.axFlshInteraction = New AxShockwaveFlashObjects.AxShockwaveFlash
        Me.WebBrowserPreview = New AxSHDocVw.AxWebBrowser
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picPreviewClose = New System.Windows.Forms.PictureBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlTitle = New System.Windows.Forms.Panel
        Me.pnlPreviewContainer = New System.Windows.Forms.Panel
        Me.panPreview.SuspendLayout()
        CType(Me.axFlshInteraction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WebBrowserPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreviewClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        Me.pnlPreviewContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(576, 636)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(0, 0)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close")
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'panPreview
        '
        Me.panPreview.AutoScroll = True
        Me.panPreview.BackColor = System.Drawing.Color.White
        Me.panPreview.Controls.Add(Me.axFlshInteraction)
        Me.panPreview.Location = New System.Drawing.Point(4, 4)
        Me.panPreview.Name = "panPreview"
        Me.panPreview.Size = New System.Drawing.Size(786, 504)
        Me.panPreview.TabIndex = 4
        '
        'axFlshInteraction
        '
        Me.axFlshInteraction.Enabled = True
        Me.axFlshInteraction.Location = New System.Drawing.Point(3, -3)
        Me.axFlshInteraction.Name = "axFlshInteraction"
        Me.axFlshInteraction.OcxState = CType(resources.GetObject("axFlshInteraction.OcxState"), System.Windows.Forms.AxHost.State)
        Me.axFlshInteraction.Size = New System.Drawing.Size(783, 504)
        Me.axFlshInteraction.TabIndex = 26
        Me.axFlshInteraction.TabStop = False
        '
        'WebBrowserPreview
        '
        Me.WebBrowserPreview.Enabled = True
        Me.WebBrowserPreview.Location = New System.Drawing.Point(6, 0)
        Me.WebBrowserPreview.OcxState = CType(resources.GetObject("WebBrowserPreview.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WebBrowserPreview.Size = New System.Drawing.Size(776, 512)
        Me.WebBrowserPreview.TabIndex = 3
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(8, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(46, 16)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Text = "Label1"
        '
        'picPreviewClose
        '
        Me.picPreviewClose.BackColor = System.Drawing.Color.Transparent
        Me.picPreviewClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPreviewClose.Image = My.Resources.Resources.closebtn_2ndlevel
        Me.picPreviewClose.Location = New System.Drawing.Point(798, 5)
        Me.picPreviewClose.Name = "picPreviewClose"
        Me.picPreviewClose.Size = New System.Drawing.Size(12, 12)
        Me.picPreviewClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPreviewClose.TabIndex = 113
        Me.picPreviewClose.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.DimGray
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(359, 547)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 23)
        Me.btnClose.TabIndex = 114
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.White
        Me.pnlTitle.Controls.Add(Me.picPreviewClose)
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(822, 23)
        Me.pnlTitle.TabIndex = 115
        '
        'pnlPreviewContainer
        '
        Me.pnlPreviewContainer.Controls.Add(Me.panPreview)
        Me.pnlPreviewContainer.Controls.Add(Me.WebBrowserPreview)
        Me.pnlPreviewContainer.Location = New System.Drawing.Point(10, 30)
        Me.pnlPreviewContainer.Name = "pnlPreviewContainer"
        Me.pnlPreviewContainer.Size = New System.Drawing.Size(795, 508)
        Me.pnlPreviewContainer.TabIndex = 116
        '
        'PublishHandler
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(819, 585)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.pnlPreviewContainer)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PublishHandler"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.panPreview.ResumeLayout(False)
        CType(Me.axFlshInteraction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WebBrowserPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreviewClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnlPreviewContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
