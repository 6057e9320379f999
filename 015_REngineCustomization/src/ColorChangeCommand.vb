''' <summary>
''' Records one color change on an Attribute or InputParameter so it can be undone and redone. The
''' stored values are strings whose text before the first "*" is an HTML color, which is shown on
''' the target's color swatch. On its own, a replay also selects the tree node, refreshes the
''' preview, focuses the color button and updates the theme checkmark. When ColorThemeChangeCommand
''' replays it as part of a theme, it passes True, and only the value and the swatch change. The
''' theme command then does the refresh once itself.
''' </summary>
Friend Class ColorChangeCommand
    Private Const CLASSNAME As String = "ColorChangeCommand"

    Private mObjTarget As Object
    ''' <summary>
    ''' Full stored value strings, not colors; only the part before the first "*" is parsed for
    ''' display, and the whole string is written back to the model.
    ''' </summary>
    Private mstrOrgValue As String
    Private mstrNewValue As String
    ''' <summary>
    ''' Theme name to re-check in the theme menu when this change is undone on its own.
    ''' </summary>
    Private mstrPreviousColorTheme As String

    ''' <summary>
    ''' Releases the target reference when the instance terminates.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch ex As Exception
            LogException(ex, "ColorChangeCommand.Class_Terminate")
        End Try
    End Sub


    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                LogException(ex, "ColorChangeCommand.TargetObject_Get")
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                mObjTarget = Value
            Catch ex As Exception
                LogException(ex, "ColorChangeCommand.TargetObject_Let")
            End Try
        End Set
    End Property

    Public Property OriginalValue() As String
        Get
            Try
                OriginalValue = mstrOrgValue
            Catch ex As Exception
                LogException(ex, "ColorChangeCommand.OriginalValue_Get")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrOrgValue = Value
            Catch ex As Exception
                LogException(ex, "ColorChangeCommand.OriginalValue_Let")
            End Try
        End Set
    End Property

    Public Property PreviousColorTheme() As String
        Get
            PreviousColorTheme = mstrPreviousColorTheme
        End Get
        Set(ByVal Value As String)
            mstrPreviousColorTheme = Value
        End Set
    End Property

    Public Property NewValue() As String
        Get
            Try
                NewValue = mstrNewValue
            Catch ex As Exception
                LogException(ex, "ColorChangeCommand.NewValue_Get")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrNewValue = Value
            Catch ex As Exception
                LogException(ex, "ColorChangeCommand.NewValue_Let")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' pblnIsColorThemeRedo is True when a theme command drives the replay, which skips the UI
    ''' steps for each color in the theme.
    ''' </summary>
    Public Sub Redo(Optional ByVal pblnIsColorThemeRedo As Boolean = False)
        Try
            ' Targets other than Attribute or InputParameter are ignored silently.
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mstrNewValue
                ' Split with no "*" returns the whole string as element 0; for example
                ' "#336699*extra" gives "#336699" for the swatch.
                CType(mObjTarget, Attribute).mPicBoxColor.BackColor = ColorTranslator.FromHtml(Split(mstrNewValue, "*")(0))
                mblnChangedFlag = True
                If Not pblnIsColorThemeRedo Then
                    ' The flag is False while the tree selection changes and is set True again
                    ' right after, so code reacting to the selection change sees it cleared.
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mPicBoxColor.Parent.Tag
                    mblnChangedFlag = True
                    ' The color button, not the swatch, is passed as the sender to the preview
                    ' refresh.
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcmdButton, New EventArgs())
                    CType(mObjTarget, Attribute).mcmdButton.Focus()
                    ' Redo passes an empty theme name here, whereas Undo passes
                    ' PreviousColorTheme.
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme("")
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                ' Mirrors the Attribute branch for InputParameter targets; keep the two in step.
                CType(mObjTarget, InputParameter).PValue = mstrNewValue
                CType(mObjTarget, InputParameter).mPicBoxColor.BackColor = ColorTranslator.FromHtml(Split(mstrNewValue, "*")(0))
                mblnChangedFlag = True
                If Not pblnIsColorThemeRedo Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mPicBoxColor.Parent.Tag
                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcmdButton, New EventArgs())
                    CType(mObjTarget, InputParameter).mcmdButton.Focus()
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme("")
                End If
            End If
        Catch ex As Exception
            ' Only logs; unlike CheckboxChangeCommand, this class never sets the global undo/redo
            ' flag, so an error leaves it unchanged.
            LogException(ex, "ColorChangeCommand.Redo")
        End Try
    End Sub

    ''' <summary>
    ''' Same as Redo but applies mstrOrgValue; when run on its own it also restores the theme
    ''' checkmark that was set before the change.
    ''' </summary>
    Public Sub Undo(Optional ByVal pblnIsColorThemeUndo As Boolean = False)
        Try
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue
                CType(mObjTarget, Attribute).mPicBoxColor.BackColor = ColorTranslator.FromHtml(Split(mstrOrgValue, "*")(0))
                mblnChangedFlag = True
                If Not pblnIsColorThemeUndo Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mPicBoxColor.Parent.Tag
                    mblnChangedFlag = True
                    CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcmdButton, New EventArgs())
                    CType(mObjTarget, Attribute).mcmdButton.Focus()
                    ' Puts the menu checkmark back on the theme that was active before this single
                    ' color edit.
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(PreviousColorTheme)
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = mstrOrgValue
                CType(mObjTarget, InputParameter).mPicBoxColor.BackColor = ColorTranslator.FromHtml(Split(mstrOrgValue, "*")(0))
                mblnChangedFlag = True
                If Not pblnIsColorThemeUndo Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mPicBoxColor.Parent.Tag
                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcmdButton, New EventArgs())
                    CType(mObjTarget, InputParameter).mcmdButton.Focus()
                    gfrmInteractivityEditor.InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(PreviousColorTheme)
                End If
            End If
        Catch ex As Exception
            LogException(ex, "ColorChangeCommand.Undo")
        End Try
    End Sub
End Class
