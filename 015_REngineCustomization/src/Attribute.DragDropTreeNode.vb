' Handles a tree node dropped onto a sibling in the attribute tree view. The drop reorders both
' the visible nodes and the matching 1-based entries of the working Collection, which is
' mColCollection or one of two alternate collections chosen for certain interaction and
' parent-text pairs. ChangePCollection then walks the reordered collection and, through the
' recursive ChangeParameterPCollection, rewrites each collection identifier to its new position.
' Afterwards the siblings are renamed, the shared interface collections are replaced,
' DisposePanelContols and DisposeControls tear down the affected panels, and CustomizeParameters
' rebuilds the subtree. The collection must be reordered before identifiers are rewritten, and
' panels disposed before the nodes are cleared and rebuilt.
Imports REngineChabby
Imports REngineInteractionManager
Imports REngineSkinsManager
Partial Public Class Attribute
#Region "Interactions"
#Region "Drag Drop Tree nodes"
    ''' <summary>
    ''' Drop handler for TVWTreeView. Only a drop onto a sibling of the selected node does anything.
    ''' Any exception raised along the way is logged and swallowed, and the Finally block always
    ''' restores the default cursor.
    ''' </summary>
    Public Sub DragDropTreeNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Dim treeNodes As System.Windows.Forms.TreeNode() = Nothing
        Dim sourceNode As System.Windows.Forms.TreeNode = Nothing
        Dim targetNode As System.Windows.Forms.TreeNode = Nothing
        Dim targetindex As Integer = Nothing
        Dim sourceIndex As Integer = Nothing
        Dim targetCollectionIndex As Integer = Nothing
        Dim sourceCollectionIndex As Integer = Nothing
        Dim targetNodeCount As Integer = Nothing
        Dim sourceNodeCount As Integer = Nothing
        Dim sourceParentNode As System.Windows.Forms.TreeNode = Nothing
        Dim sourceCurrentNode As System.Windows.Forms.TreeNode = Nothing
        Dim NodeList As String = "asadd"
        Dim pt As New Point(0, 0)
        Dim targetNodeCollection As System.Windows.Forms.TreeNodeCollection
        ' Reads the dragged payload as a String. If the text has no colon, IndexOf returns -1, so
        ' the trim further down keeps the whole string.
        Dim strText As System.String = e.Data.GetData(NodeList.GetType())
        Dim sourceNodeData As System.Windows.Forms.TreeNode = Nothing
        Dim clsAttribute As New Attribute
        Dim ColCollection As Attribute()
        Dim clsAttributes As Attribute
        Dim _targetInputparameterList As InputParameter()
        Dim _sourceInputparametreList As InputParameter()
        Dim _targetSubinputParametreList As InputParameter()
        Dim _sourceSubinputParameterList As InputParameter()
        Dim objTargetParameter As InputParameter
        Dim objSourceParameter As InputParameter
        Dim sourceStringName As String = String.Empty
        Dim sourceCurrentNodeIndex As Integer = 0
        Dim targetCollectionCnt As Integer = 0
        Dim flag As Boolean = False
        Dim validate As Integer
        Dim frmXml As New frmInteractionEditor
        ' The editor form is found from the control that raised the event. Its InteractionObject
        ' name picks the collection and branch rules below.
        mfrmXmlEditor = CType(CType(sender, Control).FindForm, frmInteractionEditor)
        Dim InteractionObject As Interaction = mfrmXmlEditor.InteractionObject
        Dim rootPanel As Panel = Nothing
        Dim paraentNode As TreeNode = Nothing
        Try
            ' The count is taken before mColCollection may be replaced by an alternate collection
            ' further down.
            targetCollectionCnt = mColCollection.Count
            Cursor.Current = Cursors.WaitCursor
            frmXml.mblnValidateFlag = True
            mblnChangedFlag = True
            'Get the source and target node
            strText = strText.Substring(strText.IndexOf(":") + 1).Trim()
            ' The drag coordinates are in screen space. They are converted to the sender's client
            ' space so GetNodeAt can find the node under the cursor, and GetNodeAt gives Nothing
            ' when no node is there.
            pt.X = e.X
            pt.Y = e.Y
            pt = sender.PointToClient(pt)
            targetNode = TVWTreeView.GetNodeAt(pt)
            ' The selected node is taken as the dragged node. If nothing is selected, reading its
            ' Parent throws, and the outer Catch logs the error.
            sourceNodeData = TVWTreeView.SelectedNode
            If Not sourceNodeData.Parent Is Nothing Then
                ' The move goes ahead only when both nodes have a parent and share the same one,
                ' compared by handle, and that parent is neither the "additional media" group nor
                ' the input-parameters root. Root-level nodes and drops across different parents
                ' fall through to the end with no change.
                If (Not sourceNodeData.Parent Is Nothing) AndAlso (Not targetNode Is Nothing) AndAlso (Not targetNode.Parent Is Nothing) AndAlso sourceNodeData.Parent.Handle = targetNode.Parent.Handle And Not sourceNodeData.Parent.Text.ToLower = "additional media" And Not sourceNodeData.Parent.Text.ToLower = INPUT_PARAMETERS.ToLower Then

                    If Not targetNode Is Nothing Then
                        ' targetindex holds the dragged node's 0-based position and sourceIndex
                        ' holds the drop position. Adding 1 turns them into 1-based Collection
                        ' keys. For example, dragging the fourth sibling (index 3) onto the second
                        ' (index 1) gives targetindex 3 and sourceIndex 1.
                        targetindex = sourceNodeData.Index
                        targetCollectionIndex = targetNode.Index
                        sourceIndex = targetNode.Index
                        sourceCollectionIndex = sourceNodeData.Index
                    End If
                    'store the source parent node
                    sourceParentNode = SelectedTreeNode.Parent
                    ' Renaming further down uses the parent of SelectedTreeNode, not of
                    ' sourceNodeData. Both must point at the same group for the renumbering to hit
                    ' the moved siblings.
                    sourceCurrentNode = SelectedTreeNode
                    ' This drops the trailing " N" from the text, e.g. "Item 3" gives "Item",
                    ' which is reused to renumber the siblings. Text with no space is kept whole.
                    sourceStringName = If(sourceCurrentNode.Text.ToString.LastIndexOf(" ") >= 0, sourceCurrentNode.Text.ToString.Substring(0, sourceCurrentNode.Text.ToString.LastIndexOf(" ")), sourceCurrentNode.Text.ToString)
                    ' For the listed interaction names paired with these parent texts, the working
                    ' collection becomes slmColCollection. Every other pair jumps past the
                    ' assignment and keeps mColCollection. The replacement is stored in the field
                    ' and is still in place after the method returns.
                    If (InteractionObject.InteractionName.Equals("3D eBook") OrElse InteractionObject.InteractionName.Equals("Climb the Peak")) AndAlso sourceParentNode.Text.Equals("Question Collection") Then
                        GoTo SkipValidation

                    ElseIf (InteractionObject.InteractionName.Equals("3D Question Book") OrElse InteractionObject.InteractionName.Equals("3D eBook")) AndAlso sourceParentNode.Text.Equals("Index Pages") Then
                        GoTo SkipValidation

                    ElseIf InteractionObject.InteractionName.Equals("Crossword") AndAlso sourceParentNode.Text.Equals("Down Clues") Then
                        GoTo SkipValidation

                    ElseIf InteractionObject.InteractionName.Equals("Pros and Cons") AndAlso sourceParentNode.Text.Equals("Cons Collection") Then
                        GoTo SkipValidation

                    ElseIf InteractionObject.InteractionName.Equals("Character Dialog") AndAlso sourceParentNode.Text.Equals("Callout Collection") Then
                        GoTo SkipValidation

                    ElseIf InteractionObject.InteractionName.Equals("Drag-Drop-Sort") AndAlso sourceParentNode.Text.Equals("Item Collection") Then
                        GoTo SkipValidation

                    Else
                        GoTo ValidationSkip

                    End If

SkipValidation:
                    mColCollection = slmColCollection

ValidationSkip:

                    ' One more pair of interaction name and parent text switches the working
                    ' collection to tlmColCollection. This check runs whichever label was reached.
                    If InteractionObject.InteractionName.Equals("3D Question Book") AndAlso sourceParentNode.Text.Equals("Question Information") Then
                        mColCollection = tlmColCollection
                    End If

                    ' The grandparent decides the branch. When it is the input-parameters root,
                    ' the moved entries are top-level items of the working collection (validate =
                    ' 1). Deeper nesting uses validate = 3. With no grandparent, flag stays False
                    ' and no data moves.
                    If Not sourceNodeData.Parent.Parent Is Nothing Then
                        If sourceNodeData.Parent.Parent.Text.ToLower = INPUT_PARAMETERS.ToLower Then
                            validate = 1
                            ' Both lists are read at the 1-based keys of the dragged node and the
                            ' drop position. A key beyond Count throws and is logged.
                            _targetInputparameterList = mColCollection(targetindex + 1)
                            _sourceInputparametreList = mColCollection(sourceIndex + 1)
                            _targetSubinputParametreList = _targetInputparameterList
                            ' After the loop, targetNodeCount holds the numeric prefix of the last
                            ' parameter's identifier, meaning the text before "$" or the whole
                            ' value. A non-numeric value fails the implicit Integer conversion. An
                            ' empty list leaves objTargetParameter as Nothing, and the check a few
                            ' lines down then throws.
                            For Each objTargetParameter In _targetSubinputParametreList
                                If objTargetParameter.PCollectionIdentifer.Contains("$") Then
                                    targetNodeCount = objTargetParameter.PCollectionIdentifer.ToString.Split("$")(0)
                                Else
                                    targetNodeCount = CInt(objTargetParameter.PCollectionIdentifer)
                                End If
                            Next
                            _sourceSubinputParameterList = _sourceInputparametreList
                            For Each objSourceParameter In _sourceSubinputParameterList
                                If objSourceParameter.PCollectionIdentifer.Contains("$") Then
                                    sourceNodeCount = objSourceParameter.PCollectionIdentifer.ToString.Split("$")(0)
                                Else
                                    sourceNodeCount = CInt(objSourceParameter.PCollectionIdentifer)
                                End If
                            Next
                            ' Identifiers with "$" may move only when both prefixes agree. For
                            ' example, "2$3" and "2$1" both give 2, so flag is True. Plain
                            ' identifiers always allow the move.
                            If objTargetParameter.PCollectionIdentifer.Contains("$") Then
                                If targetNodeCount = sourceNodeCount Then
                                    flag = True
                                Else
                                    flag = False
                                End If
                            Else
                                flag = True
                            End If
                        Else
                            validate = 3
                            Dim parentNode As String
                            Dim parentNodeCnt As Integer

                            ' If Vertical Tree then index will be different. Just to prevent this kind of issue special exception for TreeVertical added
                            If InteractionObject.InteractionName.Equals("Tree - Vertical") Then
                                ' The row number comes from the grandparent's text. For the
                                ' vertical tree interaction it is the second word, and otherwise
                                ' the last word. For example, the text "Row 3" gives 3 both ways,
                                ' and that value is the 1-based key into the working collection.
                                parentNode = sourceNodeData.Parent.Parent.Text
                                parentNodeCnt = parentNode.Split(" ")(1)
                            Else
                                parentNode = sourceNodeData.Parent.Parent.Text
                                Dim _splitParentNode As String() = parentNode.Split(" ")
                                parentNodeCnt = _splitParentNode(_splitParentNode.Length - 1)
                            End If

                            ' A number of zero or less leaves flag False, so nothing is reordered.
                            ' A word that is not numeric throws on the implicit conversion and is
                            ' logged.
                            If parentNodeCnt > 0 Then
                                _targetInputparameterList = mColCollection(parentNodeCnt)
                                flag = True

                            End If
                        End If

                    End If
                    If flag Then
                        If validate = 1 Then
                            ' The dragged entry is removed, then reinserted before the drop key or
                            ' appended when that key is now past the end. With items 1,2,3,4,
                            ' moving key 4 to key 2 gives 1,4,2,3. Moving key 1 to key 4 leaves
                            ' three items after the removal, so the entry is appended and the
                            ' order becomes 2,3,4,1.
                            mColCollection.Remove(targetindex + 1)
                            If sourceIndex + 1 > mColCollection.Count Then
                                mColCollection.Add(_targetInputparameterList)
                            Else
                                mColCollection.Add(_targetInputparameterList, , sourceIndex + 1)
                            End If

                        Else

                            ' For nested rows, each Collection-typed parameter in the row has its
                            ' CollectionSize attributes' own collections reordered with the same
                            ' remove-and-reinsert rule, using the same two keys.
                            For Each objInputParameter As InputParameter In _targetInputparameterList
                                If objInputParameter.PType = "Collection" Then
                                    Dim attrList As Attribute() = objInputParameter.GetAttributeList()

                                    For Each objAttr As Attribute In attrList
                                        If objAttr.AttributeType = "CollectionSize" Then

                                            _targetSubinputParametreList = _targetInputparameterList
                                            Dim subChild As InputParameter() = objAttr.mColCollection(targetindex + 1)
                                            objAttr.mColCollection.Remove(targetindex + 1)
                                            If sourceIndex + 1 > objAttr.mColCollection.Count Then
                                                objAttr.mColCollection.Add(subChild)
                                            Else
                                                objAttr.mColCollection.Add(subChild, , sourceIndex + 1)
                                            End If
                                        End If
                                    Next
                                End If
                            Next

                        End If

                        ' The dragged node is moved to the index the target had before the
                        ' removal, which mirrors the collection order. For example, siblings
                        ' A,B,C,D with D dropped on B become A,D,B,C. A drop onto a node with
                        ' identical text, such as itself, leaves the tree order unchanged.
                        If Not targetNode Is Nothing Then
                            If sourceNodeData.Text <> targetNode.Text Then
                                TVWTreeView.Nodes.Remove(sourceNodeData)
                                targetNode.Parent.Nodes.Insert(targetCollectionIndex, sourceNodeData)
                            End If
                        End If

                        ' This must run after the reorder, because it numbers each entry by its
                        ' new 1-based position.
                        ChangePCollection(mColCollection)

                        '' Renumbering the collection items
                        For sourceCurrentNodeIndex = 0 To sourceParentNode.GetNodeCount(False) - 1
                            ' Each sibling is renamed to the shared base name plus its 1-based
                            ' position. If "Item 4" ends up second, the group reads Item 1 to Item
                            ' 4 again in tree order.
                            sourceParentNode.Nodes.Item(sourceCurrentNodeIndex).Text = sourceStringName & " " & sourceCurrentNodeIndex + 1
                        Next
                        ' Each shared collection is replaced with an empty one, and the editor
                        ' form is handed the same instance, so the form and the interface keep
                        ' working on one object while the panels are rebuilt.
                        clsInteractionInterface.mcolStoryBoardPanelCollection = New Collection
                        clsInteractionInterface.mfrmInteractionXMLEditor.mcolStoryBoardPanelCollection = clsInteractionInterface.mcolStoryBoardPanelCollection
                        clsInteractionInterface.mcolControlCollection = New Collection
                        clsInteractionInterface.mfrmInteractionXMLEditor.mcolControlCollection = clsInteractionInterface.mcolControlCollection
                        clsInteractionInterface.mcolComplianceControls = New Collection
                        clsInteractionInterface.mcolReferenceControls = New Collection
                        clsInteractionInterface.mcolPreprocessorObjects = New Collection
                        clsInteractionInterface.mfrmInteractionXMLEditor.mcolPreprocessorObjects = clsInteractionInterface.mcolPreprocessorObjects
                        clsInteractionInterface.mcolInPlaceCustomization = New Collection
                        clsInteractionInterface.mfrmInteractionXMLEditor.mcolInPlaceCustomization = clsInteractionInterface.mcolInPlaceCustomization
                        'diposing and clearing the nodes and controls added

                        paraentNode = sourceNodeData.Parent.Parent
                        ' The nearest ancestor named as the input-parameters root is searched for,
                        ' checking up to three levels above the sibling group. Its Tag panel
                        ' becomes the rebuild target. If none of the three matches, paraentNode
                        ' stays the grandparent and rootPanel stays Nothing.
                        If paraentNode.Text.ToLower = INPUT_PARAMETERS.ToLower Then
                            rootPanel = CType(sourceNodeData.Parent.Parent.Tag, Panel)
                        ElseIf paraentNode.Parent.Text.ToLower = INPUT_PARAMETERS.ToLower Then
                            paraentNode = paraentNode.Parent
                            rootPanel = CType(paraentNode.Tag, Panel)
                        ElseIf paraentNode.Parent.Parent.Text.ToLower = INPUT_PARAMETERS.ToLower Then
                            paraentNode = paraentNode.Parent.Parent
                            rootPanel = CType(paraentNode.Tag, Panel)
                        End If
                        'remove any in place editors.

                        TVWTreeView.SelectedNode = TVWTreeView.Nodes(0)
                        ' Disposal failures are swallowed here so that the node clearing and
                        ' rebuild below still run.
                        Try
                            DisposePanelContols(paraentNode)
                        Catch ex As Exception

                        End Try
                        ' The child nodes are cleared only after their panels have been disposed.
                        ' CustomizeParameters then recreates the subtree and its panels from the
                        ' interaction's current input parameter list, which by now carries the new
                        ' order and identifiers.
                        paraentNode.Nodes.Clear()
                        CustomizeParameters(InteractionObject.GetInputParameterList, 15, 15, 15, rootPanel, paraentNode, 0)
                        ' Rebuilding fills the interface's in-place collection, and the form is
                        ' pointed at that same instance.
                        mfrmXmlEditor.mcolInPlaceCustomization = clsInteractionInterface.mcolInPlaceCustomization
                        If (Not clsInteractionInterface Is Nothing) AndAlso (Not IsNothing(clsInteractionInterface.InteractionObject)) Then
                            clsInteractionInterface.ShowComplianceControls(clsInteractionInterface.InteractionObject.IsCompliantRequired)
                        End If
                        clsInteractionInterface.ShowPreviewForDetailMode(sender, e)
                        If Not mtxtTextBox Is Nothing Then
                            ' The text box's text is set again from the stored attribute value
                            ' after the rebuild.
                            mtxtTextBox.Text = mstrAttrvalue
                        End If

                    End If
                    ' Both stacks are cleared whenever the sibling check passed, even if flag
                    ' stayed False, so the buttons below are disabled to match the empty history.
                    UndoStack.DeleteStack()
                    RedoStack.DeleteStack()
                    '/// Disable the Undo and Redo menu in Edit toolbar
                    CType(CType(TVWTreeView.Nodes(0).Tag, Control).FindForm, frmInteractionEditor).tlbMain.Items(0).Enabled = False
                    CType(CType(TVWTreeView.Nodes(0).Tag, Control).FindForm, frmInteractionEditor).tlbMain.Items(1).Enabled = False
                    'Ticket#:: 1231 :: Bug on Parameter Undo & Redo        
                    UndoToolstripButton.Enabled = False
                    RedoToolstripButton.Enabled = False
                    ' The tree is fully expanded and the root is selected again, so the rebuilt
                    ' subtree is visible and no stale node stays selected.
                    TVWTreeView.ExpandAll()

                    TVWTreeView.SelectedNode = TVWTreeView.Nodes(0)
                End If

            End If

        Catch ex As Exception
            ' The error is logged under a fixed tag and is not rethrown, so a failed drop leaves
            ' whatever partial reorder had already happened.
            LogException(ex, "Arrtibute.DragDropTreeNode")

        Finally
            ' Clears the locals and restores the cursor on every exit path. Fields such as a
            ' replaced mColCollection are not reset here.
            pt = Nothing
            treeNodes = Nothing
            sourceNode = Nothing
            targetNode = Nothing
            targetindex = Nothing
            sourceIndex = Nothing
            targetCollectionIndex = Nothing
            sourceCollectionIndex = Nothing
            targetNodeCount = Nothing
            sourceNodeCount = Nothing
            sourceParentNode = Nothing
            sourceCurrentNode = Nothing
            targetNodeCollection = Nothing
            sourceNodeData = Nothing
            clsAttribute = Nothing
            _targetInputparameterList = Nothing
            _sourceInputparametreList = Nothing
            _targetSubinputParametreList = Nothing
            _sourceSubinputParameterList = Nothing
            objSourceParameter = Nothing
            objTargetParameter = Nothing
            sourceStringName = String.Empty
            sourceCurrentNodeIndex = Nothing
            ColCollection = Nothing
            clsAttributes = Nothing
            targetCollectionCnt = Nothing
            flag = Nothing
            frmXml = Nothing
            InteractionObject = Nothing
            rootPanel = Nothing
            paraentNode = Nothing
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region

#Region "DisposeControl And NewControl at new State Level"
    ''' <summary>
    ''' Method to dispose all controls on frmeditor corresponding to the state level if collection is deleted or changed
    ''' </summary>
    ''' <param name="parentControl">Control level at which disposing is to be done</param>
    ''' <remarks></remarks>
    Private Sub DisposeControls(ByVal parentControl As Control)
        ' Disposes a control tree depth-first. Children without controls are disposed directly,
        ' children with controls are emptied recursively and then disposed, and the parent is
        ' disposed last in both branches. Errors are logged and stop the walk.
        Dim treechild As Control
        Try
            If parentControl.Controls.Count > 0 Then
                For Each treechild In parentControl.Controls
                    If treechild.Controls.Count = 0 Then
                        treechild.Dispose()
                    Else
                        Me.DisposeControls(treechild)
                        treechild.Dispose()
                    End If
                Next
                parentControl.Dispose()
            Else
                parentControl.Dispose()
            End If

        Catch ex As Exception
            LogException(ex, "Arrtibute.DisposeControls")

        End Try
    End Sub

    ''' <summary>
    ''' Method to call the dispose control and New control method at particular state level 
    ''' all the panel control at that level will be removed and dispose and event will be refired
    ''' </summary>
    ''' <param name="rootNode">treenode level which is to be refreshed.</param>
    ''' <remarks></remarks>
    Private Sub DisposePanelContols(ByRef rootNode As TreeNode)
        ' Walks the tree nodes under rootNode and disposes the panel stored in each node's Tag. A
        ' node whose text matches the input-parameters root keeps its panel and only has its
        ' Controls cleared, so it can be refilled by CustomizeParameters.
        Dim objChildNode As TreeNode
        Dim TreeNodePanel, TreeNodeRootPanel As Panel
        Try
            If rootNode.Nodes.Count > 0 Then
                For Each objChildNode In rootNode.Nodes
                    ' A leaf child's panel is handled at once. A Nothing Tag is skipped for
                    ' ordinary nodes, but on the input-parameters node it throws when Controls is
                    ' cleared, and that error is logged.
                    If objChildNode.Nodes.Count = 0 Then
                        'remove any in place editors.
                        TreeNodePanel = CType(objChildNode.Tag, Panel)
                        If objChildNode.Text.ToLower <> INPUT_PARAMETERS.ToLower Then
                            If Not TreeNodePanel Is Nothing Then
                                Me.DisposeControls(TreeNodePanel)
                            End If
                        Else
                            TreeNodePanel.Controls.Clear()
                        End If
                    Else
                        ' A child with children of its own is processed recursively first. The
                        ' panel of rootNode itself is then handled, and this happens once for each
                        ' such child.
                        Me.DisposePanelContols(objChildNode)
                        'remove any in place editors.
                        TreeNodeRootPanel = CType(rootNode.Tag, Panel)
                        If rootNode.Text.ToLower <> INPUT_PARAMETERS.ToLower Then
                            If Not TreeNodeRootPanel Is Nothing Then
                                Me.DisposeControls(TreeNodeRootPanel)
                            End If
                        Else
                            TreeNodeRootPanel.Controls.Clear()
                        End If
                    End If
                Next
            Else
                'remove any in place editors.
                TreeNodeRootPanel = CType(rootNode.Tag, Panel)
                ' A node with no children has only its own panel handled, using the same rule as
                ' the leaves.
                If rootNode.Text.ToLower <> INPUT_PARAMETERS.ToLower Then
                    If Not TreeNodeRootPanel Is Nothing Then
                        Me.DisposeControls(TreeNodeRootPanel)
                    End If
                Else
                    TreeNodeRootPanel.Controls.Clear()
                End If
            End If

        Catch ex As Exception
            LogException(ex, "Arrtibute.DisposePanelContols")

        End Try
    End Sub
#End Region

#Region " Change pcollection of the states dragged "
    ''' <summary>
    ''' Walks the collection by 1-based position and hands each entry its position as the new index.
    ''' After a reorder to 1,4,2,3, the entry that used to sit at key 4 is now at position 2 and
    ''' receives index 2. An empty collection does nothing. No value is assigned as the result.
    ''' </summary>
    Public Function ChangePCollection(ByRef colCollection As Collection)
        Dim _parameterList As InputParameter()
        Dim j As Integer = 0
        Dim len1 As Integer = 0
        Dim len As Integer = colCollection.Count
        Dim i As Integer = 0
        Try

            For j = 1 To len
                _parameterList = colCollection(j)
                ChangeParameterPCollection(_parameterList, j)
            Next
        Catch ex As Exception
            LogException(ex, "Arrtibute.ChangePCollection")

        End Try
    End Function
#End Region

#Region " Recursive function to be called for changing the pcollection of dragged state and all its subchild states."
    ''' <summary>
    ''' Rewrites the collection identifiers of one entry's parameters, of their attributes, and of
    ''' every nested level to match index. It recurses through GetParameterList with the same index,
    ''' so one call updates the whole subtree of the entry.
    ''' </summary>
    Private Function ChangeParameterPCollection(ByVal _inputParameterColl2 As InputParameter(), ByVal index As Integer)
        Dim _subattributelist As Attribute()
        Dim objparameter As InputParameter
        Dim objsubParameter As InputParameter
        Dim Submodelst As InputParameter()
        Dim _SubList As InputParameter()
        Dim subAttr As Attribute
        Dim j As Integer = 0
        Dim len1 As Integer = 0
        Dim len As Integer = mColCollection.Count
        Try
            For Each objparameter In _inputParameterColl2
                _subattributelist = objparameter.GetAttributeList
                ' A "$" identifier keeps its prefix and takes the new index as its suffix, so
                ' "2$5" with index 3 becomes "2$3". A plain identifier is replaced by the index
                ' itself.
                If objparameter.PCollectionIdentifer.Contains("$") Then 'changes done due to row collection bug
                    objparameter.PCollectionIdentifer = objparameter.PCollectionIdentifer.ToString.Split("$")(0) & "$" & index
                Else
                    objparameter.PCollectionIdentifer = index
                End If

                If Not _subattributelist Is Nothing Then
                    For Each subAttr In _subattributelist
                        'changes done due to row collectionbug
                        If subAttr.AttributeCollectionIdentifer.Contains("$") Then
                            subAttr.AttributeCollectionIdentifer = objparameter.PCollectionIdentifer.ToString.Split("$")(0) & "$" & index
                        Else
                            subAttr.AttributeCollectionIdentifer = index
                        End If
                    Next
                End If
                ' Nested rows are numbered by their 1-based position j inside the parameter's
                ' PCollection. A "$" identifier becomes the parent identifier plus "$" plus j, so
                ' parent "2$3" and j = 1 give "2$3$1". A plain one copies the parent identifier.
                If objparameter.PCollection.Count <> 0 Then
                    len1 = objparameter.PCollection.Count
                    For j = 1 To len1
                        Submodelst = objparameter.PCollection.Item(j)
                        For Each objsubParameter In Submodelst
                            _subattributelist = objsubParameter.GetAttributeList
                            If objsubParameter.PCollectionIdentifer.Contains("$") Then 'changes done due to row collection bug
                                objsubParameter.PCollectionIdentifer = objparameter.PCollectionIdentifer & "$" & j
                            Else
                                objsubParameter.PCollectionIdentifer = objparameter.PCollectionIdentifer
                            End If
                            If Not _subattributelist Is Nothing Then
                                For Each subAttr In _subattributelist
                                    'changes done due to row collection bug
                                    If subAttr.AttributeCollectionIdentifer.Contains("$") Then
                                        subAttr.AttributeCollectionIdentifer = objparameter.PCollectionIdentifer & "$" & j
                                    Else
                                        subAttr.AttributeCollectionIdentifer = objparameter.PCollectionIdentifer
                                    End If
                                Next
                            End If
                        Next
                    Next
                End If

                ' Sub-parameters are renumbered with the same index, not with j, so identifiers
                ' one recursion level down stay tied to the dragged entry's position.
                _SubList = objparameter.GetParameterList
                If Not _SubList Is Nothing Then
                    ChangeParameterPCollection(_SubList, index)
                End If
            Next
        Catch ex As Exception
            ' Errors are logged and end the walk for this entry only. ChangePCollection still goes
            ' on to the next entry.
            LogException(ex, "Arrtibute.ChangeParameterPCollection")

        End Try
    End Function
#End Region

#End Region
End Class
