''' <summary>
''' Records one change to a checkbox value so it can be undone and redone. The target is an
''' Attribute or an InputParameter, each owning the checkbox and the preview interface. Redo applies
''' NewValue and Undo applies OriginalValue through the same sequence of steps. Each sets the model
''' value, ticks the checkbox, selects the related tree node, marks the document changed, refreshes
''' the preview and focuses the checkbox. The global undo/redo flag is raised for that whole
''' sequence.
''' </summary>
Friend Class CheckboxChangeCommand
    ''' <summary>
    ''' Expected to be an Attribute or an InputParameter; any other type makes Undo and Redo do
    ''' nothing except toggle the global flag.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Checkbox states before and after the edit; Undo writes the first, Redo the second.
    ''' </summary>
    Private mblnOrgValue As Boolean
    Private mblnNewValue As Boolean
    Private Const CLASSNAME As String = "CheckboxChangeCommand"

    ''' <summary>
    ''' Drops the reference to the target so the command stops holding the attribute or parameter
    ''' alive.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch ex As Exception
            LogException(ex, "CheckboxChangeCommand.Class_Terminate_Renamed")
        End Try
    End Sub


    ''' <summary>
    ''' Errors are only logged, so a failed get yields Nothing.
    ''' </summary>
    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                LogException(ex, "CheckboxChangeCommand.TargetObject_Get")
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                mObjTarget = Value
            Catch ex As Exception
                LogException(ex, "CheckboxChangeCommand.TargetObject")
            End Try
        End Set
    End Property

    Public Property OriginalValue() As Boolean
        Get
            Try
                OriginalValue = mblnOrgValue
            Catch ex As Exception
                LogException(ex, "CheckboxChangeCommand.OriginalValue")
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                mblnOrgValue = Value
            Catch ex As Exception
                LogException(ex, "CheckboxChangeCommand.OriginalValue")
            End Try
        End Set
    End Property


    Public Property NewValue() As Boolean
        Get
            Try
                NewValue = mblnNewValue
            Catch ex As Exception
                LogException(ex, "CheckboxChangeCommand.NewValue")
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                mblnNewValue = Value
            Catch ex As Exception
                LogException(ex, "CheckboxChangeCommand.NewValue")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The order matters: the model value and the checkbox are set before the preview refresh, so
    ''' the preview is drawn from the new state.
    ''' </summary>
    Public Sub Redo()
        Try
            ' Raised before any control is touched and lowered on both the normal and the
            ' exception path, so a failure cannot leave it True.
            gblnUndoRedoFlag = True
            ' The two branches are identical except for the cast type; a change to one must be
            ' mirrored in the other, and in Undo.
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mblnNewValue
                CType(mObjTarget, Attribute).mchkCheckBox.Checked = mblnNewValue
                ' The parent container's Tag is expected to hold the tree node for this input;
                ' assigning it makes the tree follow the replayed edit.
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mchkCheckBox.Parent.Tag
                mblnChangedFlag = True
                ' The checkbox is passed as the sender, so the preview reacts as if the user had
                ' clicked it.
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mchkCheckBox, New EventArgs())
                CType(mObjTarget, Attribute).mchkCheckBox.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mblnNewValue
                CType(mObjTarget, InputParameter).mchkCheckBox.Checked = mblnNewValue
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mchkCheckBox.Parent.Tag
                mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mchkCheckBox, New EventArgs())
                CType(mObjTarget, InputParameter).mchkCheckBox.Focus()
            End If
            gblnUndoRedoFlag = False
        Catch ex As Exception
            gblnUndoRedoFlag = False
            LogException(ex, "CheckboxChangeCommand.Redo")
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as Redo but writes mblnOrgValue, restoring the state from before the edit.
    ''' </summary>
    Public Sub Undo()
        Try
            gblnUndoRedoFlag = True
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mblnOrgValue
                CType(mObjTarget, Attribute).mchkCheckBox.Checked = mblnOrgValue
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mchkCheckBox.Parent.Tag
                mblnChangedFlag = True
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mchkCheckBox, New EventArgs())
                CType(mObjTarget, Attribute).mchkCheckBox.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mblnOrgValue
                CType(mObjTarget, InputParameter).mchkCheckBox.Checked = mblnOrgValue
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mchkCheckBox.Parent.Tag
                mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mchkCheckBox, New EventArgs())
                CType(mObjTarget, InputParameter).mchkCheckBox.Focus()
            End If
            gblnUndoRedoFlag = False
        Catch ex As Exception
            gblnUndoRedoFlag = False
            LogException(ex, "CheckboxChangeCommand.Undo")
        End Try
    End Sub
End Class
