' Part of the interaction editor form that handles the left node tree, the show-property menu, and
' moving the split panels between side-by-side and stacked layouts. Tree nodes are owner-drawn and
' dragged out as their Tag text, which the tree's own DragEnter accepts as a copy. The
' show-property toggle refreshes the embedded Flash preview through RefreshInteraction and records
' an undo command unless an undo or redo is running. Layout changes share the Left, Right, Bottom
' and Orientation flags: btnChange_Click stacks the panels and rescales them by the screen
' factors, while btnLeft_Click swaps the contents of the two split panels through two holding
' panels. Both end in adjustheightwidth, which picks the splitter position from OrientationFlag,
' so that flag must be set first.
#Region "Imports Statements"
Imports REngineCustomization.Utils
Imports REnginePathManager.CPathManager
Imports REnginePublisher.MPublishStory
Imports REnginePublisher.MPublishQuiz
Imports Fusion.MExceptionHandlerSC
Imports REnginePublisher.MPublishInstrEssay

#End Region

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Events Declarations"

#End Region

#Region "Events Callers"

#End Region

#Region "Event Definitions"

#Region "Operation Events"

    ''' <summary>
    ''' Steps the publishing state on each click: the combination of StoryBoardClickFlag,
    ''' EnhancedOptionsFlag and mblPublishingFlag picks a branch, every matching branch flips
    ''' mblPublishingFlag, and each branch checks the temp folder for its own HTML page. With
    ''' StoryBoardClickFlag False, only the case where the other two flags are True does anything.
    ''' </summary>
    Private Sub lblMobilePublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim objFSO As Object

            ' The file system object is late bound, so FileExists is resolved at run time.
            objFSO = CreateObject("Scripting.FileSystemObject")

            ' Storyboard, enhanced and publishing all on: publishing turns off and the Pod and
            ' Mobileinfo pages are looked for.
            If StoryBoardClickFlag = True And EnhancedOptionsFlag = True And mblPublishingFlag = True Then
                mblPublishingFlag = False

                If objFSO.FileExists(mstrTempFolderPath & "\" & "Pod.html") Then
                    Dim uri As System.Uri = New System.Uri(mstrTempFolderPath & "\InteractionStory.html", System.UriKind.Absolute)
                End If

                If objFSO.FileExists(mstrTempFolderPath & "\" & "Mobileinfo.html") Then
                    ' ReplaceSlashes rewrites the shared mstrTempFolderPath field itself, so later
                    ' clicks and other handlers see the rewritten path.
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)

                    Dim uri1 As System.Uri = New System.Uri(mstrTempFolderPath & "\Mobileinfo.html", System.UriKind.Absolute)
                End If
            ElseIf StoryBoardClickFlag = True And EnhancedOptionsFlag = True And mblPublishingFlag = False Then
                ' Storyboard and enhanced on, publishing off: publishing turns on and the
                ' InteractionStory page is looked for.
                mblPublishingFlag = True

                If objFSO.FileExists(mstrTempFolderPath & "\" & "InteractionStory.html") Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim uri As System.Uri = New System.Uri(mstrTempFolderPath & "\InteractionStory.html", System.UriKind.Absolute)
                End If

            ElseIf StoryBoardClickFlag = True And EnhancedOptionsFlag = False And mblPublishingFlag = True Then
                ' Storyboard on, enhanced off, publishing on: publishing turns off,
                ' EnhancedOptionsFlag is left False after the two assignments, and the same Pod
                ' and Mobileinfo checks as the first branch run.
                EnhancedOptionsFlag = True
                mblPublishingFlag = False
                EnhancedOptionsFlag = False

                If objFSO.FileExists(mstrTempFolderPath & "\" & "Pod.html") Then
                    Dim uri As System.Uri = New System.Uri(mstrTempFolderPath & "\InteractionStory.html", System.UriKind.Absolute)
                End If

                If objFSO.FileExists(mstrTempFolderPath & "\" & "Mobileinfo.html") Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)

                    Dim uri1 As System.Uri = New System.Uri(mstrTempFolderPath & "\Mobileinfo.html", System.UriKind.Absolute)
                End If

            ElseIf StoryBoardClickFlag = True And EnhancedOptionsFlag = False And mblPublishingFlag = False Then
                ' Storyboard on, enhanced and publishing off: publishing turns on and the Flexinfo
                ' page is looked for.
                mblPublishingFlag = True
                If objFSO.FileExists(mstrTempFolderPath & "\" & "Flexinfo.html") Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim uri As System.Uri = New System.Uri(mstrTempFolderPath & "\Flexinfo.html", System.UriKind.Absolute)
                End If

            ElseIf StoryBoardClickFlag = False And EnhancedOptionsFlag = True And mblPublishingFlag = True Then
                ' Storyboard off, enhanced and publishing on: publishing turns off and
                ' StoryBoardClickFlag is set, so the next click takes the storyboard-and-enhanced
                ' branch that turns publishing back on.
                mblPublishingFlag = False
                StoryBoardClickFlag = True

                If objFSO.FileExists(mstrTempFolderPath & "\" & "Pod.html") Then
                    mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                    Dim uri As System.Uri = New System.Uri(mstrTempFolderPath & "\Pod.html", System.UriKind.Absolute)
                End If


            End If
        Catch ex As Exception
            Call LogException(ex, "frmInteractionEditor.vb.lblEnhancedOptions_Click")
        End Try
    End Sub

#End Region

#Region "Command Events"

#End Region

#Region "Drag and drop events"

    ''' <summary>
    ''' Accepts only text data, which is what tvwInputTree_ItemDrag supplies; anything else is
    ''' refused with no drop effect.
    ''' </summary>
    Private Sub tvwInputTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwInputTree.DragEnter
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws each tree node, which the TreeView raises only when its DrawMode is an
    ''' owner-draw mode. The selected node is painted with the resource colour and white text, other
    ''' nodes with the default tree colour and black text.
    ''' </summary>
    Protected Sub OnDrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles tvwInputTree.DrawNode

        Dim strSelectedNodeBackColor As String

        Try

            ' The resource values are HTML colour strings parsed by ColorTranslator.FromHtml
            ' below; a value it cannot parse throws and is caught and logged.
            strSelectedNodeBackColor = My.Resources.Resource.SelectedNodeColor

            If (e.State And TreeNodeStates.Selected) <> 0 Then

                ' Use node font if set, otherwise default to the TreeView's font.
                Dim nodeFont As Font = e.Node.NodeFont

                If nodeFont Is Nothing Then
                    nodeFont = CType(sender, TreeView).Font
                End If

                ' Draw the background and node text.
                Using objBrush As New SolidBrush(ColorTranslator.FromHtml(strSelectedNodeBackColor))
                    ' The fill starts at the node's X but spans the full tree width, so the
                    ' highlight runs past the end of the text.
                    e.Graphics.FillRectangle(objBrush, e.Bounds.X, e.Bounds.Y, tvwInputTree.Bounds.Width, e.Bounds.Height)
                End Using
                e.Graphics.DrawString(e.Node.Text, nodeFont, Brushes.White, e.Bounds.Left + 2, e.Bounds.Top + 5)

            Else

                ' While the label is being edited the node is not painted, leaving the edit box to
                ' show the text.
                If Not e.Node.IsEditing Then
                    Using objBrush As New SolidBrush(ColorTranslator.FromHtml(My.Resources.Resource.CustomizeTreeDefaultTree))
                        e.Graphics.FillRectangle(objBrush, e.Bounds.X, e.Bounds.Y, tvwInputTree.Bounds.Width, e.Bounds.Height)
                    End Using
                    e.Graphics.DrawString(e.Node.Text, tvwInputTree.Font, Brushes.Black, e.Bounds.Left + 2, e.Bounds.Top + 5)
                End If

                ' Setting a node's colour repaints the tree, so it is set only when it differs.
                If e.Node.ForeColor <> Color.Black Then e.Node.ForeColor = Color.Black

            End If
        Catch ex As Exception
            Call LogException(ex, ":tvwInputTree_DrawNode")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the node's bounds widened to the right by the measured text width, or an empty
    ''' rectangle when node is Nothing. Text is measured in Arial 9 plus 6 pixels of padding, and
    ''' the Offset and Inflate by half that width cancel on the left edge. Example: X 20, Width 50,
    ''' measured 35 + 6 = 41, half 20; Offset gives X 40, Inflate gives X 20 and Width 90.
    ''' </summary>
    Private Function NodeBounds(ByVal node As TreeNode) As Rectangle
        Dim bounds As Rectangle
        bounds = New Rectangle
        Dim objGraphics As Graphics
        Dim nodesize As Integer
        Try
            If Not node Is Nothing Then
                bounds = node.Bounds
                If Not node.Text Is Nothing Then

                    ' A Graphics is created on the tree only to measure the text and is disposed
                    ' once the bounds are adjusted.
                    objGraphics = tvwInputTree.CreateGraphics()

                    Using objFont As New System.Drawing.Font("Arial", 9, FontStyle.Regular)
                        nodesize = CInt(objGraphics.MeasureString(node.Text.ToString(), objFont).Width) + 6
                    End Using

                    bounds.Offset(nodesize \ 2, 0)
                    bounds = Rectangle.Inflate(bounds, nodesize \ 2, 0)
                    objGraphics.Dispose()
                End If
            End If

            Return bounds
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Selects the dragged node first so it shows as highlighted, then starts the drag with the
    ''' node's Tag as a string, which tvwInputTree_DragEnter accepts as text.
    ''' </summary>
    Private Sub tvwInputTree_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwInputTree.ItemDrag
        Dim node As TreeNode
        node = CType(e.Item, TreeNode)
        tvwInputTree.SelectedNode = node
        DoDragDrop(node.Tag.ToString(), DragDropEffects.Copy Or DragDropEffects.Move)
    End Sub

#End Region

#Region "mouse events "
    Private Sub tvwInputTree_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tvwInputTree.MouseEnter
        Try

        Catch ex As Exception
            Call LogException(ex, "frmInteractionEditor.vb.tvwInputTree_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Selects whatever node lies under the pointer on any button release; GetNodeAt returns
    ''' Nothing over empty space, which clears the selection.
    ''' </summary>
    Private Sub tvwInputTree_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwInputTree.MouseUp
        Dim objnode As TreeNode = Nothing
        objnode = Me.tvwInputTree.GetNodeAt(e.X, e.Y)
        Me.tvwInputTree.SelectedNode = objnode
    End Sub

#End Region

#Region "Menus Events"

    ''' <summary>
    ''' Leaves preview mode and reloads the Flash interaction: the editor button is highlighted and
    ''' the preview button reset, the XML is saved for preview, the movie is reloaded, and
    ''' mblnChangedFlag is cleared.
    ''' </summary>
    Public Sub RefreshInteraction()
        Dim mstrURL As String

        Try
            mblnInteractivityPreviewMode = False
            tvwInputTree.Focus()
            cmdInteractivityEditor.BackColor = Color.DarkGray
            cmdInteractivityPreview.BackColor = Control.DefaultBackColor
            InteractionInterfaceObject.SaveXMLForPreview("")
            mstrURL = axFlshInteraction.Movie
            ' Setting a blank value first means the saved URL is assigned afresh rather than set
            ' to its own value, so the player loads the movie again after the save above.
            axFlshInteraction.Movie = " "
            axFlshInteraction.Movie = mstrURL
            axFlshInteraction.Focus()
            mblnChangedFlag = False
        Catch ex As Exception
            Call LogException(ex, "frmInteractionEditor.vb.RefreshInteraction")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the menu item's current Checked state without toggling it or recording an undo
    ''' command, keeping ShowProperty, InteractionObject.ShowPropFlagInt and the saved show-property
    ''' setting in line with it. Both branches save through SaveForShowProperty and differ only in
    ''' the value written.
    ''' </summary>
    Public Sub ShowPropertyMenuClickForUndoRedo()
        Try
            ' mstrAttrvalue holds the state as the string "True" or "False".
            mstrAttrvalue = CType(mnuShowProperty.Checked, String)
            If mnuShowProperty.Checked = True Then
                mnuShowProperty.Checked = True
                ShowProperty = True
                InteractionObject.ShowPropFlagInt = True
                InteractionInterfaceObject.SaveForShowProperty()
            Else
                mnuShowProperty.Checked = False
                ShowProperty = False
                InteractionObject.ShowPropFlagInt = False
                InteractionInterfaceObject.SaveForShowProperty()
            End If
        Catch ex As Exception
            Call LogException(ex, "frmInteractionEditor.vb.ShowPropertyMenuClickForUndoRedo")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the show-property setting when the interaction qualifies, refreshes the preview and,
    ''' outside undo or redo, records the change as a ShowPropertyCommand.
    ''' </summary>
    Public Sub mnuShowProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowProperty.Click
        Try
            'Restricting show properties for version less than 6.5.
            If CDbl(InteractionObject.InteractionVersion) >= 6.5 Or InteractionObject.InteractionPack.ToLower.Equals(GetString("powerpackname").ToLower) Then

                ' The state before the toggle is kept as a string so it can become the command's
                ' OriginalValue.
                mstrAttrvalue = CType(mnuShowProperty.Checked, String)
                If mnuShowProperty.Checked = False Then

                    mnuShowProperty.Checked = True
                    ShowProperty = True
                    InteractionObject.ShowPropFlagInt = True
                Else

                    mnuShowProperty.Checked = False
                    ShowProperty = False
                    InteractionObject.ShowPropFlagInt = False
                End If

                RefreshInteraction()
                ' When gblnUndoRedoFlag is False, the change is pushed onto UndoStack with the old
                ' and new Checked values converted back from strings. RedoStack is then cleared
                ' because a new action ends the redo chain, and undo is enabled and redo disabled
                ' on both toolbars.
                If gblnUndoRedoFlag = False Then
                    Dim oShowPropertyCommand As ShowPropertyCommand = New ShowPropertyCommand()
                    oShowPropertyCommand.TargetObject = Me
                    oShowPropertyCommand.OriginalValue = CType(mstrAttrvalue, System.Boolean)
                    mstrAttrvalue = CType(mnuShowProperty.Checked, String)
                    oShowPropertyCommand.NewValue = CType(mstrAttrvalue, System.Boolean)
                    UndoStack.Push(oShowPropertyCommand)
                    RedoStack.DeleteStack()
                    tlbMain.Items(0).Enabled = True
                    tlbMain.Items(1).Enabled = False
                    UndoToolstripButton.Enabled = True
                    RedoToolstripButton.Enabled = False
                    oShowPropertyCommand = Nothing
                End If
            Else
                ' For interactions that do not qualify: with newClickTest the setting is forced
                ' off after a message; otherwise a different message is shown and the setting is
                ' forced on with the menu checked.
                If newClickTest Then
                    MsgBox(My.Resources.Resource.str239, 64, GetString(101))
                    ShowProperty = False
                    InteractionObject.ShowPropFlagInt = False
                    Exit Sub
                Else
                    MessageBox.Show(My.Resources.Resource.str235, GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    mnuShowProperty.Checked = True
                    ShowProperty = True
                    InteractionObject.ShowPropFlagInt = True

                End If
            End If
        Catch ex As Exception
            Call LogException(ex, "frmInteractionEditor.vb.mnuShowProperty_Click")
        End Try
    End Sub

    ''' <summary>
    ''' This function used for change the orientation of the panel as bottom  
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub btnChange_Click()
        Dim objCtrl As Control
        Try
            ' Runs only when the bottom layout is not already active. If the panels are not on the
            ' right, btnRight_Click is called first, so the stacked layout starts from the
            ' right-hand arrangement.
            If Not BottomFlag Then
                If Not RightFlag Then
                    btnRight_Click()
                End If
                SplitContainer1.Orientation = Orientation.Horizontal
                ' These fixed design sizes are set before ResizeBottomPanels multiplies them by
                ' ScreenWidth and ScreenHeight; with a factor of 1.25 the 810 panel width becomes
                ' 1012, since CInt rounds 1012.5 to the even number.
                picSetParameterValue.Width = 1004
                InputOutputParameterPanel.Width = 810
                InputParameterPanel.Width = 810
                InteractionPanel.Width = 810
                OutputParameterPanel.Width = 810
                InputOutputParameterPanel.Height = 179
                InputParameterPanel.Height = 179
                InteractionPanel.Height = 179
                OutputParameterPanel.Height = 179
                tvwInputTree.Width = 169
                tvwInputTree.Height = 179
                LeftPanel.Width = 169
                LeftPanel.Height = 179
                ' Only top-level controls that have children are passed in; the recursion reaches
                ' the named panels inside them.
                For Each objCtrl In Me.Controls
                    If objCtrl.Controls.Count <> 0 Then
                        ResizeBottomPanels(objCtrl)
                    End If
                Next
                ' OrientationFlag True makes adjustheightwidth split by height instead of width.
                OrientationFlag = True
                BottomFlag = True
                LeftFlag = False
                RightFlag = False
                Call adjustheightwidth()
            End If
        Catch ex As Exception
            Call LogException(ex, "btnChange_Click")
        End Try
    End Sub

    ''' <summary>
    ''' This function used for Resize the Bottom panels control 
    ''' </summary>
    ''' <param name="c">control </param>
    ''' <remarks></remarks>
    Private Sub ResizeBottomPanels(ByVal c As Control)
        Dim ctrl As Control
        Try
            ' Children that contain controls go through the recursive call, which scales them as c
            ' after their own children; childless children are scaled here by name. The panel
            ' group gets Left, Height and Width scaled, the tree and LeftPanel only Height and
            ' Width, and picSetParameterValue only Width, so each named control is scaled once per
            ' pass.
            If c.Controls.Count <> 0 Then
                For Each ctrl In c.Controls
                    If ctrl.Controls.Count <> 0 Then
                        ResizeBottomPanels(ctrl)
                    Else
                        If ctrl.Name = "InputOutputParameterPanel" Or ctrl.Name = "InputParameterPanel" Or ctrl.Name = "InteractionPanel" Or ctrl.Name = "OutputParameterPanel" Or ctrl.Name = "MainPanel" Or ctrl.Name = "PreviewPanel" Then
                            ctrl.Left = CInt(ctrl.Left * ScreenWidth)
                            ctrl.Height = CInt(ctrl.Height * ScreenHeight)
                            ctrl.Width = CInt(ctrl.Width * ScreenWidth)
                        End If
                        If ctrl.Name = "tvwInputTree" Or ctrl.Name = "LeftPanel" Then
                            ctrl.Height = CInt(ctrl.Height * ScreenHeight)
                            ctrl.Width = CInt(ctrl.Width * ScreenWidth)
                        End If
                        If ctrl.Name = "picSetParameterValue" Then
                            ctrl.Width = CInt(ctrl.Width * ScreenWidth)
                        End If
                    End If
                Next

                If c.Name = "InputOutputParameterPanel" Or c.Name = "InputParameterPanel" Or c.Name = "InteractionPanel" Or c.Name = "OutputParameterPanel" Or c.Name = "MainPanel" Or c.Name = "PreviewPanel" Then
                    c.Left = CInt(c.Left * ScreenWidth)
                    c.Height = CInt(c.Height * ScreenHeight)
                    c.Width = CInt(c.Width * ScreenWidth)
                End If

                If c.Name = "tvwInputTree" Or c.Name = "LeftPanel" Then
                    c.Height = CInt(c.Height * ScreenHeight)
                    c.Width = CInt(c.Width * ScreenWidth)
                End If

                If c.Name = "picSetParameterValue" Then
                    c.Width = CInt(c.Width * ScreenWidth)
                End If
            Else

                ' A control with no children is scaled directly by the same name rules.
                If c.Name = "InputOutputParameterPanel" Or c.Name = "InputParameterPanel" Or c.Name = "InteractionPanel" Or c.Name = "OutputParameterPanel" Or c.Name = "MainPanel" Or c.Name = "PreviewPanel" Then
                    c.Left = CInt(c.Left * ScreenWidth)
                    c.Height = CInt(c.Height * ScreenHeight)
                    c.Width = CInt(c.Width * ScreenWidth)
                End If

                If c.Name = "tvwInputTree" Or c.Name = "LeftPanel" Then
                    c.Height = CInt(c.Height * ScreenHeight)
                    c.Width = CInt(c.Width * ScreenWidth)
                End If

                If c.Name = "picSetParameterValue" Then
                    c.Width = CInt(c.Width * ScreenWidth)
                End If
            End If
        Catch ex As Exception
            Call LogException(ex, "ResizeControls()")
        End Try

    End Sub

    ''' <summary>
    ''' This function triggers when the click the close button so no code is written here.  
    ''' </summary>
    ''' <param name="sender">another object that send to this event </param>
    ''' <param name="e">arguments are used into this event. </param>
    ''' <remarks></remarks>
    Private Sub picClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClose.Click
    End Sub

    ''' <summary>
    ''' Swaps the contents of the two split panels and switches to the side-by-side layout, leaving
    ''' the layout alone when LeftFlag is already set; the holding panels are cleared in either
    ''' case.
    ''' </summary>
    Public Sub btnLeft_Click()

        Dim icount As Integer
        Dim jcount As Integer
        Dim kcount As Integer
        Dim lcount As Integer

        Try
            If Not LeftFlag Then
                OrientationFlag = False
                LeftFlag = True
                BottomFlag = False
                RightFlag = False
                SplitContainer1.Orientation = Orientation.Vertical
                ' The loop count is fixed at the start and Item(0) is read each time, because
                ' adding a control to another container removes it from this one and the next
                ' control moves to index 0. Panel1's controls go to pnlSplitterTemp and Panel2's
                ' go to pnlSplitterTempr.
                For icount = 0 To SplitContainer1.Panel1.Controls.Count - 1
                    If SplitContainer1.Panel1.Controls.Item(0).Controls.Count <> 0 Then
                        Call AddControls(SplitContainer1.Panel1.Controls.Item(0))
                    Else
                        pnlSplitterTemp.Controls.Add(SplitContainer1.Panel1.Controls.Item(0))
                    End If
                Next

                For jcount = 0 To SplitContainer1.Panel2.Controls.Count - 1
                    If SplitContainer1.Panel2.Controls.Item(0).Controls.Count <> 0 Then
                        Call AddControls1(SplitContainer1.Panel2.Controls.Item(0))
                    Else
                        pnlSplitterTempr.Controls.Add(SplitContainer1.Panel2.Controls.Item(0))
                    End If
                Next

                ' Panel1 is emptied and refilled from pnlSplitterTempr, which holds the old Panel2
                ' contents; Panel2 then receives the old Panel1 contents from pnlSplitterTemp.
                SplitContainer1.Panel1.Controls.Clear()

                For kcount = 0 To pnlSplitterTempr.Controls.Count - 1
                    If pnlSplitterTempr.Controls.Item(0).Controls.Count <> 0 Then
                        Call AddpanelControls(pnlSplitterTempr.Controls.Item(0))
                    Else
                        SplitContainer1.Panel1.Controls.Add(pnlSplitterTempr.Controls.Item(0))
                    End If
                Next

                SplitContainer1.Panel2.Controls.Clear()

                For lcount = 0 To pnlSplitterTemp.Controls.Count - 1
                    If pnlSplitterTemp.Controls.Item(0).Controls.Count <> 0 Then
                        Call AddpanelControls1(pnlSplitterTemp.Controls.Item(0))
                    Else
                        SplitContainer1.Panel2.Controls.Add(pnlSplitterTemp.Controls.Item(0))
                    End If
                Next

                ' adjustheightwidth runs with OrientationFlag False, so it halves the width and
                ' restores the stored panel widths before the splitter is positioned again below.
                Call adjustheightwidth()
                CalculateMaxHeight()

                ' A stored SplitterDistanceValue is measured from the right edge, so a width of
                ' 1000 and a value of 300 give 700. With no stored value, a width of 1000 gives
                ' 490.
                If SplitterDistanceValue <> 0 Then
                    SplitContainer1.SplitterDistance = SplitContainer1.Width - SplitterDistanceValue
                Else
                    SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2 - 10)
                End If

                ' In the default view the alignment overrides that distance: Right puts the
                ' splitter 25 pixels past FlashPanel's width, and Left puts it FlashPanel's width
                ' plus 35 pixels short of the right edge. Other values keep the earlier distance.
                If DefaultViewRadioButton.Checked Then

                    If DCAlignment = "Right" Then
                        SplitContainer1.SplitterDistance = FlashPanel.Width + 25
                    ElseIf DCAlignment = "Left" Then
                        SplitContainer1.SplitterDistance = SplitContainer1.Width - FlashPanel.Width - 35
                    End If
                End If

                ' The more-info title and description panels are raised above the controls that
                ' were just moved.
                pnlMoreInfoTitle.BringToFront()
                pnlMoreInfoDesc.BringToFront()

            End If
            pnlSplitterTemp.Controls.Clear()
            pnlSplitterTempr.Controls.Clear()

        Catch ex As Exception
            Call LogException(ex, " btnLeft_Click()")
        End Try


    End Sub

    ''' <summary>
    ''' Sets the splitter to half the container along the active axis. Width / 2 is a Double
    ''' converted to Integer on assignment, so an odd width like 1001 gives 500 by rounding to even.
    ''' In the side-by-side case the halfway point is kept in OrigSpliterDistance and the four
    ''' panels get their stored widths back.
    ''' </summary>
    Private Sub adjustheightwidth()
        Try
            If Not OrientationFlag Then
                SplitContainer1.SplitterDistance = SplitContainer1.Width / 2
                OrigSpliterDistance = SplitContainer1.SplitterDistance
                InteractionPanel.Width = InteractionPanelWidth
                InputOutputParameterPanel.Width = InputOutputParameterPanelWidth
                OutputParameterPanel.Width = OutputParameterPanelWidth
                InputParameterPanel.Width = InputParameterPanelWidth
            Else

                SplitContainer1.SplitterDistance = SplitContainer1.Height / 2

            End If
        Catch ex As Exception
            Call LogException(ex, "adjustheightwidth()")
        End Try
    End Sub

    ''' <summary>
    ''' Moves c into pnlSplitterTemp, the holding panel for Panel1's contents. Each child is first
    ''' added to c's own collection, the container it already belongs to, so the children travel
    ''' with c.
    ''' </summary>
    Private Sub AddControls(ByVal c As Control)

        Dim childCtrl As Control
        Try
            If c.Controls.Count <> 0 Then
                For Each childCtrl In c.Controls
                    If childCtrl.Controls.Count <> 0 Then
                        c.Controls.Add(childCtrl)
                    Else
                        c.Controls.Add(childCtrl)
                    End If
                Next
                pnlSplitterTemp.Controls.Add(c)
            Else
                pnlSplitterTemp.Controls.Add(c)
            End If
        Catch ex As Exception
            Call LogException(ex, "AddControls()")
        End Try
    End Sub

    ''' <summary>
    ''' Works like AddControls but moves c into pnlSplitterTempr, the holding panel for Panel2's
    ''' contents.
    ''' </summary>
    Private Sub AddControls1(ByVal c As Control)

        Dim childCtrl As Control
        Try
            If c.Controls.Count <> 0 Then
                For Each childCtrl In c.Controls
                    If childCtrl.Controls.Count <> 0 Then
                        c.Controls.Add(childCtrl)
                    Else
                        c.Controls.Add(childCtrl)
                    End If
                Next
                pnlSplitterTempr.Controls.Add(c)
            Else
                pnlSplitterTempr.Controls.Add(c)
            End If
        Catch ex As Exception
            Call LogException(ex, "AddControls1()")
        End Try
    End Sub

    ''' <summary>
    ''' Moves c from the holding panel into SplitContainer1.Panel1. Children that have their own
    ''' children are replaced in c's collection by what InnerControls returns for them; other
    ''' children are added to c as they are.
    ''' </summary>
    Private Sub AddpanelControls(ByVal c As Control)

        Dim childCtrl As Control
        Dim innerCtrl As Control

        Try
            If c.Controls.Count <> 0 Then
                For Each childCtrl In c.Controls
                    If childCtrl.Controls.Count <> 0 Then

                        innerCtrl = InnerControls(childCtrl)
                        c.Controls.Add(innerCtrl)
                    Else
                        c.Controls.Add(childCtrl)
                    End If
                Next
                SplitContainer1.Panel1.Controls.Add(c)
            Else
                SplitContainer1.Panel1.Controls.Add(c)
            End If
        Catch ex As Exception
            Call LogException(ex, "AddpanelControls()")
        End Try
    End Sub

#End Region

#End Region

End Class
