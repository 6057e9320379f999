<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInteractivityPreview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInteractivityPreview))
        Me.web_HTML5Preview = New System.Windows.Forms.WebBrowser()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pic_close = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlIEmsg = New System.Windows.Forms.Panel()
        Me.lnklbHere = New System.Windows.Forms.LinkLabel()
        Me.lblIEmsg = New System.Windows.Forms.Label()
        Me.pnlWebBrowserContainer = New System.Windows.Forms.Panel()
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlIEmsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'web_HTML5Preview
        '
        Me.web_HTML5Preview.Location = New System.Drawing.Point(5, 35)
        Me.web_HTML5Preview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web_HTML5Preview.Name = "web_HTML5Preview"
        Me.web_HTML5Preview.ScriptErrorsSuppressed = True
        Me.web_HTML5Preview.ScrollBarsEnabled = False
        Me.web_HTML5Preview.Size = New System.Drawing.Size(715, 500)
        Me.web_HTML5Preview.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(13, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(107, 16)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "HTML5 Preview"
        '
        'pic_close
        '
        Me.pic_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_close.Image = My.Resources.Resource.closebtn_2ndlevel
        Me.pic_close.Location = New System.Drawing.Point(708, 6)
        Me.pic_close.Name = "pic_close"
        Me.pic_close.Size = New System.Drawing.Size(12, 12)
        Me.pic_close.TabIndex = 3
        Me.pic_close.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Controls.Add(Me.pic_close)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(730, 30)
        Me.Panel1.TabIndex = 4
        '
        'pnlIEmsg
        '
        Me.pnlIEmsg.BackColor = System.Drawing.Color.White
        Me.pnlIEmsg.Controls.Add(Me.lnklbHere)
        Me.pnlIEmsg.Controls.Add(Me.lblIEmsg)
        Me.pnlIEmsg.Location = New System.Drawing.Point(5, 35)
        Me.pnlIEmsg.Name = "pnlIEmsg"
        Me.pnlIEmsg.Size = New System.Drawing.Size(715, 500)
        Me.pnlIEmsg.TabIndex = 5
        Me.pnlIEmsg.Visible = False
        '
        'lnklbHere
        '
        Me.lnklbHere.ActiveLinkColor = System.Drawing.Color.DarkGray
        Me.lnklbHere.AutoSize = True
        Me.lnklbHere.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklbHere.LinkColor = System.Drawing.Color.Gray
        Me.lnklbHere.Location = New System.Drawing.Point(368, 203)
        Me.lnklbHere.Name = "lnklbHere"
        Me.lnklbHere.Size = New System.Drawing.Size(66, 16)
        Me.lnklbHere.TabIndex = 1
        Me.lnklbHere.TabStop = True
        Me.lnklbHere.Text = "Click here"
        Me.lnklbHere.VisitedLinkColor = System.Drawing.Color.Gray
        '
        'lblIEmsg
        '
        Me.lblIEmsg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIEmsg.Location = New System.Drawing.Point(139, 204)
        Me.lblIEmsg.Name = "lblIEmsg"
        Me.lblIEmsg.Size = New System.Drawing.Size(421, 72)
        Me.lblIEmsg.TabIndex = 0
        Me.lblIEmsg.Text = resources.GetString("lblIEmsg.Text")
        Me.lblIEmsg.Visible = False
        '
        'pnlWebBrowserContainer
        '
        Me.pnlWebBrowserContainer.BackColor = System.Drawing.Color.White
        Me.pnlWebBrowserContainer.Location = New System.Drawing.Point(5, 35)
        Me.pnlWebBrowserContainer.Name = "pnlWebBrowserContainer"
        Me.pnlWebBrowserContainer.Size = New System.Drawing.Size(715, 500)
        Me.pnlWebBrowserContainer.TabIndex = 2
        '
        'frmInteractivityPreview
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(725, 540)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlIEmsg)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.web_HTML5Preview)
        Me.Controls.Add(Me.pnlWebBrowserContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInteractivityPreview"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pic_close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlIEmsg.ResumeLayout(False)
        Me.pnlIEmsg.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents web_HTML5Preview As System.Windows.Forms.WebBrowser
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlIEmsg As System.Windows.Forms.Panel
    Friend WithEvents lblIEmsg As System.Windows.Forms.Label
    Friend WithEvents lnklbHere As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlWebBrowserContainer As System.Windows.Forms.Panel
End Class
