Imports System.Xml
Imports System.Runtime.InteropServices
Imports REnginePathManager.clsPathManager
Imports System.Windows.Forms.Form

Imports Microsoft.Office.Interop
Imports REngineSpellChecker.clsSpellChecker
Imports REngineSpellChecker.frmXMLTextEditor
Imports REngineSpellChecker.frmSpellChecking
Imports REngineSpellChecker.ModuleSpellChecking
Imports RENginePublisher.PublishCBTRL
Imports REngineInteractionManager
Imports REngineCustomization.frmInteractionEditor
Imports REngineCustomization.InputParameter
Imports REnginePermitManager.clsPermitManager
Imports REngineCustomization.UserProfileInfo
Partial Public Class Attribute
    'Private variables used to store the property values
    'Used to set the fonts of custom headers/controls
    'object of InteractionInterface

#Region "Import Method"
    ''' <summary>
    ''' Picks the chart builder by the localized chart name. If its check fails, the import stops
    ''' without building anything. The function returns no value on any path, and exceptions are
    ''' only logged.
    ''' </summary>
    Function ImportFromFlash(ByVal InteractioName As String, ByVal attributeValues As String(,), ByVal RC As Integer, ByVal CC As Integer)
        Try
            Select Case InteractioName
                Case GetString(244) 'Pie Chart
                    If VerifyPIEGraph(attributeValues, RC, CC) = False Then Exit Function
                    PieChart(attributeValues, New System.EventArgs, RC, CC)
                Case GetString(245) 'Horizontal Bar Chart
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    HorizontalBarChart(attributeValues, New System.EventArgs, RC, CC)
                ' Combined variants share the builder of their single form.
                Case GetString(246) 'Combined Horizontal Bar Chart
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    HorizontalBarChart(attributeValues, New System.EventArgs, RC, CC)

                Case GetString(247) 'Bubble Graph
                    If VerifyBubbleGraph(attributeValues, RC, CC) = False Then Exit Function
                    BubbleChart(attributeValues, New System.EventArgs, RC, CC)
                Case GetString(248) 'Column graph
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    ColumnGraph(attributeValues, New System.EventArgs, RC, CC)
                Case GetString(249) 'Combined Vertical Graph
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    ColumnGraph(attributeValues, New System.EventArgs, RC, CC)

                Case GetString(250) 'Line graph
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    LineChart(attributeValues, New System.EventArgs, RC, CC)
                Case GetString(251) 'Combined Line graph
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    LineChart(attributeValues, New System.EventArgs, RC, CC)

                Case GetString(252)  'Stacked Chart
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    StackChart(attributeValues, New System.EventArgs, RC, CC)
                Case GetString(253)  'Horizontal Stacked Chart
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    StackChart(attributeValues, New System.EventArgs, RC, CC)

                ' This pie entry runs VerifyOtherGraph before the same PieChart call that the
                ' entry above guards with VerifyPIEGraph.
                Case GetString(254)  'Pie graph
                    If VerifyOtherGraph(attributeValues, RC, CC) = False Then Exit Function
                    PieChart(attributeValues, New System.EventArgs, RC, CC)

            End Select
        Catch ex As Exception
            LogException(ex, "ImportFromFlash")
        End Try
    End Function
#End Region

#Region "Delete Node"
    ''' <summary>
    ''' Changing the collection of objects according to the number entered in textbox control.
    ''' If the number entered is more than the previous one then increase the collection 
    ''' objects and add the tree nodes and panel containing controls.
    ''' if the number entered is less than the existing one then remove the extra collection objects and remove tree nodes and panel containing controls
    ''' </summary>
    ''' <param name="Sender">Instance of the sender object through which the event was raised</param>
    ''' <param name="e">Instance of event object containing the data regarding the event</param>
    ''' <remarks></remarks>
    Public Sub ChangeCollectionObjectsOnAddNode(ByVal Sender As System.Object, _
                                                ByVal e As System.EventArgs)
        'Change the cursors to waiting state
        Cursor.Current = Cursors.WaitCursor
        Try
            'Declare the variables
            Dim ContextMenu1 As ContextMenuStrip   'Context menu for Delete
            Dim mnuDeleteNode As ToolStripMenuItem   'Menu Item for Delete
            Dim mnuDuplicateNode As ToolStripMenuItem  'Menu Item for Duplicate
            Dim InputParametersCollection() As InputParameter 'Array collection of inputparameter
            Dim InputParameterPanel As Panel   'Instance of panel used to add controls
            Dim objeditor As frmInteractionEditor
            Dim oSelectedNode, ochildNode As TreeNode
            Dim collectionCount, newcount, m, count As Integer
            Dim inputParamColl() As InputParameter
            Dim obs As InputParameter
            Dim _preNorecord As Integer
            addCheck = True
            ContextMenu1 = New ContextMenuStrip
            objeditor = New frmInteractionEditor

            ' change toobar in case parameter is changed through textbox
            ' Fix for bug no : 2902
            oSelectedNode = SelectedTreeNode

            'Fix for bug #28408 & 28407
            collectionCount = oSelectedNode.Nodes.Count + 1
            'End Fix

            If oSelectedNode.Text.ToLower = INPUT_PARAMETERS.ToLower Then Exit Sub


            If collectionCount <= mintMaxValue Then
                mstrAttrvalue = collectionCount
                'Enable Apply Button '-29 Sep 2008
                objeditor.mblnValidateFlag = True

                'Set the Changed flag to true
                mblnChangedFlag = True

                'Create Delete menuItem
                mnuDeleteNode = New ToolStripMenuItem("Delete")

                'Create Duplicate menuItem
                mnuDuplicateNode = New ToolStripMenuItem("Duplicate")

                'Register the handlers for MenuItems Click Event
                AddHandler mnuDeleteNode.Click, AddressOf DeleteNode_handler
                AddHandler mnuDuplicateNode.Click, AddressOf CopyPasteTreeNode
                ContextMenu1.Items.Clear()
                ContextMenu1.Items.Add(mnuDeleteNode)

                'Duplicate
                ContextMenu1.Items.Add(mnuDuplicateNode)

                ' oldValue moves to the new count only when it already holds a value; an empty
                ' oldValue stays empty.
                If String.IsNullOrEmpty(oldValue) = False Then
                    If oldValue.Trim <> mstrAttrvalue.Trim Then
                        oldValue = mstrAttrvalue
                    End If
                End If
                '2.11 Start
                mobjControlFont = (CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor)).tvwInputTree.Font
                '2.11 End
                If IsNumeric(collectionCount) Then
                    'Validate for Min and Max value of the Attribute
                    If collectionCount >= mintMinValue And collectionCount <= mintMaxValue Then
                        'Change: 09 Oct 08
                        'changin condition to check & add collectionCount=mintMaxValue as its not considering 4 and < 4 both
                        'and throwing an error box
                        ' Get reference of parent form
                        mfrmXmlEditor = CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor)

                        ' 'Get the count of the collection objects
                        _preNorecord = mColCollection.Count
                        ' If the textbox contains number greater than the count of collectioon 
                        ' then remove it from collection. If it contains less value than the count
                        ' then add it to the collection object.
                        ' Add the number of the count to Current Collection Index

                        Dim objnum As Integer
                        newcount = collectionCount
                        count = _preNorecord
                        ' count is the number of stored parameter lists, not tree nodes. When the
                        ' two match, this loop adds exactly one node, panel and list. For example,
                        ' 3 lists and 3 children add item 4.
                        If newcount > count Then
                            For m = count + 1 To newcount

                                obs = Me.Pparent

                                If Not obs Is Nothing Then
                                    ' "%i" in the display text is replaced by the number;
                                    ' otherwise the number is appended after a space. Without a
                                    ' parent the text is "Object n". Renumbering after a delete
                                    ' follows the same rule.
                                    If InStr(obs.PDisplayText, "%i") <> 0 Then
                                        objnum = m
                                        ochildNode = Me.CreateTreeNode(Replace(obs.PDisplayText, "%i", objnum))
                                    Else
                                        ochildNode = Me.CreateTreeNode(obs.PDisplayText & " " & m)
                                    End If
                                Else
                                    ochildNode = Me.CreateTreeNode("Object " & m)
                                End If

                                ochildNode.ContextMenuStrip = ContextMenu1
                                oSelectedNode.Nodes.Add(ochildNode)


                                InputParameterPanel = AddNewPanel(obs, 280, 564, 504, 164)
                                ' Panels go into the second split panel when RightFlag or
                                ' BottomFlag is set, otherwise into the first.
                                If RightFlag Or BottomFlag Then
                                    CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel2.Controls.Add(InputParameterPanel)
                                Else
                                    CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel1.Controls.Add(InputParameterPanel)

                                End If

                                ' Node and panel point at each other through Tag. Later code finds
                                ' the form through the node's Tag and disposes the panel through
                                ' it on delete.
                                ochildNode.Tag = InputParameterPanel
                                InputParameterPanel.Tag = ochildNode
                                ' The first stored list is the one passed in for every new group.
                                inputParamColl = mColCollection(1)

                                ' Update selected collection object
                                Dim objInputParameter As InputParameter = Nothing
                                InputParametersCollection = FillParameterList(inputParamColl, objInputParameter, m, obs)
                                mColCollection.Add(InputParametersCollection)
                                CustomizeParameters(InputParametersCollection, 15, 15, 15, _
                                                                    InputParameterPanel, ochildNode, m)
                            Next

                        ElseIf newcount < count Then
                            ' Removes from the end. For example, count 5 and target 3 drop nodes
                            ' at positions 4 and 3 and list items 5 and 4. The first list is never
                            ' removed.
                            For m = 1 To count - newcount
                                'Remove node
                                oSelectedNode.Nodes.Item(count - m).Tag.Dispose()
                                oSelectedNode.Nodes.RemoveAt(count - m)

                                ' Update selected paramter collection
                                If (mColCollection.Count > 1) Then mColCollection.Remove(count - m + 1)
                            Next

                        ElseIf newcount = count And count = 1 And oSelectedNode.Nodes.Count = 0 Then

                            obs = Me.Pparent

                            If Not obs Is Nothing Then
                                If InStr(obs.PDisplayText, "%i") <> 0 Then
                                    objnum = 1
                                    ochildNode = Me.CreateTreeNode(Replace(obs.PDisplayText, "%i", objnum))
                                Else
                                    ochildNode = Me.CreateTreeNode(obs.PDisplayText & " " & 1)
                                End If
                            Else
                                ochildNode = Me.CreateTreeNode("Object " & 1)
                            End If

                            ochildNode.ContextMenuStrip = ContextMenu1
                            oSelectedNode.Nodes.Add(ochildNode)

                            InputParameterPanel = AddNewPanel(obs, 280, 564, 504, 164)

                            If RightFlag Or BottomFlag Then
                                CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel2.Controls.Add(InputParameterPanel)
                            Else
                                CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor).SplitContainer1.Panel1.Controls.Add(InputParameterPanel)

                            End If

                            ochildNode.Tag = InputParameterPanel
                            InputParameterPanel.Tag = ochildNode

                            inputParamColl = mColCollection(1)

                            ' Update selected collection object
                            Dim objInputParameter As InputParameter = Nothing
                            InputParametersCollection = FillParameterList(inputParamColl, objInputParameter, 1, obs)
                            ' Remove then Add leaves the new list at position 1 only because the
                            ' collection held exactly one entry.
                            mColCollection.Remove(1)
                            mColCollection.Add(InputParametersCollection)
                            inputParamColl = mColCollection(1)

                            CustomizeParameters(inputParamColl, 15, 15, 15, _
                                                                InputParameterPanel, ochildNode, 1)
                        End If
                        ' Update count relationship with other interactions
                        clsInteractionInterface.UpdateAllCountRelations()

                        If Not IsNothing(clsInteractionInterface.InteractionObject) Then
                            clsInteractionInterface.ShowComplianceControls(clsInteractionInterface.InteractionObject.IsCompliantRequired)
                        End If

                    End If

                    ' Runs whenever the target is within the maximum, even if it is below
                    ' mintMinValue and nothing was added.
                    CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor).tvwInputTree.SelectedNode = oSelectedNode
                    clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                    InputParameterPanel = Nothing

                    If mtxtTextBox IsNot Nothing Then mtxtTextBox.Text = mstrAttrvalue
                End If

            Else
                ' Shown when the target would exceed mintMaxValue. The undo and redo history below
                ' is still cleared.
                MessageBox.Show(GetString(136) & mintMaxValue & ".", GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' In the growing cases, the last created node ends up selected, overriding the parent
            ' selection made above. After a shrink, ochildNode stays Nothing.
            If ochildNode IsNot Nothing Then TVWTreeView.SelectedNode = ochildNode '--- 10 Oct 2008
            ' The history is cleared after every attempt, including a refused one. The first two
            ' toolbar items and both undo and redo buttons are disabled to match.
            UndoStack.DeleteStack()
            RedoStack.DeleteStack()
            CType(CType(oSelectedNode.Tag, Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = False
            CType(CType(oSelectedNode.Tag, Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False

            'if reached minimum limit undo state then disable the menuitems..
            UndoToolstripButton.Enabled = False
            RedoToolstripButton.Enabled = False

        Catch ex As Exception
            LogException(ex, "Arrtibute.ChangeCollectionObjectsOnAddNode")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Removes the child tree nodes for which the parent node is passed
    ''' </summary>
    ''' <param name="Sender">Object which raised the event</param>
    ''' <param name="e">Contains the data for the event</param>
    ''' <remarks></remarks>
    Public Sub DeleteNode_handler(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim deletedIdentifier As Integer = 0
        Dim mcolknt As Integer = 0
        Dim index As Integer = 0
        Dim PanelObject As Panel
        Dim oCustomizedNode, oSelectedNode As TreeNode
        oCustomizedNode = Nothing
        oSelectedNode = Nothing
        'Change : 10 Oct 08
        Dim inputParamColl() As InputParameter


        'Change the cursors to waiting state
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim i As Integer
            Dim InteractionObject As Interaction
            Dim currentChildName As String
            Dim _preNorecord As Integer
            Dim InputParametersCollection() As InputParameter
            Dim InputParameterObject As InputParameter
            Dim atr As Attribute
            ' Relations are cleared before anything is checked, so they are gone even if the
            ' delete is refused or fails.
            If Not clsInteractionInterface.mcolRelation Is Nothing AndAlso _
         clsInteractionInterface.mcolRelation.Count <> 0 Then
                clsInteractionInterface.mcolRelation.Clear()
            End If

            Dim obs As InputParameter
            Dim CollectionCount As Integer
            Dim objeditor As New frmInteractionEditor
            oSelectedNode = SelectedTreeNode.Parent
            oCustomizedNode = SelectedTreeNode


            If oSelectedNode.Text.ToLower = INPUT_PARAMETERS.ToLower Or oCustomizedNode.Text.ToLower = INPUT_PARAMETERS.ToLower Then
                Return
            End If
            'Remove the last flashcard

            currentChildName = If(oCustomizedNode.Text.ToString.LastIndexOf(" ") >= 0, oCustomizedNode.Text.ToString.Substring(0, oCustomizedNode.Text.ToString.LastIndexOf(" ")), oCustomizedNode.Text.ToString)
            ' This is the count after removing the selected node. Below mintMinValue the delete is
            ' refused with a message.
            CollectionCount = oSelectedNode.Nodes.Count - 1
            'Change: 09 Oct 2008
            If CollectionCount >= mintMinValue Then
                'change value of textbox to reflect
                ' the no of object of collection
                mstrAttrvalue = CollectionCount
                'Enable Apply Button '-29 Sep 2008
                objeditor.mblnValidateFlag = True

                'Set the Changed flag to true
                mblnChangedFlag = True


                'Change: 25 June 08
                If String.IsNullOrEmpty(oldValue) = False Then
                    If oldValue.Trim <> mstrAttrvalue.Trim Then
                        oldValue = mstrAttrvalue
                    End If
                End If
                'End Change: 25 June 08

                mobjControlFont = CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor).tvwInputTree.Font

                mfrmXmlEditor = CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor)
                InteractionObject = mfrmXmlEditor.InteractionObject
                InputParametersCollection = InteractionObject.GetInputParameterList()

                atr = New Attribute

                ' Loaded from the interaction only when not yet set. If several parameters are of
                ' type "collection", the last one wins.
                If mColCollection Is Nothing Then
                    For Each InputParameterObject In InputParametersCollection
                        'Update the collection if the type is collection
                        If InputParameterObject.PType.ToString().ToLower() = "collection" Then
                            mColCollection = InputParameterObject.PCollection
                        End If
                    Next
                End If
                If IsNumeric(CollectionCount) Then
                    If CollectionCount >= mintMinValue And CollectionCount <= mintMaxValue Then
                        mfrmXmlEditor = CType(CType(oSelectedNode.Tag, Control).FindForm, frmInteractionEditor)

                        'index denotes the number of nodes that remain after the delete
                        index = CollectionCount
                        'mcolknt denotes the count of the collection objects
                        mcolknt = mColCollection.Count
                        'if the remaining count is less than the collection count then remove the extra objects
                        If index <= mcolknt Then
                            If index < mcolknt Then
                                For i = 1 To mcolknt - index
                                    oSelectedNode.Nodes.Item(oCustomizedNode.Index).Tag.Dispose()
                                    oSelectedNode.Nodes.RemoveAt(oCustomizedNode.Index)
                                    ' The last remaining list is never removed, though its tree
                                    ' node is.
                                    If mColCollection.Count > 1 Then
                                        'Fix for 28003 while deleting the children from view of the model then there is a  index out of range exception occured. here i try to get the parameters of the model if the mcolCollection's count and the datatree xml returns the model then update the new model to the mccolCollection so that we can proceed further.
                                        Try
                                            ' deletedIdentifier is 0 on the first pass and Count
                                            ' is above 1 here, so this runs only from the second
                                            ' pass on. Any exception inside is swallowed, so the
                                            ' removal below still happens.
                                            If Utils.gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") AndAlso mColCollection.Count = deletedIdentifier Then
                                                inputParamColl = mColCollection(mColCollection.Count)
                                                'Updating the next collections count
                                                UpdateParameterList_AfterDelete(inputParamColl, mColCollection.Count, deletedIdentifier, False)

                                                inputParamColl = Nothing

                                            End If
                                        Catch ex As Exception

                                        End Try

                                        ' Tree indexes start at 0 and Collection items start at 1,
                                        ' hence the +1. For example, with four nodes and four
                                        ' lists, deleting the second node (Index 1) leaves index
                                        ' 3. That runs one pass, removing tree node 1 and
                                        ' collection item 2.
                                        mColCollection.Remove(oCustomizedNode.Index + 1)
                                    End If
                                    ' Identifiers at or above this value have their keyed entries
                                    ' dropped during the renumbering below. It stays 0 if no pass
                                    ' runs, so every numeric identifier then counts as at or above
                                    ' it.
                                    deletedIdentifier = oCustomizedNode.Index + 1

                                Next
                            End If
                        End If

                        ' Update count relationship with other interactions
                        If (clsInteractionInterface IsNot Nothing) Then
                            If (Not IsNothing(clsInteractionInterface.InteractionObject)) Then
                                clsInteractionInterface.ShowComplianceControls(clsInteractionInterface.InteractionObject.IsCompliantRequired)
                            End If
                        End If
                    End If

                    'update without recursion
                    _preNorecord = 0
                    Dim recursion As Boolean = False
                    Dim Str As String 'Stores the string "Flash Card"
                    For m As Integer = 1 To mColCollection.Count
                        InputParametersCollection = mColCollection(m)
                        UpdateParameterList_AfterDelete(InputParametersCollection, m, deletedIdentifier, recursion)
                        InputParametersCollection = Nothing
                        InputParameterObject = Nothing
                    Next m

                    Str = "Flash Card"

                    ' Update nodes name for correct displayed collection index
                    For m As Integer = 0 To oSelectedNode.GetNodeCount(False) - 1
                        If Not Me.Pparent Is Nothing AndAlso InStr(Me.Pparent.PDisplayText, "%i") <> 0 Then
                            oSelectedNode.Nodes.Item(m).Text = Replace(Me.Pparent.PDisplayText, "%i", (m + 1).ToString)
                        Else
                            oSelectedNode.Nodes.Item(m).Text = currentChildName & " " & m + 1
                        End If
                    Next

                    CType(CType(oSelectedNode.Tag, Control).FindForm(), frmInteractionEditor).tvwInputTree.SelectedNode = oSelectedNode
                    '-----Code Changes for the Bug#26185----start---
                    RearrangePanelControls(PanelObject)

                    obs = Me.Pparent
                    clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                    PanelObject = Nothing


                    If mtxtTextBox IsNot Nothing Then mtxtTextBox.Text = mstrAttrvalue
                End If
            Else
                MessageBox.Show(GetString(137) & mintMinValue & ".", GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'if any alert message is shown back click -10 Feb 09
            UndoStack.DeleteStack()
            RedoStack.DeleteStack()
            CType(CType(oSelectedNode.Tag, Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = False
            CType(CType(oSelectedNode.Tag, Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False

            'if reached minimum limit undo state then disable the menuitems..
            UndoToolstripButton.Enabled = False
            RedoToolstripButton.Enabled = False


        Catch ex As Exception
            LogException(ex, "Arrtibute.DeleteNode_handler")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the collection identifiers in one parameter list to index. It also files the
    ''' in-place customization controls and Flash preprocessor entries under the new keys, then
    ''' walks attributes, nested collections and nested parameter lists. Errors in the keyed updates
    ''' are swallowed per parameter.
    ''' </summary>
    Private Sub UpdateParameterList_AfterDelete(ByVal _inputParameterColl() As InputParameter, ByVal index As Integer, ByVal deletedIdentifier As Integer, ByVal recursive As Boolean)
        Dim atr() As Attribute
        Dim InputObject As InputParameter
        Dim i As Integer
        Dim AttributeObject As Attribute
        Dim InputParameters() As InputParameter
        Dim ctl As Control
        Dim tempValue As String = String.Empty
        Dim deleteObject As InputParameter
        Try
            For Each InputObject In _inputParameterColl
                If Not recursive Then
                    If InputObject.PCollectionIdentifer.Contains("$") Then
                        'If the collection identiafier follows root$collectionIdentifier
                        tempValue = InputObject.PCollectionIdentifer.ToString.Split(CChar("$"))(0) & "$" & index
                        InputObject.PCollectionIdentifer = tempValue
                    Else
                        'If the collectionIdentifier is normal integer
                        InputObject.PCollectionIdentifer = index.ToString

                    End If
                Else
                    'if the update is called in a recursion
                    If InputObject.PCollectionIdentifer.Contains("$") Then
                        'if the collection identifier follows root$collectionIdentifier
                        InputObject.PCollectionIdentifer = Replace(InputObject.PCollectionIdentifer, InputObject.PCollectionIdentifer.ToString.Split(CChar("$"))(0) & "$", (index.ToString & "$"))
                    Else
                        InputObject.PCollectionIdentifer = index.ToString
                    End If

                End If
                Try
                    If InputObject.PCollectionIdentifer <> "" Then

                        Try
                            ' A numeric identifier at or above the deleted one has its keyed entry
                            ' dropped. Identifiers containing "$" make CDbl throw, so their entry
                            ' is never dropped here.
                            If CDbl(InputObject.PCollectionIdentifer) >= deletedIdentifier Then clsInteractionInterface.mcolInPlaceCustomization.Remove(InputObject.PName & InputObject.PCollectionIdentifer)
                        Catch ex As Exception

                        End Try
                        If Not clsInteractionInterface.mcolInPlaceCustomization.Contains(InputObject.PName & InputObject.PCollectionIdentifer) Then
                            ' After the drop, the control filed under the next number is filed
                            ' again under this one. For example, deleting item 2 files the control
                            ' from key PName3 under PName2. If that key is absent, Item throws and
                            ' the empty Catch skips the Add.
                            ctl = CType(clsInteractionInterface.mcolInPlaceCustomization.Item(InputObject.PName & (CDbl(InputObject.PCollectionIdentifer) + 1)), Control)
                            'Add the control with proper name Later use this for the purpose of deleting
                            clsInteractionInterface.mcolInPlaceCustomization.Add(ctl, InputObject.PName & InputObject.PCollectionIdentifer)
                        Else
                            ctl = CType(clsInteractionInterface.mcolInPlaceCustomization.Item(InputObject.PName & InputObject.PCollectionIdentifer), Control)
                            ' Removing and re-adding under the same key keeps the mapping but
                            ' moves it to the end of the collection's order.
                            clsInteractionInterface.mcolInPlaceCustomization.Remove(InputObject.PName & InputObject.PCollectionIdentifer)
                            clsInteractionInterface.mcolInPlaceCustomization.Add(ctl, InputObject.PName & InputObject.PCollectionIdentifer)
                        End If
                    End If
                Catch ex As Exception

                End Try
                Try
                    If InputObject.Displaycontrol.ToString.ToLower = "flash" AndAlso InputObject.PCollectionIdentifer <> "" Then
                        Try
                            If CDbl(InputObject.PCollectionIdentifer) >= deletedIdentifier Then clsInteractionInterface.mcolPreprocessorObjects.Remove(InputObject.PName & InputObject.PCollectionIdentifer)
                        Catch ex As Exception

                        End Try
                        If Not clsInteractionInterface.mcolPreprocessorObjects.Contains(InputObject.PName & InputObject.PCollectionIdentifer) Then
                            ' The lookup acts only as a presence check. A missing next key throws
                            ' and nothing is added; otherwise the key is pointed at this parameter
                            ' itself.
                            deleteObject = CType(clsInteractionInterface.mcolPreprocessorObjects.Item(InputObject.PName & (CDbl(InputObject.PCollectionIdentifer) + 1)), InputParameter)
                            'Add the control with proper name Later use this for the purpose of deleting
                            clsInteractionInterface.mcolPreprocessorObjects.Add(InputObject, InputObject.PName & InputObject.PCollectionIdentifer)
                        Else
                            deleteObject = CType(clsInteractionInterface.mcolPreprocessorObjects.Item(InputObject.PName & InputObject.PCollectionIdentifer), InputParameter)
                            clsInteractionInterface.mcolPreprocessorObjects.Remove(InputObject.PName & InputObject.PCollectionIdentifer)
                            clsInteractionInterface.mcolPreprocessorObjects.Add(InputObject, InputObject.PName & InputObject.PCollectionIdentifer)
                        End If
                    End If
                Catch ex As Exception

                End Try

                'Update the collectionIdentifer on any Collections Inside this one
                atr = InputObject.GetAttributeList
                If Not atr Is Nothing Then
                    For Each AttributeObject In atr
                        UpdateAttributeList_AfterDelete(InputObject, AttributeObject, index, deletedIdentifier, recursive)
                    Next
                    AttributeObject = Nothing
                    atr = Nothing
                End If
                'Handle Collections inside collections
                For i = 1 To InputObject.PCollection.Count
                    UpdateParameterList_AfterDelete(InputObject.PCollection.Item(i), index, deletedIdentifier, True)
                Next
                'Handle Paramaters inside Paramaters
                InputParameters = InputObject.GetParameterList
                If Not InputParameters Is Nothing Then
                    UpdateParameterList_AfterDelete(InputParameters, index, deletedIdentifier, True)
                End If
                atr = Nothing
            Next
            atr = Nothing
        Catch ex As Exception
            LogException(ex, "Arrtibute.UpdateParameterList_AfterDelete")
        Finally
            InputObject = Nothing
            ctl = Nothing
            atr = Nothing
            AttributeObject = Nothing
            InputParameters = Nothing
        End Try
    End Sub

#End Region

End Class
