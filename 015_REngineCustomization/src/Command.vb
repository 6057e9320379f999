Option Explicit

Imports System.Math

''' <summary>
''' Records one drop-down edit: the edited Attribute or InputParameter and its value text before and
''' after. Undo writes back the value from before, and Redo writes back the value from after.
''' </summary>
Friend Class ComboboxChangeCommand

    Const CLASSNAME As String = "ComboboxChangeCommand "

    Private mObjTarget As Object
    Private mstrOrgValue As String
    Private mstrNewValue As String

    '###################################################################################'
    'Procedure Name:    Class_Terminate
    'Purpose:            This procedure cleans up the class on termination and releases memory used by it
    'Arguments:         None
    'Return Values:     None
    'Date Created:      6/28/05
    'Date Modified:     6/28/05
    '###################################################################################'
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch excep As Exception
            LogException(excep, "ComboboxChangeCommand .Class_Terminate")
        End Try
    End Sub

    '###################################################################################'
    'Procedure Name:    TargetObject
    'Purpose:           This property sets and gets the TargetObject for the Command Pointer
    'Arguments:         prmObjectName(In,Object Name)
    'Return Values:     None
    'Date Created:      6/28/05
    'Date Modified:     6/28/05
    '###################################################################################'
    Public Property TargetObject() As Object
        Get
            Try
                'Getting the target object 
                TargetObject = mObjTarget
            Catch excep As Exception
                LogException(excep, "ComboboxChangeCommand .TargetObject_Get")
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                'Getting the target object 
                'and setting the the object with new value 
                mObjTarget = Value
            Catch excep As Exception
                LogException(excep, "ComboboxChangeCommand .TargetObject_Set")
            End Try
        End Set
    End Property

    '###################################################################################'
    'Procedure Name:    OriginalValue
    'Purpose:           This property sets and gets the original value for the Command Pointer
    'Arguments:         prmObjectName(In,Object Name)
    'Return Values:     None
    'Date Created:      6/28/05
    'Date Modified:     6/28/05
    '###################################################################################'
    Public Property OriginalValue() As String
        Get
            Try
                OriginalValue = mstrOrgValue
            Catch excep As Exception
                LogException(excep, "ComboboxChangeCommand .OriginalValue_Get")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrOrgValue = Value
            Catch excep As Exception
                LogException(excep, "ComboboxChangeCommand .OriginalValue_Set")
            End Try
        End Set
    End Property

    '###################################################################################'
    'Procedure Name:    NewValue
    'Purpose:           This property sets and gets the new value for the Command Pointer
    'Arguments:         prmObjectName(In,Object Name)
    'Return Values:     None
    'Date Created:      6/28/05
    'Date Modified:     6/28/05
    '###################################################################################'
    Public Property NewValue() As String
        Get
            Try
                NewValue = mstrNewValue
            Catch excep As Exception
                LogException(excep, "ComboboxChangeCommand .NewValue_Get")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrNewValue = Value
            Catch excep As Exception
                LogException(excep, "ComboboxChangeCommand .NewValue_Set")
            End Try
        End Set
    End Property

    '###################################################################################'
    'Procedure Name:    Redo()
    'Purpose:           This method redo the changes done .
    'Arguments:         None
    'Return Values:     Nothing
    'Date Created:      6/28/05
    'Date Modified:     6/28/05
    '###################################################################################'
    Public Sub Redo()

        ' gblnUndoRedoFlag is raised for the whole restore and lowered on both the normal path and
        ' the error path, so it is never left set when Redo returns.
        Try
            'Setting the  flag to true for redo the changes done
            gblnUndoRedoFlag = True
            ' Only Attribute and InputParameter targets are handled. Any other target, including
            ' Nothing, leaves everything unchanged apart from raising and lowering the flag.
            If TypeOf mObjTarget Is Attribute Then

                ' The model value is set before the control text, and both are set while the flag
                ' is up.
                CType(mObjTarget, Attribute).AttributeValue = mstrNewValue

                ' If this line or any later step throws, the remaining steps are skipped and the
                ' error is only logged. The tree node to reselect is read from the Tag of the
                ' control's parent.
                CType(mObjTarget, Attribute).mcboComboBox.Text = mstrNewValue

                'Making the selected node visible
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mcboComboBox.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                ' The comparison ignores case, so "Reference" and "reference" both match. Only
                ' Attribute targets have their reference parameters refreshed; InputParameter
                ' targets and date edits never do.
                If CType(mObjTarget, Attribute).AttributeType.ToUpper = "REFERENCE" Then
                    CType(mObjTarget, Attribute).UpdateReferenceParameters()
                End If
                ' The preview is driven as if the control had raised an event, with the control
                ' passed as sender and empty EventArgs.
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcboComboBox, New EventArgs)
                ' Focus is moved last, after the tree selection, so the restored control ends up
                ' focused rather than the tree.
                CType(mObjTarget, Attribute).mcboComboBox.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                'Setting the value 
                CType(mObjTarget, InputParameter).PValue = mstrNewValue
                CType(mObjTarget, InputParameter).mcboComboBox.Text = mstrNewValue
                'Showing the selected node
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mcboComboBox.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcboComboBox, New EventArgs)
                CType(mObjTarget, InputParameter).mcboComboBox.Focus()
            End If
            'Setting the  flag for redo the changes done
            gblnUndoRedoFlag = False
        Catch excep As Exception
            'Setting the flag for redo the changes done
            gblnUndoRedoFlag = False

            'Calling error handler
            LogException(excep, "ComboboxChangeCommand .Redo")
        End Try

    End Sub

    '###################################################################################'
    'Procedure Name:    Undo()
    'Purpose:           This method does the undo of the changes done .
    'Arguments:         None
    'Return Values:     Nothing
    'Date Created:      6/28/05
    'Date Modified:     6/28/05
    '###################################################################################'
    Public Sub Undo()

        Try

            'Setting the  flag to true for undo the changes done
            gblnUndoRedoFlag = True
            ' Undo also sets mblnChangedFlag, so going back to the original value still counts as
            ' a change to the project.
            If TypeOf mObjTarget Is Attribute Then
                'Setting the value 
                CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue
                CType(mObjTarget, Attribute).mcboComboBox.Text = mstrOrgValue

                'Making the selected node visible
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mcboComboBox.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                ' As in Redo, only Attribute targets of type REFERENCE refresh their reference
                ' parameters, here after the original value is back in place.
                If CType(mObjTarget, Attribute).AttributeType.ToUpper = "REFERENCE" Then
                    CType(mObjTarget, Attribute).UpdateReferenceParameters()
                End If
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mcboComboBox, New EventArgs)
                CType(mObjTarget, Attribute).mcboComboBox.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                'Setting the value 
                CType(mObjTarget, InputParameter).PValue = mstrOrgValue
                CType(mObjTarget, InputParameter).mcboComboBox.Text = mstrOrgValue
                'Showing the selected node 
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mcboComboBox.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mcboComboBox, New EventArgs)
                CType(mObjTarget, InputParameter).mcboComboBox.Focus()
            End If

            'Setting the  flag for redo the changes done			
            gblnUndoRedoFlag = False
        Catch excep As Exception

            'Setting the flag for redo the changes done
            gblnUndoRedoFlag = False

            'Calling error handler
            LogException(excep, "ComboboxChangeCommand .Undo")
        End Try

    End Sub

    
End Class

'//-----------------------------------------------------------------------------
'//Bug No:2161
'//Rewritten the code to undo and redo the changes for input parameter and attribute
'//-----------------------------------------------------------------------------
'//-----------------------------------------------------------------------------'
Public Class DatePickerChangeCommand
    ''' <summary>
    ''' The date is kept as text in the month/day/year form that ConvertStringToDateForm reads, so
    ''' it can be written back to the model unchanged.
    ''' </summary>
    Private mObjTarget As Object
    Private mstrOrgValue As String
    Private mstrnNewValue As String
    Private Const CLASSNAME As String = "DatePickerChangeCommand"
    Private Sub Class_Terminate_Renamed()
        Try
            mObjTarget = Nothing
        Catch excep As Exception
            LogException(excep, "DatePickerChangeCommand.Class_Terminate_Renamed")
        End Try
    End Sub

    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch excep As Exception
                LogException(excep, "DatePickerChangeCommand.TargetObject_Get")
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                mObjTarget = Value
            Catch excep As Exception
                LogException(excep, "DatePickerChangeCommand.TargetObject")
            End Try
        End Set
    End Property

    Public Property OriginalValue() As String
        Get
            Try
                OriginalValue = mstrOrgValue
            Catch excep As Exception
                LogException(excep, "DatePickerChangeCommand.OriginalValue")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrOrgValue = Value
            Catch excep As Exception
                LogException(excep, "DatePickerChangeCommand.OriginalValue")
            End Try
        End Set
    End Property

    Public Property NewValue() As String
        Get
            Try
                NewValue = mstrnNewValue
            Catch excep As Exception
                LogException(excep, "DatePickerChangeCommand.NewValue")
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                mstrnNewValue = Value
            Catch excep As Exception
                LogException(excep, "DatePickerChangeCommand.NewValue")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Follows the same steps as ComboboxChangeCommand.Redo, but sets the date picker instead of
    ''' the drop-down text and has no reference-parameter update.
    ''' </summary>
    Public Sub Redo()
        Try
            'Setting the  flag to true for redo the changes done
            gblnUndoRedoFlag = True
            If TypeOf mObjTarget Is Attribute Then
                ' The model keeps the stored text, and the picker gets the parsed date. If the
                ' text cannot be parsed, the picker is handed 1 January 0001, which is below the
                ' earliest date a DateTimePicker accepts. The exception is then caught below, and
                ' the model write, tree selection, preview and focus steps are skipped.
                CType(mObjTarget, Attribute).mdtDatePicker.Value = ConvertStringToDateForm(mstrnNewValue)
                CType(mObjTarget, Attribute).AttributeValue = mstrnNewValue
                'Showing the selected node
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mdtDatePicker.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mdtDatePicker, New EventArgs)
                CType(mObjTarget, Attribute).mdtDatePicker.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                'Setting the value 
                CType(mObjTarget, InputParameter).mdtDatePicker.Value = ConvertStringToDateForm(mstrnNewValue)
                CType(mObjTarget, InputParameter).PValue = mstrnNewValue
                'Showing the selected node
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mdtDatePicker.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mdtDatePicker, New EventArgs)
                CType(mObjTarget, InputParameter).mdtDatePicker.Focus()
            End If
            'Setting the  flag for redo the changes done
            gblnUndoRedoFlag = False
        Catch excep As Exception
            'Setting the flag for redo the changes done
            gblnUndoRedoFlag = False
            LogException(excep, "DatePickerChangeCommand.Redo")
        End Try
    End Sub

    ''' <summary>
    ''' Restores mstrOrgValue in the same order as Redo. The flag handling and the skip-on-error
    ''' behaviour are the same.
    ''' </summary>
    Public Sub Undo()
        Try
            'Setting the  flag to true for undo the changes done
            gblnUndoRedoFlag = True
            If TypeOf mObjTarget Is Attribute Then
                CType(mObjTarget, Attribute).mdtDatePicker.Value = ConvertStringToDateForm(mstrOrgValue)
                CType(mObjTarget, Attribute).AttributeValue = mstrOrgValue
                'Showing the selected node
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, Attribute).mdtDatePicker.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                CType(mObjTarget, Attribute).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, Attribute).mdtDatePicker, New EventArgs)
                CType(mObjTarget, Attribute).mdtDatePicker.Focus()
            ElseIf TypeOf mObjTarget Is InputParameter Then
                CType(mObjTarget, InputParameter).mdtDatePicker.Value = ConvertStringToDateForm(mstrOrgValue)
                CType(mObjTarget, InputParameter).PValue = mstrOrgValue
                'Showing the selected node
                gfrmInteractivityEditor.tvwInputTree.SelectedNode = CType(mObjTarget, InputParameter).mdtDatePicker.Parent.Tag
                'Setting the flag as user has changed the value
                mblnChangedFlag = True
                CType(mObjTarget, InputParameter).clsInteractionInterface.ShowPreviewForDetailMode(CType(mObjTarget, InputParameter).mdtDatePicker, New EventArgs)
                CType(mObjTarget, InputParameter).mdtDatePicker.Focus()
            End If
            'Setting the  flag for redo the changes done
            gblnUndoRedoFlag = False
        Catch excep As Exception
            'Setting the flag for redo the changes done
            gblnUndoRedoFlag = False
            LogException(excep, "DatePickerChangeCommand.Undo")
        End Try
    End Sub

    ''' <summary>
    ''' Parses a month/day/year string. "3/14/2005" splits into "3", "14" and "2005" and gives 14
    ''' March 2005. Any parts after the year are ignored.
    ''' </summary>
    Private Function ConvertStringToDateForm(ByRef prmsDate As String) As Date
        Try
            Dim strDateArray() As String
            strDateArray = (prmsDate).Split("/"c)
            Dim dtDate As New Date(CInt(strDateArray(2)), CInt(strDateArray(0)), CInt(strDateArray(1)))
            Return dtDate
        Catch excep As Exception
            ' Fewer than three parts, a non-numeric part, or a month or day out of range all end
            ' here. Nothing as a Date is 1 January 0001 at midnight.
            LogException(excep, "DatePickerChangeCommand.ConvertStringToDateForm")
            Return Nothing
        End Try
    End Function
End Class
