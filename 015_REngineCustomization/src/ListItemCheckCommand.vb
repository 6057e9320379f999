''' <summary>
''' Records a change to the checked items of a list box that belongs to an Attribute or an
''' InputParameter, and replays it in either direction. The caller stores the target and two
''' check-state strings through the properties. Redo then applies NewValue and Undo applies
''' OriginalValue. Each writes the string into the target's value, checks or clears each list item
''' from its token, selects the owning tree node, refreshes the preview and focuses the list. Both
''' hold Utils.gblnUndoRedoFlag True while they work and return it to False whether they succeed or
''' fail.
''' </summary>
Friend Class ListItemCheckCommand
    ''' <summary>
    ''' Expected to be an Attribute or an InputParameter; for any other object, including Nothing,
    ''' Redo and Undo only set and clear Utils.gblnUndoRedoFlag.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Check state before the change, one token per list item joined by "%%$%%"; Undo writes it
    ''' unchanged into the target's value and also reads it to set the check boxes.
    ''' </summary>
    Private mstrOrgValue As String
    ''' <summary>
    ''' Check state after the change, in the same "%%$%%" format, applied by Redo.
    ''' </summary>
    Private mstrNewValue As String
    Private Const CLASSNAME As String = "ListItemCheckCommand "

    ''******************************************************************************************************
    '' * Name          : Class_Terminate_Renamed
    '' * Type          : Sub
    '' * Parameters    :
    '' * Return Value  :
    '' * Description   : Releases the resources.
    ''******************************************************************************************************
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Class_Terminate")
        End Try
    End Sub

    ''******************************************************************************************************
    '' * Name          : TargetObject
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : object
    '' * Description   : Gets/Sets the Target Object
    ''******************************************************************************************************
    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".TargetObject_Get")
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                mObjTarget = value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".TargetObject_Set")
            End Try
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : OriginalValue
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : string
    '' * Description   : Gets/Sets the Original Value
    ''******************************************************************************************************
    Public Property OriginalValue() As String
        Get
            Try
                OriginalValue = mstrOrgValue
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Get")
            End Try
        End Get
        Set(ByVal value As String)
            Try
                mstrOrgValue = value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Set")
            End Try
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : NewValue
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : string
    '' * Description   : Gets/Sets the New Value
    ''******************************************************************************************************
    Public Property NewValue() As String
        Get
            Try
                NewValue = mstrNewValue
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".NewValue_Get")
            End Try
        End Get
        Set(ByVal value As String)
            Try
                mstrNewValue = value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".NewValue_Set")
            End Try
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : Redo
    '' * Type          : Sub PUBLIC
    '' * Parameters    :
    '' * Return Value  :
    '' * Description   : Sets the List items checked
    ''******************************************************************************************************
    Public Sub Redo()
        Dim iLoop As Integer
        Dim arrListCheck As Array

        Try
            ' Held True until the end of Redo and set back to False on both the normal and the
            ' exception path, so code that reads this flag during the steps below sees True.
            Utils.gblnUndoRedoFlag = True

            ' Both branches do the same work; only the value property differs, AttributeValue here
            ' and PValue for an InputParameter.
            If TypeOf mObjTarget Is Attribute Then
                ' The whole delimited string is stored as the value before any check box is
                ' touched, so if a later step throws, the value has already been updated.
                CType(mObjTarget, Attribute).AttributeValue = mstrNewValue
                ' Example: "1%%$%%0%%$%%1" splits into three tokens, so items 0 and 2 get checked
                ' and item 1 is cleared.
                arrListCheck = Split(mstrNewValue, "%%$%%")
                ' Tokens map to items by position. With fewer tokens than items, the remaining
                ' items keep their current state. With more, SetItemChecked throws at the first
                ' index past the end and control jumps to the catch block.
                For iLoop = 0 To arrListCheck.Length - 1
                    ' Only the exact token "1" checks an item; "0", an empty token or any other
                    ' text clears it.
                    If arrListCheck(iLoop) = "1" Then
                        CType(mObjTarget, Attribute).mlstListBox.SetItemChecked(iLoop, True)
                    Else
                        CType(mObjTarget, Attribute).mlstListBox.SetItemChecked(iLoop, False)
                    End If
                Next

                ' The tree selection below is made while Utils.mblnChangedFlag is False, so code
                ' reading that flag during the selection sees False; the flag is set True right
                ' after.
                Utils.mblnChangedFlag = False
                ' The Tag of the list box's parent control must hold a TreeNode; a Tag of another
                ' type fails the conversion and ends in the catch block.
                Utils.gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mlstListBox.Parent.Tag
                Utils.mblnChangedFlag = True
                ' The list box is passed as the sender with a new empty EventArgs, so the preview
                ' is rebuilt from the check state just applied.
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mlstListBox, New EventArgs)
                CType(mObjTarget, Attribute).mlstListBox.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mstrNewValue
                arrListCheck = Split(mstrNewValue, "%%$%%")
                For iLoop = 0 To arrListCheck.Length - 1
                    If arrListCheck(iLoop) = "1" Then
                        CType(mObjTarget, InputParameter).mlstListBox.SetItemChecked(iLoop, True)
                    Else
                        CType(mObjTarget, InputParameter).mlstListBox.SetItemChecked(iLoop, False)
                    End If
                Next

                Utils.mblnChangedFlag = False
                Utils.gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mlstListBox.Parent.Tag
                Utils.mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mlstListBox, New EventArgs)
                CType(mObjTarget, InputParameter).mlstListBox.Focus()
            End If

            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            ' Clearing the flag here as well keeps a failed replay from leaving
            ' Utils.gblnUndoRedoFlag True; the exception is logged and not rethrown, so the caller
            ' sees no error.
            Utils.gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Redo")
        End Try
    End Sub
    ''******************************************************************************************************
    '' * Name          : Undo
    '' * Type          : Sub PUBLIC
    '' * Parameters    :
    '' * Return Value  :
    '' * Description   : Reverts the list items checked
    ''******************************************************************************************************
    Public Sub Undo()
        Dim iLoop As Integer
        Dim arrListCheck As Array

        Try
            ' Mirror of Redo with the same steps in the same order, driven by mstrOrgValue, so
            ' Undo after Redo restores the recorded starting check state.
            Utils.gblnUndoRedoFlag = True

            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue
                ' Example: an original value of "0%%$%%1" clears item 0 and checks item 1, and
                ' leaves any later items as they are.
                arrListCheck = Split(mstrOrgValue, "%%$%%")
                For iLoop = 0 To arrListCheck.Length - 1
                    If arrListCheck(iLoop) = "1" Then
                        CType(mObjTarget, Attribute).mlstListBox.SetItemChecked(iLoop, True)
                    Else
                        CType(mObjTarget, Attribute).mlstListBox.SetItemChecked(iLoop, False)
                    End If
                Next

                Utils.mblnChangedFlag = False
                Utils.gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mlstListBox.Parent.Tag
                Utils.mblnChangedFlag = True
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mlstListBox, New EventArgs)
                CType(mObjTarget, Attribute).mlstListBox.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mstrOrgValue
                arrListCheck = Split(mstrOrgValue, "%%$%%")
                For iLoop = 0 To arrListCheck.Length - 1
                    If arrListCheck(iLoop) = "1" Then
                        CType(mObjTarget, InputParameter).mlstListBox.SetItemChecked(iLoop, True)
                    Else
                        CType(mObjTarget, InputParameter).mlstListBox.SetItemChecked(iLoop, False)
                    End If
                Next

                Utils.mblnChangedFlag = False
                Utils.gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mlstListBox.Parent.Tag
                Utils.mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mlstListBox, New EventArgs)
                CType(mObjTarget, InputParameter).mlstListBox.Focus()
            End If

            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            Utils.gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Undo")
        End Try
    End Sub


End Class
