' Grows or shrinks a group of repeated child nodes in the interaction editor's tree and keeps the
' relation choice lists of other settings in line with them. CopyPasteTreeNode keeps three things
' in step: the child TreeNodes under one parent, one Panel per node (node and panel point at each
' other through Tag), and one InputParameter array per node in mColCollection, where tree index i
' matches collection item i+1. The other functions walk the groups of
' clsInteractionInterface.mcolRelation, keyed "Parent Node" plus a number, and rewrite the
' "%%$%%"-separated choices and combo items of VariableChoice entries. The field mstrRelationIndex
' picks which choice slot they touch.
Imports System.Windows.Forms
Imports AxShockwaveFlashObjects
Imports System.Drawing
Imports REnginePublisher
Imports System.Xml.XPath
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Data
Imports Microsoft.Office.Interop
Imports REngineSpellChecker
Imports System.Xml.Serialization


Partial Public Class Attribute


    'Start of Bug958(Part 1)
    'End of Bug958(Part 1)
    'Start of Bug958(Part 1)
    'End of Bug958(Part 1)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' To copy paste the node on Right Mouse click in the treeview
    ' Depends on the content of the textbox in case of a valid number is provided
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Bug871:Start
    'Bug871:End
    Public Sub CopyPasteTreeNode(ByVal sender As Object, ByVal e As EventArgs)
        Dim lint As Integer
        ' Stays Nothing unless a node is created in this call, and that decides at the end whether
        ' the tree selection moves.
        Dim clnNewCloneNode As TreeNode
        Dim lobjParentNode As TreeNode
        '<---Start of Bug no. 827--->
        Dim lobjSelectedNode As TreeNode
        '<---End of Bug no. 827--->
        Dim lintParentIndex1 As Integer
        '<------Start of Bug No.384------------->
        Dim lintSelectedIndex As Integer
        '<------End of Bug No.384------------->
        Dim lintCollectionCount As Integer
        Dim lmnuItem As ToolStripMenuItem
        Dim lmnuCopyMenuItem As ToolStripMenuItem
        Dim lobjNewTag As Object

        Try
            ' One menu is built per call and attached to every node this call creates.
            Dim lobjContextMenuStrip As New ContextMenuStrip

            ' The Finally block puts the default cursor back, also after the early Return below.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


            ' This instance is separate from the form that holds the tree; only its
            ' mblnValidateFlag is set below.
            Dim objFrmInteractionEditor1 = New frmInteractionEditor 'Bug965

            '<---Start of Bug no. 827--->
            lobjSelectedNode = Utils.SelectedTreeNode()
            ' TreeNode.Index is zero-based; it becomes a 1-based Collection key at the copy step,
            ' so tree index 1 copies item 2.
            lintSelectedIndex = lobjSelectedNode.Index 'Bug No.384 

            ' The selected node is expected to be a child; its parent holds the group being
            ' duplicated and supplies the editor form through its Tag.
            lobjParentNode = Utils.SelectedTreeNode.Parent

            'Code changes for Bug 1798. Description: Should not allow to duplicate the first entry of Parent node of the tree view while perform copy-paste for nodes having a corresponding parameters node collection in the collection object
            If (lobjParentNode.Text.ToLower() = Utils.INPUT_PARAMETERS.ToLower() Or lobjSelectedNode.Text.ToLower() = Utils.INPUT_PARAMETERS.ToLower()) Then
                Return
            End If
            'Code change end for Bug 1798

            '<------Start of Bug No.384------------->
            lintParentIndex1 = lobjParentNode.Nodes.Count + 1
            '<------End of Bug No.384------------->
            '<---End of Bug no. 827--->

            ' Copy should only be possible when the number of compulsory condition is not exceed.
            If lintParentIndex1 <= mintMaxValue Then
                ' lintParentIndex1 is the child count after one more node: a parent with 3
                ' children gives 4, which must not exceed mintMaxValue. The count is stored as the
                ' attribute's value and later written to its text box.
                mstrAttrvalue = lintParentIndex1

                objFrmInteractionEditor1.mblnValidateFlag = True

                Utils.mblnChangedFlag = True


                lmnuItem = New ToolStripMenuItem("Delete")
                lmnuCopyMenuItem = New ToolStripMenuItem("Duplicate")
                AddHandler lmnuItem.Click, AddressOf DeleteNode_handler
                ' Duplicate is wired back to this same method, so every node made here can itself
                ' be duplicated; Delete goes to DeleteNode_handler.
                AddHandler lmnuCopyMenuItem.Click, AddressOf Me.CopyPasteTreeNode
                lobjContextMenuStrip.Items.Clear()
                lobjContextMenuStrip.Items.Add(lmnuItem)
                lobjContextMenuStrip.Items.Add(lmnuCopyMenuItem)
                'Bug871:Start
                If String.IsNullOrEmpty(oldValue) = False Then
                    ' Only a non-empty previous value is replaced, and only when it differs from
                    ' the new count after trimming.
                    If oldValue.Trim() <> mstrAttrvalue.Trim() Then
                        oldValue = mstrAttrvalue
                    End If
                End If
                'Bug871:End
                mobjControlFont = CType(CType(lobjParentNode.Tag, Control).FindForm(), frmInteractionEditor).tvwInputTree.Font
                If IsNumeric(lintParentIndex1) Then
                    ' Only this range check gates the tree and collection changes; the preview and
                    ' text-box update further down run whenever the maximum check passed.
                    If lintParentIndex1 >= mintMinValue And lintParentIndex1 <= mintMaxValue Then
                        ' The editor form is reached through the parent node's Tag, which has to
                        ' be a Control placed on that form.
                        mfrmXmlEditor = CType(CType(lobjParentNode.Tag, Control).FindForm(), frmInteractionEditor)
                        Dim lArrCurrentRecordParam As InputParameter()
                        ' Comparing the new count with the collection size picks one of three
                        ' branches: grow, shrink, or create the very first node.
                        lintCollectionCount = mColCollection.Count
                        ' Grow branch: one node per missing collection item. With 3 items and a
                        ' target of 4, the loop runs once with lint = 4.
                        If lintParentIndex1 > lintCollectionCount Then
                            For lint = lintCollectionCount + 1 To lintParentIndex1
                                ' The following line of code adds the new node after the specified node.
                                If Me.Pparent IsNot Nothing Then
                                    ' With display text "Option %i" and lint 4 the node reads
                                    ' "Option 4"; text without %i gets the number appended after a
                                    ' space; with no Pparent the node is named "Object 4".
                                    If InStr(Me.Pparent.PDisplayText, "%i") Then
                                        clnNewCloneNode = CreateTreeNode(Replace(Me.Pparent.PDisplayText, "%i", lint))
                                    Else
                                        clnNewCloneNode = CreateTreeNode(Me.Pparent.PDisplayText & " " & lint)
                                    End If
                                Else
                                    clnNewCloneNode = CreateTreeNode("Object " & lint)
                                End If
                                clnNewCloneNode.ContextMenuStrip = lobjContextMenuStrip
                                lobjParentNode.Nodes.Add(clnNewCloneNode)



                                ' Each node gets its own panel with fixed position and size; the
                                ' editor's layout flags decide which side of the split container
                                ' receives it.
                                Dim mpnlCustomize As Panel = AddNewPanel(Pparent, 280, 564, 504, 164)

                                If FrmInteractionEditor.RightFlag = True Or FrmInteractionEditor.BottomFlag = True Then
                                    CType(CType(lobjParentNode.Tag, Control).FindForm(), frmInteractionEditor).SplitContainer1.Panel2.Controls.Add(mpnlCustomize)
                                Else
                                    CType(CType(lobjParentNode.Tag, Control).FindForm(), frmInteractionEditor).SplitContainer1.Panel1.Controls.Add(mpnlCustomize)
                                End If

                                ' Node and panel refer to each other through Tag; the shrink
                                ' branch relies on this to dispose a node's panel.
                                clnNewCloneNode.Tag = mpnlCustomize
                                mpnlCustomize.Tag = clnNewCloneNode
                                ' The selected node's record is the template;
                                ' FillParameterListForCopy adapts it for number lint before it is
                                ' appended, so the new array ends up as item lint.
                                lArrCurrentRecordParam = mColCollection.Item(lintSelectedIndex + 1)


                                lArrCurrentRecordParam = Me.FillParameterListForCopy(lArrCurrentRecordParam, Nothing, lint, Me.Pparent)
                                mColCollection.Add(lArrCurrentRecordParam)
                                ' Builds the parameter controls for the new node inside its panel.
                                Me.CustomizeParameters(lArrCurrentRecordParam, 15, 15, 15, mpnlCustomize, clnNewCloneNode, lint)

                            Next
                        ElseIf lintParentIndex1 < lintCollectionCount Then
                            ' Shrink branch, removing from the end. With 5 items and a target of
                            ' 3, lint 1 removes tree index 4 and item 5, lint 2 removes tree index
                            ' 3 and item 4.
                            For lint = 1 To lintCollectionCount - lintParentIndex1
                                ' Disposing the Tag frees the node's panel before the node leaves
                                ' the tree.
                                lobjParentNode.Nodes.Item(lintCollectionCount - lint).Tag.Dispose()
                                lobjParentNode.Nodes.RemoveAt(lintCollectionCount - lint)
                                ' The last remaining collection item is never removed, even when
                                ' its node is.
                                If mColCollection.Count > 1 Then
                                    mColCollection.Remove(lintCollectionCount - lint + 1)
                                End If
                            Next
                        ElseIf lintParentIndex1 = lintCollectionCount And lintCollectionCount = 1 And lobjParentNode.Nodes.Count = 0 Then
                            If Me.Pparent IsNot Nothing Then
                                If InStr(Me.Pparent.PDisplayText, "%i") Then
                                    clnNewCloneNode = CreateTreeNode(Replace(Me.Pparent.PDisplayText, "%i", 1))
                                Else
                                    clnNewCloneNode = CreateTreeNode(Me.Pparent.PDisplayText & " " & 1)
                                End If
                            Else
                                clnNewCloneNode = CreateTreeNode("Object " & 1)
                            End If
                            clnNewCloneNode.ContextMenuStrip = lobjContextMenuStrip
                            lobjParentNode.Nodes.Add(clnNewCloneNode)
                            Dim mpnlCustomize As Panel = AddNewPanel(Pparent, 280, 564, 504, 164)

                            If FrmInteractionEditor.RightFlag = True Or FrmInteractionEditor.BottomFlag = True Then
                                ' Here the form is reached from the sender control, not from the
                                ' parent node's Tag as in the grow branch.
                                CType(CType(sender, Control).FindForm(), frmInteractionEditor).SplitContainer1.Panel2.Controls.Add(mpnlCustomize)
                            Else
                                CType(CType(sender, Control).FindForm(), frmInteractionEditor).SplitContainer1.Panel1.Controls.Add(mpnlCustomize)
                            End If

                            clnNewCloneNode.Tag = mpnlCustomize
                            mpnlCustomize.Tag = clnNewCloneNode
                            lArrCurrentRecordParam = mColCollection.Item(1)
                            lArrCurrentRecordParam = FillParameterList(lArrCurrentRecordParam, Nothing, 1, Me.Pparent)
                            ' Removing item 1 and adding the refilled array leaves it as the only
                            ' item, which is then read back to build the controls.
                            mColCollection.Remove(1)
                            mColCollection.Add(lArrCurrentRecordParam)
                            lArrCurrentRecordParam = mColCollection.Item(1)
                            CustomizeParameters(lArrCurrentRecordParam, 15, 15, 15, mpnlCustomize, clnNewCloneNode, 1)

                        End If

                        ' After any branch, count-based relations are refreshed; the compliance
                        ' controls are refreshed only when an interaction object is loaded.
                        clsInteractionInterface.UpdateAllCountRelations()

                        If Not IsNothing(clsInteractionInterface.InteractionObject) Then
                            clsInteractionInterface.ShowComplianceControls(clsInteractionInterface.InteractionObject.IsCompliantRequired)
                        End If

                    End If ' lintParentIndex1 exists between mintMinValue and mintMaxValue(both inclusive)

                    ' The preview refresh and text-box update run whenever the count passed the
                    ' maximum check, even when it fell below mintMinValue.
                    clsInteractionInterface.ShowPreviewForDetailMode(sender, e)
                    'Bug958(Part1):START
                    Dim mpnlCustomizeForCheck As Panel = Nothing
                    'Bug958(Part1):END

                    If mtxtTextBox IsNot Nothing Then
                        ' Shows the new count in the attribute's text box when one exists.
                        mtxtTextBox.Text = mstrAttrvalue
                    End If

                End If
            Else
                ' Over the limit: the message names the maximum and nothing in the tree or
                ' collection changes.
                MessageBox.Show(Utils.GetString("REN_RaptivitySettings_ChoicesMsgBox") & mintMaxValue & ".", Utils.GetString("GEN_REngineStr"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The following statement will make the newly created node selected.
            If clnNewCloneNode IsNot Nothing Then
                ' Only the grow and first-node branches set clnNewCloneNode, so the last node
                ' created gets selected; after a shrink, a refused copy or an out-of-range count
                ' the selection stays where it was.
                TVWTreeView.SelectedNode = clnNewCloneNode
            End If
            'Added for bug no. 4077
            Utils.UndoStack.DeleteStack()
            ' Undo and redo histories are dropped and the toolbar's first two items plus the
            ' shared undo/redo buttons are disabled, so the change just made cannot be stepped
            ' back.
            Utils.RedoStack.DeleteStack()
            CType(CType(lobjParentNode.Tag, Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = False
            CType(CType(lobjParentNode.Tag, Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
            Utils.UndoToolstripButton.Enabled = False
            Utils.RedoToolstripButton.Enabled = False
            'End of bug no. 4077


        Catch ex As Exception
            ' Any failure is only logged; nodes, panels and collection items changed before the
            ' error remain in place.
            Utils.LogException(ex, "Arrtibute.CopyPasteTreeNode")
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Writes a label for relation slot mstrRelationIndex into the choice lists of every Attribute
    ''' and InputParameter in the relation groups. The label comes from the group one level up:
    ''' index 1 reads the unnumbered "Parent Node" group, index n reads "Parent Node{n-1}". If an
    ''' Attribute there has a node type other than the three text layouts, senderText becomes "Root
    ''' Node" or "Node{n-1}"; otherwise the passed senderText is used.
    ''' </summary>
    Private Function UpdateRelatedParameter1(Optional ByVal pstrRelationName As String = Nothing, Optional ByVal senderText As String = Nothing) As Boolean
        Try
            Dim lint, lintcount As Integer

            Dim lobjObjects As Object
            Dim lColCollection As Collection
            Dim lstrNodeType As String
            Dim lcolRelatedObjectsC As Collection
            lintcount = 0

            If mstrRelationIndex = "1" Then

                lColCollection = clsInteractionInterface.mcolRelation.Item("Parent Node")
                For Each lobjObjects In lColCollection

                    If lobjObjects IsNot Nothing AndAlso TypeOf lobjObjects Is Attribute Then
                        lstrNodeType = CType(lobjObjects, Attribute).AttributeNodeType 'code changed for bug id 854
                        ' Node types are compared in lower case; only the text-only and
                        ' text-with-image layouts leave senderText as passed.
                        If Not (lstrNodeType.ToLower = "text only" Or lstrNodeType.ToLower = "text with image on left" Or lstrNodeType.ToLower = "text with image on right") Then
                            senderText = "Root Node"
                        End If
                    End If

                Next
            Else
                ' mstrRelationIndex is text; VB's string arithmetic turns "3" - 1 into 2, so the
                ' key becomes "Parent Node2" and the label "Node2".
                lColCollection = clsInteractionInterface.mcolRelation.Item("Parent Node" & mstrRelationIndex - 1)
                For Each lobjObjects In lColCollection

                    If lobjObjects IsNot Nothing AndAlso TypeOf lobjObjects Is Attribute Then
                        lstrNodeType = CType(lobjObjects, Attribute).AttributeNodeType
                        If Not (lstrNodeType.ToLower = "text only" Or lstrNodeType.ToLower = "text with image on left" Or lstrNodeType.ToLower = "text with image on right") Then
                            senderText = "Node" & mstrRelationIndex - 1
                        End If
                    End If

                Next
            End If


            ' Groups are then visited by numbered key, from "Parent Node1" up to "Parent Node"
            ' followed by the number of entries in mcolRelation.
            lintcount = clsInteractionInterface.mcolRelation.Count

            For lint = 1 To lintcount
                lcolRelatedObjectsC = clsInteractionInterface.mcolRelation.Item("Parent Node" & lint)
                For Each lobjObjects In lcolRelatedObjectsC
                    If Not lobjObjects Is Nothing Then
                        If TypeOf lobjObjects Is Attribute Then
                            If CType(lobjObjects, Attribute).AttributeType = "VariableChoice" Then
                                Dim lvarSelectedIndex As Object = CType(lobjObjects, Attribute).mcboComboBox.SelectedIndex

                                ' The relation index is 1-based and combo items are 0-based. When
                                ' the combo has fewer items than the index, it is padded with empty
                                ' entries and the text is appended at the index.
                                If CType(lobjObjects, Attribute).mcboComboBox.Items.Count < mstrRelationIndex Then
                                    ' Example: with 1 item and index "3", one empty entry is
                                    ' added, so the label lands at position 2, the third slot.
                                    Do While CType(lobjObjects, Attribute).mcboComboBox.Items.Count < CInt(mstrRelationIndex) - 1
                                        CType(lobjObjects, Attribute).mcboComboBox.Items.Add("")
                                    Loop
                                    CType(lobjObjects, Attribute).mcboComboBox.Items.Add(senderText)
                                Else
                                    ' When the combo is long enough, the slot is overwritten in
                                    ' place.
                                    CType(lobjObjects, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = senderText
                                End If
                                ' If that slot is the current selection, the attribute's value
                                ' follows the new label.
                                If CType(lobjObjects, Attribute).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                    CType(lobjObjects, Attribute).AttributeValue = senderText
                                End If

                                ' An empty label shows as "This option is not available" in the
                                ' combo, while the value and the stored choices keep the empty
                                ' text.
                                If senderText = "" Then
                                    CType(lobjObjects, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                End If
                            End If

                            ' Runs for every Attribute in the group, not only VariableChoice ones:
                            ' split on "%%$%%", replace slot index-1, rejoin. "A%%$%%B%%$%%C" with
                            ' index 2 and label "Node1" becomes "A%%$%%Node1%%$%%C".
                            Dim larrChoicesArray As String() = Split(CType(lobjObjects, Attribute).AttributeChoices, "%%$%%")

                            If Utils.IsVarArrayFilled(larrChoicesArray) Then
                                'Check the array bounds before assigning the value
                                If UBound(larrChoicesArray) >= CInt(mstrRelationIndex) - 1 Then
                                    larrChoicesArray(CInt(mstrRelationIndex) - 1) = senderText
                                End If

                                Dim lintEndIndex As Integer = UBound(larrChoicesArray)
                                Dim lstrTextLine As String = ""
                                For counter As Integer = 0 To lintEndIndex
                                    lstrTextLine = lstrTextLine & larrChoicesArray(counter) & "%%$%%"
                                Next
                                ' Every element was followed by the 5-character separator, so
                                ' dropping the last 5 characters removes the trailing one.
                                lstrTextLine = Microsoft.VisualBasic.Left(lstrTextLine, lstrTextLine.Length - 5)
                                CType(lobjObjects, Attribute).AttributeChoices = lstrTextLine
                            End If
                        ElseIf TypeOf lobjObjects Is InputParameter Then
                            ' InputParameter entries get the same treatment through PType, PValue
                            ' and PChoices.
                            If CType(lobjObjects, InputParameter).PType = "VariableChoice" Then

                                If CType(lobjObjects, InputParameter).mcboComboBox.Items.Count < mstrRelationIndex Then
                                    Do While CType(lobjObjects, InputParameter).mcboComboBox.Items.Count < CInt(mstrRelationIndex) - 1
                                        CType(lobjObjects, InputParameter).mcboComboBox.Items.Add("")
                                    Loop
                                    CType(lobjObjects, InputParameter).mcboComboBox.Items.Add(senderText)
                                Else
                                    CType(lobjObjects, InputParameter).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = senderText
                                End If
                                If CType(lobjObjects, InputParameter).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                    CType(lobjObjects, InputParameter).PValue = senderText
                                End If
                                If senderText = "" Then
                                    CType(lobjObjects, InputParameter).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                End If
                            End If
                            ' As with attributes, the choices string is rewritten for every
                            ' InputParameter, whatever its PType.
                            Dim larrChoicesArray As String() = Split(CType(lobjObjects, InputParameter).PChoices, "%%$%%")

                            If Utils.IsVarArrayFilled(larrChoicesArray) Then
                                'Check the array bounds before assigning the value
                                If UBound(larrChoicesArray) >= CInt(mstrRelationIndex) - 1 Then
                                    larrChoicesArray(CInt(mstrRelationIndex) - 1) = senderText
                                End If

                                Dim lintEndIndex As Integer = UBound(larrChoicesArray)
                                Dim lstrTextLine As String = ""
                                For counter As Integer = 0 To lintEndIndex
                                    lstrTextLine = lstrTextLine & larrChoicesArray(counter) & "%%$%%"
                                Next
                                lstrTextLine = Microsoft.VisualBasic.Left(lstrTextLine, lstrTextLine.Length - 5)
                                CType(lobjObjects, InputParameter).PChoices = lstrTextLine
                            End If

                        End If
                    End If

                Next
            Next
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.UpdateRelatedParameter1")
        End Try
    End Function

    ''' <summary>
    ''' Removes relation slot mstrRelationIndex (1-based text; this parameter shadows the field of
    ''' the same name) from the choice lists of VariableChoice Attributes, shifting later entries
    ''' down and marking the freed last slot "This option is not available". The group being
    ''' deleted, "Parent Node{index}", is read first: if a VariableChoice attribute there is "Image
    ''' only", the entry moving into the freed slot is renamed "Node{index-1}".
    ''' </summary>
    Public Function UpdateChoicesAfterDelete(ByVal mstrRelationIndex As String, Optional ByVal senderText As String = "") As Boolean
        Try
            Dim lint, lintcount, lintNextIndex As Integer

            Dim lobjObjects As Object
            Dim lcolRelatedObjectsC As Collection
            lintcount = 0
            ' Defaults to text-only; only an exact-case "Image only" node type in the deleted
            ' group switches it.
            Dim mstrNodeType As String = "text only" 'Bug 4559
            ' A missing group key raises inside this block and is ignored, leaving the text-only
            ' default.
            Try
                Dim lColCollection As Collection
                lcolRelatedObjectsC = clsInteractionInterface.mcolRelation.Item("Parent Node" & mstrRelationIndex)
                For Each lobjObjects In lcolRelatedObjectsC

                    If Not lobjObjects Is Nothing Then
                        If TypeOf lobjObjects Is Attribute Then
                            If CType(lobjObjects, Attribute).AttributeType = "VariableChoice" Then
                                If lobjObjects.AttributeNodeType = "Image only" Then
                                    mstrNodeType = "Image only"
                                End If
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try

            ' Groups "Parent Node1" up to one below the number of entries in mcolRelation are
            ' updated.
            lintcount = clsInteractionInterface.mcolRelation.Count - 1

            For lint = 1 To lintcount
                Dim lSelectedIndex As Integer
                lcolRelatedObjectsC = clsInteractionInterface.mcolRelation.Item("Parent Node" & lint)
                For Each lobjObjects In lcolRelatedObjectsC

                    If Not lobjObjects Is Nothing Then
                        If TypeOf lobjObjects Is Attribute Then

                            If CType(lobjObjects, Attribute).AttributeType = "VariableChoice" Then
                                Dim larrChoicesArray As String() = Split(CType(lobjObjects, Attribute).AttributeChoices, "%%$%%")

                                If Utils.IsVarArrayFilled(larrChoicesArray) Then
                                    ' When entries follow the deleted slot (index below the upper
                                    ' bound) they shift down one place; otherwise the slot is only
                                    ' marked unavailable.
                                    If CInt(mstrRelationIndex) < UBound(larrChoicesArray) Then
                                        'Added for bug #4559
                                        If mstrNodeType.ToLower = "image only" Then
                                            ' For image-only nodes the entry about to move down is
                                            ' renamed first; deleting index 2 names it "Node1".
                                            larrChoicesArray(mstrRelationIndex) = "Node" & mstrRelationIndex - 1
                                        End If
                                        'End of bug #4559
                                        larrChoicesArray(CInt(mstrRelationIndex) - 1) = larrChoicesArray(mstrRelationIndex)
                                        Dim lintEndIndex As Integer = UBound(larrChoicesArray)
                                        Dim lstrTextLine As String = ""
                                        'Do the shifting here
                                        For counter As Integer = mstrRelationIndex To lintEndIndex
                                            larrChoicesArray(counter - 1) = larrChoicesArray(counter)
                                        Next
                                        larrChoicesArray(lintEndIndex) = "This option is not available"
                                        ' The previous selection is found again by its text. If it
                                        ' is gone, the first entry is selected.
                                        Dim lSelectedText As Object = CType(lobjObjects, Attribute).mcboComboBox.SelectedItem
                                        lSelectedIndex = 0
                                        For counter As Integer = 0 To lintEndIndex
                                            If larrChoicesArray(counter) = lSelectedText Then
                                                lSelectedIndex = counter
                                                Exit For
                                            End If
                                        Next
                                        ' The selection is set before the combo items are
                                        ' rewritten, at the position the old text occupies after
                                        ' the shift.
                                        CType(lobjObjects, Attribute).mcboComboBox.SelectedIndex = lSelectedIndex
                                        For counter As Integer = 0 To lintEndIndex
                                            lstrTextLine = lstrTextLine & larrChoicesArray(counter) & "%%$%%"
                                        Next
                                        ' Combo items are overwritten by position, so the combo
                                        ' has to hold at least as many items as the choices list;
                                        ' empty entries show as "This option is not available".
                                        For counter As Integer = 0 To lintEndIndex

                                            If larrChoicesArray(counter) = "" Then
                                                CType(lobjObjects, Attribute).mcboComboBox.Items(counter) = "This option is not available"
                                            Else
                                                CType(lobjObjects, Attribute).mcboComboBox.Items(counter) = larrChoicesArray(counter)
                                            End If
                                        Next

                                        lstrTextLine = Microsoft.VisualBasic.Left(lstrTextLine, lstrTextLine.Length - 5)
                                        CType(lobjObjects, Attribute).AttributeChoices = lstrTextLine
                                    Else
                                        ' No later entries to shift: the slot keeps its place and
                                        ' becomes unavailable in the array, in the combo and, when
                                        ' selected, in the attribute's value.
                                        larrChoicesArray(CInt(mstrRelationIndex) - 1) = "This option is not available"

                                        Dim lintEndIndex As Integer = UBound(larrChoicesArray)
                                        Dim lstrTextLine As String = ""

                                        'Bug #4559
                                        CType(lobjObjects, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"

                                        If CType(lobjObjects, Attribute).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                            CType(lobjObjects, Attribute).AttributeValue = larrChoicesArray(mstrRelationIndex - 1)
                                        End If
                                        'End of bug

                                        For counter As Integer = 0 To lintEndIndex
                                            lstrTextLine = lstrTextLine & larrChoicesArray(counter) & "%%$%%"
                                        Next

                                        lstrTextLine = Microsoft.VisualBasic.Left(lstrTextLine, lstrTextLine.Length - 5)
                                        CType(lobjObjects, Attribute).AttributeChoices = lstrTextLine
                                    End If
                                End If

                            End If
                        End If
                    End If

                Next
            Next
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.UpdateRelatedParameter")
        End Try

    End Function

    ''' <summary>
    ''' Copies this attribute's mstrNodeTextValue into AttributeNodeTextValue of every
    ''' VariableChoice Attribute in one relation group. Index "0" selects the unnumbered "Parent
    ''' Node" group, any other value the group "Parent Node" followed by it. A failed key lookup is
    ''' swallowed by the inner Try; the outer Catch logs any later error.
    ''' </summary>
    Private Function UpdateParentNodeTextValue(Optional ByVal parentIndex As String = Nothing) As Boolean
        Try
            Dim lColCollection As Collection
            Dim lobjObjects As Object
            Dim lintcount As Integer = 0

            Try
                If parentIndex = "0" Then
                    lColCollection = clsInteractionInterface.mcolRelation.Item("Parent Node")
                Else
                    lColCollection = clsInteractionInterface.mcolRelation.Item("Parent Node" & parentIndex)
                End If
            Catch ex As Exception

            End Try

            For Each lobjObjects In lColCollection
                If lobjObjects IsNot Nothing Then
                    If TypeOf lobjObjects Is Attribute Then
                        If CType(lobjObjects, Attribute).AttributeType = "VariableChoice" Then
                            CType(lobjObjects, Attribute).AttributeNodeTextValue = mstrNodeTextValue
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME)
        End Try
    End Function


    ''' <summary>
    ''' Same group lookup as UpdateParentNodeTextValue, but pushes this attribute's mstrNodetype
    ''' into AttributeNodeType of each VariableChoice Attribute in the group;
    ''' UpdateRelatedParameter1 and UpdateChoicesAfterDelete read that node type to choose their
    ''' labels.
    ''' </summary>
    Private Function UpdateParentNodeType(Optional ByVal parentIndex As String = Nothing) As Boolean
        Try

            Dim lColCollection As Collection
            Dim lobjObjects As Object
            Dim lintcount As Integer = 0

            Try
                If parentIndex = "0" Then
                    lColCollection = clsInteractionInterface.mcolRelation.Item("Parent Node")
                Else
                    lColCollection = clsInteractionInterface.mcolRelation.Item("Parent Node" & parentIndex)
                End If
            Catch ex As Exception

            End Try

            For Each lobjObjects In lColCollection
                If lobjObjects IsNot Nothing Then
                    If TypeOf lobjObjects Is Attribute Then
                        If CType(lobjObjects, Attribute).AttributeType = "VariableChoice" Then
                            CType(lobjObjects, Attribute).AttributeNodeType = mstrNodetype
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME)
        End Try

    End Function


End Class
