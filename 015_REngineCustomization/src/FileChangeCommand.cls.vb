' Records one edit to the value of an Attribute or InputParameter so that it can be reverted or
' reapplied. A caller fills TargetObject, OriginalValue and NewValue, plus PreviousColorTheme for
' background image edits. Undo writes the original value back and Redo writes the new one, and
' each then brings the text box, tree selection, preview and focus in line with it. Both methods
' raise the shared gblnUndoRedoFlag while they run and toggle the shared mblnChangedFlag around
' the tree selection change. Each branch is chosen by the runtime type of the target, then by its
' upper-cased type name.
Option Strict Off
Option Explicit On
Friend Class FileChangeCommand

    Private Const CLASSNAME As String = "FileChangeCommand "

    ''' <summary>
    ''' Target of the edit; Undo and Redo act only when it is an Attribute or an InputParameter, and
    ''' otherwise change nothing but the undo/redo flag.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Value that Undo restores; for image types it may hold several parts joined by "*".
    ''' </summary>
    Private mstrOrgValue As String
    ''' <summary>
    ''' Value that Redo reapplies, in the same format as the original value.
    ''' </summary>
    Private mstrNewValue As String
    ''' <summary>
    ''' Theme name handed to ApplyCheckMarkToSelectedTheme when undoing a change to the "BACKGROUND
    ''' IMAGE" entry; Redo passes an empty string instead.
    ''' </summary>
    Private mstrPreviousColorTheme As String

    ''' <summary>
    ''' Each accessor with a Try block wraps a plain field read or write and logs any exception
    ''' under a fixed name string rather than rethrowing it.
    ''' </summary>
    Public Property TargetObject() As Object
		Get
			Try
				TargetObject = mObjTarget
			Catch ex As Exception
                LogException(ex, "FileChangeCommand .TargetObject_Get")
			End Try
		End Get
		Set(ByVal Value As Object)
			Try
				mObjTarget = Value
			Catch ex As Exception
                LogException(ex, "FileChangeCommand .TargetObject_Set")
			End Try
		End Set
	End Property

    Public Property OriginalValue() As String
        Get
            Try
                OriginalValue = mstrOrgValue
            Catch ex As Exception
                LogException(ex, "FileChangeCommand .OriginalValue_Get")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrOrgValue = Value
            Catch ex As Exception
                LogException(ex, "FileChangeCommand .OriginalValue_Set")
            End Try
        End Set
    End Property

    Public Property NewValue() As String
        Get
            Try
                NewValue = mstrNewValue
            Catch ex As Exception
                LogException(ex, "FileChangeCommand .NewValue_Get")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrNewValue = Value
            Catch ex As Exception
                LogException(ex, "FileChangeCommand .NewValue_Set")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties, this one has no exception wrapper.
    ''' </summary>
    Public Property PreviousColorTheme() As String
        Get
            Return mstrPreviousColorTheme
        End Get
        Set(ByVal Value As String)
            mstrPreviousColorTheme = Value
        End Set
    End Property

    ''' <summary>
    ''' Applies mstrNewValue to the target and refreshes the editor controls to match. It mirrors
    ''' Undo step for step, except for the value used and the theme passed on a background image
    ''' change.
    ''' </summary>
    Public Sub Redo()
        Dim strImageParam() As String
        Dim arrTemp() As String
        Try
            ' Raised for the whole operation so that code reading this shared flag can tell these
            ' writes come from undo/redo; it is lowered again on both the normal path and the
            ' exception path.
            gblnUndoRedoFlag = True
            'Used only for attributes and input params of type image, snapcontrol
            'and text box attributes. We can only undo/redo one of these types 
            'at a time.
            If TypeOf mObjTarget Is Attribute Then

                ' The full stored value is written first, so the text box below may show only part
                ' of it.
                CType(mObjTarget, Attribute).AttributeValue = mstrNewValue


                ' UCase makes the type match case-insensitive, so "Image" and "IMAGE" take the
                ' same branch.
                If UCase(CType(mObjTarget, Attribute).AttributeType) = "IMAGE" Then
                    If mstrNewValue <> "" Then
                        ' Only the part before the first "*" is shown: "a*b" splits into "a" and
                        ' "b", so the box shows "a" while AttributeValue keeps "a*b". A value
                        ' without "*" splits into one element equal to itself.
                        arrTemp = Split(mstrNewValue, "*")
                        If IsVarArrayFilled(arrTemp) Then
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = arrTemp(0)
                        Else
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = mstrNewValue
                        End If
                    Else
                        ' An empty value skips the split and clears the box.
                        CType(mObjTarget, Attribute).mtxtTextBox.Text = mstrNewValue
                    End If

                    ' The change flag is held False only while the tree selection moves to the
                    ' node kept in the Tag of the text box's parent, and is set True again right
                    ' after.
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, Attribute).mtxtTextBox.Parent.Tag, TreeNode)
                    mblnChangedFlag = True
                    ' Calls the preview handler directly, with the button as sender and fresh
                    ' EventArgs as if the button were clicked, then moves focus to that button.
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, Attribute).mcmdButton.Focus()
                ElseIf UCase(CType(mObjTarget, Attribute).AttributeType) = "SNAPCONTROL" Then

                    ' Snap controls have no text box to refresh, so this branch writes the value
                    ' again, leaves the tree selection alone and previews through the capture
                    ' button.
                    CType(mObjTarget, Attribute).AttributeValue = mstrNewValue

                    mblnChangedFlag = True
                    ' The capture button of the snap control is the sender here and takes focus
                    ' afterwards.
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).msnapControl.cmdCapture, New System.EventArgs())
                    CType(mObjTarget, Attribute).msnapControl.cmdCapture.Focus()
                Else 'for TextBox
                    ' Any type other than image or snap control is treated as plain text and shown
                    ' whole.
                    CType(mObjTarget, Attribute).mtxtTextBox.Text = mstrNewValue
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, Attribute).mtxtTextBox.Parent.Tag, TreeNode)
                    mblnChangedFlag = True
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, Attribute).mcmdButton.Focus()
                End If
                ' Redoing a background image change clears the theme checkmark by passing an empty
                ' name; Undo passes PreviousColorTheme instead.
                If UCase(CType(mObjTarget, Attribute).AttributeName) = "BACKGROUND IMAGE" Then
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme("")
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then

                ' Same sequence as the Attribute branch, using PValue, PType and PName of the
                ' input parameter.
                CType(mObjTarget, InputParameter).PValue = mstrNewValue


                If UCase(CType(mObjTarget, InputParameter).PType) = "IMAGE" Then
                    If mstrNewValue <> "" Then
                        strImageParam = Split(mstrNewValue, "*")
                        If IsVarArrayFilled(strImageParam) Then
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = strImageParam(0)
                        Else
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = mstrNewValue
                        End If
                    Else
                        CType(mObjTarget, InputParameter).mtxtTextBox.Text = mstrNewValue
                    End If

                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, InputParameter).mtxtTextBox.Parent.Tag, TreeNode)

                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, InputParameter).mcmdButton.Focus()
                ElseIf UCase(CType(mObjTarget, InputParameter).PType) = "SNAPCONTROL" Then

                    CType(mObjTarget, InputParameter).PValue = mstrNewValue

                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).msnapControl.cmdCapture, New System.EventArgs())
                    CType(mObjTarget, InputParameter).msnapControl.cmdCapture.Focus()
                Else 'for TextBox
                    CType(mObjTarget, InputParameter).mtxtTextBox.Text = mstrNewValue
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, InputParameter).mtxtTextBox.Parent.Tag, TreeNode)
                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, InputParameter).mcmdButton.Focus()
                End If
                If UCase(CType(mObjTarget, InputParameter).PName) = "BACKGROUND IMAGE" Then
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme("")
                End If

            End If

            ' Reset here and again in the Catch below, so a failure partway through cannot leave
            ' the flag set.
            gblnUndoRedoFlag = False
        Catch ex As System.Exception
            gblnUndoRedoFlag = False
            LogException(ex, "FileChangeCommand .Redo")
        End Try
    End Sub


    ''' <summary>
    ''' Restores mstrOrgValue to the target. The branches match Redo, so a change to the control
    ''' refresh in one method usually needs the same change in the other.
    ''' </summary>
    Public Sub Undo()

        Dim strImageParam() As String
        Dim arrTemp() As String
        Try
            gblnUndoRedoFlag = True
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue


                If UCase(CType(mObjTarget, Attribute).AttributeType) = "IMAGE" Then
                    If mstrOrgValue <> "" Then
                        arrTemp = Split(mstrOrgValue, "*")
                        If IsVarArrayFilled(arrTemp) Then
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = arrTemp(0)
                        Else
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = mstrOrgValue
                        End If
                    Else
                        CType(mObjTarget, Attribute).mtxtTextBox.Text = mstrOrgValue
                    End If


                    '/// set the tree back to the previous selection so that 
                    '/// the tree will match the textbox
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, Attribute).mtxtTextBox.Parent.Tag, TreeNode)
                    mblnChangedFlag = True
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, Attribute).mcmdButton.Focus()
                ElseIf UCase(CType(mObjTarget, Attribute).AttributeType) = "SNAPCONTROL" Then

                    CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue

                    mblnChangedFlag = True
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).msnapControl.cmdCapture, New System.EventArgs())
                    CType(mObjTarget, Attribute).msnapControl.cmdCapture.Focus()
                Else 'for TextBox

                    CType(mObjTarget, Attribute).mtxtTextBox.Text = mstrOrgValue
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, Attribute).mtxtTextBox.Parent.Tag, TreeNode)
                    mblnChangedFlag = True
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, Attribute).mcmdButton.Focus()
                End If
                If UCase(CType(mObjTarget, Attribute).AttributeName) = "BACKGROUND IMAGE" Then
                    ' Relies on PreviousColorTheme having been set when the command was recorded;
                    ' if it was never assigned, Nothing is passed.
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(PreviousColorTheme)
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                'paramter object change
                CType(mObjTarget, InputParameter).PValue = mstrOrgValue

                If UCase(CType(mObjTarget, InputParameter).PType) = "IMAGE" Then
                    If mstrOrgValue <> "" Then
                        strImageParam = Split(mstrOrgValue, "*")
                        If IsVarArrayFilled(strImageParam) Then
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = strImageParam(0)
                        Else
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = mstrOrgValue
                        End If
                    Else
                        CType(mObjTarget, InputParameter).mtxtTextBox.Text = mstrOrgValue
                    End If


                    '/// set the tree back to the previous selection so that 
                    '/// the tree will match the textbox
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, InputParameter).mtxtTextBox.Parent.Tag, TreeNode)

                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, InputParameter).mcmdButton.Focus()
                ElseIf UCase(CType(mObjTarget, InputParameter).PType) = "SNAPCONTROL" Then

                    CType(mObjTarget, InputParameter).PValue = mstrOrgValue

                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).msnapControl.cmdCapture, New System.EventArgs())
                    CType(mObjTarget, InputParameter).msnapControl.cmdCapture.Focus()
                Else 'for TextBox
                    CType(mObjTarget, InputParameter).mtxtTextBox.Text = mstrOrgValue
                    '/// set the tree back to the previous selection so that 
                    '/// the tree will match the input parameters
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(CType(mObjTarget, InputParameter).mtxtTextBox.Parent.Tag, TreeNode)
                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcmdButton, New System.EventArgs())
                    CType(mObjTarget, InputParameter).mcmdButton.Focus()
                End If
                If UCase(CType(mObjTarget, InputParameter).PName) = "BACKGROUND IMAGE" Then
                    ' Same theme restoration as for attributes, keyed on the parameter name.
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(PreviousColorTheme)
                End If
            End If
            gblnUndoRedoFlag = False
        Catch ex As System.Exception
            gblnUndoRedoFlag = False
            LogException(ex, "FileChangeCommand .Undo")
        End Try
    End Sub


    ''' <summary>
    ''' Drops the reference to the target; the remaining fields are plain strings.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch ex As System.Exception
            LogException(ex, "FileChangeCommand .Class_Terminate")
        End Try
    End Sub
End Class
