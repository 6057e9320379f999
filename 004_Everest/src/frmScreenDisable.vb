''' <summary>
''' Covers the main window when the network licence server stops answering (ApplicationController
''' .TimerExpired through ShowDisableForm). It counts down WaitTime seconds and then closes, after
''' which the program ends.
''' </summary>
Public Class frmScreenDisable
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents tmrCountDown As System.Windows.Forms.Timer
    Private _secondsLeft As Integer

    ''' <summary>
    ''' Seconds between the loss of the server and the end of the program.
    ''' </summary>
    Public Shared WaitTime As Integer = 60

    Public Sub New()
        Try
            InitializeComponent()
        Catch ex As Exception
            Utils.LogException(ex, "frmScreenDisable.New")
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.tmrCountDown = New System.Windows.Forms.Timer
        Me.SuspendLayout()
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tmrCountDown.Interval = 1000
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(380, 90)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmScreenDisable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmScreenDisable_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        _secondsLeft = WaitTime
        ShowMessage()
        tmrCountDown.Start()
    End Sub

    Private Sub tmrCountDown_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCountDown.Tick
        _secondsLeft -= 1
        ShowMessage()
        If _secondsLeft <= 0 Then
            tmrCountDown.Stop()
            Me.Close()
        End If
    End Sub

    Private Sub ShowMessage()
        lblMessage.Text = Utils.GetString("ConnectionError") & Environment.NewLine & String.Format(Utils.GetString("RAPTIVITY_CLOSING_IN"), _secondsLeft)
    End Sub
End Class
