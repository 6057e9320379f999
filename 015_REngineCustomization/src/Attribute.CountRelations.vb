' Keeps a form's controls in step with count-type attribute values. Toggling an item in a checked
' list box rewrites a delimited flag string and records an undo command. A numeric value shows or
' hides control groups registered in clsInteractionInterface.mcolCountRelation under "name$n" or
' "name$n$m" keys. Choosing a reference shows one control set from mcolReferenceControls and hides
' the others. A shared routine reorders value controls by the number that starts their names and
' lays them out. CheckForCountRelation fills the count-relation collection that the Update methods
' and ShowHideReferenceParameters read later, so registration has to come first. Exceptions are
' logged through LogException and are not rethrown.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Imports System.Linq

Partial Public Class Attribute

    ''' <summary>
    ''' Runs while gblnUndoRedoFlag is False, so checks changed while it is set record no command
    ''' and mark nothing as changed. The handler rebuilds the flag string, pushes an undo command,
    ''' clears the redo stack, switches the toolbar buttons and refreshes the preview.
    ''' </summary>
    Private Sub ListboxControl_ItemCheck(ByVal Sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Try
            If gblnUndoRedoFlag = False Then
                Dim blnNewCheckedFlag As Boolean
                Dim arrCheckedElement As String()
                Dim intLoopIndx As Integer
                Dim strCheckedValueString As String
                Dim objListItemCheckCommand As ListItemCheckCommand

                ' The sender is kept in mlstListBox, so the field refers to whichever list box
                ' raised the last handled check.
                mlstListBox = CType(Sender, System.Windows.Forms.CheckedListBox)

                ' Blank and placeholder items are forced back to unchecked, and the handler
                ' returns before any state changes, so no undo command is created for them.
                If mlstListBox.Items(e.Index) = "" Or mlstListBox.Items(e.Index) = "This option is not available" Then
                    e.NewValue = System.Windows.Forms.CheckState.Unchecked
                    Return
                End If

                ' mstrAttrvalue holds one "1"/"0" flag per list item, joined by "%%$%%". If
                ' e.Index is past the last flag, the flags are extended with empty (unchecked)
                ' entries up to it.
                arrCheckedElement = Split(CStr(mstrAttrvalue), "%%$%%")
                ' Example: "1%%$%%0" splits into indices 0 and 1. Checking index 3 grows the array
                ' to four entries, and the unset index 2 joins as an empty string:
                ' "1%%$%%0%%$%%%%$%%1".
                If e.Index > UBound(arrCheckedElement) Then ReDim Preserve arrCheckedElement(e.Index)

                ' ItemCheck fires before the list box applies the change, so the coming state is
                ' read from e.NewValue and not from the control.
                If e.NewValue = System.Windows.Forms.CheckState.Checked Then
                    arrCheckedElement(e.Index) = "1"
                Else
                    arrCheckedElement(e.Index) = "0"
                End If

                strCheckedValueString = ""
                ' Split always returns at least one element, so the joined string ends with at
                ' least one five-character delimiter. Trimming Length - 5 therefore never goes
                ' negative.
                For intLoopIndx = 0 To arrCheckedElement.Length - 1
                    strCheckedValueString = strCheckedValueString & arrCheckedElement(intLoopIndx) & "%%$%%"
                Next
                strCheckedValueString = Left(strCheckedValueString, strCheckedValueString.Length - 5)

                ' The command takes OriginalValue before mstrAttrvalue is overwritten and NewValue
                ' after it. Swapping these steps would make undo restore the new value.
                objListItemCheckCommand = New ListItemCheckCommand
                objListItemCheckCommand.TargetObject = Me
                objListItemCheckCommand.OriginalValue = mstrAttrvalue

                mstrAttrvalue = strCheckedValueString

                objListItemCheckCommand.NewValue = mstrAttrvalue
                UndoStack.Push(objListItemCheckCommand)
                ' A fresh edit clears the redo history, which is why redo is disabled below.
                RedoStack.DeleteStack()

                ' The first and second toolbar items on the editor form are switched in the same
                ' pattern as UndoToolstripButton and RedoToolstripButton: undo on, redo off.
                CType(CType(Sender, System.Windows.Forms.Control).FindForm(), frmInteractionEditor).tlbMain.Items(0).Enabled = True
                CType(CType(Sender, System.Windows.Forms.Control).FindForm(), frmInteractionEditor).tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False

                objListItemCheckCommand = Nothing
                ' mblnChangedFlag marks the attribute as edited. SavedImClose is reset to "0"
                ' after the preview is refreshed.
                mblnChangedFlag = True

                'Preview handling
                clsInteractionInterface.ShowPreviewForDetailMode(Sender, e)
                SavedImClose = "0"
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.ListboxControl_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Reads mstrAttrvalue as a count N. It shows the groups keyed mstrCountRelation$1 to $N and
    ''' hides the groups from N+1 up to mintMaxValue. Example: value "2", max 4 and relation "X"
    ''' show "X$1" and "X$2" and hide "X$3" and "X$4". A non-numeric value or an unregistered key
    ''' throws, and the outer Catch logs it and stops the remaining groups.
    ''' </summary>
    Public Function UpdateCountRelatedParameter() As Boolean
        Try
            Dim strCurrentCountRelKey As String
            Dim colCountRelationCollection As Collection
            Dim lngLoopIndx As Integer
            Dim pControl As System.Windows.Forms.Control
            For lngLoopIndx = 1 To CInt(mstrAttrvalue)
                strCurrentCountRelKey = CStr(mstrCountRelation) & "$" & CStr(lngLoopIndx)
                colCountRelationCollection = CType(clsInteractionInterface.mcolCountRelation(strCurrentCountRelKey), Collection)
                For Each pControl In colCountRelationCollection
                    ' For Visual Assessment, controls whose names contain both "Feedback" and
                    ' "Choice" are hidden unless the question type is Multiple Choice and the
                    ' feedback type is not "Feedback By Question". Every other control is shown.
                    If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") Then
                        If SelectedQuestionType <> "Multiple Choice" And (pControl.Name.Contains("Feedback") And pControl.Name.Contains("Choice")) Then 'Exclude choice feedback container from container
                            pControl.Visible = False
                        ElseIf FeedbackTypeForChoiceFeedback = "Feedback By Question" And (pControl.Name.Contains("Feedback") And pControl.Name.Contains("Choice") And SelectedQuestionType = "Multiple Choice") Then
                            pControl.Visible = False
                        Else
                            pControl.Visible = True
                        End If
                    Else
                        pControl.Visible = True
                    End If
                    ' When a control's Tag holds another control, that companion follows the same
                    ' visibility. With Option Strict Off, Tag.Visible is resolved late-bound.
                    If TypeOf pControl.Tag Is System.Windows.Forms.Control Then
                        pControl.Tag.Visible = True
                    End If
                Next pControl
            Next lngLoopIndx
            'Hide parameter
            For lngLoopIndx = CInt(mstrAttrvalue) + 1 To mintMaxValue
                ' Groups above the current count are hidden. Their text boxes are emptied so
                ' hidden fields keep no stale entries.
                strCurrentCountRelKey = CStr(mstrCountRelation) & "$" & CStr(lngLoopIndx)
                colCountRelationCollection = CType(clsInteractionInterface.mcolCountRelation(strCurrentCountRelKey), Collection)
                For Each pControl In colCountRelationCollection
                    pControl.Visible = False
                    If TypeOf pControl Is System.Windows.Forms.TextBox Then
                        pControl.Text = ""
                    End If
                    If TypeOf pControl.Tag Is System.Windows.Forms.Control Then
                        pControl.Tag.Visible = False
                    End If
                Next pControl
            Next lngLoopIndx

        Catch ex As Exception
            LogException(ex, "Arrtibute.UpdateCountRelatedParameter")
        End Try
    End Function

    ''' <summary>
    ''' Same show/hide rule as UpdateCountRelatedParameter, but over two-level keys
    ''' mstrCountRelation$outer$inner, with outer counting up from 1. The Do loop has no condition
    ''' and leaves only through Exit Do, when a key lookup throws. Example: if "X$3$1" is not
    ''' registered, processing stops after outer index 2. A gap partway through an outer index also
    ''' ends the whole pass there.
    ''' </summary>
    Public Function UpdateMultipleCountRelatedParameter() As Boolean
        Try
            Dim lngOuterLoopIndx As Integer
            Dim lngInnerLoopIndx As Integer
            lngOuterLoopIndx = 0

            Do
                lngOuterLoopIndx = lngOuterLoopIndx + 1
                Dim strCurrentCountRelKey As String
                Dim colCountRelationCollection As Collection
                Dim pControl As System.Windows.Forms.Control

                For lngInnerLoopIndx = 1 To CInt(mstrAttrvalue)
                    strCurrentCountRelKey = CStr(mstrCountRelation) & "$" & CStr(lngOuterLoopIndx) & "$" & CStr(lngInnerLoopIndx)
                    Try
                        ' A lookup of an unregistered key throws, and here that ends the outer
                        ' loop rather than being logged.
                        colCountRelationCollection = CType(clsInteractionInterface.mcolCountRelation(strCurrentCountRelKey), Collection)
                    Catch exException As Exception
                        Exit Do
                    End Try

                    For Each pControl In colCountRelationCollection
                        pControl.Visible = True
                        If TypeOf pControl.Tag Is System.Windows.Forms.Control Then
                            pControl.Tag.Visible = True
                        End If
                    Next pControl
                Next lngInnerLoopIndx
                'Hide parameter
                For lngInnerLoopIndx = CInt(mstrAttrvalue) + 1 To mintMaxValue
                    ' Hidden inner groups are cleared in the same way as in
                    ' UpdateCountRelatedParameter: text boxes are emptied and Tag companions are
                    ' hidden.
                    strCurrentCountRelKey = CStr(mstrCountRelation) & "$" & CStr(lngOuterLoopIndx) & "$" & CStr(lngInnerLoopIndx)
                    Try
                        colCountRelationCollection = CType(clsInteractionInterface.mcolCountRelation(strCurrentCountRelKey), Collection)
                    Catch exException As Exception
                        Exit Do
                    End Try

                    For Each pControl In colCountRelationCollection
                        pControl.Visible = False
                        If TypeOf pControl Is System.Windows.Forms.TextBox Then
                            If pControl.Text <> "" Then
                                pControl.Text = ""
                            End If
                        End If
                        If TypeOf pControl.Tag Is System.Windows.Forms.Control Then
                            pControl.Tag.Visible = False
                        End If
                    Next pControl
                Next lngInnerLoopIndx
            Loop
        Catch ex As Exception
            LogException(ex, "Arrtibute.UpdateMultipleCountRelatedParameter")
        End Try
    End Function

    ''' <summary>
    ''' Registers labelControl in mcolCountRelation under "dependentOn$index", taken from an
    ''' Attribute or an InputParameter. Nothing is done for other container types or when either
    ''' part is empty. Example: dependent-on "Count" and index "2" give "Count$2", the "name$n" form
    ''' that UpdateCountRelatedParameter looks up.
    ''' </summary>
    Private Sub CheckForCountRelation(ByRef labelControl As System.Windows.Forms.Control, ByRef containerObject As Object)
        Try
            Dim strCollectionKey As String
            Dim colCountRelationCollection As Collection
            If TypeOf containerObject Is Attribute Then
                If CStr(CType(containerObject, Attribute).AttributeCountDependentOn) <> "" And CStr(CType(containerObject, Attribute).AttributeCountRelationIndex) <> "" Then
                    strCollectionKey = CStr(CType(containerObject, Attribute).AttributeCountDependentOn) & "$" & _
                            CStr(CType(containerObject, Attribute).AttributeCountRelationIndex)
                    Try
                        ' The first control for a key makes this lookup throw. The Catch then
                        ' creates the group collection, adds the control and stores the collection
                        ' under the key, so later controls take the Try path.
                        colCountRelationCollection = CType(clsInteractionInterface.mcolCountRelation(strCollectionKey), Collection)
                        'Add Count label of attribute in count relation collection against key 
                        colCountRelationCollection.Add(labelControl)
                    Catch Ex As Exception
                        colCountRelationCollection = New Collection
                        colCountRelationCollection.Add(labelControl)
                        clsInteractionInterface.mcolCountRelation.Add(colCountRelationCollection, strCollectionKey)
                    End Try
                End If
            ElseIf TypeOf containerObject Is InputParameter Then
                ' The InputParameter branch applies the same keying and first-registration rule to
                ' PCountDependentOn and PCountRelationIndex.
                If CStr(CType(containerObject, InputParameter).PCountDependentOn) <> "" And CStr(CType(containerObject, InputParameter).PCountRelationIndex) <> "" Then
                    strCollectionKey = CStr(CType(containerObject, InputParameter).PCountDependentOn) & "$" & _
                            CStr(CType(containerObject, InputParameter).PCountRelationIndex)
                    Try
                        colCountRelationCollection = DirectCast(clsInteractionInterface.mcolCountRelation(strCollectionKey), Collection)
                        'Add Count label of attribute in count relation collection against key 
                        colCountRelationCollection.Add(labelControl)
                    Catch Ex As Exception
                        colCountRelationCollection = New Collection
                        colCountRelationCollection.Add(labelControl)
                        clsInteractionInterface.mcolCountRelation.Add(colCountRelationCollection, strCollectionKey)
                    End Try
                End If
            End If
        Catch ex As Exception
            LogException(ex, "Arrtibute.CheckForCountRelation")
        End Try
    End Sub

    ''' <summary>
    ''' Hides every control set listed in arrToHideReferenceID, then shows the set for
    ''' pstrReferenceID. Set keys are the reference ID followed by a collection identifier, with
    ''' mstrCountRelationIndex appended when IsMultiple. The hiding loop uses the field
    ''' mstrCollectionIdentifier, while the showing part uses the pstrCollectionIdentifier argument.
    ''' A failure on one hidden ID is logged and the loop moves on to the next.
    ''' </summary>
    Public Function ShowHideReferenceParameters(ByVal pstrReferenceID As String, ByVal pstrCollectionIdentifier As String, ByVal arrToHideReferenceID As Array) As Boolean
        Try
            Dim pstrCompleteReferenceID As String
            Dim lngLoopIndx As Integer
            Dim inner As Integer
            Dim colReferenceCollection As Collection
            Dim strCountRelID As String
            Dim colCountRelationCollection As Collection
            Dim varItem As System.Windows.Forms.Control
            Dim len As Integer
            For lngLoopIndx = 0 To arrToHideReferenceID.Length - 1
                Try
                    If IsMultiple Then
                        pstrCompleteReferenceID = arrToHideReferenceID(lngLoopIndx) & mstrCollectionIdentifier & mstrCountRelationIndex
                        If clsInteractionInterface.mcolReferenceControls.Contains(pstrCompleteReferenceID) = True Then
                            colReferenceCollection = CType(clsInteractionInterface.mcolReferenceControls(pstrCompleteReferenceID), Collection)
                            ' In multiple mode, hidden controls are also taken out of the count
                            ' group "dependentOn$index", so later count updates do not make them
                            ' visible again.
                            strCountRelID = mstrCountDependentOn & "$" & mstrCountRelationIndex
                            colCountRelationCollection = CType(clsInteractionInterface.mcolCountRelation(strCountRelID), Collection)
                            len = colCountRelationCollection.Count

                            For Each varItem In colReferenceCollection
                                varItem.Visible = False

                                ' On a match the item is removed, inner is reset to 0 and then
                                ' incremented to 1, so the scan restarts with the new length and
                                ' every copy is removed. Example: [A,B,A] minus A becomes [B,A]
                                ' and then [B].
                                inner = 1
                                Do While inner <= len
                                    If colCountRelationCollection.Item(inner).Equals(varItem) Then
                                        colCountRelationCollection.Remove(inner)
                                        inner = 0
                                        len = colCountRelationCollection.Count
                                    End If
                                    inner = inner + 1
                                Loop
                            Next
                        End If
                    Else
                        pstrCompleteReferenceID = arrToHideReferenceID(lngLoopIndx) & mstrCollectionIdentifier
                        If clsInteractionInterface.mcolReferenceControls.Contains(pstrCompleteReferenceID) = True Then
                            colReferenceCollection = CType(clsInteractionInterface.mcolReferenceControls(pstrCompleteReferenceID), Collection)
                            For Each varItem In colReferenceCollection
                                varItem.Visible = False
                            Next
                        End If
                    End If
                Catch objException As System.Exception
                    LogException(objException, "Arrtibute.ShowHideReferenceParameter")
                    ' Marks the result as False but keeps processing the remaining IDs.
                    ShowHideReferenceParameters = False
                End Try
            Next
            Dim index As Integer

            If IsMultiple Then
                ' The shown controls that have names are appended to colCountRelationCollection,
                ' the count group last fetched in the hiding loop. This rejoins them to the
                ' count-driven visibility that the hiding step removed them from.
                pstrCompleteReferenceID = pstrReferenceID & pstrCollectionIdentifier & mstrCountRelationIndex
                If clsInteractionInterface.mcolReferenceControls.Contains(pstrCompleteReferenceID) = True Then
                    colReferenceCollection = CType(clsInteractionInterface.mcolReferenceControls(pstrCompleteReferenceID), Collection)
                    For Each varItem In colReferenceCollection
                        varItem.Visible = True
                        If varItem.Name <> "" Then
                            colCountRelationCollection.Add(varItem)
                        End If

                    Next
                    ' Attributes of the parent with the same count relation index and a
                    ' ReferenceID equal to pstrReferenceID get their AttributeDependentOn set to
                    ' this attribute's mstrCountDependentOn.
                    Dim selectAttribute() As Attribute = Me.Pparent.GetAttributeList()
                    For index = 0 To selectAttribute.Length - 1
                        Dim attrib = selectAttribute(index)
                        If (attrib.AttributeCountRelationIndex = mstrCountRelationIndex _
                            AndAlso Not attrib.ReferenceID = "" _
                            AndAlso attrib.ReferenceID = pstrReferenceID) Then
                            attrib.AttributeDependentOn = mstrCountDependentOn

                        End If

                    Next

                End If
            Else
                pstrCompleteReferenceID = pstrReferenceID & pstrCollectionIdentifier
                If clsInteractionInterface.mcolReferenceControls.Contains(pstrCompleteReferenceID) = True Then
                    colReferenceCollection = CType(clsInteractionInterface.mcolReferenceControls(pstrCompleteReferenceID), Collection)
                    ' Both flags are cleared first so that only the branch that matches below can
                    ' leave one set.
                    IsFeedbackTypeSelected = False
                    QuestionCollection = False


                    ' For Visual Assessment media references, IsAudioItemSelected records whether
                    ' audio was chosen. CorrectControlPosition reads it to choose the audio
                    ' starting offsets.
                    If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") And (pstrReferenceID = "Add Image" Or pstrReferenceID = "Add Audio" Or pstrReferenceID = "Add Video") Then
                        If pstrReferenceID = "Add Audio" Then
                            IsAudioItemSelected = True
                        Else
                            IsAudioItemSelected = False
                        End If
                    ElseIf gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") And AttributeName = "Question Type" Then
                        QuestionCollection = True
                    ElseIf gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") And AttributeName = "Feedback Type" Then
                        IsFeedbackTypeSelected = True
                    ElseIf (gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Multi-page Assessment") Or gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("In-Page Test")) And AttributeName = "Question Type" Then
                        QuestionCollection = True
                    End If


                    ' The shown set is kept in MaincountControlCollection.
                    MaincountControlCollection = colReferenceCollection

                    For Each varItem In colReferenceCollection
                        If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") Then
                            ' When the question is Multiple Choice with feedback by choice, the
                            ' corrective and reinforcement feedback controls stay hidden and the
                            ' rest are shown.
                            If SelectedQuestionType = "Multiple Choice" And (FeedbackTypeForChoiceFeedback = "Feedback By Choice" And (varItem.Name.Contains("Corrective Feedback") Or varItem.Name.Contains("Reinforcement Feedback"))) Then 'Exclude choice feedback container from container

                                varItem.Visible = False
                            Else
                                varItem.Visible = True
                            End If
                        Else
                            varItem.Visible = True 'Module count relation control make visible
                        End If

                    Next

                End If
            End If
        Catch objException As System.Exception
            LogException(objException, "Arrtibute.ShowHideReferenceParameter")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Orders the value controls by the number that starts their names, chooses a starting top and
    ''' a group height from the interaction type and the media and audio flags, and passes each
    ''' visible non-PictureBox control to ArragneControls. Names of the form "n p:param.a:attr" are
    ''' placed inside the group box that GetControlAgainstString finds for param. The group boxes
    ''' are stacked 15 pixels apart.
    ''' </summary>
    Public Shared Sub CorrectControlPosition(ByVal arrLabel As System.Collections.ArrayList, ByVal arrValueControl As System.Collections.ArrayList, ByVal arrPictureBox As System.Collections.ArrayList)
        Dim controlList As New Dictionary(Of String, Control)
        Dim mediaParent As Boolean = False
        Dim vcCtrl As Control
        Dim intHeight As Integer

        Dim appendInfoList As New ArrayList()

        Dim pnlParent As Panel
        Dim groupBox As Control
        Dim groupBoxSub As Control
        Dim m As Match
        Dim r As Regex
        Dim intInitialTopLoc As Integer

        Dim nIndex As Integer
        Dim tempArray As ArrayList
        Try
            Dim numList As New List(Of Integer)()
            Dim sortList As New List(Of Integer)()
            tempArray = New ArrayList()
            For Each control As Control In arrValueControl
                ' Example: "3 p:Title" matches with num 3. A name with a dot, such as "4
                ' p:Grp.a:Name", fails and is numbered from the text before the first space,
                ' giving 4. TryParse yields 0 for a non-number.
                r = New Regex("^(?<num>\d{1,})[\sp:]*(?<param>([\w\s\-]*?))$")

                If r.IsMatch(control.Name) Then
                    m = r.Match(control.Name)
                    Int32.TryParse(m.Result("${num}"), nIndex)
                    sortList.Add(nIndex)
                Else

                    Int32.TryParse(control.Name.Split(New Char() {" "c})(0), nIndex)
                    numList.Add(nIndex)
                End If
            Next
            sortList.Sort()
            numList.Sort()
            ' Controls are collected in ascending order of the matching names' numbers, then of
            ' the other names' numbers. Both passes compare the leading token of every control,
            ' and Contains stops duplicates. Example: names "1 a", "3 b" and "2 p:G.a:x" end up in
            ' the order 1, 3, 2.
            For Each sortL As Integer In sortList

                nIndex = 0

                For Each control As Control In arrValueControl
                    Int32.TryParse(control.Name.Split(New Char() {" "c})(0), nIndex)
                    If nIndex = sortL Then
                        If Not tempArray.Contains(control) Then

                            tempArray.Add(control)
                        End If

                    End If
                Next
            Next
            For Each num As Integer In numList

                nIndex = 0
                For Each control As Control In arrValueControl

                    ' Group boxes are skipped in the second pass, so one is kept only if its
                    ' number came from a name that matched the regex.
                    If Not TypeOf control Is GroupBox Then
                        Int32.TryParse(control.Name.Split(New Char() {" "c})(0), nIndex)
                        If nIndex = num Then
                            If Not tempArray.Contains(control) Then
                                tempArray.Add(control)
                            End If
                        End If
                    End If
                Next
            Next

            ' Only the local reference is replaced. Because the argument is passed ByVal, the
            ' caller's list is left in its original order.
            arrValueControl = tempArray
            ' Starting top and height: the assessment types use 15 and 40 when mediaParentCheck is
            ' set, In-Page and Multi-page otherwise use 335 and 329, Visual Assessment uses 710
            ' and 300 for audio and 640 and 400 otherwise, and any other interaction uses 15 and
            ' 40.
            If gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Multi-page Assessment") OrElse gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("In-Page Test") Then
                If mediaParentCheck = True Then

                    intInitialTopLoc = 15
                    intHeight = 40
                Else

                    intInitialTopLoc = 335
                    intHeight = 329
                End If
            ElseIf gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Visual Assessment") Then
                If mediaParentCheck = True Then

                    intInitialTopLoc = 15
                    intHeight = 40
                ElseIf IsAudioItemSelected Then

                    intInitialTopLoc = 710
                    intHeight = 300
                Else

                    intInitialTopLoc = 640
                    intHeight = 400
                End If
            Else

                intInitialTopLoc = 15
                intHeight = 40
            End If


            For Each vcCtrl In arrValueControl

                ' The first Panel parent is scrolled back to the origin, so Top values set during
                ' layout are not offset by the current scroll position.
                If pnlParent Is Nothing AndAlso TypeOf vcCtrl.Parent Is Panel Then
                    pnlParent = CType(vcCtrl.Parent, Panel)

                    Dim t = DirectCast(pnlParent, Panel)
                    t.AutoScrollPosition = New Point(0, 0)

                End If
                System.Windows.Forms.Application.DoEvents()
                If vcCtrl.Visible = True And _
                        Not TypeOf vcCtrl Is PictureBox Then

                    ' This pattern also allows parentheses in the parameter part.
                    r = New Regex("^(?<num>\d{1,})[\sp:]*(?<param>([\w\s\(\)\-]*?))$")
                    If r.IsMatch(vcCtrl.Name) Then

                        m = r.Match(vcCtrl.Name)


                        ArragneControls(vcCtrl, arrLabel, arrPictureBox, m.Result("${num}"), m.Result("${param}"), intInitialTopLoc, Nothing)
                    Else


                        ' Grouped form. Example: "5 p:Options.a:Color" gives num 5, param
                        ' "Options" and attr "Color".
                        r = New Regex("^(?<num>\d{1,})\sp:(?<param>(.*?))\.a:(?<attr>(.*?))$")

                        m = r.Match(vcCtrl.Name)

                        If m.Success Then


                            groupBoxSub = GetControlAgainstString(arrValueControl, m.Result("${param}"))
                            If Not groupBox Is Nothing Then

                                If Not groupBoxSub Is Nothing Then

                                    ' When the group changes, the previous box gets intHeight as
                                    ' its height and the new box is placed 15 pixels below it.
                                    ' Example: a previous box at top 100 with height 40 puts the
                                    ' next box at top 155. The height then resets to 40.
                                    If Not groupBox.Equals(groupBoxSub) Then
                                        groupBox.Height = intHeight
                                        groupBoxSub.Top = groupBox.Top + groupBox.Height + 15
                                        intHeight = 40


                                    End If

                                    groupBox = groupBoxSub
                                End If
                            Else
                                groupBox = groupBoxSub
                            End If

                            ' If no group box is found for param, the control is placed like an
                            ' ungrouped one, from intInitialTopLoc.
                            If groupBoxSub Is Nothing Then
                                ArragneControls(vcCtrl, arrLabel, arrPictureBox, m.Result("${num}"), m.Result("${attr}"), intInitialTopLoc, Nothing)
                            Else
                                ArragneControls(vcCtrl, arrLabel, arrPictureBox, m.Result("${num}"), m.Result("${attr}"), intHeight, CType(groupBoxSub, GroupBox))
                            End If

                        End If

                    End If
                End If

            Next


            ' The last group box gets its height here, since no later group change would set it.
            If Not groupBox Is Nothing Then
                groupBox.Height = intHeight


                groupBox = Nothing
            End If

        Catch objException As System.Exception
            LogException(objException, "Arrtibute.CorrectControlPosition")
        End Try
    End Sub

End Class
