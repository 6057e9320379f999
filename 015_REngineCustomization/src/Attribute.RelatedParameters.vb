' Pushes one value into a fixed slot of every choice control linked to a relation, and builds the
' checked list box that shows multiple-choice values. UpdateRelatedParameter looks up the
' relation's collection in clsInteractionInterface.mcolRelation by the given name or by
' mstrRelation. If that lookup throws, it hands over to UpdateMultipleRelatedParameters, which
' tries the same name with the suffixes 1, 2, 3 and so on. Both write mstrAttrvalue at the
' one-based position mstrRelationIndex into each visible combo or list and into its %%$%%-joined
' choices string, then clear multiple-choice flags whose choice became empty. GetListBox reads
' those same strings back into a CheckedListBox.
#Region "Imports"


#End Region

Partial Public Class Attribute

#Region "Variables"

#End Region


    ''' <summary>
    ''' Handles the Enter event of the list box built in GetListBox. It resolves the form hosting
    ''' the sender, casts it to frmInteractionEditor and then drops the reference. A sender that is
    ''' not a Control, or a host form of another type, makes a cast throw, and the exception is only
    ''' logged.
    ''' </summary>
    Public Sub ShowHelpOnEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim pfrmInteractionEditor As frmInteractionEditor
            ' FindForm returns Nothing when the control is not on a form yet, and CType of Nothing
            ' to a form type gives Nothing rather than throwing.
            pfrmInteractionEditor = CType(CType(sender, Control).FindForm(), frmInteractionEditor)

            pfrmInteractionEditor = Nothing
        Catch ex As Exception
            LogException(ex, "Arrtibute.ShowHelpOnEnter")
        End Try
    End Sub


    ''' <summary>
    ''' MouseEventArgs overload used for the MouseClick and MouseDoubleClick events. AddHandler
    ''' picks it over the EventArgs version by matching the delegate signature. Its body does the
    ''' same form lookup and logs any failed cast.
    ''' </summary>
    Public Sub ShowHelpOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            Dim pfrmInteractionEditor As frmInteractionEditor
            pfrmInteractionEditor = CType(CType(sender, Control).FindForm(), frmInteractionEditor)

            pfrmInteractionEditor = Nothing
        Catch ex As Exception
            LogException(ex, "Arrtibute.ShowHelpOnEnter")
        End Try
    End Sub


    ''' <summary>
    ''' Writes mstrAttrvalue into slot mstrRelationIndex (one-based) of every control in one
    ''' relation, with pstrRelationName overriding the instance's own mstrRelation. Any error inside
    ''' the loop is swallowed by the empty outer handler, so items after a failing one keep their
    ''' old state.
    ''' </summary>
    Private Function UpdateRelatedParameter(Optional ByVal pstrRelationName As String = Nothing) As Boolean

        Try
            ' Starts as Nothing so that, when the lookup below fails, the loop has no collection
            ' to walk.
            Dim pcolRelation As Collection = Nothing
            Try
                If Not pstrRelationName Is Nothing Then
                    pcolRelation = CType(clsInteractionInterface.mcolRelation(pstrRelationName), Collection)
                Else
                    pcolRelation = CType(clsInteractionInterface.mcolRelation(mstrRelation), Collection)
                End If
            Catch exRelation As Exception
                ' A missing single relation is handled as a relation split into numbered
                ' collections. After this call returns, pcolRelation is still Nothing, so the For
                ' Each throws and the outer handler ends this method with no further work.
                UpdateMultipleRelatedParameters(pstrRelationName)
            End Try
            ' Items may be Attribute or InputParameter objects, and Nothing entries or any other
            ' type are skipped. The two branches do the same work through different members:
            ' AttributeType, AttributeChoices and AttributeValue versus PType, PChoices and
            ' PValue.
            For Each objNextItem As Object In pcolRelation
                If Not objNextItem Is Nothing Then
                    Dim strAttrSet As String()
                    Dim intUB As Integer
                    Dim intLoop As Integer
                    Dim strChoices As String
                    If TypeOf objNextItem Is Attribute Then
                        ' Only the two Variable types get their visible control updated; an
                        ' Attribute of any other type still has its choices string rewritten
                        ' below.
                        If CType(objNextItem, Attribute).AttributeType = "VariableChoice" Then
                            ' Comparing Items.Count with the String index relies on implicit
                            ' numeric conversion. A non-numeric index throws and ends the whole
                            ' update. A shorter list is padded with empty entries, so the item
                            ' lands in slot index.
                            If CType(objNextItem, Attribute).mcboComboBox.Items.Count < mstrRelationIndex Then
                                ' Example: with 1 item and index "4", two empty entries are added
                                ' to reach a count of 3, then the value is added as the fourth
                                ' item at position 3. With 5 items the else branch overwrites
                                ' position 3 instead.
                                Do While CType(objNextItem, Attribute).mcboComboBox.Items.Count < CInt(mstrRelationIndex) - 1
                                    CType(objNextItem, Attribute).mcboComboBox.Items.Add("")
                                Loop
                                CType(objNextItem, Attribute).mcboComboBox.Items.Add(mstrAttrvalue)
                            Else
                                CType(objNextItem, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                            End If
                            ' The selected entry is the one whose text just changed, so the item's
                            ' stored value follows it; any other selection keeps its value.
                            If CType(objNextItem, Attribute).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                CType(objNextItem, Attribute).AttributeValue = mstrAttrvalue
                            End If
                            ' An empty value is still stored in the choices string below, but the
                            ' control shows placeholder text so the slot keeps its position
                            ' instead of looking blank.
                            If mstrAttrvalue = "" Then
                                CType(objNextItem, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                            End If
                        ElseIf CType(objNextItem, Attribute).AttributeType = "VariableMultipleChoice" Then
                            ' Same padding and overwrite as the combo branch, applied to the
                            ' CheckedListBox items.
                            If CType(objNextItem, Attribute).mlstListBox.Items.Count < mstrRelationIndex Then
                                Do While CType(objNextItem, Attribute).mlstListBox.Items.Count < CInt(mstrRelationIndex) - 1
                                    CType(objNextItem, Attribute).mlstListBox.Items.Add("")
                                Loop
                                CType(objNextItem, Attribute).mlstListBox.Items.Add(mstrAttrvalue)
                            Else
                                CType(objNextItem, Attribute).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                            End If
                            If mstrAttrvalue = "" Then
                                CType(objNextItem, Attribute).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                ' Unchecking keeps the visible check state in line with the flag
                                ' that is cleared in the stored value further down.
                                CType(objNextItem, Attribute).mlstListBox.SetItemChecked(CInt(mstrRelationIndex) - 1, False)
                            End If
                        End If
                        ' AttributeChoices holds the choice texts joined by the five-character
                        ' delimiter %%$%%, the same format GetListBox splits.
                        strAttrSet = Split(CType(objNextItem, Attribute).AttributeChoices, "%%$%%", , CompareMethod.Binary)
                        If IsVarArrayFilled(strAttrSet) Then
                            ' Only an existing position is replaced; an index past the last choice
                            ' leaves the string's content as it was, although the control above
                            ' was padded to reach it.
                            If UBound(strAttrSet) >= CInt(mstrRelationIndex) - 1 Then
                                strAttrSet(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                            End If
                            ' intUB covers every choice, including any after mstrRelationIndex, so
                            ' the whole list is rejoined.
                            intUB = UBound(strAttrSet)
                            strChoices = ""

                            For intLoop = 0 To intUB
                                strChoices &= strAttrSet(intLoop) & "%%$%%"
                            Next
                            ' Removes the trailing delimiter, whose length is 5. Example: choices
                            ' "a%%$%%b%%$%%c" with index "2" and value "x" rebuild to
                            ' "a%%$%%x%%$%%c".
                            strChoices = Left(strChoices, strChoices.Length - 5)

                            CType(objNextItem, Attribute).AttributeChoices = strChoices

                            If CType(objNextItem, Attribute).AttributeType = "VariableMultipleChoice" Then
                                ' The stored selection is a parallel list of flags, with "1"
                                ' meaning checked, as GetListBox reads it. Every empty choice
                                ' forces its flag to 0, so a removed option cannot stay selected.
                                ' A choice past the last stored flag has no flag to clear; it is
                                ' already unselected.
                                Dim strLstBoxSet As Array = Split(CType(objNextItem, Attribute).AttributeValue, "%%$%%", , CompareMethod.Binary)
                                ' Example: choices "a%%$%%%%$%%c" with stored flags
                                ' "1%%$%%1%%$%%0" become "1%%$%%0%%$%%0", since the empty second
                                ' choice clears its flag.
                                If IsVarArrayFilled(strAttrSet) Then
                                    For intLoop = 0 To intUB
                                        If intLoop <= UBound(strLstBoxSet) And strAttrSet(intLoop) = "" Then
                                            strLstBoxSet(intLoop) = 0
                                        End If
                                    Next
                                    Dim strLstBoxVal As String = ""
                                    For intCount As Integer = 0 To strLstBoxSet.Length - 1
                                        strLstBoxVal &= strLstBoxSet(intCount) & "%%$%%"
                                    Next
                                    strLstBoxVal = Left(strLstBoxVal, strLstBoxVal.Length - 5)
                                    CType(objNextItem, Attribute).AttributeValue = strLstBoxVal
                                End If
                            End If
                        End If
                    ElseIf TypeOf objNextItem Is InputParameter Then

                        ' InputParameter branch: the same slot update as the Attribute branch,
                        ' reading PType, PChoices and PValue instead.
                        If CType(objNextItem, InputParameter).PType = "VariableChoice" Then


                            If CType(objNextItem, InputParameter).mcboComboBox.Items.Count < mstrRelationIndex Then
                                Do While CType(objNextItem, InputParameter).mcboComboBox.Items.Count < CInt(mstrRelationIndex) - 1
                                    CType(objNextItem, InputParameter).mcboComboBox.Items.Add("")
                                Loop
                                CType(objNextItem, InputParameter).mcboComboBox.Items.Add(mstrAttrvalue)
                            Else
                                CType(objNextItem, InputParameter).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                            End If
                            If CType(objNextItem, InputParameter).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                CType(objNextItem, InputParameter).PValue = mstrAttrvalue
                            End If
                            If mstrAttrvalue = "" Then
                                CType(objNextItem, InputParameter).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                            End If

                        ElseIf CType(objNextItem, InputParameter).PType = "VariableMultipleChoice" Then
                            If CType(objNextItem, InputParameter).mlstListBox.Items.Count < mstrRelationIndex Then
                                Do While CType(objNextItem, InputParameter).mlstListBox.Items.Count < CInt(mstrRelationIndex) - 1
                                    CType(objNextItem, InputParameter).mlstListBox.Items.Add("")
                                Loop
                                CType(objNextItem, InputParameter).mlstListBox.Items.Add(mstrAttrvalue)
                            Else
                                CType(objNextItem, InputParameter).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                            End If
                            If mstrAttrvalue = "" Then
                                CType(objNextItem, InputParameter).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                CType(objNextItem, InputParameter).mlstListBox.SetItemChecked(CInt(mstrRelationIndex) - 1, False)
                            End If
                        End If
                        ' PChoices uses the same %%$%% format as AttributeChoices.
                        strAttrSet = Split(CType(objNextItem, InputParameter).PChoices, "%%$%%", , CompareMethod.Binary)
                        If IsVarArrayFilled(strAttrSet) Then
                            If UBound(strAttrSet) >= CInt(mstrRelationIndex) - 1 Then
                                strAttrSet(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                            End If
                            intUB = UBound(strAttrSet)
                            strChoices = ""

                            For intLoop = 0 To intUB
                                strChoices &= strAttrSet(intLoop) & "%%$%%"
                            Next
                            strChoices = Left(strChoices, strChoices.Length - 5)

                            ' The rejoined string replaces PChoices even when the index was past
                            ' the end, in which case its content is unchanged.
                            CType(objNextItem, InputParameter).PChoices = strChoices

                            If CType(objNextItem, InputParameter).PType = "VariableMultipleChoice" Then
                                ' PValue holds one checked flag per choice, and flags for empty
                                ' choices are cleared exactly as in the Attribute branch.
                                Dim strLstBoxSet As Array = Split(CType(objNextItem, InputParameter).PValue, "%%$%%", , CompareMethod.Binary)
                                If IsVarArrayFilled(strAttrSet) Then
                                    For intLoop = 0 To intUB
                                        If intLoop <= UBound(strLstBoxSet) And strAttrSet(intLoop) = "" Then
                                            strLstBoxSet(intLoop) = 0
                                        End If
                                    Next
                                    Dim strLstBoxVal As String = ""
                                    For intCount As Integer = 0 To strLstBoxSet.Length - 1
                                        strLstBoxVal &= strLstBoxSet(intCount) & "%%$%%"
                                    Next
                                    strLstBoxVal = Left(strLstBoxVal, strLstBoxVal.Length - 5)
                                    CType(objNextItem, InputParameter).PValue = strLstBoxVal
                                End If
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Handles a relation stored as numbered collections such as "Size1", "Size2" and "Size3" in
    ''' mcolRelation, using the given name or mstrRelation as the prefix. Each collection found gets
    ''' the same per-item update as in UpdateRelatedParameter.
    ''' </summary>
    Private Function UpdateMultipleRelatedParameters(Optional ByVal pstrRelationName As String = Nothing) As Boolean
        Try
            Dim intLoopCount As Integer = 0
            ' The loop has no exit condition of its own. It stops only when an exception is
            ' raised, typically because the next numbered lookup fails, and the empty handler then
            ' returns. Every collection found before that point has already been fully updated.
            While True
                ' Counting starts at 1, so the first name tried is the prefix followed by "1".
                intLoopCount += 1
                Dim pcolRelation As Collection
                If Not pstrRelationName Is Nothing Then
                    pcolRelation = CType(clsInteractionInterface.mcolRelation(pstrRelationName & intLoopCount), Collection)
                Else
                    pcolRelation = CType(clsInteractionInterface.mcolRelation(mstrRelation & intLoopCount), Collection)
                End If
                ' A lookup result of Nothing makes this For Each throw, which also ends the While
                ' loop through the outer handler.
                For Each objNextItem As Object In pcolRelation
                    If Not objNextItem Is Nothing Then
                        Dim strAttrSet As String()
                        Dim intUB As Integer
                        Dim intLoop As Integer
                        Dim strChoices As String
                        ' Attribute items go through the same steps as the first branch of
                        ' UpdateRelatedParameter.
                        If TypeOf objNextItem Is Attribute Then
                            If CType(objNextItem, Attribute).AttributeType = "VariableChoice" Then
                                If CType(objNextItem, Attribute).mcboComboBox.Items.Count < mstrRelationIndex Then
                                    Do While CType(objNextItem, Attribute).mcboComboBox.Items.Count < CInt(mstrRelationIndex) - 1
                                        CType(objNextItem, Attribute).mcboComboBox.Items.Add("")
                                    Loop
                                    CType(objNextItem, Attribute).mcboComboBox.Items.Add(mstrAttrvalue)
                                Else
                                    CType(objNextItem, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                                End If
                                If CType(objNextItem, Attribute).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                    CType(objNextItem, Attribute).AttributeValue = mstrAttrvalue
                                End If
                                If mstrAttrvalue = "" Then
                                    CType(objNextItem, Attribute).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                End If
                            ElseIf CType(objNextItem, Attribute).AttributeType = "VariableMultipleChoice" Then
                                If CType(objNextItem, Attribute).mlstListBox.Items.Count < mstrRelationIndex Then
                                    Do While CType(objNextItem, Attribute).mlstListBox.Items.Count < CInt(mstrRelationIndex) - 1
                                        CType(objNextItem, Attribute).mlstListBox.Items.Add("")
                                    Loop
                                    CType(objNextItem, Attribute).mlstListBox.Items.Add(mstrAttrvalue)
                                Else
                                    CType(objNextItem, Attribute).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                                End If
                                If mstrAttrvalue = "" Then
                                    CType(objNextItem, Attribute).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                    CType(objNextItem, Attribute).mlstListBox.SetItemChecked(CInt(mstrRelationIndex) - 1, False)
                                End If
                            End If
                            ' The choices and flag rewriting below mirrors UpdateRelatedParameter,
                            ' so a change to the stored format in one method needs the same change
                            ' in the other.
                            strAttrSet = Split(CType(objNextItem, Attribute).AttributeChoices, "%%$%%", , CompareMethod.Binary)
                            If IsVarArrayFilled(strAttrSet) Then
                                If UBound(strAttrSet) >= CInt(mstrRelationIndex) - 1 Then
                                    strAttrSet(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                                End If
                                intUB = UBound(strAttrSet)
                                strChoices = ""

                                For intLoop = 0 To intUB
                                    strChoices &= strAttrSet(intLoop) & "%%$%%"
                                Next
                                strChoices = Left(strChoices, strChoices.Length - 5)

                                CType(objNextItem, Attribute).AttributeChoices = strChoices

                                If CType(objNextItem, Attribute).AttributeType = "VariableMultipleChoice" Then
                                    Dim strLstBoxSet As Array = Split(CType(objNextItem, Attribute).AttributeValue, "%%$%%", , CompareMethod.Binary)
                                    If IsVarArrayFilled(strAttrSet) Then
                                        For intLoop = 0 To intUB
                                            If intLoop <= UBound(strLstBoxSet) And strAttrSet(intLoop) = "" Then
                                                strLstBoxSet(intLoop) = 0
                                            End If
                                        Next
                                        Dim strLstBoxVal As String = ""
                                        For intCount As Integer = 0 To strLstBoxSet.Length - 1
                                            strLstBoxVal &= strLstBoxSet(intCount) & "%%$%%"
                                        Next
                                        strLstBoxVal = Left(strLstBoxVal, strLstBoxVal.Length - 5)
                                        CType(objNextItem, Attribute).AttributeValue = strLstBoxVal
                                    End If
                                End If
                            End If
                        ElseIf TypeOf objNextItem Is InputParameter Then

                            ' InputParameter items go through the same steps as the matching
                            ' branch of UpdateRelatedParameter.
                            If CType(objNextItem, InputParameter).PType = "VariableChoice" Then


                                If CType(objNextItem, InputParameter).mcboComboBox.Items.Count < mstrRelationIndex Then
                                    Do While CType(objNextItem, InputParameter).mcboComboBox.Items.Count < CInt(mstrRelationIndex) - 1
                                        CType(objNextItem, InputParameter).mcboComboBox.Items.Add("")
                                    Loop
                                    CType(objNextItem, InputParameter).mcboComboBox.Items.Add(mstrAttrvalue)
                                Else
                                    CType(objNextItem, InputParameter).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                                End If
                                If CType(objNextItem, InputParameter).mcboComboBox.SelectedIndex = CInt(mstrRelationIndex) - 1 Then
                                    CType(objNextItem, InputParameter).PValue = mstrAttrvalue
                                End If
                                If mstrAttrvalue = "" Then
                                    CType(objNextItem, InputParameter).mcboComboBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                End If

                            ElseIf CType(objNextItem, InputParameter).PType = "VariableMultipleChoice" Then
                                If CType(objNextItem, InputParameter).mlstListBox.Items.Count < mstrRelationIndex Then
                                    Do While CType(objNextItem, InputParameter).mlstListBox.Items.Count < CInt(mstrRelationIndex) - 1
                                        CType(objNextItem, InputParameter).mlstListBox.Items.Add("")
                                    Loop
                                    CType(objNextItem, InputParameter).mlstListBox.Items.Add(mstrAttrvalue)
                                Else
                                    CType(objNextItem, InputParameter).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                                End If
                                If mstrAttrvalue = "" Then
                                    CType(objNextItem, InputParameter).mlstListBox.Items(CInt(mstrRelationIndex) - 1) = "This option is not available"
                                    CType(objNextItem, InputParameter).mlstListBox.SetItemChecked(CInt(mstrRelationIndex) - 1, False)
                                End If
                            End If
                            strAttrSet = Split(CType(objNextItem, InputParameter).PChoices, "%%$%%", , CompareMethod.Binary)
                            If IsVarArrayFilled(strAttrSet) Then
                                If UBound(strAttrSet) >= CInt(mstrRelationIndex) - 1 Then
                                    strAttrSet(CInt(mstrRelationIndex) - 1) = mstrAttrvalue
                                End If
                                intUB = UBound(strAttrSet)
                                strChoices = ""

                                For intLoop = 0 To intUB
                                    strChoices &= strAttrSet(intLoop) & "%%$%%"
                                Next
                                strChoices = Left(strChoices, strChoices.Length - 5)

                                CType(objNextItem, InputParameter).PChoices = strChoices

                                If CType(objNextItem, InputParameter).PType = "VariableMultipleChoice" Then
                                    Dim strLstBoxSet As Array = Split(CType(objNextItem, InputParameter).PValue, "%%$%%", , CompareMethod.Binary)
                                    If IsVarArrayFilled(strAttrSet) Then
                                        For intLoop = 0 To intUB
                                            If intLoop <= UBound(strLstBoxSet) And strAttrSet(intLoop) = "" Then
                                                strLstBoxSet(intLoop) = 0
                                            End If
                                        Next
                                        Dim strLstBoxVal As String = ""
                                        For intCount As Integer = 0 To strLstBoxSet.Length - 1
                                            strLstBoxVal &= strLstBoxSet(intCount) & "%%$%%"
                                        Next
                                        strLstBoxVal = Left(strLstBoxVal, strLstBoxVal.Length - 5)
                                        CType(objNextItem, InputParameter).PValue = strLstBoxVal
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End While
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Builds a new CheckedListBox from mstrChoices and the flag string mstrAttrvalue, keeps it in
    ''' mlstListBox and returns it. On any error it logs and returns Nothing. Because mlstListBox is
    ''' replaced on each call, the update methods above act on the list from the latest call.
    ''' </summary>
    Public Function GetListBox(Optional ByVal pObjContainer As Control = Nothing) As Control

        Try

            mlstListBox = New System.Windows.Forms.CheckedListBox

            mlstListBox.Left = 135
            ' CheckOnClick makes a single click toggle the check mark instead of first selecting
            ' the row.
            mlstListBox.CheckOnClick = True

            ' In Visual Basic a String compared with Nothing equals the empty string, so both
            ' tests reject the same values, and empty choices leave the list with no items.
            If Not mstrChoices = Nothing And Not mstrChoices = "" Then

                ' Only VariableMultipleChoice choices use the %%$%% delimiter and the 300-wide
                ' box; any other type is read as a comma-separated list.
                If UCase(mstrType) = UCase("VariableMultipleChoice") Then
                    mlstListBox.Width = 300
                    mlstListBox.Items.AddRange(Split(mstrChoices, "%%$%%", , CompareMethod.Binary))
                Else
                    mlstListBox.Items.AddRange(Split(mstrChoices, ",", , CompareMethod.Binary))
                End If

            End If

            Dim pstrAttrSet As Array
            Dim pintLoop As Integer

            ' mstrAttrvalue is read as one flag per item, in item order. Example: "0%%$%%1%%$%%1"
            ' checks the second and third items. A "1" at a position with no item makes
            ' SetItemChecked throw, so the handler below returns Nothing.
            pstrAttrSet = Split(mstrAttrvalue, "%%$%%", , CompareMethod.Binary)

            For pintLoop = 0 To pstrAttrSet.Length - 1
                ' Only the exact text "1" checks an item; "0" or any other flag leaves it
                ' unchecked.
                If pstrAttrSet(pintLoop) = "1" Then
                    mlstListBox.SetItemChecked(pintLoop, True)
                End If
            Next

            ' Runs after the checks are applied, so an empty choice ends up unchecked with
            ' placeholder text even if its flag was "1".
            For pintLoop = 0 To mlstListBox.Items.Count - 1
                If mlstListBox.Items(pintLoop) = "" Then
                    mlstListBox.Items(pintLoop) = "This option is not available"
                    mlstListBox.SetItemChecked(pintLoop, False)
                End If
            Next

            ' Handlers are attached last, so the SetItemChecked calls above do not raise ItemCheck
            ' into ListboxControl_ItemCheck.
            AddHandler mlstListBox.ItemCheck, AddressOf ListboxControl_ItemCheck
            ' Enter uses the EventArgs overload of ShowHelpOnEnter, and the two mouse events below
            ' use the MouseEventArgs overload.
            AddHandler mlstListBox.Enter, AddressOf ShowHelpOnEnter
            AddHandler mlstListBox.MouseClick, AddressOf ShowHelpOnEnter
            AddHandler mlstListBox.MouseDoubleClick, AddressOf ShowHelpOnEnter

            Return mlstListBox

        Catch ex As Exception
            ' Any failure, including an out-of-range flag, returns Nothing to the caller, although
            ' mlstListBox still refers to the partly built list.
            LogException(ex, "Arrtibute.GetListBox")
            Return Nothing
        End Try

    End Function

End Class
