''' <summary>
''' Records a toggle of the mnuShowProperty menu item in the interaction editor and replays it. The
''' target must be the frmInteractionEditor that owns that item. Redo sets the item's Checked state
''' to NewValue and Undo sets it to OriginalValue. Each then calls ShowPropertyMenuClickForUndoRedo
''' and RefreshInteraction on the same form. Utils.gblnUndoRedoFlag is held True during the replay
''' and returned to False even on failure.
''' </summary>
Friend Class ShowPropertyCommand
    ''' <summary>
    ''' Cast to frmInteractionEditor in both Redo and Undo; any other type raises an invalid cast
    ''' and Nothing raises a null reference, both caught and logged before the form is changed.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Menu state before the change; Boolean fields start False, so if OriginalValue is never set,
    ''' Undo unchecks the menu item.
    ''' </summary>
    Private mblnOrgValue As Boolean
    ''' <summary>
    ''' Menu state after the change, applied by Redo.
    ''' </summary>
    Private mblnNewValue As Boolean
    ''' <summary>
    ''' No trailing space here, so log entries read as "ShowPropertyCommand.Redo".
    ''' </summary>
    Private Const CLASSNAME As String = "ShowPropertyCommand"

    ''''******************************************************************************************************
    ''' <Name>Class_Terminate_Renamed</Name>
    ''' <Type>Sub</Type>
    ''' <Parameters></Parameters>
    ''' <Returns></Returns>
    ''' <Desc>Releases the resources.</Desc>
    ''''******************************************************************************************************
    Private Sub Class_Terminate_Renamed()
        'UPGRADE_NOTE: Object mObjTarget may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        Try
            mObjTarget = Nothing
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Class_Terminate_Renamed")
        End Try
    End Sub

    ''''******************************************************************************************************
    ''' <Name>TargetObject</Name>
    ''' <Type>Property </Type>
    ''' <Parameters></Parameters>
    ''' <Returns>object</Returns>
    ''' <Desc>Gets/Sets the Taraget Object</Desc>
    ''''******************************************************************************************************
    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".TargetObject_Get")
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                'UPGRADE_NOTE: Object mObjTarget may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
                mObjTarget = Value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".TargetObject")
            End Try
        End Set
    End Property

    ''''******************************************************************************************************
    ''' <Name>OriginalValue</Name>
    ''' <Type>Property </Type>
    ''' <Parameters></Parameters>
    ''' <Returns>Boolean</Returns>
    ''' <Desc>Gets/Sets the Original State of Show Property</Desc>
    ''''******************************************************************************************************
    Public Property OriginalValue() As Boolean
        Get
            Try
                OriginalValue = mblnOrgValue
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".OriginalValue")
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                mblnOrgValue = Value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".OriginalValue")
            End Try
        End Set
    End Property

    ''''******************************************************************************************************
    ''' <Name>NewValue</Name>
    ''' <Type>Property</Type>
    ''' <Parameters></Parameters>
    ''' <Returns>Boolean</Returns>
    ''' <Desc>Gets/Sets the New State of Show Property</Desc>
    ''''******************************************************************************************************
    Public Property NewValue() As Boolean
        Get
            Try
                NewValue = mblnNewValue
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".NewValue")
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                mblnNewValue = Value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".NewValue")
            End Try
        End Set
    End Property

    ''''******************************************************************************************************
    ''' <Name>Redo</Name>
    ''' <Type>Sub PUBLIC</Type>
    ''' <Parameters></Parameters>
    ''' <Returns></Returns>
    ''' <Desc>Shows the property grid</Desc>
    ''''******************************************************************************************************
    Public Sub Redo()
        Try
            ' Set before the form is touched, so code run by the menu update and the refresh sees
            ' True.
            Utils.gblnUndoRedoFlag = True
            ' Redo applies whatever NewValue holds, so it can uncheck the item as well as check
            ' it. The Checked state is assigned before ShowPropertyMenuClickForUndoRedo runs, so
            ' that call finds the recorded state already in place.
            CType(mObjTarget, frmInteractionEditor).mnuShowProperty.Checked = mblnNewValue
            CType(mObjTarget, frmInteractionEditor).ShowPropertyMenuClickForUndoRedo()
            ' Runs last, after the menu state has been set and handled.
            CType(mObjTarget, frmInteractionEditor).RefreshInteraction()
            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            ' Cleared on failure too; the exception is logged and not passed to the caller.
            Utils.gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Redo")
        End Try
    End Sub

    ''''******************************************************************************************************
    ''' <Name>Undo</Name>
    ''' <Type>Sub PUBLIC</Type>
    ''' <Parameters></Parameters>
    ''' <Returns></Returns>
    ''' <Desc>Hides the property grid</Desc>
    ''''******************************************************************************************************
    Public Sub Undo()
        Try
            Utils.gblnUndoRedoFlag = True
            ' Same sequence as Redo with mblnOrgValue, so Undo after Redo returns the menu item to
            ' its recorded starting state.
            CType(mObjTarget, frmInteractionEditor).mnuShowProperty.Checked = mblnOrgValue
            CType(mObjTarget, frmInteractionEditor).ShowPropertyMenuClickForUndoRedo()
            CType(mObjTarget, frmInteractionEditor).RefreshInteraction()
            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            Utils.gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Undo")
        End Try
    End Sub

   
End Class
