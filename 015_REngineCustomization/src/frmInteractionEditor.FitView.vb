' Handles the clicks of the interaction editor's toolbar, labels, menu and split container, and
' sizes the Flash ActiveX preview inside its panels. Fitting starts with FitFlashToStage, which
' sets the control's scale mode and docking. The width then comes from the split-container panel
' chosen by DCAlignment, the height from objfrmIMSettings.GetWidthAspectWRTHeight, and the outer
' FlashPanel is sized around the control. mnuFitToScreen_Click also clamps the panel to
' FlashPanelHeightLimit and shows the zoom percentage. Every handler sends its exceptions to
' LogException with its own location string.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports REngineChabby
Imports REngineInteractionManager
Imports REngineCustomization.Interaction
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms


Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form


#Region " Member variables "

#End Region

#Region " Form Events "

    ''' <summary>
    ''' Acts on the combination of StoryBoardClickFlag, EnhancedOptionsFlag and mblPublishingFlag
    ''' (and FlockpodFlag in the last branch). Only the first matching branch runs. It flips one or
    ''' two flags and then looks for an HTML file in mstrTempFolderPath. If both StoryBoardClickFlag
    ''' and EnhancedOptionsFlag are False, no branch matches and nothing changes.
    ''' </summary>
    Private Sub lblEnhancedOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objFileSystemObject
            objFileSystemObject = CreateObject("Scripting.FileSystemObject")
            ' Example: with all three flags True, only EnhancedOptionsFlag is cleared, so the next
            ' click lands in the third branch.
            If StoryBoardClickFlag = True And EnhancedOptionsFlag = True And mblPublishingFlag = True Then
                EnhancedOptionsFlag = False
                If objFileSystemObject.FileExists(mstrTempFolderPath & "\Flexinfo.html") = True Then
                    ' ReplaceSlashes rewrites the shared field itself, not a local copy, so every
                    ' later use of mstrTempFolderPath sees the rewritten path.
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim objUri As New System.Uri(mstrTempFolderPath & "\Flexinfo.html", UriKind.Absolute)
                    Exit Sub

                End If
            ElseIf StoryBoardClickFlag = True And EnhancedOptionsFlag = True And mblPublishingFlag = False Then
                ' This branch sets the publishing flag, so a repeated click falls into the first
                ' branch instead.
                mblPublishingFlag = True
                If objFileSystemObject.FileExists(mstrTempFolderPath & "\InteractionStory.html") = True Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim objUri1 As New System.Uri(mstrTempFolderPath & "\InteractionStory.html", UriKind.Absolute)
                    Exit Sub

                End If
            ElseIf StoryBoardClickFlag = True And EnhancedOptionsFlag = False And mblPublishingFlag = True Then
                ' Restores EnhancedOptionsFlag while leaving publishing set.
                EnhancedOptionsFlag = True
                If objFileSystemObject.FileExists(mstrTempFolderPath & "\InteractionStory.html") = True Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim objUri2 As New System.Uri(mstrTempFolderPath & "\InteractionStory.html", UriKind.Absolute)
                    Exit Sub

                End If
            ElseIf StoryBoardClickFlag = True And EnhancedOptionsFlag = False And mblPublishingFlag = False Then
                'After publishing from storyboard having enhanced options case check is made 
                EnhancedOptionsFlag = True
                ' Both flags are set, so the next click matches the first branch.
                mblPublishingFlag = True
                If objFileSystemObject.FileExists(mstrTempFolderPath & "\InteractionStory.html") = True Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim objUri3 As New System.Uri(mstrTempFolderPath & "\InteractionStory.html", UriKind.Absolute)
                    Exit Sub

                End If
            ElseIf StoryBoardClickFlag = False And EnhancedOptionsFlag = True And mblPublishingFlag = True Then
                ' This branch is tested before the FlockpodFlag branch, so that branch can only
                ' run when mblPublishingFlag is False.
                StoryBoardClickFlag = True
                If objFileSystemObject.FileExists(mstrTempFolderPath & "\InteractionStory.html") = True Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim objUri4 As New System.Uri(mstrTempFolderPath & "\InteractionStory.html", UriKind.Absolute)
                    Exit Sub


                End If
            ElseIf StoryBoardClickFlag = False And EnhancedOptionsFlag = True And FlockpodFlag = False Then
                ' Example: storyboard False, enhanced True, publishing False, flock False gives
                ' storyboard True and flock True.
                StoryBoardClickFlag = True
                FlockpodFlag = True
                If objFileSystemObject.FileExists(mstrTempFolderPath & "\InteractionStory.html") = True Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim objUri5 As New System.Uri(mstrTempFolderPath & "\InteractionStory.html", UriKind.Absolute)
                    Exit Sub

                End If
            End If
        Catch exc As Exception
            ' Errors are only logged, so the flags keep whatever values were set before the
            ' failure.
            LogException(exc, "frmInteractionEditor.vb.lblEnhancedOptions_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to the existing cmdCancel_Click logic, so both cancel controls behave the same.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        cmdCancel_Click(sender, e)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        cmdHelp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Clicking the size label opens the same settings form as the toolbar's SETTINGS button.
    ''' </summary>
    Private Sub lblViewSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblViewSize.Click
        Try
            ShowSettingsForm()
        Catch exc As Exception
            LogException(exc, "frmInteractionEditor.vb.lblViewSize_Click")
        End Try
    End Sub

    Private Sub tlbMain_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tlbMain.ItemClicked
        Dim strbuf As String = String.Empty
        Dim msg As Object

        Try
            ' The item's Tag, not its text, selects the action, and upper-casing makes the match
            ' case-insensitive.
            Select Case UCase(e.ClickedItem.Tag)
                Case "UNDO"
                    Undo()
                Case "REDO"
                    Redo()
                Case "SAVE"
                    ' Moving focus to the tree before saving lets the control being edited leave
                    ' edit mode first.
                    tvwInputTree.Focus()
                    InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
                Case "CANCEL"
                    Me.Close()
                Case "IMPORT"
                    InteractionInterfaceObject.SaveToMyExamples(msg, New System.EventArgs)
                Case "SPLCHK"
                    oldCursor = Me.Cursor
                    SpellCheck()
                Case "SETTINGS"
                    ShowSettingsForm()
                Case "HELP"
                    ' The keyword and topic use the same help page path, including the space
                    ' before ".htm".
                    hlpEditor.SetHelpKeyword(Me, "html/Detailed Customization .htm")
                    Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Detailed Customization .htm")
                ' A GBSETTINGS click is matched but does nothing.
                Case "GBSETTINGS"
            End Select


        Catch exc As Exception
            LogException(exc, "frmInteractionEditor.vb.tlbMain_ButtonClick")
        End Try
    End Sub


    ''' <summary>
    ''' Applies the fit layout, keeps the Flash panel within FlashPanelHeightLimit, then places the
    ''' zoom panel and shows the zoom percentage and pixel size.
    ''' </summary>
    Public Sub mnuFitToScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFitToScreen.Click
        Try
            FittoViewRadioButton.Checked = True
            DefaultViewRadioButton.Checked = False
            FitFlashToStage(True)

            If objfrmIMSettings IsNot Nothing Then
                If objfrmIMSettings IsNot Nothing Then

                    'New Flash Resizing Logic
                    FlashPanel.AutoScroll = False
                    ' DCAlignment picks which split panel gives the width. Any value other than
                    ' "Right" or "Left" leaves the width unchanged.
                    If DCAlignment = "Right" Then
                        axFlshInteraction.Width = SplitContainer1.Panel1.Width - 50
                    ElseIf DCAlignment = "Left" Then
                        axFlshInteraction.Width = SplitContainer1.Panel2.Width - 50
                    End If
                    ' Kept as the fallback height that is used when the sized panel would overrun
                    ' the limit.
                    OrigFlashPanelHeight = FlashPanelHeightLimit - 80

                    ' Example: a Panel1 width of 900 gives a Flash width of 850 and a FlashPanel
                    ' width of 878.
                    FlashPanel.Width = axFlshInteraction.Width + 18 + 10
                    ' The height follows the aspect helper's result for the panel width, less 7,
                    ' and the panel adds 25 around it.
                    axFlshInteraction.Height = objfrmIMSettings.GetWidthAspectWRTHeight(FlashPanel.Width) - 7
                    FlashPanel.Height = axFlshInteraction.Height + 25

                    axFlshInteraction.Top = 4
                    axFlshInteraction.Left = 9
                    ' If the panel's bottom edge comes within 30 of the limit, the panel is cut
                    ' back to limit minus 80 and SplitFlag records this.
                    If FlashPanel.Height + FlashPanel.Top >= FlashPanelHeightLimit - 30 Then
                        SplitFlag = True
                        FlashPanel.Height = OrigFlashPanelHeight

                        If FittoViewRadioButton.Checked = True Then
                            CalculateFitViewRestriction()
                        End If
                    End If

                End If
            End If


            ' Right-aligns the zoom panel with the Flash control and puts it 2 pixels below it.
            pnlZoomInfo.Left = axFlshInteraction.Width - pnlZoomInfo.Width
            pnlZoomInfo.Top = axFlshInteraction.Height + 2

            lblPercentage.BringToFront()

            Dim intCalculatedValue As Integer = 0
            ' The zoom is the mean of the width and height ratios against the movie's native size.
            ' Example: 850/1000 gives 85, 400/500 gives 80, and the mean of 82.5 becomes 82 after
            ' VB's round-to-even conversion to Integer.
            Dim CalWidth = ((Convert.ToInt32(axFlshInteraction.Width) * 100) / Me.InteractionObject.swfWidth)
            Dim CalHeight = ((Convert.ToInt32(axFlshInteraction.Height) * 100) / Me.InteractionObject.swfHeight)

            intCalculatedValue = (CalWidth + CalHeight) / 2

            lblPercentage.Text = intCalculatedValue & "%"
            lblDimensions.Text = "(" & axFlshInteraction.Width & " X " & axFlshInteraction.Height & " px)"

        Catch exc As Exception
            LogException(exc, "frmInteractionEditor.vb.mnuFitToScreen_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same sizing as the fit-to-screen menu but with 40-pixel margins, no 10-pixel extra panel
    ''' width, no height clamp and no zoom label update.
    ''' </summary>
    Public Sub FitView()
        Try
            FitFlashToStage(True)

            If objfrmIMSettings IsNot Nothing Then
                If objfrmIMSettings IsNot Nothing Then

                    If DCAlignment = "Right" Then
                        axFlshInteraction.Width = SplitContainer1.Panel1.Width - 40
                    ElseIf DCAlignment = "Left" Then
                        axFlshInteraction.Width = SplitContainer1.Panel2.Width - 40
                    End If
                    ' Example: a width of 860 gives a FlashPanel width of 878.
                    FlashPanel.Width = axFlshInteraction.Width + 18

                    axFlshInteraction.Height = objfrmIMSettings.GetWidthAspectWRTHeight(FlashPanel.Width) - 7
                    FlashPanel.Height = axFlshInteraction.Height + 25
                    axFlshInteraction.Top = 4
                    axFlshInteraction.Left = 9

                End If
            End If
        Catch exc As Exception
            LogException(exc, "frmInteractionEditor.vb.FitView")
        End Try
    End Sub

    ''' <summary>
    ''' Passing True lets the movie scale to show all of it, with MainPanel filling its parent.
    ''' Passing False keeps the movie at native size and undocks MainPanel, so it keeps its own
    ''' size.
    ''' </summary>
    Public Sub FitFlashToStage(ByVal prmbFit As Boolean)
        Try
            If prmbFit Then
                ' The string scale setting and the numeric ScaleMode are changed together so the
                ' two stay in step.
                axFlshInteraction.CtlScale = "showAll"
                axFlshInteraction.ScaleMode = 0

                MainPanel.Dock = DockStyle.Fill
                axFlshInteraction.Dock = DockStyle.None
            Else
                axFlshInteraction.CtlScale = "noScale"
                axFlshInteraction.ScaleMode = 3

                MainPanel.Dock = DockStyle.None
                axFlshInteraction.Dock = DockStyle.None
            End If
        Catch exc As Exception
            LogException(exc, "frmInteractionEditor.vb.FitFlashToStage")
        End Try
    End Sub

    ''' <summary>
    ''' Pressing on the splitter scrolls both the preview and main panels back to their origin
    ''' before a drag and greys the splitter background.
    ''' </summary>
    Private Sub SplitContainer1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseDown
        Try
            'setting the scroll postion for both the panels in the iCMadvanced
            PreviewPanel.AutoScrollPosition = New Point(0, 0)
            ' Setting the scroll position to (0,0) moves both panels to the top-left.
            MainPanel.AutoScrollPosition = New Point(0, 0)
            SplitContainer1.BackColor = System.Drawing.ColorTranslator.FromHtml("#666666")
        Catch exc As Exception
            LogException(exc, "frmInteractionEditor.vb.SplitContainer1_MouseDown")
        End Try
    End Sub
#End Region

#Region " Methods "

#End Region

End Class
