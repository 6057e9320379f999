''' <summary>
''' Records a change to the value of an Attribute or an InputParameter and replays it: Redo writes
''' NewValue into the target's value and Undo writes OriginalValue. The string is passed through
''' whole, without parsing. After the write, each method sets Utils.mblnChangedFlag True and asks
''' the target's interaction interface to redraw the detail-mode preview. Utils.gblnUndoRedoFlag
''' stays True during the replay and is returned to False on both success and failure.
''' </summary>
Friend Class PositionChangeCommand
    ''' <summary>
    ''' Must be an Attribute or an InputParameter; for any other object or Nothing, Redo and Undo
    ''' only toggle Utils.gblnUndoRedoFlag and change nothing else.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Value before the change, written back unchanged by Undo; no format is checked here.
    ''' </summary>
    Private mstrOrgValue As String
    ''' <summary>
    ''' Value after the change, written unchanged by Redo.
    ''' </summary>
    Private mstrNewValue As String
    Private Const CLASSNAME As String = "PositionChangeCommand "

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
    '' * Description   : Sets the new position
    ''******************************************************************************************************
    Public Sub Redo()
        Try
            ' Set before the value is written, so code that reads the flag while the property
            ' changes sees True.
            Utils.gblnUndoRedoFlag = True

            ' Both branches run the same steps; they differ only in the property written,
            ' AttributeValue or PValue.
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mstrNewValue
                ' Unlike ListItemCheckCommand, the flag is set True without first being cleared,
                ' and no tree node is selected and no control focused.
                Utils.mblnChangedFlag = True
                ' The target object itself is passed as the sender, not a control, together with a
                ' new empty EventArgs.
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(mObjTarget, New EventArgs)
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mstrNewValue
                Utils.mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(mObjTarget, New EventArgs)
            End If

            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            ' Cleared here too, so an exception from the value setter or the preview does not
            ' leave the flag True; the error is logged, not rethrown.
            Utils.gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Redo")
        End Try
    End Sub
    ''******************************************************************************************************
    '' * Name          : Undo
    '' * Type          : Sub PUBLIC
    '' * Parameters    :
    '' * Return Value  :
    '' * Description   : Reverts to original position
    ''******************************************************************************************************
    Public Sub Undo()
        Try
            Utils.gblnUndoRedoFlag = True
            ' Undo repeats Redo's steps with mstrOrgValue, so calling Undo after Redo puts back
            ' the recorded starting value.
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue
                Utils.mblnChangedFlag = True
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(mObjTarget, New EventArgs)
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mstrOrgValue
                Utils.mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(mObjTarget, New EventArgs)
            End If

            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            Utils.gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Undo")
        End Try
    End Sub

End Class
