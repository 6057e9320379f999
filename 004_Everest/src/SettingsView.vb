Public Class SettingsView
    Private Const CLASSNAME As String = "SettingsView"

    Public Sub New()
        InitializeComponent()
        ' Click fires only on user clicks, so setting Checked in Load does not run the alignment
        ' handler; CheckedChanged, used for global settings, also fires on code changes, so the
        ' box shows the setting in force before its handler is joined.
        chkGlobalSettings.Checked = REngineCustomization.Utils.ShowApplyGlobalSettings
        AddHandler chkAlignment.Click, AddressOf chkAlignment_CheckedChanged
        AddHandler chkGlobalSettings.CheckedChanged, AddressOf chkGlobalSettings_CheckedChanged
    End Sub

    ''' <summary>
    ''' Right-to-left text for the interaction. The customization library reads the choice from
    ''' the default form's box (REngineCustomization.Utils.chkRightLeft), so it is copied there
    ''' first; an open wizard then applies it as its own box does.
    ''' </summary>
    Private Sub chkAlignment_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not REngineCustomization.Utils.chkRightLeft Is Nothing Then
                REngineCustomization.Utils.chkRightLeft.Checked = chkAlignment.Checked
            End If
            If Not REngineCustomization.Utils.gfrmInteractivityWizard Is Nothing AndAlso Not REngineCustomization.Utils.gfrmInteractivityWizard.IsDisposed Then
                REngineCustomization.Utils.gfrmInteractivityWizard.chkRightLeftAlign_Click(sender, e)
            Else
                REngineCustomization.Utils.RightLeftAlign = chkAlignment.Checked
            End If
        Catch ex As Exception
            Utils.LogException(ex, "SettingsView.chkAlignment_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Offers the global settings (the Global Settings button of the customization toolbar) on
    ''' the interactivities customized from now on.
    ''' </summary>
    Private Sub chkGlobalSettings_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            REngineCustomization.Utils.ShowApplyGlobalSettings = chkGlobalSettings.Checked
        Catch ex As Exception
            Utils.LogException(ex, "SettingsView.chkGlobalSettings_CheckedChanged")
        End Try
    End Sub

    Private Sub picSettingsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSettingsClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            Utils.LogException(ex, "SettingsViewpicSettingsClose_Click()")
        End Try
    End Sub

    Public Sub btnChangeSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeSetting.Click
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            GlobalVars.EverestMainInst.mnuFontSettings_Click(sender, e)
        Catch ex As Exception
            Utils.LogException(ex, "SettingsViewbtnChangeSetting_Click()")
        Finally
            ' The arrow cursor comes back whether the font settings call returns or throws.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
        End Try
    End Sub
    Private Sub SettingsView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Both are HTML color strings from the string resources; one color serves both
            ' mouse-down and mouse-over.
            Dim MouseOverColor As Color = ColorTranslator.FromHtml(Utils.GetString("FormButtonMouseOverColor"))
            Dim ButtonColor As Color = ColorTranslator.FromHtml(Utils.GetString("FormButtonColor"))
            btnChangeSetting.BackgroundImage = My.Resources.rescString.Final_Button_gradient
            btnChangeSetting.BackgroundImageLayout = ImageLayout.Stretch
            btnChangeSetting.BackColor = ButtonColor
            btnChangeSetting.FlatAppearance.MouseDownBackColor = MouseOverColor
            btnChangeSetting.FlatAppearance.MouseOverBackColor = MouseOverColor
            ' The checkbox mirrors the current interaction's right-to-left flag each time the form
            ' loads.
            If (REngineCustomization.Utils.gfrmInteractivityWizard.InteractionObject.RtoLflag = True) Then
                chkAlignment.Checked = True
            Else
                chkAlignment.Checked = False
            End If
        Catch ex As Exception
            Utils.LogException(ex, "SettingsView_Load()")
        End Try
    End Sub
    ''' <summary>
    ''' KeyPreview is set, so Escape closes the form even while a child control has focus.
    ''' </summary>
    Private Sub SettingsView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "SettingsView_KeyDown")
        End Try
    End Sub
End Class
