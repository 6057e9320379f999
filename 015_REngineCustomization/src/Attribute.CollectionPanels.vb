' Keeps a tree of collection nodes, their detail panels and a backing collection of parameter
' arrays in step when the user changes a numeric size control. It also builds the labels, help
' icons and layout used on those panels. ChangeCollectionObjects reads the new count from the
' sender's text and grows or shrinks the child nodes, panels and mColCollection entries. It then
' clears undo/redo history and refreshes count relations, compliance controls and the preview.
' Each new node and its panel point at each other through Tag, so each can be found from the
' other. AddHelpIcon and AddNewLabel register their controls in the shared compliance and
' reference collections of clsInteractionInterface, which UpdateReferenceCllection prunes when
' objects are removed.
Option Strict Off
Option Explicit On

Partial Public Class Attribute

#Region "Events"
    ''' <summary>
    ''' On  change of control value 
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub ChangeCollectionObjects(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The Finally block resets the cursor, so it returns to default even when an exception
            ' is caught and logged.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' One context menu is shared by every node created in this call; its Delete and
            ' Duplicate items are routed to DeleteNode_handler and CopyPasteTreeNode.
            Dim contextMenu As New System.Windows.Forms.ContextMenuStrip
            Dim mnuDeleteToolStripMenuItem As Windows.Forms.ToolStripMenuItem
            Dim mnuCopyPasteToolStripMenuItem As Windows.Forms.ToolStripMenuItem
            Dim blnExactSize As Boolean = False
            Dim DefaultParameterData() As InputParameter
            Dim objPanel As Panel
            Dim TreeNode As TreeNode
            Dim newTreeNode As TreeNode
            Dim i As Integer
            Dim parameter() As InputParameter
            Dim oldCollectionSize As Integer
            Dim newCollectionSize As Integer
            Dim cp As InputParameter

            ' Sender is typed Object, so Parent.Tag and text are resolved at run time under Option
            ' Strict Off; the size control's parent must carry in its Tag the TreeNode whose
            ' children are the collection objects.
            TreeNode = Sender.Parent.Tag
            ' mobjControlFont is taken from the input tree so that AddNewLabel,
            ' AssignControlValues and AssignControlProperties give panel controls the same font as
            ' the tree; it must be set before those helpers run.
            mobjControlFont = CType(CType(Sender, Control).FindForm, frmInteractionEditor).tvwInputTree.Font

            'Delete Node:
            mnuDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Delete")
            'Duplicate Node:
            mnuCopyPasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Duplicate")

            AddHandler mnuDeleteToolStripMenuItem.Click, AddressOf DeleteNode_handler
            AddHandler mnuCopyPasteToolStripMenuItem.Click, AddressOf CopyPasteTreeNode
            contextMenu.Items.Clear()
            contextMenu.Items.Add(mnuDeleteToolStripMenuItem)
            contextMenu.Items.Add(mnuCopyPasteToolStripMenuItem)

            ' Text that is not numeric, or lies outside mintMinValue..mintMaxValue, skips all add
            ' and remove work; only the reselect, rearrange and preview steps at the end run, with
            ' objPanel still Nothing.
            If IsNumeric(Sender.text) AndAlso (CType(Sender.text, Integer) >= mintMinValue And CType(Sender.text, Integer) <= mintMaxValue) Then
                ' mfrmXmlEditor must be set here because AddNewPanel reads its SplitContainer1 and
                ' InputParameterPanel.
                mfrmXmlEditor = CType(CType(Sender, Control).FindForm, frmInteractionEditor)
                Dim newMaxValue As Integer
                newMaxValue = CType(Sender.text, Integer)
                ' mColCollection holds one parameter array per object, so its count is the current
                ' object count.
                oldCollectionSize = mColCollection.Count
                'if new max is greater than old max the add object in collection and add nodes and child panels
                If newMaxValue > oldCollectionSize Then
                    'If there are no child nodes yet, start from the first object
                    If TreeNode.Nodes.Count = 0 Then
                        oldCollectionSize = 0
                        blnExactSize = True
                    End If
                    ' Each pass creates the node, panel, data entry and controls for object number
                    ' i.
                    For i = oldCollectionSize + 1 To newMaxValue
                        cp = Pparent
                        If Not (cp Is Nothing) Then
                            ' A "%i" in the parent display text is replaced by the index;
                            ' otherwise the index is appended after a space. For i = 4, "Item %i"
                            ' and "Item" both give "Item 4", and with no parent the text is
                            ' "Object 4".
                            If InStr(cp.PDisplayText, "%i") <> 0 Then
                                newTreeNode = CreateTreeNode(Replace(cp.PDisplayText, "%i", i))
                            Else
                                newTreeNode = CreateTreeNode(cp.PDisplayText & " " & i)
                            End If
                        Else
                            newTreeNode = CreateTreeNode("Object " & i)
                        End If
                        newTreeNode.ContextMenuStrip = contextMenu
                        TreeNode.Nodes.Add(newTreeNode)
                        ' AddNewPanel returns a hidden panel that takes the position and size of
                        ' the form's InputParameterPanel and carries cp in its Tag.
                        objPanel = AddNewPanel(cp, 280, 564, 504, 164)
                        ' RightFlag and BottomFlag are read through the form class and choose
                        ' which half of SplitContainer1 hosts the object panels; AddNewPanel makes
                        ' the same choice.
                        If frmInteractionEditor.RightFlag = True Or frmInteractionEditor.BottomFlag = True Then
                            CType(CType(Sender, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel2.Controls.Add(objPanel)
                        Else
                            CType(CType(Sender, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel1.Controls.Add(objPanel)
                        End If
                        ' Node and panel reference each other through Tag. This replaces the
                        ' InputParameter that AddNewPanel stored in the panel's Tag. The shrink
                        ' branch later disposes a panel through its node's Tag.
                        newTreeNode.Tag = objPanel
                        objPanel.Tag = newTreeNode

                        ' The first collection entry serves as the template that FillParameterList
                        ' uses, with index i and the parent parameter, to build the new object's
                        ' data.
                        parameter = mColCollection.Item(1)

                        'If New value is equal to old (1 : blank statrup ) values 
                        DefaultParameterData = FillParameterList(parameter, Nothing, i, cp)

                        'delete the Blank startup 

                        If blnExactSize = True Then
                            mColCollection.Remove(1)
                            mColCollection.Add(DefaultParameterData)
                            blnExactSize = False
                        Else : mColCollection.Add(DefaultParameterData)
                        End If
                        ' CustomizeParameters builds the controls for the new parameter array on
                        ' objPanel and links them to newTreeNode with index i.
                        CustomizeParameters(DefaultParameterData, 15, 15, 15, objPanel, newTreeNode, i)
                    Next
                    ' A change in object count invalidates recorded history, so both stacks are
                    ' emptied. The first two toolbar items and the undo/redo toolstrip buttons are
                    ' disabled so no stale step can be replayed.
                    Utils.UndoStack.DeleteStack()
                    Utils.RedoStack.DeleteStack()
                    CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = False
                    CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                    UndoToolstripButton.Enabled = False
                    RedoToolstripButton.Enabled = False
                    'if new value is smaller than the old value then remove the addtional objects values
                ElseIf newMaxValue < oldCollectionSize Then
                    ' Objects are removed from the end. Node indexes are zero-based and collection
                    ' indexes one-based, so oldCollectionSize - i and oldCollectionSize - i + 1
                    ' name the same object. Example: old 5, new 3 gives diff 2; i = 1 removes node
                    ' 4 and item 5, and i = 2 removes node 3 and item 4.
                    Dim diff As Integer = oldCollectionSize - newMaxValue
                    For i = 1 To diff
                        If TreeNode.Nodes.Count > 0 Then
                            ' The node's Tag holds its panel, so the panel is disposed before the
                            ' node is detached.
                            TreeNode.Nodes(oldCollectionSize - i).Tag.Dispose()
                            TreeNode.Nodes.RemoveAt(oldCollectionSize - i)
                        End If
                        ' This step never removes the last remaining entry, so the collection
                        ' keeps at least one item for FillParameterList to use as a template.
                        If mColCollection.Count > 1 Then
                            mColCollection.Remove(oldCollectionSize - i + 1)
                        End If


                        ' Reference-control keys built from the removed object's one-based number
                        ' are dropped as well.
                        UpdateReferenceCllection(oldCollectionSize - i + 1)

                    Next
                    Utils.UndoStack.DeleteStack()
                    Utils.RedoStack.DeleteStack()
                    CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = False
                    CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                    UndoToolstripButton.Enabled = False
                    RedoToolstripButton.Enabled = False
                ElseIf newMaxValue = oldCollectionSize And oldCollectionSize = 1 And TreeNode.Nodes.Count = 0 Then
                    cp = Pparent
                    If Not (cp Is Nothing) Then
                        If InStr(cp.PDisplayText, "%i") <> 0 Then
                            newTreeNode = CreateTreeNode(Replace(cp.PDisplayText, "%i", 1))
                        Else
                            newTreeNode = CreateTreeNode(cp.PDisplayText & " " & 1)
                        End If
                    Else
                        newTreeNode = CreateTreeNode("Object " & 1)
                    End If
                    newTreeNode.ContextMenuStrip = contextMenu
                    TreeNode.Nodes.Add(newTreeNode)
                    objPanel = AddNewPanel(cp, 280, 564, 504, 164)
                    If frmInteractionEditor.RightFlag = True Or frmInteractionEditor.BottomFlag = True Then
                        CType(CType(Sender, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel2.Controls.Add(objPanel)
                    Else
                        CType(CType(Sender, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel1.Controls.Add(objPanel)
                    End If
                    newTreeNode.Tag = objPanel
                    objPanel.Tag = newTreeNode

                    parameter = mColCollection.Item(1)

                    'If New value is equal to old (1 : blank statrup ) values 
                    DefaultParameterData = FillParameterList(parameter, Nothing, 1, cp)

                    'delete the Blank startup 
                    mColCollection.Remove(1)
                    mColCollection.Add(DefaultParameterData)
                    ' The new entry is read back from position 1, which is now the only item after
                    ' the blank entry was removed.
                    parameter = mColCollection.Item(1)
                    CustomizeParameters(parameter, 15, 15, 15, objPanel, newTreeNode, 1)
                    Utils.UndoStack.DeleteStack()
                    Utils.RedoStack.DeleteStack()
                    CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = False
                    CType(CType(Sender, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                    UndoToolstripButton.Enabled = False
                    RedoToolstripButton.Enabled = False
                End If

                ' Count relations are recomputed after any accepted value, including one that
                ' leaves the count unchanged.
                clsInteractionInterface.UpdateAllCountRelations()

                'Number of objects for count relations follows the number of objects of the associated objects
                If Not IsNothing(clsInteractionInterface.InteractionObject) Then
                    ' Compliance controls are shown or hidden to match the current interaction
                    ' object's IsCompliantRequired.
                    clsInteractionInterface.ShowComplianceControls(clsInteractionInterface.InteractionObject.IsCompliantRequired)
                End If

            End If

            ' The collection node is reselected so the tree stays on it after child nodes are
            ' added or removed.
            CType(CType(Sender, Control).FindForm, frmInteractionEditor).tvwInputTree.SelectedNode = TreeNode
            ' objPanel is the last panel created in this call, or Nothing when no panel was
            ' created.
            RearrangePanelControls(objPanel)
            clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
            ' Only the local reference is released; the panels remain as children of the split
            ' container.
            objPanel = Nothing
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so the size control's event completes either
            ' way.
            LogException(ex, "Arrtibute.ChangeCollectionObjects")
        Finally
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try
    End Sub
#End Region

#Region "Delete Code As needed"
    '************************************************************
    '	Function Name:      UpdateReferenceCllection
    '	Function Return:    None
    '	Modification:  Fixed issue 0000944: Count relationships between Multiple Text Entry and Sub Area not breaking when number of text box reduced
    '************************************************************ 
    Private Sub UpdateReferenceCllection(ByVal identifier As Integer)
        ' Removes entries from mcolReferenceControls whose key is a control-type name followed by
        ' the removed object's number, e.g. "Sequencing3" for identifier 3. The name list depends
        ' on the current interaction's name, and any other interaction name removes nothing.
        Try
            Dim sControlName As String
            Dim sOldControls As String
            Dim sTemp As String
            Dim sOldArray() As String

            Dim sCurrentControls As String
            Dim sCurrentArray() As String
            Dim sCurrentControlName As String

            If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Multi-page Assessment") OrElse _
                gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("In-Page Test") Then

                ' These keys have the same name-plus-identifier form that AddHelpIcon and
                ' AddNewLabel create when mblnMultipleReferences is False.
                sCurrentControls = "Multiple Choice,True or False,Fill in the Blank,Multiple Choice Multiple Answer,Multiple Text Entry,Sequencing,Match the Pairs"
                ' CType(",", Char) gives the single comma character used as the split separator.
                sCurrentArray = sCurrentControls.Split(CType(",", Char))
                For Each sCurrentControlName In sCurrentArray
                    sControlName = sCurrentControlName & identifier

                    ' A VB Collection throws when asked to remove a missing key, so each key is
                    ' checked with Contains first.
                    If clsInteractionInterface.mcolReferenceControls.Contains(sControlName) Then
                        clsInteractionInterface.mcolReferenceControls.Remove(sControlName)
                    End If
                Next

            ElseIf gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") Then
                ' Visual Assessment interactions register under a different set of control-type
                ' names.
                sOldControls = "Multiple Choice,Multiple Response,Text Entry,Sequencing,Match the Pairs"
                sOldArray = sOldControls.Split(CType(",", Char))
                For Each sTemp In sOldArray
                    sControlName = sTemp & identifier
                    If clsInteractionInterface.mcolReferenceControls.Contains(sControlName) Then
                        clsInteractionInterface.mcolReferenceControls.Remove(sControlName)
                    End If
                Next
            End If

        Catch ex As Exception
            LogException(ex, "Arrtibute.UpdateReferenceCllection")
        End Try
    End Sub
#End Region

#Region "Add and Customize controls with tree node :Central  "


    '************************************************************
    '	Function Name:      CreateTreeNode
    '	Input Parameters:   pstrNodeText As String
    '************************************************************ 
    Private Function CreateTreeNode(ByVal pstrNodeText As String) As TreeNode
        Try
            ' addCheck is set each time a node is created; if construction throws, the function
            ' returns Nothing after logging.
            addCheck = True
            Return New TreeNode(pstrNodeText)
        Catch ex As Exception
            LogException(ex, "Arrtibute.CreateTreeNode")
        End Try
    End Function

    '************************************************************
    '	Function Name:      AddNewPanel
    '************************************************************ 
    Private Function AddNewPanel(Optional ByVal param As InputParameter = Nothing _
                                 , Optional ByVal Left As Integer = 280 _
                                 , Optional ByVal Top As Integer = 564 _
                                 , Optional ByVal Width As Integer = 504 _
                                 , Optional ByVal Height As Integer = 164) As Panel
        '********************************************************************************
        '* Name       : AddNewPanel
        '*
        '* Description: To Add panel to corresponding node
        '*
        '* Returns    : Panel
        '*
        '********************************************************************************     
        Dim objPanel As New Panel
        ' The panel is placed in the split-container half chosen by RightFlag or BottomFlag before
        ' its properties are set.
        Try
            If frmInteractionEditor.RightFlag = True Or frmInteractionEditor.BottomFlag = True Then
                mfrmXmlEditor.SplitContainer1.Panel2.Controls.Add(objPanel)
            Else
                mfrmXmlEditor.SplitContainer1.Panel1.Controls.Add(objPanel)
            End If
            ' The panel starts hidden and takes the exact bounds of InputParameterPanel so it can
            ' replace that panel in view.
            objPanel.Visible = False
            objPanel.Left = mfrmXmlEditor.InputParameterPanel.Left
            objPanel.Top = mfrmXmlEditor.InputParameterPanel.Top
            objPanel.Width = mfrmXmlEditor.InputParameterPanel.Width
            objPanel.Height = mfrmXmlEditor.InputParameterPanel.Height
            objPanel.AutoScroll = True
            objPanel.BackColor = Color.White
            ' Anchoring to left, top and bottom lets the panel stretch vertically with the form
            ' while its width stays fixed.
            objPanel.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom
            objPanel.TabStop = True
            objPanel.TabIndex = 2
            ' Storing the InputParameter lets Panel_GotFocus test IsCollectionSizeChanged;
            ' ChangeCollectionObjects later replaces this Tag with the panel's node.
            objPanel.Tag = param
            AddHandler objPanel.GotFocus, AddressOf Panel_GotFocus
            Return objPanel
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddNewPanel")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lays out the panel again only when its Tag still holds an InputParameter with
    ''' IsCollectionSizeChanged set; a panel whose Tag is a TreeNode is skipped. The member access
    ''' on sender is late-bound.
    ''' </summary>
    Private Sub Panel_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender.Tag Is InputParameter AndAlso sender.Tag.IsCollectionSizeChanged Then
            RearrangePanelControls(sender)
        End If
    End Sub

    '************************************************************
    '	Function Name:      AddHelpIcon
    '	Input Parameters:   pintTop As Integer
    '************************************************************ 
    Private Function AddHelpIcon(ByVal labelControl As Windows.Forms.Control, ByVal pintLeft As Integer, ByVal pintTop As Integer, _
                                 ByVal pstrName As String, ByVal pstrTag As String, ByVal pblnIsComplianceParameter As Boolean, _
                                 ByVal pstrReferenceID As String, ByVal pstrCollectionIdentifier As String, ByVal pstrControlIndex As String, _
                                 ByVal pstrCountRelationIndex As String) As Windows.Forms.Control
        '********************************************************************************
        '* Name       : AddHelpIcon
        '*
        '* Description: To Add help icon with controls
        '*
        '* Arguments  : labelControl As Windows.Forms.Control
        '*              pintLeft As Integer
        '*              pintTop As Integer
        '*              pstrName As String
        '*              pstrTag As String
        '*              pblnIsComplianceParameter As Boolean
        '*              pstrReferenceID As String
        '*              pstrCollectionIdentifier As String
        '*              pstrControlIndex As String
        '*              pstrCountRelationIndex As String
        '*
        '* Returns    : object
        '*
        '********************************************************************************     
        Dim objPictureBox As New PictureBox
        Dim sCollectionNames() As String
        Dim sCollectionItem As String
        Dim colControls As Collection
        Dim i As Integer
        Dim j As Integer
        Try
            ' Labels whose name contains "Open Library", or whose text is "Select Object Type",
            ' get no icon and Nothing is returned, so callers must allow for Nothing.
            If labelControl.Name.Contains("Open Library") Or labelControl.Text = "Select Object Type" Then
                Return Nothing
            End If
            objPictureBox.Image = My.Resources.Resource.tooltip_icon
            objPictureBox.SizeMode = PictureBoxSizeMode.StretchImage
            objPictureBox.Tag = pstrTag
            ' The name combines the control index, "hlp_" and the parameter name with spaces
            ' turned into underscores; index "3" and name "Font Size" give "3 hlp_Font_Size".
            objPictureBox.Name = pstrControlIndex & " hlp_" & pstrName.Replace(" ", "_")
            objPictureBox.Width = 16
            objPictureBox.Height = 16
            ' The icon's left is the label width plus 25, e.g. a 120-pixel label puts it at 145.
            objPictureBox.Left = labelControl.Width + 25
            objPictureBox.Top = pintTop
            AddHandler objPictureBox.MouseHover, AddressOf HandleToolTipMouseOver
            AddHandler objPictureBox.MouseLeave, AddressOf HandleToolTipMouseLeave
            'Add compliance controls to internal collection
            If pblnIsComplianceParameter Then
                ' Compliance-only icons are collected so ShowComplianceControls can show or hide
                ' them together.
                clsInteractionInterface.mcolComplianceControls.Add(objPictureBox)
            End If
            ' pstrReferenceID is a comma-separated list, and each non-empty name gets its own key.
            ' "A,,B" with identifier "2" gives keys "A2" and "B2". With mblnMultipleReferences
            ' True and count index "1", it gives "A21" and "B21".
            If pstrReferenceID <> "" Then
                'Add reference control to internal collection.
                sCollectionNames = pstrReferenceID.Split(CType(",", Char))
                If Utils.IsVarArrayFilled(sCollectionNames) Then
                    i = UBound(sCollectionNames)
                    For j = 0 To i
                        If sCollectionNames(j) <> "" Then
                            ' IIf evaluates both branches, which is harmless here because both are
                            ' plain string concatenations.
                            sCollectionItem = CType(IIf(mblnMultipleReferences, _
                                    sCollectionNames(j) & pstrCollectionIdentifier & pstrCountRelationIndex, _
                                    sCollectionNames(j) & pstrCollectionIdentifier), String)
                            ' Collection.Item throws for a missing key, and the cast fails if the
                            ' entry is not a Collection. In either case the catch starts a new
                            ' Collection holding this icon and stores it under the key, replacing
                            ' any existing entry.
                            Try
                                colControls = CType(clsInteractionInterface.mcolReferenceControls.Item(sCollectionItem), Collection)
                                colControls.Add(objPictureBox)
                            Catch ex As Exception
                                colControls = New Collection
                                colControls.Add(objPictureBox)
                                'Remove existing if any.
                                If clsInteractionInterface.mcolReferenceControls.Contains(sCollectionItem) Then
                                    clsInteractionInterface.mcolReferenceControls.Remove(sCollectionItem)
                                End If
                                clsInteractionInterface.mcolReferenceControls.Add(colControls, sCollectionItem)
                            End Try
                        End If
                    Next j
                End If
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddHelpIcon")
        End Try
        ' The picture box is returned even if an exception was logged part-way through, so it may
        ' be only partly registered.
        Return objPictureBox
    End Function

    '************************************************************
    '	Creation On:    1 Jan 2009
    '	Function Name:      HandleToolTipMouseOver
    '	Function Return:    None
    '	Input Parameters:   sender As Object, e As EventArgs
    '************************************************************
    Private Sub HandleToolTipMouseOver(ByVal sender As Object, ByVal e As EventArgs)
        Utils.ShowToolTip(sender)
    End Sub
    '************************************************************
    '	Creation On:    1 Jan 2009
    '	Function Name:      HandleToolTipMouseLeave
    '	Function Return:    None
    '	Input Parameters:   sender As Object, e As EventArgs
    '************************************************************ 
    Private Sub HandleToolTipMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Utils.CloseToolTip()
    End Sub

    '************************************************************
    '	Last Modified Date: 02-10-2010
    '	Function Name:      AddNewLabel
    '	Input Parameters:   pintLeft As Integer
    '	Modification:      for Issue #0001519
    '************************************************************ 
    Private Function AddNewLabel(ByVal pintLeft As Integer, ByVal pintTop As Integer, ByVal pstrName As String, ByVal pstrText As String, _
                                  ByVal pstrTag As String, ByVal pblnIsComplianceParameter As Boolean, _
                                  ByVal pstrReferenceID As String, ByVal pstrCollectionIdentifier As String, ByVal pstrControlIndex As String, _
                                  ByVal pstrCountRelationIndex As String) As Windows.Forms.Control
        '********************************************************************************
        '* Name       : AddNewLabel
        '*
        '* Description: To Add Label it appear next to controlls
        '*
        '********************************************************************************     
        Dim objLabel As New Windows.Forms.Label
        Dim sCollectionNames() As String
        Dim sCollectionItem As String
        Dim colControls As Collection
        Dim i As Integer
        Dim j As Integer
        Try
            ' The font comes from mobjControlFont, which ChangeCollectionObjects sets from the
            ' input tree.
            objLabel.Font = mobjControlFont
            objLabel.Left = pintLeft
            objLabel.Top = pintTop
            objLabel.Text = pstrText
            ' The width is the measured text width plus 20. The height is the text height measured
            ' when wrapped at that width, plus 10. The Graphics object is disposed by Using.
            Using objGraphics As System.Drawing.Graphics = objLabel.CreateGraphics()
                objLabel.Width = objGraphics.MeasureString(objLabel.Text, objLabel.Font).Width + 20
                objLabel.BackColor = System.Drawing.Color.White
                objLabel.Height = objGraphics.MeasureString(objLabel.Text, objLabel.Font, objLabel.Width).Height + 10
            End Using

            objLabel.Name = pstrControlIndex & " " & pstrName
            objLabel.Tag = pstrTag
            ' ShowHelp is overloaded. MouseHover binds to the EventArgs version, while MouseClick
            ' and MouseDoubleClick bind to the MouseEventArgs version that matches their handler
            ' type.
            AddHandler objLabel.MouseHover, AddressOf ShowHelp
            AddHandler objLabel.MouseClick, AddressOf ShowHelp
            AddHandler objLabel.MouseDoubleClick, AddressOf ShowHelp
            objLabel.Visible = True
            ' The result is assigned before registration, so the label is still returned if a
            ' later step fails and is logged.
            AddNewLabel = objLabel
            'Add compliance controls to internal collection
            If pblnIsComplianceParameter Then
                clsInteractionInterface.mcolComplianceControls.Add(objLabel)
            End If
            If pstrReferenceID <> "" Then
                'Add reference control to internal collection.
                sCollectionNames = pstrReferenceID.Split(CType(",", Char))
                If Utils.IsVarArrayFilled(sCollectionNames) Then
                    i = UBound(sCollectionNames)
                    For j = 0 To i
                        If sCollectionNames(j) <> "" Then
                            sCollectionItem = CType(IIf(mblnMultipleReferences, _
                                    sCollectionNames(j) & pstrCollectionIdentifier & pstrCountRelationIndex, _
                                    sCollectionNames(j) & pstrCollectionIdentifier), String)
                            Try
                                colControls = CType(clsInteractionInterface.mcolReferenceControls.Item(sCollectionItem), Collection)
                                colControls.Add(objLabel)
                            Catch ex As Exception
                                colControls = New Collection
                                colControls.Add(objLabel)
                                'Remove existing if any.
                                If clsInteractionInterface.mcolReferenceControls.Contains(sCollectionItem) Then
                                    clsInteractionInterface.mcolReferenceControls.Remove(sCollectionItem)
                                End If
                                clsInteractionInterface.mcolReferenceControls.Add(colControls, sCollectionItem)
                            End Try
                        End If
                    Next j
                End If
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.AddNewLabel")
        End Try
    End Function
    '************************************************************
    '	Function Name:      AssignControlValues
    '	Input Parameters:   Windows.Forms.Control, pintLeft As Integer, pintTop As Integer, pstrName As String, pstrText As String, pstrTag As String, pintWidth As Integer, Optional pObjContainer As Control = Nothing
    '************************************************************ 
    Private Sub AssignControlValues(ByVal pctrlControl As Control, ByVal pintLeft As Integer, ByVal pintTop As Integer, _
                                    ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String, ByVal pintWidth As Integer, _
                                    Optional ByVal pObjContainer As Control = Nothing)
        '********************************************************************************
        '* Name       : AssignControlValues
        '*
        '* Description: To Align object properly
        '*
        '* Arguments  : pctrlControl As Control
        '*              pintLeft As Integer
        '*              pintTop As Integer
        '*              pstrName As String
        '*              pstrText As String
        '*              pstrTag As String
        '*              pintWidth As Integer
        '*              Optional pObjContainer As Control = Nothing
        '*
        '********************************************************************************        
        Try
            ' The font is applied to every control, whatever the other arguments are.
            pctrlControl.Font = Me.mobjControlFont
            ' Position changes only when pintTop is nonzero; a zero top leaves both Top and Left
            ' unchanged.
            If pintTop <> 0 Then
                pctrlControl.Top = pintTop

                If pObjContainer IsNot Nothing Then
                    pctrlControl.Top = pintTop
                Else
                    pctrlControl.Top = pintTop
                End If
            End If
            If pintTop <> 0 Then
                If pObjContainer IsNot Nothing Then
                    pctrlControl.Left = pintLeft
                Else
                    pctrlControl.Left = pintLeft
                End If
            End If
            ' VB treats Nothing as an empty string in this comparison, so empty names, text and
            ' tags are skipped as well as Nothing.
            If pstrName <> Nothing Then
                ' Group boxes get a running controlIndx prefix that is incremented after each use.
                ' With controlIndx 4, "Options" becomes "4 Options" and the next group box gets 5.
                If TypeOf (pctrlControl) Is GroupBox Then
                    pctrlControl.Name = controlIndx.ToString & " " & pstrName
                    controlIndx = controlIndx + 1
                Else
                    pctrlControl.Name = pstrName
                End If
            End If
            If pstrText <> Nothing Then
                pctrlControl.Text = pstrText
            End If
            If pstrTag <> Nothing Then
                pctrlControl.Tag = pstrTag
            End If
            ' pintWidth is added to the current width rather than replacing it, e.g. 100 + 30 =
            ' 130.
            If pintWidth <> 0 Then
                pctrlControl.Width = pctrlControl.Width + pintWidth
            End If
        Catch ex As System.Exception
            LogException(ex, "Arrtibute.AssignControlValues")
        End Try
    End Sub
#End Region

#Region "Event Handler "

#Region "Legal Change Code "
    '************************************************************
    '	Last Modified Date: 15 Oct 2010
    '	Issue BugId: 0001343
    '	Function Name:      AssignControlProperties
    '	Input Parameters:   pintTop As Integer
    '************************************************************ 
    Private Sub AssignControlProperties(ByVal pctrlControl As Windows.Forms.Control, ByVal pintTop As Integer, ByVal pintLeft As Integer, _
                                          ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String)
        '********************************************************************************
        '* Name       : AssignControlProperties
        '*
        '* Description: To Align object properly
        '*
        '* Arguments  : pctrlControl As Windows.Forms.Control
        '*              pintTop As Integer
        '*              pintLeft As Integer
        '*              pstrName As String
        '*              pstrText As String
        '*              pstrTag As String
        '*
        '********************************************************************************        

        Try
            'Set common properties.
            pctrlControl.Font = mobjControlFont

            ' When Tag holds a companion control, that control is moved to the same top as this
            ' one.
            If pintTop <> 0 Then
                'Arrange 
                pctrlControl.Top = pintTop
                If TypeOf pctrlControl.Tag Is Control Then
                    pctrlControl.Tag.Top = pintTop
                End If
            End If
            ' A TextBox companion goes at pintLeft with this control 165 pixels to its right. Any
            ' other companion control gets a 105-pixel gap, and with no companion this control
            ' sits at pintLeft. Example: pintLeft 20 with a TextBox companion puts the textbox at
            ' 20 and the control at 185.
            If pintLeft <> 0 Then
                If TypeOf pctrlControl.Tag Is TextBox Then
                    'Arrange
                    pctrlControl.Tag.Font = mobjControlFont
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 165
                ElseIf TypeOf pctrlControl.Tag Is Control Then
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 105
                Else
                    pctrlControl.Left = pintLeft
                End If
            End If

            If pstrName <> Nothing Then
                pctrlControl.Name = pstrName
            End If
            If pstrText <> Nothing Then
                pctrlControl.Text = pstrText
            End If
            ' Setting a string Tag drops the companion-control link, so the layout steps above
            ' must run first.
            If pstrTag <> Nothing Then
                pctrlControl.Tag = pstrTag
            End If
            ' Buttons get a tooltip: "..." buttons use resource string 134 from GetString, and
            ' other buttons show their own text.
            If TypeOf (pctrlControl) Is Windows.Forms.Button Then
                If pctrlControl.Text = "..." Then
                    mfrmXmlEditor.ToolTip1.SetToolTip(pctrlControl, GetString(CInt(134)))
                Else
                    mfrmXmlEditor.ToolTip1.SetToolTip(pctrlControl, pctrlControl.Text)
                End If
            End If
        Catch ex As System.Exception
            LogException(ex, "Arrtibute.AssignControlProperties")
        End Try
    End Sub
#End Region

    '************************************************************
    '	Function Name:      ShowHelp
    '	Input Parameters:   None
    '************************************************************ 
    Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This overload handles MouseHover from AddNewLabel and sets a late-bound member on the
        ' sender; any failure is logged.
        Try
            sender.foucused = False
        Catch ex As Exception
            LogException(ex, "Arrtibute.ShowHelp")
        End Try
    End Sub
    ''' <summary>
    ''' This overload handles MouseClick and MouseDoubleClick from AddNewLabel because its signature
    ''' matches MouseEventHandler.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
        Catch ex As Exception
            LogException(ex, "Arrtibute.ShowHelp")
        End Try
    End Sub
    Private Sub ClearHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            LogException(ex, "Arrtibute.ClearHelp")
        End Try
    End Sub
#End Region

End Class
