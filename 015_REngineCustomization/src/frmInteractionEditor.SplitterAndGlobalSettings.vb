' Handles layout and global-settings actions for the interaction editor form. When the splitter
' moves, the handler keeps it within bounds that depend on the alignment, resizes the flash stage
' for fit-to-view, widens the parameter panels to fill the opposite split panel and refreshes the
' zoom readout. panelResize shifts the same panels by how far the splitter moved since its
' previous call. Applying global settings asks for confirmation, pushes the settings through the
' interaction interface, saves, disposes this form's controls and hosts a freshly built editor in
' the same parent. Smaller handlers forward clicks, cap the stage width, focus flagged integer
' text boxes, back up the working library file and parse a brace-and-separator string into a 2-D
' array.
Imports System.IO
Imports System.Runtime.InteropServices
Imports REngineSkinsManager

Imports REngineChabby
Imports REnginePermitManager
Imports REngineInteractionManager

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region "Properties Declaration"

#End Region


    ''' <summary>
    ''' Keeps the splitter between a start bound and an end bound that depend on Utils.DCAlignment,
    ''' then lays out the flash stage, the parameter panels and the zoom labels for the new
    ''' position. Example: Right alignment with a 1000 px wide container gives bounds 329 and 662; a
    ''' distance of 500 lays out in place, 300 is moved back to 329 and 700 to 662. For any other
    ''' alignment value both bounds stay 0, so the in-range case cannot match and the event falls
    ''' into one of the snapping branches.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Try
            Dim lngDefaultStartPosition As Integer = 0
            Dim lngDefaultEndPosition As Integer = 0

            'Code to modify global control properties with Utils"
            SplitContainer1.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
            ' Colour and splitter width are reapplied on every move, so values set for them
            ' elsewhere are overwritten here.
            SplitContainer1.SplitterWidth = 9

            'Set start and end positions of header on DC alignment (left/right)"
            If Utils.DCAlignment = "Right" Then    'Right Aligned"
                ' The end bound is measured back from the container's width, so it follows the
                ' container size while the start bound stays fixed.
                lngDefaultStartPosition = 329
                lngDefaultEndPosition = SplitContainer1.Width - 338
            ElseIf Utils.DCAlignment = "Left" Then  'Left Aligned"
                lngDefaultStartPosition = 340
                lngDefaultEndPosition = SplitContainer1.Width - 338
            End If

            'Set some basic conditions"
            FlashPanel.AutoScroll = False

            ' Strictly inside both bounds the splitter stays where the user put it and only the
            ' layout is refreshed.
            If SplitContainer1.SplitterDistance < lngDefaultEndPosition And SplitContainer1.SplitterDistance > lngDefaultStartPosition Then

                'check default size menu item to show view options"
                If mnuDefaultSize.Checked = True Then
                    SetSize(True)
                Else
                    SetSize(False)
                End If

                ' Leaving here also skips the parameter-panel layout and the zoom update further
                ' down.
                If FlashPanelHeightLimit = 0 Then Exit Sub 'set to zero if main interation is not available and causing zero division problemm"

                If Utils.FittoViewRadioButton.Checked = True Then
                    FitFlashToStage(True)
                    ' objfrmIMSettings supplies the aspect calculation, so without it the stage
                    ' keeps its size and only the height check below runs.
                    If Not objfrmIMSettings Is Nothing Then

                        If Utils.DCAlignment = "Right" Then
                            ' The stage sits in the panel opposite the parameter area: Panel1 for
                            ' Right alignment, Panel2 for Left. Example: Panel1 600 px wide gives
                            ' a stage 550 px wide and a FlashPanel 578 px wide; the stage height
                            ' is what GetWidthAspectWRTHeight returns for 578, minus 7, and the
                            ' panel is 25 px taller than the stage.
                            axFlshInteraction.Width = SplitContainer1.Panel1.Width - 50
                        ElseIf Utils.DCAlignment = "Left" Then
                            axFlshInteraction.Width = SplitContainer1.Panel2.Width - 50
                        End If

                        OrigFlashPanelHeight = FlashPanelHeightLimit - 80 'setting fit to view height"
                        FlashPanel.Width = axFlshInteraction.Width + 18 + 10  'besides flash object there is vertical scrollbar and margin"
                        axFlshInteraction.Height = objfrmIMSettings.GetWidthAspectWRTHeight(FlashPanel.Width) - 7
                        FlashPanel.Height = axFlshInteraction.Height + 25
                        axFlshInteraction.Top = 4
                        axFlshInteraction.Left = 9
                    End If

                    ' If the fitted panel's bottom comes within 30 px of the height limit,
                    ' SplitFlag is set and the panel falls back to OrigFlashPanelHeight; SplitFlag
                    ' then decides which path the snapping branches below take on later moves.
                    If FlashPanel.Height + FlashPanel.Top >= FlashPanelHeightLimit - 30 Then
                        SplitFlag = True
                        FlashPanel.Height = OrigFlashPanelHeight
                        If Utils.FittoViewRadioButton.Checked = True Then
                            CalculateFitViewRestriction()
                        End If
                    End If
                End If

                If Utils.DCAlignment = "Right" Then
                    ' The parameter area fills the other panel less 24 px, and the input, output
                    ' and interaction panels all take the width left beside LeftPanel. Example:
                    ' Panel2 700 px, LeftPanel 200 px and a 30 px picPanelMovement give 676, 476
                    ' and a left edge of 636, keeping picPanelMovement 10 px from the right edge.
                    picSetParameterValue.Width = SplitContainer1.Panel2.Width - 24
                    InputOutputParameterPanel.Width = picSetParameterValue.Width - LeftPanel.Width
                    InputParameterPanel.Width = InputOutputParameterPanel.Width
                    OutputParameterPanel.Width = InputOutputParameterPanel.Width
                    InteractionPanel.Width = InputOutputParameterPanel.Width
                    picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10

                    Try
                        ' The selected node's Tag is late bound and is expected to expose Width;
                        ' no selection, or a Tag without Width, raises an exception that is caught
                        ' and ignored so the rest of the layout still runs.
                        tvwInputTree.SelectedNode.Tag.Width = InputOutputParameterPanel.Width
                    Catch ex As Exception
                    End Try

                End If

                If Utils.DCAlignment = "Left" Then
                    ' Same layout as the Right case, measured from Panel1 instead.
                    picSetParameterValue.Width = SplitContainer1.Panel1.Width - 24
                    InputOutputParameterPanel.Width = picSetParameterValue.Width - LeftPanel.Width
                    InputParameterPanel.Width = InputOutputParameterPanel.Width
                    OutputParameterPanel.Width = InputOutputParameterPanel.Width
                    InteractionPanel.Width = InputOutputParameterPanel.Width
                    picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10

                    Try
                        tvwInputTree.SelectedNode.Tag.Width = InputOutputParameterPanel.Width
                    Catch ex As Exception
                    End Try

                End If

            ElseIf SplitContainer1.SplitterDistance <= lngDefaultStartPosition Then

                'Code to confirm movement of splitter distance"
                If SplitFlag = False Then

                    ' Below the start bound. SplitFlag and TempSplitterDistance are only read
                    ' here. For Right or Left alignment each path puts the splitter back at the
                    ' start bound; with fit-to-view selected the stage is then refitted through
                    ' mnuFitToScreen_Click, which receives this handler's sender and
                    ' SplitterEventArgs.
                    If SplitContainer1.SplitterDistance <= TempSplitterDistance Then


                        If Utils.DCAlignment = "Right" Then
                            SplitContainer1.SplitterDistance = lngDefaultStartPosition

                        ElseIf Utils.DCAlignment = "Left" Then
                            If Utils.DefaultViewRadioButton.Checked = True Then
                                SplitContainer1.SplitterDistance = lngDefaultStartPosition
                            Else
                                If InteractionObject.InteractionName = "Pre-Class Trivia" Then
                                    SplitContainer1.SplitterDistance = lngDefaultStartPosition
                                Else
                                    SplitContainer1.SplitterDistance = lngDefaultStartPosition
                                End If
                            End If
                        End If


                        If Utils.FittoViewRadioButton.Checked = True Then
                            mnuFitToScreen_Click(sender, e)
                        End If

                    Else

                        SplitContainer1.SplitterDistance = lngDefaultStartPosition
                        If Utils.FittoViewRadioButton.Checked = True Then
                            mnuFitToScreen_Click(sender, e)
                        End If

                    End If


                Else


                    ' With SplitFlag set the splitter goes to the same start bound, without the
                    ' comparison against TempSplitterDistance.
                    If Utils.DCAlignment = "Right" Then
                        SplitContainer1.SplitterDistance = lngDefaultStartPosition

                    ElseIf Utils.DCAlignment = "Left" Then
                        If Utils.DefaultViewRadioButton.Checked = True Then
                            SplitContainer1.SplitterDistance = lngDefaultStartPosition
                        Else
                            If InteractionObject.InteractionName = "Pre-Class Trivia" Then
                                SplitContainer1.SplitterDistance = lngDefaultStartPosition
                            Else
                                SplitContainer1.SplitterDistance = lngDefaultStartPosition
                            End If
                        End If
                    End If

                    If Utils.FittoViewRadioButton.Checked = True Then
                        mnuFitToScreen_Click(sender, e)
                    End If

                End If

                ' After snapping, the parameter panels are laid out as in the in-range case,
                ' against the corrected splitter position.
                If Utils.DCAlignment = "Right" Then
                    picSetParameterValue.Width = SplitContainer1.Panel2.Width - 24
                    InputOutputParameterPanel.Width = picSetParameterValue.Width - LeftPanel.Width
                    InputParameterPanel.Width = InputOutputParameterPanel.Width
                    OutputParameterPanel.Width = InputOutputParameterPanel.Width
                    InteractionPanel.Width = InputOutputParameterPanel.Width
                    picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10

                    Try
                        tvwInputTree.SelectedNode.Tag.Width = InputOutputParameterPanel.Width
                    Catch ex As Exception
                    End Try
                End If

                If Utils.DCAlignment = "Left" Then
                    picSetParameterValue.Width = SplitContainer1.Panel1.Width - 24
                    InputOutputParameterPanel.Width = picSetParameterValue.Width - LeftPanel.Width
                    InputParameterPanel.Width = InputOutputParameterPanel.Width
                    OutputParameterPanel.Width = InputOutputParameterPanel.Width
                    InteractionPanel.Width = InputOutputParameterPanel.Width
                    picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10

                    Try
                        tvwInputTree.SelectedNode.Tag.Width = InputOutputParameterPanel.Width
                    Catch ex As Exception
                    End Try
                End If

            ElseIf SplitContainer1.SplitterDistance >= lngDefaultEndPosition Then

                'Code to confirm movement of splitter distance"
                If SplitFlag = False Then

                    ' Mirror of the start-bound case: for Right or Left alignment every path puts
                    ' the splitter at the end bound, the container width minus 338, and
                    ' fit-to-view is reapplied if selected.
                    If SplitContainer1.SplitterDistance >= TempSplitterDistance Then


                        If Utils.DCAlignment = "Right" Then
                            If Utils.DefaultViewRadioButton.Checked = True Then
                                SplitContainer1.SplitterDistance = lngDefaultEndPosition
                            Else
                                If InteractionObject.InteractionName = "Pre-Class Trivia" Then
                                    SplitContainer1.SplitterDistance = lngDefaultEndPosition
                                Else
                                    SplitContainer1.SplitterDistance = lngDefaultEndPosition
                                End If
                            End If
                        ElseIf Utils.DCAlignment = "Left" Then
                            SplitContainer1.SplitterDistance = lngDefaultEndPosition
                        End If

                        If Utils.FittoViewRadioButton.Checked = True Then
                            mnuFitToScreen_Click(sender, e)
                        End If

                    Else
                        SplitContainer1.SplitterDistance = lngDefaultEndPosition

                        If Utils.FittoViewRadioButton.Checked = True Then
                            mnuFitToScreen_Click(sender, e)
                        End If

                    End If ' end to Splitterdistance >= tempSplitter"

                Else

                    If Utils.DCAlignment = "Right" Then
                        If Utils.DefaultViewRadioButton.Checked = True Then
                            SplitContainer1.SplitterDistance = lngDefaultEndPosition
                        Else
                            If InteractionObject.InteractionName = "Pre-Class Trivia" Then
                                SplitContainer1.SplitterDistance = lngDefaultEndPosition
                            Else
                                SplitContainer1.SplitterDistance = lngDefaultEndPosition
                            End If
                        End If
                    ElseIf Utils.DCAlignment = "Left" Then
                        SplitContainer1.SplitterDistance = lngDefaultEndPosition
                    End If

                    If Utils.FittoViewRadioButton.Checked = True Then
                        mnuFitToScreen_Click(sender, e)
                    End If


                End If

                If Utils.DCAlignment = "Right" Then
                    picSetParameterValue.Width = SplitContainer1.Panel2.Width - 24
                    InputOutputParameterPanel.Width = picSetParameterValue.Width - LeftPanel.Width
                    InputParameterPanel.Width = InputOutputParameterPanel.Width
                    OutputParameterPanel.Width = InputOutputParameterPanel.Width
                    InteractionPanel.Width = InputOutputParameterPanel.Width
                    picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10
                    Try
                        tvwInputTree.SelectedNode.Tag.Width = InputOutputParameterPanel.Width
                    Catch ex As Exception
                    End Try
                End If

                If Utils.DCAlignment = "Left" Then
                    picSetParameterValue.Width = SplitContainer1.Panel1.Width - 24
                    InputOutputParameterPanel.Width = picSetParameterValue.Width - LeftPanel.Width
                    InputParameterPanel.Width = InputOutputParameterPanel.Width
                    OutputParameterPanel.Width = InputOutputParameterPanel.Width
                    InteractionPanel.Width = InputOutputParameterPanel.Width
                    picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10
                    Try
                        tvwInputTree.SelectedNode.Tag.Width = InputOutputParameterPanel.Width
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' Runs after every branch: the zoom panel's left edge is set so its right edge lines
            ' up with the stage width, and it sits 2 px below the stage.
            pnlZoomInfo.Left = axFlshInteraction.Width - pnlZoomInfo.Width
            pnlZoomInfo.Top = axFlshInteraction.Height + 2

            lblPercentage.BringToFront()

            Dim lngPercentage As Integer = 0
            Dim lngZoomWidth, lngZoomHeight As Object
            ' The zoom shown is the mean of the horizontal and vertical scale against the SWF's
            ' native size. Example: a 400 x 300 stage for an 800 x 600 SWF gives 50 and 50, shown
            ' as 50%; the fractional result is rounded when stored in the Integer. A zero swfWidth
            ' or swfHeight ends in an exception that the Catch below logs.
            lngZoomWidth = Convert.ToInt32(axFlshInteraction.Width) * 100 / InteractionObject.swfWidth
            lngZoomHeight = Convert.ToInt32(axFlshInteraction.Height) * 100 / InteractionObject.swfHeight
            lngPercentage = (lngZoomWidth + lngZoomHeight) / 2
            lblPercentage.Text = lngPercentage & "%"

            lblDimensions.Text = "(" & axFlshInteraction.Width & " X " & axFlshInteraction.Height & " px)"
            pnlMoreInfoTitle.BringToFront()
            pnlMoreInfoDesc.BringToFront()

            ' Scrolling is turned back on only here, after all sizing is done.
            FlashPanel.AutoScroll = True

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.SplitContainer1_SplitterMoved")
        End Try
    End Sub

    'update : 15-oct-2008. splitter width of module view will be auto calculated"
    Public Sub panelResize()
        ' Shifts the parameter panels by how far the splitter moved since the previous call, with
        ' OrigSpliterDistance as the last seen position. Example: previous 400 and current 350
        ' give nResize 50; with Right alignment the input/output and output panels grow by 50,
        ' with Left they shrink by 50. InputParameterPanel follows the input/output panel and
        ' InteractionPanel follows the output panel.
        Try
            Dim sSplitterCount
            sSplitterCount = SplitContainer1.SplitterDistance
            Dim nResize
            nResize = OrigSpliterDistance - sSplitterCount

            ' When the splitter has not moved no width changes, but the stored position is still
            ' refreshed below.
            If Not (OrigSpliterDistance = sSplitterCount) Then
                If Utils.DCAlignment = "Right" Then
                    If nResize >= 0 Then
                        InputOutputParameterPanel.Width = InputOutputParameterPanel.Width + nResize
                        InputParameterPanel.Width = InputOutputParameterPanel.Width
                        OutputParameterPanel.Width = OutputParameterPanel.Width + nResize
                        InteractionPanel.Width = OutputParameterPanel.Width
                    ElseIf nResize < 0 Then
                        InputOutputParameterPanel.Width = InputOutputParameterPanel.Width + nResize
                        InputParameterPanel.Width = InputOutputParameterPanel.Width
                        OutputParameterPanel.Width = OutputParameterPanel.Width + nResize
                        InteractionPanel.Width = OutputParameterPanel.Width
                    End If
                End If
                If Utils.DCAlignment = "Left" Then
                    If nResize >= 0 Then
                        InputOutputParameterPanel.Width = InputOutputParameterPanel.Width - nResize
                        InputParameterPanel.Width = InputOutputParameterPanel.Width
                        OutputParameterPanel.Width = OutputParameterPanel.Width - nResize
                        InteractionPanel.Width = OutputParameterPanel.Width
                    ElseIf nResize < 0 Then
                        InputOutputParameterPanel.Width = InputOutputParameterPanel.Width - nResize
                        InputParameterPanel.Width = InputOutputParameterPanel.Width
                        OutputParameterPanel.Width = OutputParameterPanel.Width - nResize
                        InteractionPanel.Width = OutputParameterPanel.Width
                    End If
                End If
                If Utils.DCAlignment = "Bottom" Then
                End If
            End If
            ' Recording the current position makes the next call measure only the new movement
            ' instead of reapplying the whole distance from an older position.
            OrigSpliterDistance = SplitContainer1.SplitterDistance
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.panelResize")
        End Try
    End Sub

    Private Sub cmdOK_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_new.Click
        ' Forwards to btnOK so the new-style button shares btnOK's Click handling.
        btnOK.PerformClick()
    End Sub

    Private Sub cmdCancel_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel_new.Click
        btnCancel.PerformClick()
    End Sub

    ''' <summary>
    ''' Handles cmbHelp_new despite the method name and forwards to btnHelp.
    ''' </summary>
    Private Sub VistaButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHelp_new.Click
        btnHelp.PerformClick()
    End Sub

    Private Sub CenterJustifyFlash()
        Try
            ' Caps the stage width at 775 px; narrower widths and the stage's position are left
            ' unchanged.
            If axFlshInteraction.Width > 775 Then
                axFlshInteraction.Width = 775
            Else
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.CenterJustifyFlash")
        End Try
    End Sub

    Private Sub lblTargetViewSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Any error raised while opening the settings form is logged instead of reaching the
            ' click.
            ShowSettingsForm()
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.lblTargetViewSize_Click")
        End Try

    End Sub

    Private Sub FocusUnfocusTextBox(ByVal prmObjPanel As System.Windows.Forms.Panel)
        Try
            ' Only the panel's direct children are visited, so text boxes inside nested containers
            ' are missed. A box gets focus when its Tag is an Attribute of type "Integer" with
            ' AttributeSetFocus set; if several qualify, each Focus call moves focus on and the
            ' last one in control order keeps it.
            For Each aControl As Control In prmObjPanel.Controls
                If TypeOf aControl Is TextBox Then
                    Dim objTextBox As TextBox
                    objTextBox = aControl
                    If Not objTextBox.Tag Is Nothing Then
                        If TypeOf objTextBox.Tag Is Attribute Then
                            Dim objAttribute As Attribute
                            objAttribute = objTextBox.Tag
                            If objAttribute.AttributeType = "Integer" Then
                                If objAttribute.AttributeSetFocus = True Then
                                    objTextBox.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.FocusUnfocusTextBox")
        End Try
    End Sub

    Private Sub BackUpDll()
        Try

            ' While this branch is taken no copy is made, so lbDllBackUpFilePath keeps its
            ' previous value.
            If Utils.ApplyGlobalSettings = True Or Utils.IsGSUndoRedo = True Then    'we don't wanna take backup in case of "Global Settings Undo Redo

            Else

                Dim lbDllFolderPath As String
                ' gsfiles is created in the temp folder's parent directory. Example: a temp path
                ' ending in \work\temp gives \work\gsfiles\.
                If Not Directory.Exists(Path.GetDirectoryName(Utils.mstrTempFolderPath) + "\gsfiles") Then
                    Directory.CreateDirectory(Path.GetDirectoryName(Utils.mstrTempFolderPath) + "\gsfiles")
                End If
                lbDllFolderPath = Path.GetDirectoryName(Utils.mstrTempFolderPath) + "\gsfiles\"
                ' The tick count gives each backup a distinct name per call, and the full path is
                ' kept in lbDllBackUpFilePath for use elsewhere in the form. File.Copy does not
                ' overwrite, so an existing target throws and is logged.
                lbDllBackUpFilePath = lbDllFolderPath + DateTime.Now.Ticks.ToString() + ".dll"
                File.Copy(Utils.mstrTempFolderPath + "\trial.dll", lbDllBackUpFilePath)

            End If

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.BackUpDll")
        End Try
    End Sub


    Private Sub cmdMainSplit_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Dim objINIFile As REnginePathManager.REnginePathManager.INIFile = Utils.INIManager
            ' Flips the docked flag and puts MainPanel back at the left edge.
            If blnWindowDocked = True Then
                blnWindowDocked = False
            Else
                blnWindowDocked = True
            End If
            MainPanel.Left = 0
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.cmdMainSplit_Click")
        End Try
    End Sub

    Public Function mnuApplyGlobalSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) As Boolean Handles mnuApplyGlobalSettings.Click
        Dim strApplyGlobalSettingsMsg As String
        strApplyGlobalSettingsMsg = String.Empty
        Dim lngMsgBoxId As Integer
        Try

            ' Returns True only when the reply is 6 and the steps below finish without an
            ' exception; any other reply clears Utils.ApplyGlobalSettings and returns False. The
            ' reply is held in a String and compared with 6 through VB's implicit conversion.
            lngMsgBoxId = 36
            strApplyGlobalSettingsMsg = MsgBox(Utils.GetString("GlobalSettings_DC"), lngMsgBoxId, Utils.GetString(101))

            If strApplyGlobalSettingsMsg = 6 Then
                ' Parent is read first because this form is closed and its controls disposed
                ' further down; the captured host later receives the new editor.
                Dim lctlHost As Control = Parent
                ' The flag stays True after a successful apply, and while it is set BackUpDll
                ' takes no copy.
                Utils.ApplyGlobalSettings = True

                ' Flag this so the flash color changes should render right away
                Utils.gblnIsColorThemeApplied = True

                ' The storyboard timer is stopped and Utils.lObjAryLst is replaced with an empty
                ' list before the apply and save calls.
                StoryBoardTimer.Enabled = False
                Utils.lObjAryLst = New ArrayList

                ' Settings are applied before the save so that the XML written next already holds
                ' them.
                InteractionInterfaceObject.ApplyGlobalSettings(sender, e) 'sub

                InteractionInterfaceObject.SaveXMLEventHandler(sender, e) 'sub
                ' The global fonts, colours and background go into the saved interactivity, which
                ' the editor is made anew from below.
                Utils.SetGlobalSettings(InteractionObject.InteractionXMLSaveLocation)

                Utils.ClearUnusedFiles()

                'Dispose form related controls
                Utils.CollectAllControls(Me)

                'controls are disposed, but memory is not deallocated
                Utils.DisposeAllControls()

                ' Without an interaction manager nothing is rebuilt, yet True is still returned.
                If Not InteractionObject.interactionMgr Is Nothing Then
                    InteractionObject.interactionMgr.CustomizeForGlobalSettings()
                    ' The editor made anew takes this one's place where the program shows it (the
                    ' save above closed this one).
                    If lctlHost IsNot Nothing AndAlso Utils.gfrmInteractivityEditor IsNot Me Then
                        ' A Form has to be non-top-level before it can be added to another
                        ' control's Controls collection; the IsNot Me check keeps this disposed
                        ' form from being added back.
                        Utils.gfrmInteractivityEditor.TopLevel = False
                        lctlHost.Controls.Add(Utils.gfrmInteractivityEditor)
                        Utils.gfrmInteractivityEditor.Show()
                    End If
                End If

                Return True
            End If

            Utils.ApplyGlobalSettings = False
            Return False

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.mnuApplyGlobalSettings_Click")
            Return False
        End Try
    End Function

    Private Sub mnuChangeGlobalSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeGlobalSettings.Click

        Dim objTextFontView As TextFontSettingsView
        Try

            ' The font view is filled from this form's current TextFontName and TextFontSize,
            ' loaded and shown, and its values are copied back as soon as Show returns.
            objTextFontView = New TextFontSettingsView()
            objTextFontView.TextFontName = TextFontName
            objTextFontView.TextFontSize = TextFontSize
            objTextFontView.Load()
            objTextFontView.Show()
            TextFontName = objTextFontView.TextFontName
            TextFontSize = objTextFontView.TextFontSize

        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.mnuChangeGlobalSettings_Click")
        Finally
            objTextFontView = Nothing
        End Try

    End Sub

    Private Sub frmInteractionEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps MainPanel at the left edge whenever the form is resized, the same reset
        ' cmdMainSplit_Click does.
        MainPanel.Left = 0
        Try
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.frmInteractionEditor_SizeChanged")
        End Try
    End Sub

    Public Function Parser(ByVal inputString As String, ByVal _array(,) As String) As String(,)
        Dim counterchar As Integer = 0
        Dim inputArray() As String

        ' Expects comma-separated rows such as {a$::$b}, each split on $::$ into fields. The shape
        ' comes from the input: the row bound is the element count minus 2 and the column bound is
        ' the second element's field count minus 1, both VB upper bounds, so the array is one
        ' larger in each dimension. Example: "{a$::$b},{c$::$d},{}" gives 3 elements, bounds 1 and
        ' 1, a 2 x 2 array. Fewer than two elements makes inputArray(1) fail, and with no handler
        ' here the exception reaches the caller. The class fields _row and _col are updated, and
        ' the incoming _array is replaced.
        inputArray = inputString.Split(","c)
        inputArray(0).Remove(0, 0)
        _row = inputArray.Length - 2
        _col = inputArray(1).Split(New String() {"$::$"}, StringSplitOptions.None).Length - 1

        _array = New String(_row, _col) {}

        For Each strLine As String In inputArray
            Dim chars() As Char = {"{"c, "}"c}
            ' Only braces at the very ends are trimmed, so a space before { leaves the brace in
            ' the first field.
            Dim str As String = strLine.Trim(chars)
            Dim strCoord() As String
            strCoord = str.Split(New String() {"$::$"}, StringSplitOptions.None)
            ' Elements without a $::$ separator, such as the trailing {}, give one field and take
            ' no row, so only separated elements advance counterchar. A row with more fields than
            ' the second element, or more separated rows than the row bound allows, raises an
            ' index exception.
            If strCoord.Length <> 1 Then
                Dim charcount As Integer = strCoord.Length - 1
                Dim charcounter As Integer
                For charcounter = 0 To charcount
                    _array(counterchar, charcounter) = strCoord(charcounter)
                Next
                counterchar = counterchar + 1
            End If
        Next
        Return _array
    End Function
End Class
