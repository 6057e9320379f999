Imports System.Windows.Forms

''' <summary>
''' One parameter of an interaction definition: the settings that Interaction.FillParameterList
''' reads from a Parameter node, its Attributes and nested Parameters, the items of a Collection
''' parameter (PCollection, one InputParameter array per item), and the editor control that
''' InteractionInterface.CustomizeParameters and the wizard place for it. The control's Tag holds
''' this object, so the undo commands find it as their target.
''' </summary>
Public Class InputParameter

#Region " Class Variables "

    ''' <summary>
    ''' Prefix for the method names passed to Utils.LogException, e.g. "InputParameter.GetControl".
    ''' </summary>
    Private Const CLASSNAME As String = "InputParameter"

    ''' <summary>
    ''' Nothing until SetAttributeList is called; GetAttributeList returns the same array reference
    ''' that was set.
    ''' </summary>
    Private musrAttributes() As Attribute
    ''' <summary>
    ''' Nested parameters; like the attributes, Nothing until SetParameterList assigns an array.
    ''' </summary>
    Private musrParameters() As InputParameter
    ''' <summary>
    ''' Starts as an empty Collection, so PCollection returns Nothing only if the setter is given
    ''' Nothing.
    ''' </summary>
    Private mcolCollection As New Collection
    ''' <summary>
    ''' PValue as it stood when the text box got focus; TextControl_Leave compares against it to
    ''' decide whether anything changed during the visit.
    ''' </summary>
    Private mstrOldValue As String = ""

    ''' <summary>
    ''' May be Nothing; the handlers and GetControl check it before use, and the count relation
    ''' lookups sit inside an inner Try.
    ''' </summary>
    Public clsInteractionInterface As InteractionInterface
    ''' <summary>
    ''' The control fields are overwritten on every GetControl call and hold only the latest control
    ''' built. The file picker sets both mtxtTextBox and mcmdButton, and the colour picker sets
    ''' mPicBoxColor and mcmdButton.
    ''' </summary>
    Public mtxtTextBox As TextBox
    Public mcmdButton As Button
    Public mcboComboBox As ComboBox
    Public mchkCheckBox As CheckBox
    Public mlstListBox As CheckedListBox
    Public mdtDatePicker As DateTimePicker
    Public mPicBoxColor As PictureBox
    Public mlblFont As Label
    Public msnapControl As SnapControl
    Public mgrpGroupBox As GroupBox

#End Region

#Region " Properties "

    ''' <summary>
    ''' All values are kept as text; numeric ones such as PMax and PValue as a count are read back
    ''' with Val or CInt where needed.
    ''' </summary>
    Public Property PName As String = ""
    Public Property PType As String = ""
    Public Property PSource As String = ""
    Public Property PValue As String = ""
    Public Property PDefaultValue As String = ""
    Public Property PHelp As String = ""
    Public Property PMandatory As String = ""
    Public Property PChoices As String = ""
    ''' <summary>
    ''' PMax doubles as the text length limit and the highest index the count relation loops visit;
    ''' "0" means no limit and no loop.
    ''' </summary>
    Public Property PMin As String = "0"
    Public Property PMax As String = "0"
    Public Property PDisplayText As String = ""
    Public Property PRelation As String = ""
    Public Property PRelationIndex As String = "0"
    Public Property PDependentOn As String = ""
    Public Property PCountRelation As String = ""
    Public Property PCountRelationIndex As String = "0"
    Public Property PCountDependentOn As String = ""
    Public Property PCollectionIdentifer As String = ""
    Public Property ReferenceID As String = ""
    ''' <summary>
    ''' When True, GetControl adds the text box or colour picture box to the interface's compliance
    ''' controls.
    ''' </summary>
    Public Property IsCompliantParameter As Boolean
    Public Property InteractionXMLPath As String = ""
    Public Property ParameterKey As String = ""
    Public Property ParameterInnerText As String = ""
    Public Property Displaycontrol As String = ""
    Public Property PParent As InputParameter
    Public Property PTreeNode As TreeNode
    Public Property PCollectionSizeAttribute As Attribute
    ''' <summary>
    ''' Set when a collection size typed in this parameter's box changed the number of items, so
    ''' the panel is laid out again.
    ''' </summary>
    Public Property IsCollectionSizeChanged As Boolean

    ''' <summary>
    ''' The items of a Collection parameter, each an array of InputParameter.
    ''' </summary>
    Public Property PCollection() As Collection
        Get
            ' Returns the stored instance itself, so items added through it belong to this
            ' parameter.
            Return mcolCollection
        End Get
        Set(ByVal value As Collection)
            mcolCollection = value
        End Set
    End Property

#End Region

#Region " Lists "

    ''' <summary>
    ''' Returns the stored array itself, or Nothing if none was set.
    ''' </summary>
    Public Function GetAttributeList() As Attribute()
        Return musrAttributes
    End Function

    Public Sub SetAttributeList(ByVal pusrAttributes() As Attribute)
        musrAttributes = pusrAttributes
    End Sub

    Public Function GetParameterList() As InputParameter()
        Return musrParameters
    End Function

    Public Sub SetParameterList(ByVal pusrParameters() As InputParameter)
        musrParameters = pusrParameters
    End Sub

#End Region

#Region " Controls "

    ''' <summary>
    ''' Builds the editor control named by Displaycontrol (as ParameterDataTypes gives it for
    ''' PType) and keeps it in the matching field. Returns Nothing for a display control that a
    ''' parameter does not take, or on any exception.
    ''' </summary>
    Public Function GetControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        ' Starts as Nothing, so a Displaycontrol outside the Case list falls through and is
        ' returned as Nothing.
        Dim lctlControl As Control = Nothing
        Try
            Select Case Displaycontrol
                Case "GroupBox"
                    mgrpGroupBox = New GroupBox
                    lctlControl = mgrpGroupBox
                Case "TextBox"
                    lctlControl = GetTextControl()
                    ' Registered only after GetTextControl has assigned mtxtTextBox, which is the
                    ' control added here.
                    If IsCompliantParameter And clsInteractionInterface IsNot Nothing Then
                        clsInteractionInterface.mcolComplianceControls.Add(mtxtTextBox)
                    End If
                Case "OpenFileDialogBox"
                    lctlControl = GetFileOpenDialog(pObjContainer)
                Case "CheckBox"
                    lctlControl = GetCheckBox()
                Case "ComboBox"
                    lctlControl = GetComboBox()
                Case "ColorDialogBox"
                    lctlControl = GetColorDialog(pObjContainer)
                    If IsCompliantParameter And clsInteractionInterface IsNot Nothing Then
                        clsInteractionInterface.mcolComplianceControls.Add(mPicBoxColor)
                    End If
            End Select
            ' Tag is filled only when empty. The file button keeps its text box, the colour button
            ' keeps its picture box, and the group, check and combo boxes get this parameter.
            If lctlControl IsNot Nothing AndAlso lctlControl.Tag Is Nothing Then
                lctlControl.Tag = Me
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetControl")
            Return Nothing
        End Try
        Return lctlControl
    End Function

    ''' <summary>
    ''' The wizard shows the same controls as the detailed editor.
    ''' </summary>
    Public Function GetControlForWizard(Optional ByVal pObjContainer As Control = Nothing) As Control
        Return GetControl(pObjContainer)
    End Function

    Private Function GetTextControl() As TextBox
        mtxtTextBox = New TextBox
        mtxtTextBox.Left = 135
        ' IIf returns Object, which is converted back to the RightToLeft value when assigned.
        mtxtTextBox.RightToLeft = IIf(Utils.RightLeftAlign, RightToLeft.Yes, RightToLeft.No)
        ' The type test ignores case. "text" gives a 300x60 multiline box that accepts Enter.
        ' "String" gives a 300-wide single line, and any other type a 100-wide single line.
        If UCase(PType) = "TEXT" Then
            mtxtTextBox.Multiline = True
            mtxtTextBox.Height = 60
            mtxtTextBox.Width = 300
            mtxtTextBox.ScrollBars = ScrollBars.Vertical
            mtxtTextBox.AcceptsReturn = True
        Else
            mtxtTextBox.Height = 20
            mtxtTextBox.Width = IIf(UCase(PType) = "STRING", 300, 100)
        End If
        ' Val guards the CInt: with PMax "50" and type String the box takes at most 50 characters,
        ' while PMax "0" or non-numeric text leaves the default limit.
        If Val(PMax) <> 0 And (UCase(PType) = "TEXT" Or UCase(PType) = "STRING") Then
            mtxtTextBox.MaxLength = CInt(PMax)
        End If
        ' Text is set before AddText attaches the handlers, so the initial value does not run
        ' TextControl_TextChanged or mark a change.
        mtxtTextBox.Text = PValue
        mtxtTextBox.Tag = Me
        AddText(mtxtTextBox)
        Return mtxtTextBox
    End Function

    Private Sub AddText(ByVal ptxtTextBox As TextBox)
        ' Enter, TextChanged and Leave together make one undo step per focus visit: Enter records
        ' the old value, TextChanged keeps PValue current, and Leave pushes the command.
        AddHandler ptxtTextBox.Enter, AddressOf TextControl_Enter
        AddHandler ptxtTextBox.TextChanged, AddressOf TextControl_TextChanged
        AddHandler ptxtTextBox.Leave, AddressOf TextControl_Leave
    End Sub

    ''' <summary>
    ''' Returns the browse button; the path box goes into pObjContainer and is reached through the
    ''' button's Tag. An Image value keeps its "*width*height" part after the path.
    ''' </summary>
    Private Function GetFileOpenDialog(ByVal pObjContainer As Control) As Control
        mtxtTextBox = New TextBox
        mtxtTextBox.Left = 135
        mtxtTextBox.Width = 160
        mtxtTextBox.Tag = Me
        If pObjContainer IsNot Nothing Then
            pObjContainer.Controls.Add(mtxtTextBox)
        End If
        ' Only the path before the first "*" is shown: a PValue of "a.png*100*50" displays
        ' "a.png". TextControl_TextChanged puts the suffix back on edit.
        mtxtTextBox.Text = Split(PValue, "*")(0)
        AddText(mtxtTextBox)
        mcmdButton = New Button
        mcmdButton.Left = 300
        mcmdButton.Width = 25
        mcmdButton.Height = 21
        mcmdButton.Text = "..."
        ' The button carries the text box in Tag, so the count relation methods show and hide the
        ' box together with the button.
        mcmdButton.Tag = mtxtTextBox
        AddHandler mcmdButton.Click, AddressOf FileButton_Click
        Return mcmdButton
    End Function

    Private Function GetCheckBox() As CheckBox
        mchkCheckBox = New CheckBox
        mchkCheckBox.Left = 135
        mchkCheckBox.Width = 15
        ' AndAlso keeps CBool from running on an empty value. PValue holds "True" or "False" as
        ' written by CheckBox_CheckStateChanged. Other text makes CBool throw, and GetControl then
        ' logs it and returns Nothing.
        mchkCheckBox.Checked = (PValue <> "" AndAlso CBool(PValue))
        ' Attached after Checked is set, so the initial state pushes no command.
        AddHandler mchkCheckBox.CheckStateChanged, AddressOf CheckBox_CheckStateChanged
        Return mchkCheckBox
    End Function

    Private Function GetComboBox() As ComboBox
        mcboComboBox = New ComboBox
        mcboComboBox.Left = 135
        mcboComboBox.Width = 300
        mcboComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        If PChoices <> "" Then
            ' VariableChoice items are split on "%%$%%", which lets them contain commas; other
            ' types split on commas, e.g. "Red,Green" gives two items.
            If UCase(PType) = UCase("VariableChoice") Then
                mcboComboBox.Items.AddRange(Split(PChoices, "%%$%%"))
            Else
                mcboComboBox.Items.AddRange(Split(PChoices, ","))
            End If
        End If
        ' Set before the handlers are attached, so choosing the starting item pushes no undo
        ' command.
        mcboComboBox.Text = PValue
        AddHandler mcboComboBox.Enter, AddressOf ComboBox_Enter
        AddHandler mcboComboBox.SelectedValueChanged, AddressOf ComboBox_SelectedValueChanged
        Return mcboComboBox
    End Function

    Private Function GetColorDialog(ByVal pObjContainer As Control) As Control
        mPicBoxColor = New PictureBox
        mPicBoxColor.BorderStyle = BorderStyle.FixedSingle
        mPicBoxColor.Left = 135
        mPicBoxColor.Width = 50
        mPicBoxColor.Height = 24
        ' FromHtml turns a value such as "#FF0000" into the colour; text it cannot parse throws,
        ' and GetControl returns Nothing.
        mPicBoxColor.BackColor = ColorTranslator.FromHtml(PValue)
        If pObjContainer IsNot Nothing Then
            pObjContainer.Controls.Add(mPicBoxColor)
        End If
        mcmdButton = New Button
        mcmdButton.Left = 240
        mcmdButton.Width = 85
        mcmdButton.Height = 24
        ' The picture box in Tag lets the count relation methods show and hide it with the button.
        mcmdButton.Tag = mPicBoxColor
        mcmdButton.Text = Utils.GetString(133)
        AddHandler mcmdButton.Click, AddressOf ColorButton_Click
        Return mcmdButton
    End Function

#End Region

#Region " Control Events "

    ''' <summary>
    ''' Records the value from before the edit in the global pending text command.
    ''' </summary>
    Private Sub TextControl_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' A new pending command replaces any earlier one each time a text box is entered; Leave
        ' checks TargetObject so a command begun for another parameter is never pushed here.
        gObjTextChangeObject = New TextChangeCommand
        gObjTextChangeObject.TargetObject = Me
        gObjTextChangeObject.OriginalValue = PValue
        mstrOldValue = PValue
    End Sub

    Private Sub TextControl_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' While gblnUndoRedoFlag is set, text changes leave PValue and mblnChangedFlag
            ' untouched.
            If gblnUndoRedoFlag Then Exit Sub
            ' An Image value keeps its size suffix: with PValue "a.png*100*50" and typed text
            ' "b.png", Mid from the "*" gives "b.png*100*50".
            If UCase(PType) = "IMAGE" AndAlso InStr(PValue, "*") <> 0 Then
                PValue = CType(sender, TextBox).Text & Mid(PValue, InStr(PValue, "*"))
            Else
                PValue = CType(sender, TextBox).Text
            End If
            ' Set on every keystroke, even if the value is later typed back to its original.
            mblnChangedFlag = True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".TextControl_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' A value that differs from the one on entry is pushed for undo, the redo history is
    ''' cleared, count-related controls follow and the preview is refreshed.
    ''' </summary>
    Private Sub TextControl_Leave(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' All three must hold. Entering with "5", typing "7" and then "5" again pushes
            ' nothing, because the final value equals mstrOldValue.
            If PValue <> mstrOldValue AndAlso gObjTextChangeObject IsNot Nothing AndAlso gObjTextChangeObject.TargetObject Is Me Then
                gObjTextChangeObject.NewValue = PValue
                PushCommand(gObjTextChangeObject, sender)
                ' Clearing the pending command means a second Leave without a new Enter cannot
                ' push the same command twice.
                gObjTextChangeObject = Nothing
                ' Count-related controls are updated only when a changed value was pushed, using
                ' the new PValue as the count.
                If PCountRelation <> "" Then
                    UpdateCountRelatedParameter()
                    UpdateMultipleCountRelatedParameter()
                End If
                mstrOldValue = PValue
            End If
            ' The preview refreshes on every Leave, whether or not the value changed.
            If clsInteractionInterface IsNot Nothing Then
                clsInteractionInterface.ShowPreviewForDetailMode(sender, e)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".TextControl_Leave")
        End Try
    End Sub

    Private Sub FileButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ldlgOpen As New OpenFileDialog
        Try
            If ldlgOpen.ShowDialog() = DialogResult.OK Then
                ' Enter and Leave are called around the assignment so a picked file becomes one
                ' undo step, as typing does; the TextChanged in between updates PValue.
                TextControl_Enter(mtxtTextBox, e)
                ' Only the file name is kept, so a path ending in "a.png" stores "a.png".
                mtxtTextBox.Text = System.IO.Path.GetFileName(ldlgOpen.FileName)
                TextControl_Leave(mtxtTextBox, e)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".FileButton_Click")
        End Try
    End Sub

    Private Sub CheckBox_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If gblnUndoRedoFlag Then Exit Sub
            Dim lobjCommand As New CheckboxChangeCommand
            lobjCommand.TargetObject = Me
            lobjCommand.OriginalValue = PValue
            ' Assigning the Boolean to the String property stores "True" or "False", which
            ' GetCheckBox reads back with CBool.
            PValue = mchkCheckBox.Checked
            lobjCommand.NewValue = PValue
            PushCommand(lobjCommand, sender)
            If clsInteractionInterface IsNot Nothing Then
                clsInteractionInterface.ShowPreviewForDetailMode(sender, e)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".CheckBox_CheckStateChanged")
        End Try
    End Sub

    Private Sub ComboBox_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' ComboBox_SelectedValueChanged pushes a command on every selection without consulting
        ' this value.
        mstrOldValue = PValue
    End Sub

    Private Sub ComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If gblnUndoRedoFlag Then Exit Sub
            Dim lobjCommand As New ComboboxChangeCommand
            lobjCommand.TargetObject = Me
            ' OriginalValue is captured before PValue changes, so the command holds the before and
            ' after values.
            lobjCommand.OriginalValue = PValue
            PValue = mcboComboBox.Text
            lobjCommand.NewValue = PValue
            PushCommand(lobjCommand, sender)
            If clsInteractionInterface IsNot Nothing Then
                clsInteractionInterface.ShowPreviewForDetailMode(sender, e)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ComboBox_SelectedValueChanged")
        End Try
    End Sub

    Private Sub ColorButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ldlgColor As New ColorDialog
        Try
            ' The dialog opens on the colour currently shown.
            ldlgColor.Color = mPicBoxColor.BackColor
            If ldlgColor.ShowDialog() = DialogResult.OK Then
                ApplyColor(ldlgColor.Color, sender)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ColorButton_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the colour as the colour dialog does: the value becomes its HTML form and the change
    ''' is pushed for undo.
    ''' </summary>
    Public Sub ApplyColor(ByVal pColor As Color, Optional ByVal sender As Object = Nothing)
        ' Needs mPicBoxColor, so GetControl must already have built a colour control for this
        ' parameter.
        Dim lobjCommand As New ColorChangeCommand
        mPicBoxColor.BackColor = pColor
        lobjCommand.TargetObject = Me
        lobjCommand.OriginalValue = PValue
        PValue = Utils.GetHTMLColor(pColor)
        lobjCommand.NewValue = PValue
        If clsInteractionInterface IsNot Nothing Then
            ' Whatever UncheckSelectedTheme returns is kept on the command.
            lobjCommand.PreviousColorTheme = clsInteractionInterface.UncheckSelectedTheme()
        End If
        ' Without a sender, the colour button built by GetColorDialog is used to find the form.
        PushCommand(lobjCommand, IIf(sender Is Nothing, mcmdButton, sender))
    End Sub

    ''' <summary>
    ''' A new change goes on the undo stack and empties the redo stack; the editor's first two
    ''' toolbar items and the undo/redo buttons follow.
    ''' </summary>
    Private Sub PushCommand(ByVal pobjCommand As Object, ByVal sender As Object)
        ' A new change starts a fresh branch of history, so the redo stack is emptied after the
        ' push.
        UndoStack.Push(pobjCommand)
        RedoStack.DeleteStack()
        mblnChangedFlag = True
        ' sender must be a Control. When it is not on an frmInteractionEditor, TryCast yields
        ' Nothing and only the global undo and redo buttons are updated.
        Dim lfrmEditor As frmInteractionEditor = TryCast(CType(sender, Control).FindForm(), frmInteractionEditor)
        If lfrmEditor IsNot Nothing Then
            lfrmEditor.tlbMain.Items(0).Enabled = True
            lfrmEditor.tlbMain.Items(1).Enabled = False
        End If
        If UndoToolstripButton IsNot Nothing Then UndoToolstripButton.Enabled = True
        If RedoToolstripButton IsNot Nothing Then RedoToolstripButton.Enabled = False
    End Sub

#End Region

#Region " Count Relations "

    ''' <summary>
    ''' PValue is the count: the controls registered under "relation$1" up to "relation$count" are
    ''' shown, and those from count+1 up to PMax are hidden and their text boxes emptied.
    ''' </summary>
    Public Function UpdateCountRelatedParameter() As Boolean
        Dim lintLoop As Integer
        Try
            ' PMax "5" with PValue "3" shows the controls under keys $1 to $3, and hides those
            ' under $4 and $5 and empties their text boxes.
            For lintLoop = 1 To CInt(Val(PMax))
                Dim lcolControls As Collection = Nothing
                Try
                    ' A missing key or a Nothing interface throws inside this inner Try, leaving
                    ' lcolControls Nothing, so that index is skipped.
                    lcolControls = CType(clsInteractionInterface.mcolCountRelation(PCountRelation & "$" & lintLoop), Collection)
                Catch
                End Try
                If lcolControls Is Nothing Then Continue For
                For Each lctlControl As Control In lcolControls
                    lctlControl.Visible = (lintLoop <= CInt(Val(PValue)))
                    If Not lctlControl.Visible AndAlso TypeOf lctlControl Is TextBox Then lctlControl.Text = ""
                    ' A control whose Tag holds another control, such as the file or colour
                    ' button, takes that control along.
                    If TypeOf lctlControl.Tag Is Control Then CType(lctlControl.Tag, Control).Visible = lctlControl.Visible
                Next
            Next
            ' True once the loop finishes; False only when an exception outside the lookup, such
            ' as CInt overflowing on a huge PValue, is logged.
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".UpdateCountRelatedParameter")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The same for the two-level keys "relation$group$item" of every group the count covers.
    ''' </summary>
    Public Function UpdateMultipleCountRelatedParameter() As Boolean
        ' Groups are numbered from 1 and scanned until one has no registered key for any index 1
        ' to PMax.
        Dim lintGroup As Integer = 1
        Try
            Do
                Dim lblnFound As Boolean = False
                For lintLoop As Integer = 1 To CInt(Val(PMax))
                    Dim lcolControls As Collection = Nothing
                    Try
                        ' With PMax "4" and PValue "2", keys "relation$1$1" and "relation$1$2" are
                        ' shown and "$1$3" and "$1$4" are hidden, then group 2 is checked.
                        lcolControls = CType(clsInteractionInterface.mcolCountRelation(PCountRelation & "$" & lintGroup & "$" & lintLoop), Collection)
                    Catch
                    End Try
                    If lcolControls Is Nothing Then Continue For
                    lblnFound = True
                    For Each lctlControl As Control In lcolControls
                        ' Unlike the single-level update, hidden text boxes keep their text here.
                        lctlControl.Visible = (lintLoop <= CInt(Val(PValue)))
                        If TypeOf lctlControl.Tag Is Control Then CType(lctlControl.Tag, Control).Visible = lctlControl.Visible
                    Next
                Next
                ' Stopping at the first empty group means a gap in group numbers ends the scan.
                If Not lblnFound Then Exit Do
                lintGroup += 1
            Loop
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".UpdateMultipleCountRelatedParameter")
        End Try
        Return False
    End Function

#End Region

End Class
