' Handles tree selection in the interaction editor form. When a node whose Tag holds a Panel is
' picked, that panel is moved into the slot used by InputParameterPanel and shown there. Its child
' controls are then restyled and adjusted according to the current interaction name, and reference
' attributes are refreshed. For qualifying nodes, the node's index path is encoded and sent to the
' embedded preview control along with the data path, the mode and the media folders. Later passes
' rebuild list items from CharacterCollectionSize for specific interactions. BeforeSelect can
' reject a move while mblnValidateFlag is set and return to the node that AfterSelect last
' recorded in mCtrlPreviousSelectedTreeNode.
Option Explicit On
Imports System.Xml
Imports System.Collections
Imports Microsoft.VisualBasic
Imports REnginePublisher.Publisher

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after every selection change, including changes made in code below, which re-enter this
    ''' handler. Any exception is logged and the wait cursor is reset in Finally, so a failure stops
    ''' the rest of the steps without leaving the form stuck.
    ''' </summary>
    Private Sub tvwInputTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwInputTree.AfterSelect
        Dim tvwNodeSelectedText As String
        Dim strCurrentInteractionPackName As String
        Try
            Cursor.Current = Cursors.WaitCursor
            SelectedTreeNode = e.Node
            tvwNodeSelectedText = SelectedTreeNode.Text
            strCurrentInteractionPackName = String.Empty
            ' Clears this shared Attribute member before the newly chosen panel's controls are
            ' processed.
            Attribute.MaincountControlCollection = Nothing
            'This code is used for displaying panel after choosing node assigned with respective panel

            If Not (e.Node.Tag Is Nothing) Then
                ' Only nodes tagged with a Panel swap the visible panel, and only these update
                ' mCtrlPreviousSelectedTreeNode. Other nodes leave mCtrlCurrentPanel pointing at
                ' the last panel shown, and the later passes still work on that panel.
                If TypeOf (e.Node.Tag) Is System.Windows.Forms.Panel Then


                    If e.Node.Tag Is OutputParameterPanel Then
                        picSetParameterValue.Visible = True

                    Else
                        picSetParameterValue.Visible = True
                    End If


                    If Not mCtrlCurrentPanel Is Nothing Then
                        'Make previously chosen panel invisible
                        mCtrlCurrentPanel.Visible = False
                    End If

                    'Assign the current node as previously selected to refer it later if required
                    mCtrlPreviousSelectedTreeNode = e.Node

                    'Make currently chosen panel visible
                    mCtrlCurrentPanel = CType(e.Node.Tag, System.Windows.Forms.Panel)
                    ' Every tagged panel is stacked at InputParameterPanel's position and size, so
                    ' all panels share one area. The scroll position is reset so each panel opens
                    ' at its top.
                    mCtrlCurrentPanel.Left = InputParameterPanel.Left
                    mCtrlCurrentPanel.Top = InputParameterPanel.Top
                    mCtrlCurrentPanel.AutoScroll = True
                    mCtrlCurrentPanel.AutoScrollPosition = New Point(0, 0)
                    mCtrlCurrentPanel.Visible = True
                    mCtrlCurrentPanel.Width = InputParameterPanel.Width
                    mCtrlCurrentPanel.Height = InputParameterPanel.Height
                    LeftPanel.Height = InputParameterPanel.Height
                    LeftPanel.SendToBack()
                    ' Anchoring on all four sides makes the panel resize with the form once it has
                    ' taken the slot's size.
                    mCtrlCurrentPanel.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

                    Call FocusUnfocusTextBox(mCtrlCurrentPanel)

                    'ITS Enhancement - start
                    Dim arrReferenceControls As New ArrayList
                    ' A single walk over the direct children applies fonts, sizes and
                    ' interaction-specific values. Reference attributes are only collected here
                    ' and updated after the walk ends.
                    For Each objControl As Control In mCtrlCurrentPanel.Controls

                        ' The comparison is case-insensitive, so the input parameters node itself
                        ' gets a fixed 9-point Arial font on all of its children.
                        If e.Node.Text.ToUpper.Equals(INPUT_PARAMETERS.ToUpper) Then
                            objControl.Font = ReturnFont("Arial", 9, False, False, False)
                        End If

                        If Not (IsNothing(objControl.Tag)) Then
                            If TypeOf objControl Is GroupBox Then
                                ' Only tagged group boxes get the fixed 350 x 164 size.
                                objControl.Height = 164
                                objControl.Width = 350
                            End If

                            If (TypeOf (objControl.Tag) Is Attribute) Then
                                If ((CType(objControl.Tag, Attribute)).AttributeType.ToUpper = "REFERENCE") Then
                                    arrReferenceControls.Add(objControl)
                                End If
                            End If
                            Try

                                ' For "Visual Assessment", the Feedback Type value depends on
                                ' SelectedQuestionType. That field is read from the Question Type
                                ' combo only if that combo comes earlier in the Controls order;
                                ' otherwise the value left from a previous selection is used.
                                ' Errors in this block are swallowed, so the rest of the walk
                                ' continues.
                                If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") Then
                                    If TypeOf (objControl) Is System.Windows.Forms.ComboBox Then
                                        If (CType(objControl, ComboBox)).Name.Contains("Question Type") Then
                                            SelectedQuestionType = CType(objControl, ComboBox).SelectedItem

                                        End If
                                        If (CType(objControl, ComboBox)).Name.Contains("Feedback Type") Then
                                            ' Any question type other than "Multiple Choice"
                                            ' forces feedback to "Feedback By Question". For
                                            ' example, "True/False" sets it, while "Multiple
                                            ' Choice" keeps the user's choice, which is then
                                            ' stored in FeedbackTypeForChoiceFeedback.
                                            If (SelectedQuestionType <> "Multiple Choice") Then
                                                CType(objControl, ComboBox).SelectedItem = "Feedback By Question"
                                            End If
                                            FeedbackTypeForChoiceFeedback = CType(objControl, ComboBox).SelectedItem
                                        End If
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                            If objControl.Visible Then
                                If TypeOf (objControl) Is System.Windows.Forms.TextBox Then
                                    ' The interaction's text font is applied only to visible text
                                    ' boxes, and only when both the font name and the size are
                                    ' set.
                                    If (Not (InteractionObject.TextFontName Is Nothing)) And (Not (InteractionObject.TextFontSize Is Nothing)) Then
                                        objControl.Font = ReturnFont(InteractionObject.TextFontName, InteractionObject.TextFontSize, False, False, False)
                                    End If
                                End If
                            End If

                        End If

                        ' For a "mind map" on the "node collection" node, both the "Parent Node"
                        ' label and the control bound to the "parent node" attribute are hidden,
                        ' matched case-insensitively.
                        If e.Node.Text.ToLower.Equals("node collection") And InteractionObject.InteractionName.ToLower = "mind map" Then
                            If objControl.Text = "Parent Node" Then
                                objControl.Visible = False
                            End If

                            If TypeOf (objControl.Tag) Is Attribute Then
                                If (CType(objControl.Tag, Attribute)).AttributeName.ToLower = "parent node" Then
                                    objControl.Visible = False
                                End If
                            End If
                        End If

                    Next

                    strCurrentInteractionPackName = gfrmInteractivityEditor.InteractionObject.InteractionPack.ToLower

                    ' Reference attributes are updated only after every control has been styled
                    ' and hidden, so each update sees the panel in its final state.
                    For Each Cntrl As Control In arrReferenceControls
                        If Not (IsNothing(arrReferenceControls)) Then
                            If TypeOf (Cntrl.Tag) Is Attribute Then
                                If (CType(Cntrl.Tag, Attribute).AttributeType.ToUpper = "REFERENCE") Then
                                    Call (CType(Cntrl.Tag, Attribute)).UpdateReferenceParameters()
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            'ITS Enhancement - End

            'Show OutputBuilder
            If Not (e.Node Is Nothing) Then
                If Not e.Node.Parent Is Nothing Then

                    ' VB's And binds tighter than Or, so this reads as (parent is not input
                    ' parameters And node is not input parameters) Or "Visual Assessment" Or "Find
                    ' in Image". Those two interactions send a path even for direct children of
                    ' input parameters.
                    If Not (UCase(e.Node.Parent.Text) = UCase(INPUT_PARAMETERS)) _
                    And Not (UCase(e.Node.Text) = UCase(INPUT_PARAMETERS)) _
                    Or gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") _
                    Or gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Find in Image") Then

                        Dim strOutputBuilder As String = String.Empty
                        strOutputBuilder = ""
                        Dim objTreeNode As TreeNode = e.Node
                        ' Walks up from the selected node and collects each Index until it reaches
                        ' a child of the input parameters node, or a root. The indices come out
                        ' innermost first.
                        While UCase(objTreeNode.Parent.Text) <> UCase(INPUT_PARAMETERS)
                            strOutputBuilder = strOutputBuilder & objTreeNode.Index & "$"
                            objTreeNode = objTreeNode.Parent
                            If objTreeNode.Parent Is Nothing Then Exit While
                        End While
                        ' Drops the trailing "$", then reverses the pieces so the path reads
                        ' outermost first. Example: C (index 0) under B (index 2) under A (a child
                        ' of input parameters) gives "0$2$", then "0$2", then "2$0".
                        If strOutputBuilder.Length > 0 Then strOutputBuilder = Strings.Left(strOutputBuilder, strOutputBuilder.Length - 1)
                        Dim strArray As Array = strOutputBuilder.Split("$")
                        strOutputBuilder = ""
                        For i As Integer = (strArray.Length - 1) To 0 Step -1
                            strOutputBuilder = strOutputBuilder & strArray(i) & "$"
                        Next
                        ' When the walk added nothing, the split yields a single empty piece, so
                        ' the path becomes an empty string here.
                        strOutputBuilder = Strings.Left(strOutputBuilder, strOutputBuilder.Length - 1)

                        ' For versions above 6.5, or for the two named interactions, the node text
                        ' is prefixed, giving for example "C#2$0".
                        If InteractionObject.InteractionVersion > 6.5 Or _
                            (InteractionObject.InteractionName = "Visual Assessment" Or InteractionObject.InteractionName = "Find in Image") Then

                            strOutputBuilder = e.Node.Text & "#" & strOutputBuilder
                        End If

                        ' The path is sent twice: here as the "txtHidden" variable, and again
                        ' below as the last field of the AS3 variable string.
                        axFlshInteraction.SetVariable("txtHidden", strOutputBuilder)

                        'Changes for passing XmlPath parameter in the flash function call passed thru Publisher
                        Dim flshVars1 As String = String.Empty
                        Try
                            ' For XML output, the extension of mstrXMlPath is replaced, so
                            ' "data.dat" becomes "data.xml". If the path has no dot, Substring
                            ' throws and the empty Catch below skips the AS3 call.
                            If StrComp(InteractionObject.OutputType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                                Dim intLastIndexOfper As Integer = mstrXMlPath.LastIndexOf(".")
                                Dim strXMLPathwithName As String = mstrXMlPath.Substring(0, intLastIndexOfper) & ".xml"
                                flshVars1 = flshVars1 & strXMLPathwithName
                            Else
                                flshVars1 = flshVars1 & mstrXMlPath
                            End If

                            If mblnInteractivityPreviewMode Then
                                flshVars1 = flshVars1 & AS3StringSeparator & "Preview Mode"
                            Else
                                flshVars1 = flshVars1 & AS3StringSeparator & "Authoring Mode"
                            End If


                            ' The receiver relies on this field order: data path, mode, picture
                            ' path, sound path, video path and node path, each joined by
                            ' AS3StringSeparator.
                            flshVars1 = flshVars1 & AS3StringSeparator & mgstrPicturePath & AS3StringSeparator & mgstrSoundPath & AS3StringSeparator & mgstrVideoPath & AS3StringSeparator & strOutputBuilder

                            SetFlashVariableForAS3(flshVars1, axFlshInteraction)

                        Catch ex As Exception

                        End Try

                    End If
                End If
            End If

            If (Not (e.Node Is Nothing)) AndAlso (Not (e.Node.Parent Is Nothing)) Then
                If ((e.Node.Parent.Text.ToLower.Equals(INPUT_PARAMETERS.ToLower)) And _
                (e.Node.Text.ToLower.Equals("title") Or e.Node.Text.ToLower.Equals("instruction"))) Then

                    Dim strArray2 As String = String.Empty

                    strArray2 = e.Node.Text.ToString

                End If
            End If


            ' Panel controls are rearranged unless the interaction category is one of the two
            ' excluded values. This also runs when the selected node carried no panel, and then it
            ' acts on the current panel.
            If Not (IsNothing(InteractionObject)) Then
                If Not (InteractionObject.InteractionCategory.Equals("Breakthrough-PerformanceTech") Or InteractionObject.InteractionCategory.Equals("Philips(-CIBS)")) Then

                    Call Attribute.RearrangePanelControls(mCtrlCurrentPanel)
                End If
            End If
            ' While addCheck is set, the first pass saves the node and selects its parent. That
            ' re-enters this handler, where loopCount reaches 2, the flag and counter are reset,
            ' and the saved node is selected again, so the node's handling runs once more.
            If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Interactive Comparison Chart") Or gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Interactive Table") Then
                If addCheck = True Then
                    loopCount = loopCount + 1
                    If loopCount > 1 Then
                        addCheck = False
                        loopCount = 0
                        Me.tvwInputTree.SelectedNode = storeTreeNode
                    Else
                        storeTreeNode = Me.tvwInputTree.SelectedNode
                        Me.tvwInputTree.SelectedNode = Me.tvwInputTree.SelectedNode.Parent
                    End If
                End If
            End If

            If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Character Dialog") Then

                For Each objgrpBox As Control In Me.mCtrlCurrentPanel.Controls
                    If TypeOf objgrpBox Is GroupBox Then
                        For Each objControl As Control In objgrpBox.Controls
                            If TypeOf (objControl) Is ComboBox Then
                                ' The combo is refilled with "Character 1".."Character N", where N
                                ' is CharacterCollectionSize. The previous index is kept if it
                                ' still fits. For example, with 3 characters an index of 4 becomes
                                ' 0, and -1 (no selection) also becomes 0.
                                If objControl.Name.Contains("Associate Character with Callout") Then
                                    Dim intSelectedIndex As Integer = CType(objControl, ComboBox).SelectedIndex
                                    ' selecting the selected character index so that after clearing the items selection
                                    ' shifts to first item as not all the items of combo box contails that index
                                    If Convert.ToInt32(CharacterCollectionSize) <= intSelectedIndex Then
                                        intSelectedIndex = 0
                                    End If
                                    If intSelectedIndex = -1 Then
                                        intSelectedIndex = 0
                                    End If
                                    CType(objControl, ComboBox).Items.Clear()
                                    Dim intCharacterCount As String = CharacterCollectionSize
                                    For i As Integer = 1 To Convert.ToInt32(intCharacterCount)
                                        CType(objControl, ComboBox).Items.Add("Character " & i)
                                    Next
                                    CType(objControl, ComboBox).SelectedIndex = intSelectedIndex
                                End If
                            End If
                            If TypeOf (objControl) Is System.Windows.Forms.CheckedListBox Then

                                ' Checked positions are saved before the list is cleared so they
                                ' can be restored after the list is rebuilt with the current
                                ' character count.
                                If objControl.Name.Contains("Disappear Character(s) with callout") Then
                                    Dim intCheckedItemsList As New List(Of String)
                                    Dim intNumberOfCheckedItems As Integer
                                    intNumberOfCheckedItems = CType(objControl, CheckedListBox).CheckedIndices.Count

                                    For i As Integer = 0 To Convert.ToInt32(intNumberOfCheckedItems) - 1
                                        intCheckedItemsList.Add(CType(objControl, CheckedListBox).CheckedIndices(i))
                                    Next
                                    CType(objControl, CheckedListBox).Items.Clear()
                                    Dim intCharacterCount As String = CharacterCollectionSize
                                    For i As Integer = 1 To Convert.ToInt32(intCharacterCount)
                                        CType(objControl, CheckedListBox).Items.Add("Character " & i)
                                    Next
                                    If TypeOf CType(objControl, CheckedListBox).Tag Is Attribute Then
                                        Dim arrValueList As New List(Of String)
                                        Dim strValues As String
                                        ' The attribute value holds one flag per character, joined
                                        ' by "%%$%%". For example, with 3 characters and positions
                                        ' 0 and 2 checked, it becomes "1%%$%%0%%$%%1".
                                        If intCheckedItemsList.Contains(0) Then
                                            strValues = 1
                                        Else
                                            strValues = 0
                                        End If
                                        For i As Integer = 1 To Convert.ToInt32(intCharacterCount) - 1
                                            If intCheckedItemsList.Contains(i) Then
                                                strValues = strValues & "%%$%%" & 1
                                            Else
                                                strValues = strValues & "%%$%%" & 0
                                            End If
                                        Next
                                        CType(objControl, CheckedListBox).Tag.AttributeValue = strValues
                                    End If
                                    ' Only saved positions below the new count are checked again,
                                    ' so positions of removed characters are dropped.
                                    For i As Integer = 0 To intCheckedItemsList.Count - 1
                                        Dim intValue As Integer = Convert.ToInt32(intCheckedItemsList.Item(i))
                                        If (intValue < Convert.ToInt32(intCharacterCount)) Then
                                            CType(objControl, CheckedListBox).SetItemCheckState(intValue, CheckState.Checked)
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            Dim dragItemPresent As Boolean = False
            ' For "Drag-Drop-Sort", each group box's distractor checkbox decides whether its
            ' bucket controls are shown. The distractor flag is read from the attribute value
            ' "True", not from the checkbox state.
            If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Drag-Drop-Sort") Then
                For Each objgrpBox As Control In Me.mCtrlCurrentPanel.Controls
                    If TypeOf objgrpBox Is GroupBox Then
                        For Each objControl As Control In objgrpBox.Controls
                            If TypeOf (objControl) Is CheckBox Then
                                If objControl.Name.Contains("Make this item a distractor") Then
                                    If objControl.Tag.AttributeValue = "True" Then
                                        dragItemPresent = True
                                    Else
                                        dragItemPresent = False
                                    End If
                                End If
                            End If
                        Next
                        For Each objControl As Control In objgrpBox.Controls
                            If objControl.Name.Contains("Select the Bucket for the Item") Then
                                If dragItemPresent = True Then
                                    objControl.Visible = False
                                Else
                                    objControl.Visible = True
                                End If
                                ' The group box is rearranged after each visibility change so the
                                ' remaining controls close the gap.
                                Call Attribute.RearrangePanelControls(objControl.Parent)
                            End If
                        Next
                        For Each objControl As Control In objgrpBox.Controls
                            If TypeOf (objControl) Is ComboBox Then
                                If objControl.Name.Contains("Select the Bucket for the Item") Then
                                    CType(objControl, ComboBox).Items.Clear()
                                    Dim buckCount As String = CharacterCollectionSize
                                    Dim buckNum As Integer
                                    ' CharacterCollectionSize also sets the number of buckets. The
                                    ' stored attribute value is selected again if it is still in
                                    ' the list; otherwise "Bucket 1" is chosen, for example when
                                    ' the bucket count drops below the stored bucket.
                                    For buckNum = 1 To Convert.ToInt32(buckCount)
                                        CType(objControl, ComboBox).Items.Add("Bucket " & buckNum)
                                    Next
                                    Dim bucketPresent As String
                                    bucketPresent = CType(objControl, ComboBox).Tag.AttributeValue
                                    If CType(objControl, ComboBox).Items.Contains(bucketPresent) Then
                                        CType(objControl, ComboBox).SelectedItem = bucketPresent
                                    Else
                                        CType(objControl, ComboBox).SelectedItem = "Bucket 1"
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.tvwInputTree_AfterSelect")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Both the normal and the mouse-over cancel buttons close the form; errors are only logged.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click, CmdCancel_MouseOver.Click
        Try
            Me.Close()
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmdCnacel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' mblnValidateFlag cancels exactly one selection change. It is cleared before the previous
    ''' node is selected again, so that selection is not also cancelled when it raises this event
    ''' again.
    ''' </summary>
    Private Sub tvwInputTree_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwInputTree.BeforeSelect
        Try
            If mblnValidateFlag = True Then
                e.Cancel = True
                mblnValidateFlag = False
                If Not (mCtrlPreviousSelectedTreeNode Is Nothing) And Not (tvwInputTree Is Nothing) Then
                    tvwInputTree.SelectedNode = mCtrlPreviousSelectedTreeNode
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.tvwInputTree_BeforeSelect")

        End Try
    End Sub

End Class
