' Runs the tracking and output options of the interactivity publish dialog. Each tracking radio
' button updates the tips, labels and publish-path controls on this form, checks the same button
' on one entry of ScormOptions and then calls that entry's handler directly. Entry 0 serves SCORM
' 1.2, SCORM 2004 and AICC, entry 1 serves JavaScript and shared object, and entry 2 serves the
' LMS links and the fallback publish. The publish click stores the typed dimensions, picks a
' publish path from the checked buttons, closes this form and the global publish form, then copies
' the interactivity's sizes back into the editor and settings views. InitFlashComponents and
' InitHtmlComponents each reset the dialog's layout for one output type.
Imports RaptivityObjects
Imports RaptivityObjects.Interactivity
Imports Raptivity.Button
Imports REnginePublisher
Imports REngineSFO

Partial Public Class frmIntPublisher
    Inherits System.Windows.Forms.Form

#Region "Fields"


#End Region

#Region "Functions"

#Region "Publish Control Events"
    ''' <summary>
    ''' To handle the checked event when SCROM1.2 is checked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbtScorm12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles rbtScorm12.CheckedChanged
        ' CheckedChanged also fires when the button is cleared, and the If below ignores that
        ' case, so only the newly selected standard changes the form.
        Try
            'If version is 12 then selected the control
            If rbtScorm12.Checked Then
                'Show tracking tip info
                If (chkTracking.Checked = True) Then
                    ' The tip is shown only while tracking is on; with tracking off, the tip
                    ' controls keep whatever visibility they had.
                    picTrackingTip.Visible = True
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                End If
                'Tell tracker that the version is 12
                ScormOptions(0).rbtScorm12.Checked = True
                '' Show or hide proper links and textboxes
                ScormOptions(0).rbtScorm12_CheckedChanged(sender, e)
                ' These steps run after ScormOptions(0) has been told the version, so this form's
                ' shared-object, settings and path controls win over anything that handler
                ' changed.
                lblShredObjName.Visible = False
                txtSharedObjName.Visible = False
                lnklbSettings0.Visible = False
                lnklbSettings1.Visible = False
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True
                ' Each standard loads its own resource string into the same tracking label.
                lblTackingData.Text = GetString("Tracking_Data_Scrom12")
                lnklbClickHere.Visible = False
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtScorm12_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' To handle the checked event when SCROM2004 radiobutton is checked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbtScorm2004_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtScorm2004.CheckedChanged
        ' Mirrors the SCORM 1.2 handler step for step; only the resource key differs.
        Try
            If rbtScorm2004.Checked Then
                'Show tracking tip info
                If (chkTracking.Checked = True) Then
                    picTrackingTip.Visible = True
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                End If
                'Tell tracker that the version is 2004
                ScormOptions(0).rbtScorm2004.Checked = True
                ' Show or hide proper links and textboxes
                ScormOptions(0).rbtScorm2004_CheckedChanged(sender, e)
                lblShredObjName.Visible = False
                txtSharedObjName.Visible = False
                lnklbSettings0.Visible = False
                lnklbSettings1.Visible = False
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True
                lblTackingData.Text = GetString("Tracking_Data_Scorm2004")
                lnklbClickHere.Visible = False
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtScorm2004_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the SCORM handlers for AICC, keeping the choice in ScormOptions(0) so the publish
    ''' click routes it through that same entry.
    ''' </summary>
    Private Sub rbtAicc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAicc.CheckedChanged
        Try
            If rbtAicc.Checked Then
                'Show tracking tip info
                If (chkTracking.Checked = True) Then
                    picTrackingTip.Visible = True
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                End If
                'Tell tracker that the version is Aicc
                ScormOptions(0).rbtAicc.Checked = True
                ' Show or hide proper links and textboxes
                ScormOptions(0).rbtAicc_CheckedChanged(sender, e)
                lblShredObjName.Visible = False
                txtSharedObjName.Visible = False
                lnklbSettings0.Visible = False
                lnklbSettings1.Visible = False
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True
                lblTackingData.Text = GetString("Tracking_Data_Aicc")
                lnklbClickHere.Visible = False
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtAicc_CheckedChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the SCORM handlers for JavaScript, but uses ScormOptions(1) and is the only handler
    ''' that shows the click-here link.
    ''' </summary>
    Private Sub rbtJavascript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtJavascript.CheckedChanged
        Try
            If rbtJavascript.Checked Then
                'Show tracking tip info
                If (chkTracking.Checked = True) Then
                    picTrackingTip.Visible = True
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                End If
                'Tell tracker that the version is Javascript
                ScormOptions(1).rbtJavascript.Checked = True
                ' Show or hide proper links and textboxes
                ScormOptions(1).rbtJavascript_CheckedChanged(sender, e)
                lblShredObjName.Visible = False
                txtSharedObjName.Visible = False
                lnklbSettings0.Visible = False
                lnklbSettings1.Visible = False
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True
                lblTackingData.Text = GetString("Tracking_Data_Javascript")
                lnklbClickHere.Visible = True
                ' The link gets a fixed position on its parent and is brought to the front so
                ' overlapping controls do not hide it.
                lnklbClickHere.Location = New Point(320, 106)
                lnklbClickHere.BringToFront()
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtJavascript_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' To handle the click event when Publish button is clicked.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPublish.Click
        ' Any exception in the branches below goes to the Catch, so the dimension sync at the end
        ' runs only when publishing and closing finished without error.
        Try
            ' Width and height go to both the form and the interactivity instance before any
            ' branch runs, so every publish path sees the typed dimensions.
            CustomizedWidth = Me.txtViewWidth.Text
            CustomizedHeight = Me.txtViewHeight.Text

            _InteractivityInst.CustomizedWidth = Me.txtViewWidth.Text
            _InteractivityInst.CustomizedHeight = Me.txtViewHeight.Text

            'If user didn't checked tracking then publish out those object
            If chkTracking.Checked = False Then
                ' With tracking off, this form's own cmdPublish_Click publishes without tracking;
                ' the radio buttons are not consulted at all.
                Me.cmdPublish_Click(sender, e)
                Me.Close()
                ' Errors from closing the global publish form are discarded, so a failed close
                ' cannot skip the dimension sync below.
                If Not (GlobalVars.frmPublishInst Is Nothing) Then
                    Try
                        GlobalVars.frmPublishInst.Close()
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' Or evaluates all four operands; any of these standards publishes through
                ' ScormOptions(0).cmdPublish_Click.
                If rbtScorm12.Checked = True Or rbtScorm2004.Checked = True Or rbtAicc.Checked = True Or rbtTincan.Checked = True Then
                    ScormOptions(0).cmdPublish_Click(sender, e)
                    Me.Close()
                    If Not (GlobalVars.frmPublishInst Is Nothing) Then
                        Try
                            GlobalVars.frmPublishInst.Close()
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf rbtJavascript.Checked = True Or rbtSharedObject.Checked = True Then
                    ' The shared-object name is copied into ScormOptions(1) before its publish,
                    ' since the user typed it on this form and not on that entry.
                    ScormOptions(1).txtSharedObjName.Text = Me.txtSharedObjName.Text
                    ScormOptions(1).btnPublish_Click(sender, e)
                    Me.Close()
                    If Not (GlobalVars.frmPublishInst Is Nothing) Then
                        Try
                            GlobalVars.frmPublishInst.Close()
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    ' Reached when tracking is on but none of the six checked-state tests above is
                    ' true, so the LMS publish of ScormOptions(2) is the default path.
                    ScormOptions(2).btnLMSPublish_Click(sender, e)
                    Me.Close()
                    If Not (GlobalVars.frmPublishInst Is Nothing) Then
                        Try
                            GlobalVars.frmPublishInst.Close()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If

            ' Close does not end this method, so these lines still run after the form is closed
            ' and push the interactivity's stored dimensions into the editor and the data file.
            GlobalVars.InteractivityEditorViewInst.SetInteractivityHeightWidth()
            GlobalVars.InteractivityEditorViewInst.SetInteractivityHeightWidthInDat()
            ' The settings view gets the swf size and the interactivity's height, width, left and
            ' top from GlobalVars.InteractivityInst, not from the text boxes read above.
            GlobalVars.InteractivitySettingViewInst.SwfHeight = GlobalVars.InteractivityInst.swfHeight
            GlobalVars.InteractivitySettingViewInst.SwfWidth = GlobalVars.InteractivityInst.swfWidth
            GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractivityInst.InteractivityHeight
            GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractivityInst.InteractivityWidth
            GlobalVars.InteractivitySettingViewInst.Left = GlobalVars.InteractivityInst.InteractivityLeft
            GlobalVars.InteractivitySettingViewInst.Top = GlobalVars.InteractivityInst.InteractivityTop
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.btnPublish_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the compact Flash layout: form 582x228 with the tracking panel at top 92 and the button
    ''' panel at 138. Every tracking radio button and the HTML size tip are hidden.
    ''' </summary>
    Public Sub InitFlashComponents()
        Try
            lblTitle.Text = "Publish as Flash Output"
            pnlTracking.Size = New System.Drawing.Size(545, 40)
            pnlTracking.Top = 92
            pnlTracking.Left = 12
            pnlLocButtons.Size = New System.Drawing.Size(555, 45)
            pnlLocButtons.Top = 138
            pnlLocButtons.Left = 7
            ' The main panel is 15 pixels narrower and 43 pixels shorter than the form, leaving
            ' room for the window frame.
            Me.Size = New System.Drawing.Size(582, 228)
            pnlMainPanel.Size = New System.Drawing.Size(567, 185)
            rbtTincan.Visible = False
            rbtScorm12.Visible = False
            rbtScorm2004.Visible = False
            rbtAicc.Visible = False
            rbtJavascript.Visible = False
            rbtSharedObject.Visible = False
            lblShredObjName.Visible = False
            txtSharedObjName.Visible = False
            lnklbMoodle.Visible = False
            ' AS2 is selected by default for Flash output; the AS3 button is cleared.
            rbtAS2Publish.Checked = True
            rbtAS3Publish.Checked = False
            pnlDimensionsFlash.Visible = True
            pnlDimensionsHtml.Visible = False
            picSizeTip.Visible = False
            picTrackingTip.Visible = False
            lblTrackingTitle.Visible = False
            lblTackingData.Visible = False
            lnklbClickHere.Visible = False
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.InitFlashComponents")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the HTML5 layout. The form is 32 pixels taller than the Flash layout (260 against 228),
    ''' and the tracking and button panels move down by 35 and 30 pixels to make room for the HTML
    ''' dimensions panel.
    ''' </summary>
    Public Sub InitHtmlComponents()
        Try
            lblTitle.Text = "Publish as HTML5 Output"
            pnlTracking.Size = New System.Drawing.Size(545, 40)
            pnlTracking.Top = 127
            pnlTracking.Left = 12
            pnlLocButtons.Size = New System.Drawing.Size(555, 45)
            pnlLocButtons.Top = 168
            pnlLocButtons.Left = 7
            Me.Size = New System.Drawing.Size(582, 260)
            pnlMainPanel.Size = New System.Drawing.Size(567, 217)
            rbtTincan.Visible = False
            rbtScorm12.Visible = False
            rbtScorm2004.Visible = False
            rbtAicc.Visible = False
            rbtJavascript.Visible = False
            rbtSharedObject.Visible = False
            lnklbMoodle.Visible = False
            ' Both ActionScript buttons are cleared because neither applies to HTML5 output.
            rbtAS2Publish.Checked = False
            rbtAS3Publish.Checked = False
            pnlDimensionsFlash.Visible = False
            pnlDimensionsHtml.Visible = True
            ' The size tip appears only for these four pack names, compared as whole strings; any
            ' other name hides all six tip controls.
            If GlobalVars.InteractivityInst.PackName = "IT Pack" Or GlobalVars.InteractivityInst.PackName = "Raptivity Games TurboPack" Or GlobalVars.InteractivityInst.PackName = "Raptivity 3D TurboPack" Or GlobalVars.InteractivityInst.PackName = "Raptivity Evolve" Then
                picSizeTip.Visible = True
                lblSizeTitle.Visible = True
                lblSizeText1.Visible = True
                lblSizeText2.Visible = True
                lblSizeText3.Visible = True
                lblSizeText4.Visible = True
            Else
                picSizeTip.Visible = False
                lblSizeTitle.Visible = False
                lblSizeText1.Visible = False
                lblSizeText2.Visible = False
                lblSizeText3.Visible = False
                lblSizeText4.Visible = False
            End If
            picTrackingTip.Visible = False
            lnklbClickHere.Visible = False
            ' The tip texts are loaded whether or not the tip is visible.
            lblSizeTitle.Text = GetString("Size_Title_HTML5_Tip")
            lblSizeText1.Text = GetString("Size_Text1_HTML5")
            lblSizeText2.Text = GetString("Size_Text2_HTML5")
            lblSizeText3.Text = GetString("Size_Text3_HTML5")
            lblSizeText4.Text = GetString("Size_Text4_HTML5")
            lblTrackingTitle.Visible = False
            lblTackingData.Visible = False
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.InitHtmlComponents")
        End Try
    End Sub

    ''' <summary>
    ''' Filters keys typed into the shared-object name, allowing only digits, ASCII letters, space,
    ''' hyphen and underscore, plus Enter and Backspace for editing.
    ''' </summary>
    Private Sub txtSharedObjName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtSharedObjName.KeyPress
        Dim lngKeyCode As Integer
        ' Asc returns the character code that the ranges below test; for example "a" is 97 and
        ' passes the 97 to 122 check, while "." is 46 and falls through to the rejection.
        lngKeyCode = Asc(e.KeyChar)
        'Check for anum keys
        'numerics
        If lngKeyCode >= 48 _
            And lngKeyCode <= 57 Then
            e.Handled = False
        ElseIf lngKeyCode >= 65 _
            And lngKeyCode <= 90 Then
            e.Handled = False
        ElseIf lngKeyCode >= 97 _
            And lngKeyCode <= 122 Then
            e.Handled = False
        ElseIf lngKeyCode = 32 Then
            'Allow space
            e.Handled = False
        ElseIf lngKeyCode = 13 Then
            'Allow enter key
            e.Handled = False
        ElseIf lngKeyCode = 8 Then
            'Allow backspace key
            e.Handled = False
        ElseIf lngKeyCode = 45 Then
            'Allow "-" key
            e.Handled = False
        ElseIf lngKeyCode = 95 Then
            'Allow "_" key
            e.Handled = False
        Else
            ' Setting Handled to True stops the rejected character from reaching the text box.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles the shared-object choice. Unlike the other tracking buttons, it also calls
    ''' ScriptWorker_Load on ScormOptions(1) before checking and handling that entry's button, and
    ''' it shows the name field.
    ''' </summary>
    Private Sub rbtSharedObject_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles rbtSharedObject.CheckedChanged
        Try
            ' As in the other handlers, clearing the button does nothing.
            If rbtSharedObject.Checked Then
                If (chkTracking.Checked = True) Then
                    picTrackingTip.Visible = True
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                End If
                'Show Shared object name related controls
                lblShredObjName.Visible = True
                txtSharedObjName.Visible = True

                'Calling from Flash specific class
                ScormOptions(1).ScriptWorker_Load(sender, e)
                ScormOptions(1).rbtSharedObject.Checked = True
                ScormOptions(1).rbtSharedObject_CheckedChanged(sender, e)

                ' The name is prefilled from the interactivity and later copied back into
                ' ScormOptions(1) on publish; focus moves to the field so the user can edit it at
                ' once.
                Me.txtSharedObjName.Text = _InteractivityInst.SharedObjectName
                Me.txtSharedObjName.Focus()
                lnklbSettings0.Visible = False
                lnklbSettings1.Visible = False
                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True
                lnklbClickHere.Visible = False
                lblTackingData.Text = GetString("Tracking_Data_FlashShared")
            End If
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.rbtSharedObject_CheckedChanged")
        End Try
    End Sub
#End Region

#Region " Link label event "
    ''' <summary>
    ''' Forwards the Moodle link click to the LMS link handler of ScormOptions(2), passing the
    ''' original link event arguments.
    ''' </summary>
    Private Sub lnklbMoodle_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklbMoodle.LinkClicked
        Try
            ScormOptions(2).lnklblLMSLink_LinkClicked(sender, e)
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.lnklbMoodle_LinkClicked()")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the LMS settings of ScormOptions(2), passing a new EventArgs, so the link-click
    ''' details are not forwarded.
    ''' </summary>
    Private Sub lnklbSettings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklbSettings0.LinkClicked
        Try
            'Shows Moodle settings
            ScormOptions(2).btnLMSSettings_Click(sender, New System.EventArgs)
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.lnklbSettings_LinkClicked()")
        End Try
    End Sub
    ''' <summary>
    ''' Same action as lnklbSettings0; both settings links open the same LMS settings.
    ''' </summary>
    Private Sub lnklbSettings1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklbSettings1.LinkClicked
        Try
            'Shows Moodle settings
            ScormOptions(2).btnLMSSettings_Click(sender, New System.EventArgs)
        Catch ex As Exception
            LogException(ex, "frmIntPublisher.lnklbSettings1_LinkClicked()")
        End Try
    End Sub
#End Region

#End Region

End Class
