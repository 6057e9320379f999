''' <summary>
''' Shown by ProcessCommand_STARTAPP while the background worker connects to the network licence
''' server; worker_RunWorkerCompleted closes it.
''' </summary>
Public Class frmConnectingScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents picLoader As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label

    Public Sub New()
        Try
            InitializeComponent()
            ' These run after InitializeComponent, which creates both controls; before it they are
            ' Nothing.
            lblMessage.Text = Utils.GetString("SERVER_MESSAGE")
            picLoader.Image = My.Resources.Resources.loader_CONNECT
        Catch ex As Exception
            ' A failure is only logged, so the form still opens, possibly without its text or
            ' image.
            Utils.LogException(ex, "frmConnectingScreen.New")
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.picLoader = New System.Windows.Forms.PictureBox
        Me.lblMessage = New System.Windows.Forms.Label
        CType(Me.picLoader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.picLoader.Location = New System.Drawing.Point(12, 12)
        Me.picLoader.Name = "picLoader"
        Me.picLoader.Size = New System.Drawing.Size(32, 32)
        Me.picLoader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblMessage.Location = New System.Drawing.Point(52, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(256, 32)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 56)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.picLoader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmConnectingScreen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.picLoader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
