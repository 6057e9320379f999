' Records one edit of a text value so it can be replayed: the target (an Attribute or an
' InputParameter) plus its value before and after. Redo and Undo each write one of the two values
' into the target's model property and its editor control, decoding an Attribute's rich-text value
' or trimming an image value on the way. Both hold gblnUndoRedoFlag True while they run and set
' mblnChangedFlag True after writing. Unless called for a colour-theme replay, they then reselect
' the target's node in the input tree of gfrmInteractivityEditor, refresh the preview and focus
' the control. Errors are logged through LogException and not rethrown.
Imports System.Text
Public Class TextChangeCommand
#Region "Member Variables"
    Private Const CLASSNAME As String = "TextChangeCommand "
    ''' <summary>
    ''' Redo and Undo act only when this holds an Attribute or an InputParameter. Any other value,
    ''' including Nothing, makes both do nothing beyond setting and clearing gblnUndoRedoFlag.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Undo writes this value and Redo writes mstrNewValue; each goes to the model first, then to
    ''' the editor control.
    ''' </summary>
    Private mstrOrgValue As String
    Private mstrNewValue As String

    'Redmine-546
    Private mstrPreviousColorTheme As String
#End Region

#Region "Constructors & Deconstructors"

    ''' <summary>
    ''' Drops the target reference; an error here is logged, not rethrown.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Class_Terminate")
        End Try
    End Sub

#End Region

#Region "Properties"

    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                LogException(ex, CLASSNAME & ".TargetObject_Get")
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                mObjTarget = value
            Catch ex As Exception
                LogException(ex, CLASSNAME & ".TargetObject_Set")
            End Try
        End Set
    End Property

    Public Property OriginalValue() As String
        Get
            Try
                OriginalValue = mstrOrgValue
            Catch ex As Exception
                LogException(ex, CLASSNAME & ".OriginalValue_Get")
            End Try
        End Get
        Set(ByVal value As String)
            Try
                mstrOrgValue = value
            Catch ex As Exception
                LogException(ex, CLASSNAME & ".OriginalValue_Set")
            End Try
        End Set
    End Property

    Public Property NewValue() As String
        Get
            Try
                NewValue = mstrNewValue
            Catch ex As Exception
                LogException(ex, CLASSNAME & ".NewValue_Get")
            End Try
        End Get
        Set(ByVal value As String)
            Try
                mstrNewValue = value
            Catch ex As Exception
                LogException(ex, CLASSNAME & ".NewValue_Set")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Plain storage with no checks; Undo and Redo here do not read it.
    ''' </summary>
    Public Property PreviousColorTheme() As String
        Get
            Return mstrPreviousColorTheme
        End Get
        Set(ByVal Value As String)
            mstrPreviousColorTheme = Value
        End Set
    End Property

#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Writes NewValue into the target's model and editor control. Pass True for a colour-theme
    ''' replay to leave tree selection, preview and focus untouched.
    ''' </summary>
    Public Sub Redo(Optional ByVal pblnIsColorThemeRedo As Boolean = False)
        Try
            gblnUndoRedoFlag = True
            If TypeOf mObjTarget Is Attribute Then
                ' The model is set before the control, so if a later step throws, the model keeps
                ' the new value while the control may still show the old one.
                CType(mObjTarget, Attribute).AttributeValue = Me.mstrNewValue
                If UCase(CType(mObjTarget, Attribute).AttributeType) = "IMAGE" Then
                    If Me.mstrNewValue <> "" Then
                        ' An image value is split on the asterisk, and when IsVarArrayFilled
                        ' accepts the result, only the first part is shown; for example, "a.png*x"
                        ' shows "a.png". An empty value skips the split.
                        Dim strTemp() As String = Split(Me.mstrNewValue, "*")
                        If IsVarArrayFilled(strTemp) Then
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = strTemp(0)
                        Else
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = Me.mstrNewValue
                        End If
                    Else
                        CType(mObjTarget, Attribute).mtxtTextBox.Text = Me.mstrNewValue
                    End If
                ElseIf UCase(CType(mObjTarget, Attribute).AttributeType).ToLower = "richtextcontrol" Then
                    Dim objAsciiEncoding As New ASCIIEncoding()
                    ' Taking the last part of the split means a value without the marker is used
                    ' whole. That part must be Base64 of ASCII text, or FromBase64String throws
                    ' and the catch logs it after the model was already updated.
                    Dim strTemp() As String = Split(Me.mstrNewValue, "$$RAPTIVITY_RTF$$")
                    CType(mObjTarget, Attribute).mrchTxtboxControl.rchTextBox.Rtf = objAsciiEncoding.GetString(Convert.FromBase64String(strTemp(strTemp.Length - 1)))
                Else
                    CType(mObjTarget, Attribute).mtxtTextBox.Text = Me.mstrNewValue
                End If
                mblnChangedFlag = True
                ' Colour-theme replays stop here, leaving mblnChangedFlag True.
                If Not pblnIsColorThemeRedo Then
                    If UCase(CType(mObjTarget, Attribute).AttributeType).ToLower = "richtextcontrol" Then
                        ' The tree selection changes while mblnChangedFlag is False, and the flag
                        ' is set True again before the preview is refreshed.
                        mblnChangedFlag = False
                        ' Expects the Tag of the control's parent to hold the target's node in
                        ' this tree.
                        gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mrchTxtboxControl.Parent.Tag
                        mblnChangedFlag = True
                        ' The preview is refreshed by calling the handler with the control as
                        ' sender and empty EventArgs.
                        CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mrchTxtboxControl.rchTextBox, New EventArgs())
                        CType(mObjTarget, Attribute).mrchTxtboxControl.rchTextBox.Focus()
                    Else
                        mblnChangedFlag = False
                        gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mtxtTextBox.Parent.Tag
                        mblnChangedFlag = True
                        CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mtxtTextBox, New EventArgs())
                        CType(mObjTarget, Attribute).mtxtTextBox.Focus()
                    End If
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = Me.mstrNewValue
                If UCase(CType(mObjTarget, InputParameter).PType) = "IMAGE" Then
                    If Me.mstrNewValue <> "" Then
                        Dim strTemp() As String = Split(Me.mstrNewValue, "*")
                        If IsVarArrayFilled(strTemp) Then
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = strTemp(0)
                        Else
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = Me.mstrNewValue
                        End If
                    Else
                        CType(mObjTarget, InputParameter).mtxtTextBox.Text = Me.mstrNewValue
                    End If
                Else
                    CType(mObjTarget, InputParameter).mtxtTextBox.Text = Me.mstrNewValue
                End If
                mblnChangedFlag = True
                ' Same selection, preview and focus sequence as the Attribute branch, skipped for
                ' colour-theme replays.
                If Not pblnIsColorThemeRedo Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mtxtTextBox.Parent.Tag
                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mtxtTextBox, New EventArgs())
                    CType(mObjTarget, InputParameter).mtxtTextBox.Focus()
                End If
            End If
            gblnUndoRedoFlag = False
        Catch ex As Exception
            ' The flag is cleared on failure too, so a logged error does not leave it True.
            gblnUndoRedoFlag = False
            LogException(ex, CLASSNAME & ".Redo")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of Redo that writes OriginalValue instead, so changes to one method need matching
    ''' changes in the other.
    ''' </summary>
    Public Sub Undo(Optional ByVal pblnIsColorThemeUndo As Boolean = False)
        Try
            gblnUndoRedoFlag = True
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).AttributeValue = Me.mstrOrgValue
                If UCase(CType(mObjTarget, Attribute).AttributeType) = "IMAGE" Then
                    If Me.mstrOrgValue <> "" Then
                        Dim strTemp() As String = Split(Me.mstrOrgValue, "*")
                        If IsVarArrayFilled(strTemp) Then
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = strTemp(0)
                        Else
                            CType(mObjTarget, Attribute).mtxtTextBox.Text = Me.mstrOrgValue
                        End If
                    Else
                        CType(mObjTarget, Attribute).mtxtTextBox.Text = Me.mstrOrgValue
                    End If
                ElseIf UCase(CType(mObjTarget, Attribute).AttributeType).ToLower = "richtextcontrol" Then
                    Dim objAsciiEncoding As New ASCIIEncoding()
                    ' Same marker split and Base64 decoding as in Redo, applied to the original
                    ' value.
                    Dim strTemp() As String = Split(Me.mstrOrgValue, "$$RAPTIVITY_RTF$$")
                    CType(mObjTarget, Attribute).mrchTxtboxControl.rchTextBox.Rtf = objAsciiEncoding.GetString(Convert.FromBase64String(strTemp(strTemp.Length - 1)))
                Else
                    CType(mObjTarget, Attribute).mtxtTextBox.Text = Me.mstrOrgValue
                End If
                mblnChangedFlag = True
                If Not pblnIsColorThemeUndo Then
                    If UCase(CType(mObjTarget, Attribute).AttributeType).ToLower = "richtextcontrol" Then
                        mblnChangedFlag = False
                        gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mrchTxtboxControl.Parent.Tag
                        mblnChangedFlag = True
                        CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mrchTxtboxControl.rchTextBox, New EventArgs())
                        CType(mObjTarget, Attribute).mrchTxtboxControl.rchTextBox.Focus()
                    Else
                        mblnChangedFlag = False
                        gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mtxtTextBox.Parent.Tag
                        mblnChangedFlag = True
                        CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mtxtTextBox, New EventArgs())
                        CType(mObjTarget, Attribute).mtxtTextBox.Focus()
                    End If
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).PValue = Me.mstrOrgValue
                ' As in Redo, an image value shows only the part before the first asterisk.
                If UCase(CType(mObjTarget, InputParameter).PType) = "IMAGE" Then
                    If Me.mstrOrgValue <> "" Then
                        Dim strTemp() As String = Split(Me.mstrOrgValue, "*")
                        If IsVarArrayFilled(strTemp) Then
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = strTemp(0)
                        Else
                            CType(mObjTarget, InputParameter).mtxtTextBox.Text = Me.mstrOrgValue
                        End If
                    Else
                        CType(mObjTarget, InputParameter).mtxtTextBox.Text = Me.mstrOrgValue
                    End If
                Else
                    CType(mObjTarget, InputParameter).mtxtTextBox.Text = Me.mstrOrgValue
                End If
                mblnChangedFlag = True
                ' Colour-theme undos skip reselection, preview refresh and focus.
                If Not pblnIsColorThemeUndo Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mtxtTextBox.Parent.Tag
                    mblnChangedFlag = True
                    CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mtxtTextBox, New EventArgs())
                    CType(mObjTarget, InputParameter).mtxtTextBox.Focus()
                End If
            End If
            ' Reset on the normal path; the catch resets it on failure.
            gblnUndoRedoFlag = False
        Catch ex As Exception
            gblnUndoRedoFlag = False
            LogException(ex, CLASSNAME & ".Undo")
        End Try
    End Sub
#End Region

End Class
