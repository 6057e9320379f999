' Keeps an Attribute's stored value (mstrAttrvalue) in step with the text box, check box or combo
' box that edits it, and updates the Undo and Redo buttons and related parameters as it does so.
' Text edits are filtered by the attribute type before they are stored. Check box and combo box
' changes are wrapped in change commands, pushed onto UndoStack, and RedoStack is cleared.
' gblnUndoRedoFlag is shared state: while it is True, the value-changing branches are skipped, so
' updates driven by undo, redo or related parameters do not record new edits. TextControl_Enter
' must run before an edit, because it captures the original value that the text change command
' restores.
Imports System.Drawing
Imports System.Windows.Forms
Imports System

Partial Public Class Attribute

    'To store Choices which need to be used in "Select Parameter" type

    'To store Relation which is created between two "reference" parameters

#Region "Properties"
    ''' <summary>
    ''' Returns the 1-based position of a character that is not allowed, or 0 if there is none. The
    ''' characters are tested in a fixed order (+ ( ) &amp; $ then - and .), so the first character
    ''' found in that order wins, not the leftmost one. For example, "1$2+" gives 4 (the "+"), not
    ''' 2. If an exception is logged, the function returns its default value of 0.
    ''' </summary>
    Public Function CheckCharacter(ByVal pstr As String) As Integer
        Try
            If InStr(pstr, "+") > 0 Then
                CheckCharacter = InStr(pstr, "+")
                Exit Function
            End If

            If InStr(pstr, "(") > 0 Then
                CheckCharacter = InStr(pstr, "(")
                Exit Function
            End If

            If InStr(pstr, ")") > 0 Then
                CheckCharacter = InStr(pstr, ")")
                Exit Function
            End If

            If InStr(pstr, "&") > 0 Then
                CheckCharacter = InStr(pstr, "&")
                Exit Function
            End If

            If InStr(pstr, "$") > 0 Then
                CheckCharacter = InStr(pstr, "$")
                Exit Function
            End If

            ' For NegativeInteger the minus sign and the dot are allowed, so only the first five
            ' characters are rejected.
            If mstrType <> "NegativeInteger" Then
                If InStr(pstr, "-") > 0 Then
                    CheckCharacter = InStr(pstr, "-")
                    Exit Function
                End If
            End If

            If mstrType <> "NegativeInteger" Then
                If InStr(pstr, ".") > 0 Then
                    CheckCharacter = InStr(pstr, ".")
                    Exit Function
                End If
            End If

            CheckCharacter = 0
        Catch ex As Exception
            LogException(ex, "Arrtibute.CheckCharacter")
        End Try

    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' Filters and stores typed text according to mstrType, refreshes the undo and redo state, then
    ''' pushes the value to every related parameter. The relation update and collection-size block
    ''' run even while gblnUndoRedoFlag is set; only the first block is skipped.
    ''' </summary>
    Private Sub TextControl_TextChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If Not gblnUndoRedoFlag Then
                ' Numeric-like types are trimmed and cleaned. UCase makes this match
                ' case-insensitive, but the later "NegativeInteger" tests compare the exact case.
                If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "NEGATIVEINTEGER" Or UCase(mstrType) = "TIME" Or UCase(mstrType) = "COLLECTIONSIZE" Then
                    mtxtTextBox.Text = Trim(mtxtTextBox.Text)

                    ' IsNumeric accepts text such as "12.5" or "(3)", so one disallowed character
                    ' is removed here. For an Integer type, "12.5" gives position 3, and Remove(2,
                    ' 1) leaves "125".
                    If IsNumeric(mtxtTextBox.Text) Then
                        Dim mint As Short = CheckCharacter(mtxtTextBox.Text)
                        If mint > 0 Then mtxtTextBox.Text = mtxtTextBox.Text.Remove(mint - 1, 1)
                    End If

                    If mtxtTextBox.Text <> "" Then
                        If mstrType = "NegativeInteger" Then
                            mtxtTextBox.MaxLength = 10
                        Else
                            mtxtTextBox.MaxLength = 6
                        End If
                        ' A second pass removes one more disallowed character, so at most two are
                        ' stripped in each TextChanged call.
                        Dim mint As Integer = CheckCharacter(mtxtTextBox.Text)
                        If mint > 0 Then mtxtTextBox.Text = mtxtTextBox.Text.Remove(mint - 1, 1)

                        ' Text that is still not a number (for any type except NegativeInteger) is
                        ' replaced with the last accepted value, so a bad keystroke is undone and
                        ' nothing is stored.
                        If Not IsNumeric(mtxtTextBox.Text) And Not mstrType = "NegativeInteger" Then
                            mtxtTextBox.Text = mstrAttrvalue
                            mtxtTextBox = Sender
                            Exit Sub
                        Else
                            mtxtTextBox = Sender
                            mstrAttrvalue = mtxtTextBox.Text
                        End If
                    End If

                ElseIf UCase(mstrType) = "TEXT" Or UCase(mstrType) = "STRING" Then
                    mtxtTextBox = Sender
                    mstrAttrvalue = mtxtTextBox.Text
                ElseIf UCase(mstrType) = "RICHTEXTCONTROL" Then 'Apply Hyperlink tags control customization
                    If gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "mind map" Then
                        If Sender.text.contains("#Rap-Custom#") Then
                            Dim tempstr As String = RemoveHyperlinkTags(Sender, True)
                            mstrNodeTextValue = RemoveLineBreakFromRTF(tempstr)
                        Else
                            mstrNodeTextValue = RemoveLineBreakFromRTF(Sender.text.ToString)
                        End If
                    End If
                ElseIf UCase(mstrType) = "IMAGE" Then
                    mtxtTextBox = Sender

                    If mstrAttrvalue <> "" Then
                        If InStr(mstrAttrvalue, "*") Then
                            ' Image values have the form "path*width*height". The part from the
                            ' first "*" onward is kept and the path is replaced. For example,
                            ' "a.png*200*150" edited to "b.png" gives InStr = 6 and Right(…, 13 -
                            ' 6 + 1 = 8) = "*200*150", so the result is "b.png*200*150".
                            mstrAttrvalue = mtxtTextBox.Text & Right(mstrAttrvalue, Len(mstrAttrvalue) - InStr(mstrAttrvalue, "*") + 1)
                        Else
                            ' A value without a size suffix, or an empty value, gets the default
                            ' "*100*100".
                            mstrAttrvalue = mtxtTextBox.Text & "*100*100"
                        End If
                    Else
                        mstrAttrvalue = mtxtTextBox.Text & "*100*100"
                    End If
                Else
                    mtxtTextBox = Sender
                    mstrAttrvalue = mtxtTextBox.Text
                End If
                ' A new edit makes Undo available and the redo history meaningless, so both
                ' toolbars are switched to match.
                If Not gfrmInteractivityEditor.tlbUndo.Enabled Then
                    gfrmInteractivityEditor.tlbUndo.Enabled = True
                    UndoToolstripButton.Enabled = True
                End If

                If gfrmInteractivityEditor.tlbRedo.Enabled Then
                    gfrmInteractivityEditor.tlbRedo.Enabled = False
                    RedoToolstripButton.Enabled = False
                End If

                ' configuration.xml file change
                mblnChangedFlag = True
            End If

            ' mstrRelation is a comma-separated list of related parameters. The flag is raised
            ' while they are updated, so any handlers their controls fire skip their own value and
            ' undo work, and it is lowered again afterwards.
            If mstrRelation <> "" Then
                gblnUndoRedoFlag = True
                Dim mstrItem() As String = mstrRelation.Split(",")
                If IsVarArrayFilled(mstrItem) Then
                    Dim mintCount As Integer = UBound(mstrItem)

                    For mint As Integer = 0 To mintCount
                        ' Empty entries are skipped. For example, "a,,b" updates only a and b.
                        If Not mstrItem(mint) = "" Then
                            If gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "mind map" Then
                                If Sender.text.contains("#Rap-Custom#") Then
                                    Dim tempstr As String = RemoveHyperlinkTags(Sender, True)
                                    UpdateRelatedParameter1(mstrItem(mint), RemoveLineBreakFromRTF(tempstr))
                                Else
                                    UpdateRelatedParameter1(mstrItem(mint), RemoveLineBreakFromRTF(Sender.text.ToString))
                                End If
                                ' mstrRelationIndex is 1-based, so one is subtracted to address
                                ' the node's parent text entry.
                                UpdateParentNodeTextValue(mstrRelationIndex - 1)
                            Else
                                UpdateRelatedParameter(mstrItem(mint))
                            End If

                        End If
                    Next
                Else
                    ' When the split yields no usable items, the related parameter update is still
                    ' called, with Nothing.
                    UpdateRelatedParameter(Nothing)
                End If
                gblnUndoRedoFlag = False
            End If

            'Show the attribute value in choices for number of questions feedback
            If Not mtxtTextBox Is Nothing Then
                If mtxtTextBox.Text <> "" Then
                    ' A collection-size box mirrors its count into the matching
                    ' number-of-questions combo box. The keys differ only in their count of
                    ' trailing spaces, which is how the levels are told apart in
                    ' mcolInPlaceCustomization.
                    If UCase(mstrType) = "COLLECTIONSIZE" Then
                        Dim feedbackType As String
                        Dim instanceName As String = mtxtTextBox.Name.ToLower()
                        If instanceName.Contains("level 1 questions") Then
                            feedbackType = "Include Number of Questions"
                        ElseIf instanceName.Contains("level 2 questions") Then
                            feedbackType = "Include Number of Questions "
                        ElseIf instanceName.Contains("level 3 questions") Then
                            feedbackType = "Include Number of Questions  "
                        ElseIf instanceName.Contains("easy level questions") Then
                            feedbackType = "Number of questions displayed"
                        ElseIf instanceName.Contains("moderate level questions") Then
                            feedbackType = "Number of questions displayed "
                        ElseIf instanceName.Contains("difficult level questions") Then
                            feedbackType = "Number of questions displayed  "
                        ElseIf instanceName.Contains("bonus level questions") Then
                            feedbackType = "Number of questions displayed   "
                        End If

                        Dim objControl As Control
                        Dim objCombo As ComboBox
                        ' Any failure in the lookup or the selection (for example a name that
                        ' matched no level, or non-numeric text) is swallowed here, and the rest
                        ' of the handler still runs.
                        Try
                            objControl = clsInteractionInterface.mcolInPlaceCustomization.Item(feedbackType)
                            If Not objControl Is Nothing Then
                                objCombo = objControl
                                If (gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "mine the gold") Then
                                    ' For "mine the gold" the count is used directly as the index,
                                    ' converted implicitly from the text.
                                    objCombo.SelectedIndex = mtxtTextBox.Text
                                Else
                                    ' Counts from 2 to 4 select index count - 1 (for example, "3"
                                    ' selects index 2). A count of 1 leaves the combo unchanged,
                                    ' and any other count selects index 3.
                                    If CInt(mtxtTextBox.Text) < 5 And CInt(mtxtTextBox.Text) > 1 Then
                                        objCombo.SelectedIndex = mtxtTextBox.Text - 1
                                        ' If the parent's second attribute is a reference, it
                                        ' receives the text now shown in the combo box, so the
                                        ' stored value matches the display.
                                        If Pparent.GetAttributeList()(1).AttributeType.ToLower = "reference" Then
                                            Pparent.GetAttributeList()(1).AttributeValue = objCombo.SelectedItem.ToString()
                                        End If

                                    ElseIf CInt(mtxtTextBox.Text) <> 1 Then
                                        objCombo.SelectedIndex = 3
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                        objControl = Nothing

                        ' Both interactions store the collection size in the same
                        ' CharacterCollectionSize variable, keyed off different control names.
                        If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Character Dialog") Then
                            If mtxtTextBox.Name.Contains("Character Collection") Then
                                CharacterCollectionSize = mstrAttrvalue
                            End If
                        End If
                        If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Drag-Drop-Sort") Then
                            If mtxtTextBox.Name.Contains("Bucket Collection") Then
                                CharacterCollectionSize = mstrAttrvalue
                            End If
                        End If
                    End If
                End If
            End If

            ' Reset after every text change, whether or not the value was stored.
            SavedImClose = "0"
        Catch ex As Exception
            LogException(ex, "Arrtibute.TextControl_textChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the right-to-left setting when an editor gains focus, and starts a text change
    ''' command holding the value before the edit.
    ''' </summary>
    Private Sub TextControl_Enter(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If Sender.GetType.Name.Equals("TextBox") Then

                If RightLeftAlign Then
                    mtxtTextBox.RightToLeft = RightToLeft.Yes
                Else
                    mtxtTextBox.RightToLeft = RightToLeft.No
                End If

            ElseIf Sender.GetType.Name.Equals("RichTextControl") And Not firstCheck Then

                If RightLeftAlign Then
                    ' The whole content is selected so that the alignment test and change apply to
                    ' every paragraph.
                    mrchTxtboxControl.rchTextBox.SelectAll()
                    If mrchTxtboxControl.rchTextBox.SelectionAlignment <> HorizontalAlignment.Right Then
                        mrchTxtboxControl.rchTextBox.SelectionAlignment = HorizontalAlignment.Right

                        'For changing the cursor of rich textbox to starting place
                        mrchTxtboxControl.rchTextBox.Select(0, 0)
                        ' The RTF is read before the RightToLeft change and written back
                        ' afterwards, so the right-aligned content is reapplied once the control's
                        ' direction has changed.
                        Dim rtfText As String = mrchTxtboxControl.rchTextBox.Rtf
                        mrchTxtboxControl.RightToLeft = RightToLeft.Yes
                        mrchTxtboxControl.rchTextBox.Rtf = rtfText
                        'Otherwise after changing right to left the curson position
                        'will be after 1st character
                    End If
                End If

                firstCheck = True
            End If

            ' A fresh command is created on each entry, replacing any earlier one, so the original
            ' value reflects the state at the start of this editing session.
            gObjTextChangeObject = New TextChangeCommand
            gObjTextChangeObject.TargetObject = Me
            gObjTextChangeObject.OriginalValue = mstrAttrvalue

            If UCase(mstrType) = "INTEGER" Or UCase(mstrType) = "NEGATIVEINTEGER" Or UCase(mstrType) = "COLLECTIONSIZE" Then
                ' Numeric types also keep the box's text in oldValue, to compare against later.
                oldValue = mtxtTextBox.Text
            End If

        Catch ex As Exception

            LogException(ex, "Arrtibute.TextControl_Enter")

        End Try
    End Sub

    ''' <summary>
    ''' Records a check box toggle as an undoable command, then applies its side effects and
    ''' refreshes the preview.
    ''' </summary>
    Private Sub CheckBoxControl_CheckStateChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If Not gblnUndoRedoFlag Then
                mchkCheckBox = Sender

                ' Creating object of CheckboxChangeCommand class
                Dim mobjCbChangeObject As New CheckboxChangeCommand

                ' Reference to Attribute class
                mobjCbChangeObject.TargetObject = Me

                ' Storing original value
                mobjCbChangeObject.OriginalValue = mstrAttrvalue

                ' The Boolean Checked value is stored as the string "True" or "False". CBool below
                ' and the NewValue test convert it back.
                mstrAttrvalue = mchkCheckBox.Checked

                ' Unchecking the restart check box stores the owning editor form in mfrmXmlEditor.
                If mchkCheckBox.Name = GetString("RestartButton_Name") And Not CBool(mstrAttrvalue) Then
                    mfrmXmlEditor = CType(CType(Sender, Control).FindForm(), frmInteractionEditor)
                End If

                ' Storing new value
                mobjCbChangeObject.NewValue = mstrAttrvalue

                ' In drag-drop-sort, marking an item as a distractor hides its sibling bucket
                ' selector, and clearing the mark shows it again. Only controls in the same parent
                ' are scanned.
                If mchkCheckBox.Name.ToString.Contains("Make this item a distractor") And gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "drag-drop-sort" Then
                    For Each ctrl As Control In Sender.parent.controls
                        If ctrl.Name.Contains("Select the Bucket for the Item") Then
                            If mobjCbChangeObject.NewValue Then
                                ctrl.Visible = False
                            Else
                                ctrl.Visible = True
                            End If
                        End If
                    Next
                End If

                ' Pushes the mobjCbChangeObject object into UndoStack
                UndoStack.Push(mobjCbChangeObject)

                ' Deletes all items from the RedoStack when new command is pushed into UndoStatck
                RedoStack.DeleteStack()

                ' Makes the Undo button active
                CType(CType(Sender, Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = True

                ' Makes the Redo button in-active
                CType(CType(Sender, Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False

                ' Scope of this object ends here
                mobjCbChangeObject = Nothing

                ' configuration.xml file change
                mblnChangedFlag = True
                ' The panel is re-laid out after the bucket selector's visibility has changed, so
                ' no gap is left where it was hidden.
                If mchkCheckBox.Name.ToString.Contains("Make this item a distractor") And gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "drag-drop-sort" Then
                    RearrangePanelControls(Sender.Parent)
                End If
                clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                SavedImClose = "0"
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.CheckBoxControl_CheckStateChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Validates a combo box choice, records it as an undoable command, applies mind map node
    ''' updates, and for reference parameters shows or hides the dependent parameters.
    ''' </summary>
    Private Sub ComboboxControl_SelectedValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If Not gblnUndoRedoFlag Then
                mcboComboBox = Sender
                ' Blank or unavailable entries are rejected: the text goes back to the stored
                ' value and no command is recorded. A SelectedIndex of -1 makes Items throw, and
                ' the outer Catch logs it.
                If mcboComboBox.Items(mcboComboBox.SelectedIndex) = "" Or mcboComboBox.Items(mcboComboBox.SelectedIndex) = "This option is not available" Then
                    mcboComboBox.Text = mstrAttrvalue
                    Exit Sub
                End If

                ' Selected number of questions must not exceed the matching number of questions customization parameter
                If UCase(mstrType) = "REFERENCE" Then
                    ' Each question-count combo box maps to the text box that holds its upper
                    ' limit. As above, the level keys differ only in trailing spaces.
                    Dim instanceName As String = mcboComboBox.Name.ToLower()
                    Dim feedbackType As String
                    If instanceName.Contains("level 1 questions") Then
                        feedbackType = "Level One Number of Questions"

                    ElseIf instanceName.Contains("level 2 questions") Then
                        feedbackType = "Level Two Number of Questions"
                    ElseIf instanceName.Contains("level 3 questions") Then
                        feedbackType = "Level Three Number of Questions"
                    ElseIf instanceName.Contains("easy level questions") Then
                        feedbackType = "Total Number of Questions"
                    ElseIf instanceName.Contains("moderate level questions") Then
                        feedbackType = "Total Number of Questions "
                    ElseIf instanceName.Contains("difficult level questions") Then
                        feedbackType = "Total Number of Questions  "
                    ElseIf instanceName.Contains("bonus level questions") Then
                        feedbackType = "Total Number of Questions   "
                    End If

                    Dim objControl As Control
                    Dim objText As TextBox
                    Try
                        objControl = clsInteractionInterface.mcolInPlaceCustomization.Item(feedbackType)
                        If Not objControl Is Nothing Then
                            objText = objControl
                            ' If the limit is smaller than the chosen count, a message is shown
                            ' and the selection is set to the limit. For example, limit "3" and
                            ' choice "5" select "3". Exit Sub means no undo command is recorded.
                            If CInt(objText.Text) < CInt(mcboComboBox.SelectedItem.ToString()) Then
                                Dim lngStringId As String = "SelectQuestionError"
                                MessageBox.Show(GetString(lngStringId), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                mcboComboBox.SelectedItem = objText.Text
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    objControl = Nothing
                End If

                ' Creating object of ComboboxChangeCommand class
                Dim mobjCbChangeObject As New ComboboxChangeCommand

                ' Reference to Attribute class
                mobjCbChangeObject.TargetObject = Me

                ' Storing original value
                mobjCbChangeObject.OriginalValue = mstrAttrvalue

                mstrAttrvalue = mcboComboBox.Text
                ' For mind map, the chosen parent node's index is kept in mstrValueIndex.
                If mcboComboBox.Name.ToLower.Contains("parent node") And gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "mind map" Then
                    mstrValueIndex = mcboComboBox.SelectedIndex
                End If
                If mcboComboBox.Name.ToLower.Contains("node type") And gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower = "mind map" Then
                    mstrNodetype = mstrAttrvalue
                    UpdateParentNodeType(mstrRelationIndex - 1)
                    ' Relation index 1 is the root node. Any other index names a numbered node:
                    ' index 3 gives "Node" & (3 - 1) = "Node2", because subtraction binds before
                    ' &.
                    If mstrRelationIndex = 1 Then
                        UpdateParameterOnTypeChange(mstrRelationIndex - 1, "Root Node")
                    Else
                        UpdateParameterOnTypeChange(mstrRelationIndex - 1, "Node" & mstrRelationIndex - 1)
                    End If

                End If
                ' Storing new value
                mobjCbChangeObject.NewValue = mstrAttrvalue

                ' Pushes the mobjCbChangeObject object into UndoStack
                UndoStack.Push(mobjCbChangeObject)

                ' Deletes all items from the RedoStack when new command is pushed into UndoStatck
                RedoStack.DeleteStack()

                ' Makes the Undo button active
                CType(CType(Sender, Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = True

                ' Makes the Redo button in-active
                CType(CType(Sender, Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False

                ' Scope of this object ends here
                mobjCbChangeObject = Nothing
                ' configuration.xml file change
                mblnChangedFlag = True

                If UCase(mstrType) = "REFERENCE" Then
                    ' The controls' panel is the direct parent or the grandparent. Scrolling is
                    ' reset to the origin while parameters are shown or hidden, then the saved
                    ' position is restored at the end.
                    Dim mparent As Object = Sender.parent
                    Dim pnlconttrols As Panel
                    Dim savedScrollPosition As New Point

                    If TypeOf mparent Is Panel Then
                        pnlconttrols = mparent
                    ElseIf TypeOf mparent.parent Is Panel Then
                        pnlconttrols = mparent.parent
                    End If

                    savedScrollPosition = pnlconttrols.AutoScrollPosition
                    pnlconttrols.AutoScrollPosition = New Point(0, 0)

                    Try
                        'For Visual Assessment, Evaluate feedback type and question type
                        'to disable a few parameters.
                        If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") Then
                            If mcboComboBox.Name.ToString.Contains("Feedback Type") Then
                                FeedbackTypeForChoiceFeedback = mcboComboBox.SelectedItem.ToString()
                                SelectedFeedbackType = mcboComboBox.SelectedItem.ToString
                            ElseIf (mcboComboBox.Name.ToString.Contains("Question Type")) Then
                                SelectedQuestionType = mcboComboBox.SelectedItem.ToString()
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    ' Shows or hides the parameters that depend on the new value, using the
                    ' comma-separated choices in mstrChoices.
                    ShowHideReferenceParameters(mstrAttrvalue, mstrCollectionIdentifier, mstrChoices.Split(","))

                    ' Lets queued window messages, such as pending layout from the visibility
                    ' changes, run before the panel is rearranged.
                    Application.DoEvents()

                    ' The panel is rearranged only when selectedValue already holds something.
                    ' After that, SelectedFeedbackType is cleared and the current selection is
                    ' remembered in selectedValue.
                    If Not String.IsNullOrEmpty(selectedValue) Then
                        RearrangePanelControls(mcboComboBox.Parent)
                        'Change the default selectedFeedbacktype value, empty.
                        SelectedFeedbackType = ""
                        selectedValue = mcboComboBox.SelectedItem.ToString()
                    End If

                    pnlconttrols.AutoScrollPosition = savedScrollPosition
                End If

                ' Shows preview
                clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                SavedImClose = "0"
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.CheckBoxControl_SelectedValueChanged")
        End Try
    End Sub
#End Region
End Class
