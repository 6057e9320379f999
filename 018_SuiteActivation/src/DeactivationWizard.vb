''' <summary>
''' Drives a multi-step deactivation dialog whose frame sequence is owned by a
''' DeactivationWizardHandler that Load creates. Each navigation event asks the handler to move,
''' then re-reads which of Next and Back may stay enabled. Leaving before the Finish frame asks for
''' confirmation, and on the SerialKey frame a confirmed exit also deletes the "DeactivationRequest"
''' file entry. The exit button and the Closing handler share lbExitButton, so once either has
''' confirmed or reached Finish, the other does not ask again. Help is shown from the compiled help
''' file set in Load, or from a file passed to SetHelpFileNamespace.
''' </summary>
Public Class DeactivationWizard

    Private Const CLASSNAME As String = "DeactivationWizard"
    ''' <summary>
    ''' Used both as the help keyword and as the topic opened by the help button and the key
    ''' handler.
    ''' </summary>
    Private Const HELP_PAGE As String = "Deactivation.htm"

    ''' <summary>
    ''' Created in Load; Closing tests it for Nothing because the form can close before Load has
    ''' run.
    ''' </summary>
    Private gFormController As DeactivationWizardHandler

    ''' <summary>
    ''' True once leaving is confirmed or the wizard is on Finish; Closing reads it to skip its own
    ''' prompt.
    ''' </summary>
    Private lbExitButton As Boolean
    Private Sub DeactivationWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Built before any handler can fire, since every navigation and exit path reads it.
        gFormController = New DeactivationWizardHandler(Me)
        AddHandler Me.KeyDown, AddressOf ActivationWizard_KeyDown
        ' Setting SelectedIndex to 0 on an empty list would throw, so the first pack is
        ' preselected only when one exists.
        If clbPackList.Items.Count <> 0 Then
            clbPackList.SelectedIndex = 0
        End If

        ' Set namespace for help file
        hlpEditor.HelpNamespace = Utils.GetBelrivoPath & "\help\Belrivo.chm"

    End Sub

    Private Sub btnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        ' The handler decides per frame which directions are possible, so both button states are
        ' refreshed after every move.
        gFormController.NavigateToNextFrame()
        btnNext2.Enabled = gFormController.IsNextButtonEnabled()
        btnBack2.Enabled = gFormController.IsPreviousButtonEnabled()
    End Sub

    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack2.Click
        gFormController.NavigateToPreviousFrame()
        btnNext2.Enabled = gFormController.IsNextButtonEnabled()
        btnBack2.Enabled = gFormController.IsPreviousButtonEnabled()
    End Sub

    Private Sub btnExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit2.Click

        Try

            ' Reset on each click, so a declined prompt leaves Closing free to ask again later.
            lbExitButton = False
            If (gFormController.CurrentFrame = DeactivationWizardHandler.Frame.Finish) Then
                lbExitButton = True
                Me.Close()
            Else
                If MsgBox(Utils.GetString("NO_DEACTIVATION_COMPLETED"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Utils.GetString(CStr(1026))) = MsgBoxResult.Yes Then

                    ' Only a confirmed exit from the SerialKey frame discards the stored request
                    ' entry; later frames keep it.
                    If gFormController.CurrentFrame = DeactivationWizardHandler.Frame.SerialKey Then
                        Dim lObj As New FileManager
                        lObj.DeleteFileEntry("DeactivationRequest")
                    End If

                    lbExitButton = True
                    Me.Close()
                Else
                    ' Clearing DialogResult stops a button-assigned result from closing the dialog
                    ' after the user declines.
                    Me.DialogResult = System.Windows.Forms.DialogResult.None
                End If
            End If

        Catch ex As Exception
            Utils.LogException("DeactivationWizard.btnExit2_Click, " & ex.Source, ex.Message, False)
        End Try

    End Sub

    Private Sub linkActivate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start(Utils.OfflineDeactivationUrl)
        Catch ex As Exception
            Utils.LogException("DeactivationWizard.btnExit2_Click, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    Private Sub linksamples_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/Demo%20Courses/Interactivity%20Builder%20Sample%20Course/Content/All.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub linkNewsLetter_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://vendor.example/News%20And%20Events/news.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub linkWebinar_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://vendor.example/Webinar/webinar_registration.htm")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hands the mailto link to the system's default mail handler; a failure is logged instead of
    ''' raised.
    ''' </summary>
    Private Sub linkSupport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkSupport.LinkClicked
        Try
            System.Diagnostics.Process.Start("mailto:support@vendor.example")
        Catch ex As Exception
            Utils.LogException("DeactivationWizard.linkSupport_LinkClicked, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the help path set in Load, so it only takes effect when called after Load.
    ''' </summary>
    Public Sub SetHelpFileNamespace(ByVal filename As String)
        hlpEditor.HelpNamespace = filename
    End Sub

    Private Sub ActivationWizard_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' This key value opens the HELP_PAGE topic, the same path btnHelp_Click uses.
        If (e.KeyValue = 112) Then
            hlpEditor.SetShowHelp(Me, True)
            hlpEditor.SetHelpKeyword(Me, HELP_PAGE)
            Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, HELP_PAGE)
        End If
        If (e.KeyCode = System.Windows.Forms.Keys.Escape) Then
            ' Escape goes through the same confirmation and cleanup as the exit button.
            btnExit2_Click(sender, e)
        End If
    End Sub

    Private Sub btnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLog.Click
        Try
            ' Opens the license log from the common application data folder with its associated
            ' program; a missing file or program is logged.
            System.Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo\License_ViewLog.txt")
        Catch ex As Exception
            Utils.LogException("DeactivationWizard.btnViewLog_Click, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    Private Sub txtSerialkey_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSerialkey.KeyUp
        ' This key in the serial key box advances exactly as the Next button does, including the
        ' button-state refresh.
        If e.KeyValue = 13 Then
            gFormController.NavigateToNextFrame()
            btnNext2.Enabled = gFormController.IsNextButtonEnabled()
            btnBack2.Enabled = gFormController.IsPreviousButtonEnabled()
        End If
    End Sub

    Private Sub DeactivationWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Skips the prompt when the controller was never built or when the exit button already
            ' confirmed, so the question appears only once.
            If Not Me.gFormController Is Nothing AndAlso lbExitButton = False Then
                If (gFormController.CurrentFrame = DeactivationWizardHandler.Frame.Finish) Then
                    lbExitButton = True
                    Me.Close()
                Else
                    If MsgBox(Utils.GetString("NO_PACK_DEACTIVATED"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Utils.GetString(CStr(1026))) = MsgBoxResult.Yes Then

                        ' Same cleanup rule as the exit button: the pending request entry is
                        ' removed only when leaving from the SerialKey frame.
                        If gFormController.CurrentFrame = DeactivationWizardHandler.Frame.SerialKey Then
                            Dim lObj As New FileManager
                            lObj.DeleteFileEntry("DeactivationRequest")
                        End If
                        lbExitButton = True
                        Me.Close()
                    Else
                        Me.DialogResult = System.Windows.Forms.DialogResult.None
                        ' Cancelling the event keeps the form open when the user declines to
                        ' leave.
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Utils.LogException("DeactivationWizard.DeactivationWizard_Closing, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the offline deactivation address from Utils with the default handler, and logs any
    ''' failure.
    ''' </summary>
    Private Sub linkActivate_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkDeactivate.LinkClicked
        Try
            System.Diagnostics.Process.Start(Utils.OfflineDeactivationUrl)
        Catch ex As Exception
            Utils.LogException("DeactivationWizard.linkActivate_LinkClicked, " & ex.Source, ex.Message, False)
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Try
            hlpEditor.SetShowHelp(Me, True)
            hlpEditor.SetHelpKeyword(Me, HELP_PAGE)
            Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, HELP_PAGE)
        Catch ex As Exception
            Utils.LogException("DeactivationWizard.btnHelp_Click, " & ex.Source, ex.Message, False)
        End Try

    End Sub


    Private Sub tbRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRequest.Click
        ' Selecting the whole text on click lets the request be copied in one step.
        tbRequest.SelectAll()
    End Sub
End Class
