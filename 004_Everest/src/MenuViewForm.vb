''' <summary>
''' The View panel of the toolbar (RaptivityToolstripMenu.OpenViewPanel): how the interactivity
''' is shown in the editor (fit to screen or default size) and on which side the customization
''' panel sits. The radio buttons of the default instance hold the current choice for the
''' customization library (RaptivityToolstripMenu hands them to REngineCustomization.Utils); a
''' shown instance starts from that choice and applies each change to the open editor.
''' </summary>
Public Class MenuViewForm
    Inherits System.Windows.Forms.Form
    Private Const CLASSNAME As String = "MenuViewForm"

    Friend WithEvents grpView As System.Windows.Forms.GroupBox
    Friend WithEvents FitToScreen As System.Windows.Forms.RadioButton
    Friend WithEvents DefaultView As System.Windows.Forms.RadioButton
    Friend WithEvents grpPanel As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Shadows hides the form's own Left and Right position properties, so inside this class Left
    ''' and Right name these radio buttons, not coordinates.
    ''' </summary>
    Friend Shadows WithEvents Right As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents Left As System.Windows.Forms.RadioButton
    Friend WithEvents picClose As System.Windows.Forms.PictureBox
    ' True until the form has loaded: the designer's Checked settings in InitializeComponent raise
    ' the handlers, which must not apply them to the open editor.
    Private _isLoading As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.grpView = New System.Windows.Forms.GroupBox
        Me.FitToScreen = New System.Windows.Forms.RadioButton
        Me.DefaultView = New System.Windows.Forms.RadioButton
        Me.grpPanel = New System.Windows.Forms.GroupBox
        Me.Right = New System.Windows.Forms.RadioButton
        Me.Left = New System.Windows.Forms.RadioButton
        Me.picClose = New System.Windows.Forms.PictureBox
        Me.grpView.SuspendLayout()
        Me.grpPanel.SuspendLayout()
        Me.SuspendLayout()
        Me.grpView.Controls.Add(Me.FitToScreen)
        Me.grpView.Controls.Add(Me.DefaultView)
        Me.grpView.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpView.Location = New System.Drawing.Point(10, 16)
        Me.grpView.Size = New System.Drawing.Size(150, 70)
        Me.grpView.Text = "Interactivity View"
        Me.FitToScreen.Checked = True
        Me.FitToScreen.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FitToScreen.Location = New System.Drawing.Point(10, 20)
        Me.FitToScreen.Name = "FitToScreen"
        Me.FitToScreen.Size = New System.Drawing.Size(130, 20)
        Me.FitToScreen.Text = "Fit to Screen"
        Me.DefaultView.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.DefaultView.Location = New System.Drawing.Point(10, 42)
        Me.DefaultView.Name = "DefaultView"
        Me.DefaultView.Size = New System.Drawing.Size(130, 20)
        Me.DefaultView.Text = "Default View"
        Me.grpPanel.Controls.Add(Me.Right)
        Me.grpPanel.Controls.Add(Me.Left)
        Me.grpPanel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpPanel.Location = New System.Drawing.Point(170, 16)
        Me.grpPanel.Size = New System.Drawing.Size(150, 70)
        Me.grpPanel.Text = "Customization Panel"
        Me.Right.Checked = True
        Me.Left.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Left.Location = New System.Drawing.Point(10, 20)
        Me.Left.Name = "Left"
        Me.Left.Size = New System.Drawing.Size(130, 20)
        Me.Left.Text = "Left"
        Me.Right.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Right.Location = New System.Drawing.Point(10, 42)
        Me.Right.Name = "Right"
        Me.Right.Size = New System.Drawing.Size(130, 20)
        Me.Right.Text = "Right"
        Me.picClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picClose.Location = New System.Drawing.Point(314, 4)
        Me.picClose.Size = New System.Drawing.Size(12, 12)
        Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(330, 96)
        Me.ControlBox = False
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.grpPanel)
        Me.Controls.Add(Me.grpView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "MenuViewForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.grpView.ResumeLayout(False)
        Me.grpPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Sub MenuViewForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            _isLoading = True
            picClose.Image = My.Resources.Resources.closebtn_2ndlevel
            ' Copies the stored choice only when the library holds buttons and they belong to
            ' another instance; the default instance's buttons are the stored choice, so it never
            ' copies onto itself.
            If Not REngineCustomization.Utils.FittoViewRadioButton Is Nothing AndAlso Not REngineCustomization.Utils.FittoViewRadioButton Is FitToScreen Then
                FitToScreen.Checked = REngineCustomization.Utils.FittoViewRadioButton.Checked
                DefaultView.Checked = REngineCustomization.Utils.DefaultViewRadioButton.Checked
                Right.Checked = REngineCustomization.Utils.MoveRightRadioButton.Checked
                ' Left is set from Right rather than read, so the pair always ends with exactly
                ' one checked.
                Left.Checked = Not Right.Checked
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".MenuViewForm_Load")
        Finally
            ' Cleared in Finally so later clicks apply to the editor even when copying the stored
            ' choice fails.
            _isLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Applies the view size: through the open editor's own menu handlers, else by setting the
    ''' choice that the editor reads when it next opens.
    ''' </summary>
    Private Sub View_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FitToScreen.CheckedChanged, DefaultView.CheckedChanged
        Try
            ' Each click raises this twice, once for the button turned off and once for the one
            ' turned on; only the checked sender goes on. Senders that are the library's buttons
            ' are skipped, so the copy-back below, which checks them, does not apply the change a
            ' second time.
            If _isLoading Or Not CType(sender, RadioButton).Checked Or REngineCustomization.Utils.FittoViewRadioButton Is Nothing Or sender Is REngineCustomization.Utils.FittoViewRadioButton Or sender Is REngineCustomization.Utils.DefaultViewRadioButton Then
                Exit Sub
            End If
            If IsEditorOpen() Then
                If sender Is FitToScreen Then
                    REngineCustomization.Utils.gfrmInteractivityEditor.mnuFitToScreen_Click(sender, e)
                Else
                    REngineCustomization.Utils.gfrmInteractivityEditor.mnuDefaultSize_Click(sender, e)
                End If
            End If
            ' Records the choice in the library's buttons whether or not the editor is open, so
            ' the next shown instance starts from it.
            REngineCustomization.Utils.FittoViewRadioButton.Checked = FitToScreen.Checked
            REngineCustomization.Utils.DefaultViewRadioButton.Checked = DefaultView.Checked
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".View_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the customization panel to the chosen side (the editor's panel movement toggles it).
    ''' </summary>
    Private Sub Panel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Right.CheckedChanged, Left.CheckedChanged
        Try
            If _isLoading Or Not CType(sender, RadioButton).Checked Or REngineCustomization.Utils.MoveRightRadioButton Is Nothing Or sender Is REngineCustomization.Utils.MoveRightRadioButton Or sender Is REngineCustomization.Utils.MoveLeftRadioButton Then
                Exit Sub
            End If
            ' The editor's handler toggles the side, so it is called only when the current
            ' alignment differs from the choice: with "Left" and Right chosen it moves the panel;
            ' in every other case only the alignment value is set, for the editor to read when it
            ' next opens.
            If IsEditorOpen() AndAlso ((sender Is Right And REngineCustomization.Utils.DCAlignment = "Left") Or (sender Is Left And REngineCustomization.Utils.DCAlignment = "Right")) Then
                REngineCustomization.Utils.gfrmInteractivityEditor.picPanelMovement_Click(sender, e)
            Else
                REngineCustomization.Utils.DCAlignment = If(sender Is Right, "Right", "Left")
            End If
            REngineCustomization.Utils.MoveRightRadioButton.Checked = Right.Checked
            REngineCustomization.Utils.MoveLeftRadioButton.Checked = Left.Checked
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Panel_CheckedChanged")
        End Try
    End Sub

    Private Function IsEditorOpen() As Boolean
        ' Counts the editor as open only while its form exists undisposed and the main window's
        ' container panel is visible.
        Return Not REngineCustomization.Utils.gfrmInteractivityEditor Is Nothing AndAlso Not REngineCustomization.Utils.gfrmInteractivityEditor.IsDisposed AndAlso _
               Not GlobalVars.EverestMainInst Is Nothing AndAlso GlobalVars.EverestMainInst.pnlDCContainer.Visible
    End Function

    Private Sub picClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picClose.Click
        Me.Close()
    End Sub

    Private Sub MenuViewForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets Escape reach the form even when a radio button has focus.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
