' Provides undo and redo commands for an editor form: a font change on one Attribute or
' InputParameter, a batch of such font changes, a swap of global settings files, and a record of
' height and width values. A FontChangeCommand writes a stored font string back to its target,
' splits it with GetFontPart, and rebuilds the target's font label. It then either reselects the
' target in the tree and refreshes its preview, or, in global mode, only updates the font face
' combo box. GlobalFontChangeCommand runs its items in global mode and refreshes the preview once
' afterwards. All classes share state through module-level flags and the gfrmInteractivityEditor
' form instead of return values.
Option Strict Off
Option Explicit On
Imports FusionExceptionHandler.ErrorHandler.Publisher
''' <summary>
''' Keeps a target and the font strings from before and after a change. Undo applies OriginalValue
''' and Redo applies NewValue, using the same parse, default and display steps.
''' </summary>
Friend Class FontChangeCommand
	'This class hold the Font change information for a particular target

    Const CLASSNAME As String = "FontChangeCommand "

    ''' <summary>
    ''' Undo and Redo only act on an Attribute or an InputParameter. For any other type they only
    ''' raise and then clear the global click flag.
    ''' </summary>
    Private mObjTarget As Object
    ''' <summary>
    ''' Font string that GetFontPart reads as part 1 name, 2 size, 3 bold and 4 underline; it is
    ''' written to the target on Undo.
    ''' </summary>
    Private mstrOrgValue As String
    ''' <summary>
    ''' Same layout as mstrOrgValue; it is written to the target on Redo.
    ''' </summary>
    Private mstrNewValue As String
    ''' <summary>
    ''' Undo puts this text back into the font face combo box in both modes, so it should hold the
    ''' combo text from before the change.
    ''' </summary>
    Private mstrPreviousGlobalFont As String

    ''' <summary>
    ''' Drops the reference to the target; any exception is logged under this class's name and not
    ''' rethrown.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Try

            mObjTarget = Nothing

        Catch ex As System.Exception

            Utils.LogException(ex, CLASSNAME & ".Class_Terminate")

        End Try
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Like the other accessors in this region, the getter and setter log any exception with
    ''' CLASSNAME plus a suffix and swallow it, so a caller never sees a failure from them.
    ''' </summary>
    Public Property TargetObject() As Object
        Get
            Try

                TargetObject = mObjTarget

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".TargetObject_Get")

            End Try
        End Get
        Set(ByVal value As Object)
            Try

                mObjTarget = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".TargetObject_Set")

            End Try
        End Set
    End Property

    Public Property OriginalValue() As String
        Get
            Try

                OriginalValue = mstrOrgValue

            Catch ex As System.Exception
                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Get")
            End Try
        End Get
        Set(ByVal value As String)
            Try

                mstrOrgValue = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Set")

            End Try
        End Set
    End Property

    Public Property NewValue() As String
        Get
            Try

                NewValue = mstrNewValue

            Catch ex As System.Exception
                Utils.LogException(ex, CLASSNAME & ".NewValue_Get")
            End Try
        End Get
        Set(ByVal value As String)
            Try

                mstrNewValue = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".NewValue_Set")

            End Try
        End Set
    End Property

    Public Property PreviousGlobalFont() As String
        Get
            PreviousGlobalFont = mstrPreviousGlobalFont
        End Get
        Set(ByVal value As String)
            mstrPreviousGlobalFont = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Replays the change by writing mstrNewValue into the target's value and then redrawing its
    ''' font label. When pblnGlobalFontRedo is True, as GlobalFontChangeCommand passes it, the tree
    ''' selection, preview and focus steps are skipped and the combo shows the new font name
    ''' instead, so a batch does one preview refresh at the end.
    ''' </summary>
    Public Sub Redo(Optional ByVal pblnGlobalFontRedo As Boolean = False)
        Dim mstrFontsize As String
        Dim mstrFontName As String
        Dim mstrBlnIsUnderline As String
        Dim mstrBlnIsBold As String
        Try

            ' Global flag set for the length of the replay; it is cleared again at the last step
            ' inside the Try block.
            gblnIsRedoClicked = True

            If TypeOf mObjTarget Is Attribute Then
                DirectCast(mObjTarget, Attribute).AttributeValue = mstrNewValue

                ' Each part that comes back empty gets a default: Arial, 10, False, False. This
                ' way CBool below always receives a string such as "False". For example, an empty
                ' bold part becomes "False" and CBool("False") gives False.
                mstrFontName = GetFontPart(mstrNewValue, 1)
                mstrFontsize = GetFontPart(mstrNewValue, 2)
                mstrBlnIsBold = GetFontPart(mstrNewValue, 3)
                mstrBlnIsUnderline = GetFontPart(mstrNewValue, 4)


                If mstrFontName = "" Then
                    mstrFontName = "Arial"
                End If
                If mstrFontsize = "" Then
                    mstrFontsize = "10"
                End If
                If mstrBlnIsBold = "" Then
                    mstrBlnIsBold = "False"
                End If
                If mstrBlnIsUnderline = "" Then
                    mstrBlnIsUnderline = "False"
                End If

                ' The label shows the font name as its text and is drawn in that face. ReturnFont
                ' is passed size 10 here, not the parsed size part.
                DirectCast(mObjTarget, Attribute).mlblFont.Text = mstrFontName
                DirectCast(mObjTarget, Attribute).mlblFont.Font = ReturnFont(mstrFontName, 10, CBool(mstrBlnIsBold), CBool(mstrBlnIsUnderline), False)
                ' mblnChangedFlag is set False only while the tree node is selected and then back
                ' to True, so the SelectedNode assignment runs with the flag False.
                mblnChangedFlag = True
                If pblnGlobalFontRedo = False Then
                    mblnChangedFlag = False
                    ' The node comes from the Tag of the label's parent control. If that Tag is
                    ' not a TreeNode, DirectCast throws and the remaining steps, including
                    ' clearing gblnIsRedoClicked, are skipped after logging.
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = DirectCast(DirectCast(mObjTarget, Attribute).mlblFont.Parent.Tag, System.Windows.Forms.TreeNode)
                    mblnChangedFlag = True
                    ' Calls the preview routine as if this target's button had been clicked,
                    ' passing the button as sender, and then gives it focus.
                    DirectCast(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(DirectCast(mObjTarget, Attribute).mcmdButton, New System.EventArgs())
                    DirectCast(mObjTarget, Attribute).mcmdButton.Focus()
                    ' A single-target redo clears the font face combo. The global branch below
                    ' shows the new name and stores it in gstrPreviousGlobalFont.
                    gfrmInteractivityEditor.cmbFontFace.Text = Nothing
                Else
                    gfrmInteractivityEditor.cmbFontFace.Text = mstrFontName
                    gstrPreviousGlobalFont = mstrFontName
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                DirectCast(mObjTarget, InputParameter).PValue = mstrNewValue

                mstrFontName = GetFontPart(mstrNewValue, 1)
                mstrFontsize = GetFontPart(mstrNewValue, 2)
                mstrBlnIsBold = GetFontPart(mstrNewValue, 3)
                mstrBlnIsUnderline = GetFontPart(mstrNewValue, 4)


                If mstrFontName = "" Then
                    mstrFontName = "Arial"
                End If
                If mstrFontsize = "" Then
                    mstrFontsize = "10"
                End If
                If mstrBlnIsBold = "" Then
                    mstrBlnIsBold = "False"
                End If
                If mstrBlnIsUnderline = "" Then
                    mstrBlnIsUnderline = "False"
                End If

                DirectCast(mObjTarget, InputParameter).mlblFont.Text = mstrFontName
                DirectCast(mObjTarget, InputParameter).mlblFont.Font = ReturnFont(mstrFontName, 10, CBool(mstrBlnIsBold), CBool(mstrBlnIsUnderline), False)
                mblnChangedFlag = True
                If pblnGlobalFontRedo = False Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = DirectCast(DirectCast(mObjTarget, InputParameter).mlblFont.Parent.Tag, System.Windows.Forms.TreeNode)
                    mblnChangedFlag = True
                    DirectCast(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(DirectCast(mObjTarget, InputParameter).mcmdButton, New System.EventArgs())
                    DirectCast(mObjTarget, InputParameter).mcmdButton.Focus()
                    gfrmInteractivityEditor.cmbFontFace.Text = Nothing
                Else
                    gfrmInteractivityEditor.cmbFontFace.Text = mstrFontName
                End If
            End If

            gblnIsRedoClicked = False

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Redo")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same steps as Redo with mstrOrgValue in place of the new value. In both modes the
    ''' font face combo is restored from PreviousGlobalFont rather than cleared.
    ''' </summary>
    Public Sub Undo(Optional ByVal pblnGlobalFontUndo As Boolean = False)
        Dim mstrFontsize As String
        Dim mstrFontName As String
        Dim mstrBlnIsUnderline As String
        Dim mstrBlnIsBold As String
        Try

            ' Global flag set while the restore runs and cleared at the end of the Try block.
            gblnIsUndoClicked = True


            If TypeOf mObjTarget Is Attribute Then
                DirectCast(mObjTarget, Attribute).AttributeValue = mstrOrgValue
                mstrFontName = GetFontPart(mstrOrgValue, 1)
                mstrFontsize = GetFontPart(mstrOrgValue, 2)
                mstrBlnIsBold = GetFontPart(mstrOrgValue, 3)
                mstrBlnIsUnderline = GetFontPart(mstrOrgValue, 4)

                If mstrFontName = "" Then
                    mstrFontName = "Arial"
                End If
                If mstrFontsize = "" Then
                    mstrFontsize = "10"
                End If
                If mstrBlnIsBold = "" Then
                    mstrBlnIsBold = "False"
                End If
                If mstrBlnIsUnderline = "" Then
                    mstrBlnIsUnderline = "False"
                End If

                DirectCast(mObjTarget, Attribute).mlblFont.Text = mstrFontName
                DirectCast(mObjTarget, Attribute).mlblFont.Font = ReturnFont(mstrFontName, 10, CBool(mstrBlnIsBold), CBool(mstrBlnIsUnderline), False)
                mblnChangedFlag = True
                If pblnGlobalFontUndo = False Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = DirectCast(DirectCast(mObjTarget, Attribute).mlblFont.Parent.Tag, System.Windows.Forms.TreeNode)
                    mblnChangedFlag = True

                    DirectCast(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(DirectCast(mObjTarget, Attribute).mcmdButton, New System.EventArgs())

                    DirectCast(mObjTarget, Attribute).mcmdButton.Focus()
                    gfrmInteractivityEditor.cmbFontFace.Text = PreviousGlobalFont
                Else
                    gfrmInteractivityEditor.cmbFontFace.Text = PreviousGlobalFont
                    ' Reads gstrPreviousGlobalFont back from the combo that was just set, so in
                    ' the global Attribute case it ends up equal to PreviousGlobalFont.
                    gstrPreviousGlobalFont = gfrmInteractivityEditor.cmbFontFace.Text
                End If
            ElseIf TypeOf mObjTarget Is InputParameter Then
                DirectCast(mObjTarget, InputParameter).PValue = mstrOrgValue
                mstrFontName = GetFontPart(mstrOrgValue, 1)
                mstrFontsize = GetFontPart(mstrOrgValue, 2)
                mstrBlnIsBold = GetFontPart(mstrOrgValue, 3)
                mstrBlnIsUnderline = GetFontPart(mstrOrgValue, 4)

                If mstrFontName = "" Then
                    mstrFontName = "Arial"
                End If
                If mstrFontsize = "" Then
                    mstrFontsize = "10"
                End If
                If mstrBlnIsBold = "" Then
                    mstrBlnIsBold = "False"
                End If
                If mstrBlnIsUnderline = "" Then
                    mstrBlnIsUnderline = "False"
                End If

                DirectCast(mObjTarget, InputParameter).mlblFont.Text = mstrFontName
                DirectCast(mObjTarget, InputParameter).mlblFont.Font = ReturnFont(mstrFontName, 10, CBool(mstrBlnIsBold), CBool(mstrBlnIsUnderline), False)
                mblnChangedFlag = True
                If pblnGlobalFontUndo = False Then
                    mblnChangedFlag = False
                    gfrmInteractivityEditor.tvwInputTree.SelectedNode = DirectCast(DirectCast(mObjTarget, InputParameter).mlblFont.Parent.Tag, System.Windows.Forms.TreeNode)
                    mblnChangedFlag = True

                    DirectCast(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(DirectCast(mObjTarget, InputParameter).mcmdButton, New System.EventArgs())

                    DirectCast(mObjTarget, InputParameter).mcmdButton.Focus()
                    gfrmInteractivityEditor.cmbFontFace.Text = PreviousGlobalFont
                Else
                    ' As in Redo, the InputParameter global path leaves gstrPreviousGlobalFont as
                    ' it is.
                    gfrmInteractivityEditor.cmbFontFace.Text = PreviousGlobalFont
                End If
            End If
            gblnIsUndoClicked = False

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Undo")
        End Try
    End Sub
End Class
''' <summary>
''' Groups the per-target commands of one global font change so they are undone or redone together.
''' </summary>
Public Class GlobalFontChangeCommand
	
	'This class holds a collection of FontChangeCommand objects and contains undo and
	'redo logic for each FontChangeCommand object. It is a list.

    Private mObjFontChangeCommandList As Collection
    Const CLASSNAME As String = "GlobalFontChangeCommand "

    Private Sub Class_Terminate_Renamed()
    End Sub

#Region "Property"
    ''' <summary>
    ''' Typed Object, so any collection can be assigned. Each item is called late-bound with
    ''' Undo(True) or Redo(True), which Option Strict Off allows, so every item must expose those
    ''' methods with a Boolean parameter.
    ''' </summary>
    Public Property FontChangeCommandList() As Object
        Get
            FontChangeCommandList = mObjFontChangeCommandList
        End Get
        Set(ByVal value As Object)
            mObjFontChangeCommandList = value
        End Set
    End Property
#End Region

    Public Sub Undo()
        Dim objFontChangeCommand As Object

        Try

            ' With no list assigned, nothing happens and no flag is touched.
            If Not IsNothing(mObjFontChangeCommandList) Then

                gblnIsUndoClicked = True
                ' Each item runs in global mode, so no item moves the tree selection or refreshes
                ' the preview on its own.
                For Each objFontChangeCommand In mObjFontChangeCommandList
                    objFontChangeCommand.Undo(True)
                Next objFontChangeCommand
                mblnChangedFlag = True
                gblnIsUndoClicked = False
                ' After the loop the variable still holds the last item visited, and it is passed
                ' as sender to one preview refresh. If the list is empty, it is passed as Nothing.
                gfrmInteractivityEditor.InteractionInterfaceObject.ShowPreviewForDetailMode(objFontChangeCommand, New System.EventArgs())

            End If

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Undo")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors Undo with Redo(True) and gblnIsRedoClicked.
    ''' </summary>
    Public Sub Redo()
        Dim objFontChangeCommand As Object

        Try

            If Not IsNothing(mObjFontChangeCommandList) Then
                gblnIsRedoClicked = True
                For Each objFontChangeCommand In mObjFontChangeCommandList
                    objFontChangeCommand.Redo(True)
                Next objFontChangeCommand

                mblnChangedFlag = True

                gblnIsRedoClicked = False
                gfrmInteractivityEditor.InteractionInterfaceObject.ShowPreviewForDetailMode(objFontChangeCommand, New System.EventArgs())

            End If

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Redo")

        Finally

        End Try
    End Sub
End Class
''' <summary>
''' Holds two file paths for one global settings change. Undo and Redo both move NewFile to temp.dll
''' in OldFile's folder and then click the editor's OK button so the settings are applied.
''' </summary>
Public Class GlobalSettingsChangedCommand
    Private Const CLASSNAME As String = "GlobalSettingsChangedCommand "
    Private _oldFile As String
    Private _newFile As String

    Public Property OldFile() As String
        Get
            Return _oldFile
        End Get
        Set(ByVal value As String)
            _oldFile = value
        End Set
    End Property

    Public Property NewFile() As String
        Get
            Return _newFile
        End Get
        Set(ByVal value As String)
            _newFile = value
        End Set
    End Property

    Public Sub Undo()
        Dim intStackCount As Integer
        Dim k As Integer
        Dim mObjCommand As Object
        Dim objSGS As Object
        Try
            ' Both flags are set before the file move and are not cleared anywhere in this class.
            IsGSUndoRedo = True
            IsGSUndoRedoFlag = True
            ' The target path joins OldFile's folder with "\temp.dll", for example C:\x\a.dll
            ' gives C:\x\temp.dll. File.Move throws if NewFile is missing or temp.dll already
            ' exists; the exception is logged and the later steps are skipped.
            System.IO.File.Move(_newFile, System.IO.Path.GetDirectoryName(_oldFile) & "\temp.dll")
            ' Exposes this command through a global before the OK click runs.
            gObjCurrentPoppedItem = Me
            ' The count is read once, then the redo stack is fully emptied. The last
            ' GlobalSettingsChangedCommand popped, which is the one nearest the bottom, is pushed
            ' back alone. For example, top to bottom [Font, GS1, Size, GS2] leaves just [GS2].
            intStackCount = RedoStack.GetItemCount
            For k = 0 To intStackCount - 1
                mObjCommand = RedoStack.Pop
                If TypeOf mObjCommand Is GlobalSettingsChangedCommand Then
                    objSGS = mObjCommand
                End If
            Next
            RedoStack.Push(objSGS)
            ' PerformClick raises the OK button's Click. DoEvents then handles pending window
            ' messages before global settings customization is applied.
            gfrmInteractivityEditor.btnOK.PerformClick()
            System.Windows.Forms.Application.DoEvents()
            gfrmInteractivityEditor.InteractionObject.interactionMgr.CustomizeForGlobalSettings()

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Undo")

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same steps as Undo, except that the redo stack is not touched.
    ''' </summary>
    Public Sub Redo()
        Try
            IsGSUndoRedo = True
            IsGSUndoRedoFlag = True
            System.IO.File.Move(_newFile, System.IO.Path.GetDirectoryName(_oldFile) & "\temp.dll")
            gObjCurrentPoppedItem = Me
            gfrmInteractivityEditor.btnOK.PerformClick()
            System.Windows.Forms.Application.DoEvents()
            gfrmInteractivityEditor.InteractionObject.interactionMgr.CustomizeForGlobalSettings()

        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Redo")

        Finally

        End Try
    End Sub
End Class
''' <summary>
''' Keeps a target together with original and new height and width strings.
''' </summary>
Public Class HeightWidthChangeCommand
	
	'This class hold the HeightWidthChange information for a particular target

    Private Const CLASSNAME As String = "HeightWidthChangeCommand "

    ''' <summary>
    ''' Stored and returned through TargetObject; Undo and Redo in this class do not read it.
    ''' </summary>
    Private mObjTarget As Object
    Private mstrOrgHeightValue As String
    Private mstrNewHeightValue As String
    Private mstrOrgWidthValue As String
    Private mstrNewWidthValue As String

    Private Sub Class_Terminate_Renamed()
        Try

            mObjTarget = Nothing

        Catch ex As System.Exception
            Utils.LogException(ex, CLASSNAME & ".Class_Terminate")
        End Try
    End Sub

#Region "Properties"
    Public Property TargetObject() As Object
        Get
            Try

                TargetObject = mObjTarget

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".TargetObject_Get")

            End Try
        End Get
        Set(ByVal value As Object)
            Try

                mObjTarget = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".TargetObject_Set")

            End Try
        End Set
    End Property

    Public Property OriginalHeightValue() As String
        Get
            Try

                OriginalHeightValue = mstrOrgHeightValue

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Get")

            End Try
        End Get
        Set(ByVal value As String)
            Try

                mstrOrgHeightValue = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Set")

            End Try
        End Set
    End Property

    Public Property NewHeightValue() As String
        Get
            Try

                NewHeightValue = mstrNewHeightValue

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".NewValue_Get")

            End Try
        End Get
        Set(ByVal value As String)
            Try

                mstrNewHeightValue = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".NewValue_Set")

            End Try
        End Set
    End Property
    Public Property OriginalWidthValue() As String
        Get
            Try

                OriginalWidthValue = mstrOrgWidthValue

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Get")

            End Try
        End Get
        Set(ByVal value As String)
            Try

                mstrOrgWidthValue = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".OriginalValue_Set")

            End Try
        End Set
    End Property

    Public Property NewWidthValue() As String
        Get
            Try

                NewWidthValue = mstrNewWidthValue

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".NewValue_Get")

            End Try
        End Get
        Set(ByVal value As String)
            Try

                mstrNewWidthValue = value

            Catch ex As System.Exception

                Utils.LogException(ex, CLASSNAME & ".NewValue_Set")

            End Try
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Clears gblnUndoRedoFlag. It sets mblnChangedFlag when at least one new value is not Nothing,
    ''' so a width-only change with the height left as Nothing still sets it.
    ''' </summary>
    Public Sub Redo()
        Try

            gblnUndoRedoFlag = False
            If Not IsNothing(mstrNewHeightValue) Or Not IsNothing(mstrNewWidthValue) Then
                mblnChangedFlag = True
            End If

        Catch ex As Exception

            ' Clears the flag again on the error path before logging.
            gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Redo")

        End Try
    End Sub

    ''' <summary>
    ''' Tests the new height and width values, not the originals, so it sets mblnChangedFlag under
    ''' exactly the same condition as Redo.
    ''' </summary>
    Public Sub Undo()
        Try

            gblnUndoRedoFlag = False

            If Not IsNothing(mstrNewHeightValue) Or Not IsNothing(mstrNewWidthValue) Then
                mblnChangedFlag = True
            End If

        Catch ex As Exception

            gblnUndoRedoFlag = False
            Utils.LogException(ex, CLASSNAME & ".Undo")

        End Try
    End Sub
End Class
