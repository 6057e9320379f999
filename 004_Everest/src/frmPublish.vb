''' <summary>
''' Lets the user pick HTML5 or Flash publishing and then runs the publisher dialog. Clicking either
''' radio button sets the two shared flags to match the choice, one True and one False. It then
''' opens a new frmIntPublisher modally and disposes it once it closes. On load the form records
''' itself in GlobalVars.frmPublishInst and enables the HTML5 option only when interactivity reports
''' HTML5 support.
''' </summary>
Public Class frmPublish
    Inherits System.Windows.Forms.Form
    Const CLASSNAME As String = "frmPublish"
    Public Shared HTML5Clicked As Boolean = False
    Public Shared FlashClicked As Boolean = False
    Private Sub pic_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_close.Click
        Try
            Me.Close()
            ' Close does not end this handler, so both Utils menu flags are still cleared after
            ' the form closes.
            Utils.FlashPublishMenu = False
            Utils.HTML5PublishMenu = False
        Catch ex As Exception
            Utils.LogException(ex, "frmPublish.pic_close_Click")
        End Try
    End Sub

    Private Sub rbt_HTML5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbt_HTML5.Click
        Dim frmPublisher As Object
        Try
            ' The flags are set before the publisher is created, so they already hold this choice
            ' while it runs.
            HTML5Clicked = True
            FlashClicked = False
            frmPublisher = New frmIntPublisher
            ' ShowDialog blocks until the publisher closes. A form shown modally is not disposed
            ' on close, hence the explicit Dispose.
            frmPublisher.showDialog()
            frmPublisher.Dispose()
        Catch ex As Exception
            Utils.LogException(ex, "frmPublish.rbt_HTML5_Click")
        End Try
    End Sub

    Private Sub rbt_Flash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbt_Flash.Click
        Dim frmPublisher As Object
        Try
            HTML5Clicked = False
            FlashClicked = True
            frmPublisher = New frmIntPublisher
            frmPublisher.showDialog()
            frmPublisher.Dispose()
        Catch ex As Exception
            Utils.LogException(ex, "frmPublish.rbt_Flash_Click")
        End Try
    End Sub

    Private Sub frmPublish_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both options start unchecked on each load. Publishing starts from a click, not from
            ' a checked state.
            Me.rbt_HTML5.Checked = False
            Me.rbt_Flash.Checked = False

            GlobalVars.frmPublishInst = Me
            ' When this is False, the button keeps whatever enabled state the designer gave it.
            If GlobalVars.InteractivityInst.IsHTML5Enabled Then
                Me.rbt_HTML5.Enabled = True
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmPublish.frmPublish_Load")
        End Try
    End Sub

    Public Sub New()
        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Me.rbt_HTML5.Checked = False
            Me.rbt_Flash.Checked = False
        Catch ex As Exception
            Utils.LogException(ex, "frmPublish.New")
        End Try
    End Sub

    Private Sub frmPublish_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Unlike pic_close, Escape leaves the Utils menu flags unchanged.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmPublish_KeyDown")
        End Try
    End Sub
End Class
