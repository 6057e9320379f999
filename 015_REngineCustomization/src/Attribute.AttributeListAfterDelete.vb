' Renumbers one attribute after an item has been deleted from a repeating collection, then brings
' every string and shared lookup that embeds its number into line with the new value. The
' collection identifier is rewritten first, because each later step builds keys or suffixes from
' it. The relation and dependent-on strings are rewritten next, and the dependent-on entries are
' registered in clsInteractionInterface.mcolRelation. The entries for this attribute in
' mcolInPlaceCustomization, mcolPreprocessorObjects (flash only) and mcolReferenceControls are
' then re-keyed. In these three lookups an empty slot is filled from the key one number higher.
Partial Public Class Attribute

#Region "Updating Control and Culture Attributes"


    ''' <summary>
    ''' index is the attribute's new number and deletedIdentifier is the number that was removed.
    ''' recursive chooses whether the part after "$" (False) or the part before it (True) gets
    ''' index. Steps that run outside the inner Try blocks stop the whole method on any error, which
    ''' is then logged.
    ''' </summary>
    Private Sub UpdateAttributeList_AfterDelete(ByVal _inputParameter As InputParameter, ByVal _tempAttribute As Attribute, ByVal index As Integer, ByVal deletedIdentifier As Integer, ByVal recursive As Boolean)
        Dim lstrRelationArray() As String
        Dim lstrDependentOnArray() As String
        Dim lstrReferenceIDArray() As String
        Dim lstrNewRelation As String
        Dim lstrCurrentCollectionIdentifier As String
        Dim lstrCurrentRelationIndex As String
        Dim lintLoop1, lintUBound1, lintLoop2 As Integer
        Dim lcolReferenceControls As Collection
        Dim ltempControl As Control
        Dim lstrNewDependentOn As String
        Dim lstrTempCurDependentOnIdentifier As String
        Dim lstrNewDependentOnforIdentifier As String
        Dim ltempAttributes As Attribute
        Dim lstrColNameSuffixSep As String
        Dim lstrDelIndex1 As String
        Try
            lstrDelIndex1 = String.Empty
            ' Non-recursive: "3$7" with index 5 becomes "3$5". A plain identifier is replaced
            ' outright by index.
            If Not recursive Then
                If _tempAttribute.AttributeCollectionIdentifer.Contains("$") Then
                    lstrDelIndex1 = _tempAttribute.AttributeCollectionIdentifer.ToString.Split("$")(0) & "$" & index
                    _tempAttribute.AttributeCollectionIdentifer = lstrDelIndex1
                Else
                    _tempAttribute.AttributeCollectionIdentifer = index
                End If
            Else
                If _tempAttribute.AttributeCollectionIdentifer.Contains("$") Then
                    ' Recursive: "3$7" with index 2 becomes "2$7". Replace swaps every occurrence
                    ' of the old prefix plus "$", not only the first.
                    _tempAttribute.AttributeCollectionIdentifer = Replace(_tempAttribute.AttributeCollectionIdentifer, _tempAttribute.AttributeCollectionIdentifer.ToString.Split("$")(0) & "$", index & "$")
                Else
                    _tempAttribute.AttributeCollectionIdentifer = index
                End If
            End If

            ' A Nothing relation fails this test in VB, so the Else branch turns it into an empty
            ' string.
            If _tempAttribute.AttributeRelation <> "" Then
                ' CDbl is used as a Boolean here, so identifier "0" skips the rewrite. AndAlso
                ' keeps "$" identifiers away from CDbl, but any other non-numeric value throws
                ' into the outer Catch.
                If Not _tempAttribute.AttributeCollectionIdentifer.Contains("$") AndAlso CDbl(_tempAttribute.AttributeCollectionIdentifer) Then
                    lstrNewRelation = String.Empty
                    lstrCurrentRelationIndex = _tempAttribute.AttributeRelation
                    ' Reads the old number from the second space-separated token of the first
                    ' comma entry. For "x c5,y c5" the token is "c5", giving "5". A first entry
                    ' without a space throws here.
                    lstrCurrentCollectionIdentifier = _tempAttribute.AttributeRelation.Split(",")(0).Split(" ")(1).Substring(1)
                    ' Some interaction types put a longer prefix before the number. Two characters
                    ' are dropped for the game show and five for the branching simulations,
                    ' instead of one.
                    If mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "grader game show" Then
                        lstrCurrentCollectionIdentifier = _tempAttribute.AttributeRelation.Split(",")(0).Split(" ")(1).Substring(2)
                    ElseIf mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "explorative branching simulation with picture and video" Or _
                    mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "explorative branching simulation with picture, text and video" Or _
                    mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "explorative branching simulation with text" Then
                        lstrCurrentCollectionIdentifier = _tempAttribute.AttributeRelation.Split(",")(0).Split(" ")(1).Substring(5)
                    End If
                    ' The relation is rebuilt only when its stored number differs from the new
                    ' identifier.
                    If lstrCurrentCollectionIdentifier <> _tempAttribute.AttributeCollectionIdentifer Then
                        lstrRelationArray = lstrCurrentRelationIndex.Split(",")
                        If IsVarArrayFilled(lstrRelationArray) Then
                            lintUBound1 = UBound(lstrRelationArray)
                            For lintLoop1 = 0 To lintUBound1
                                If lstrRelationArray(lintLoop1) <> "" Then
                                    ' Each entry loses as many trailing characters as the old
                                    ' number has and gets the new one. With old "5" and new "4",
                                    ' "x c5,y c5" becomes "x c4,y c4,".
                                    lstrNewRelation += Left(lstrRelationArray(lintLoop1), lstrRelationArray(lintLoop1).Length - lstrCurrentCollectionIdentifier.Length) + _tempAttribute.AttributeCollectionIdentifer + ","
                                End If
                            Next lintLoop1
                            _tempAttribute.AttributeRelation = lstrNewRelation
                            ' Drops the trailing comma added by the loop.
                            _tempAttribute.AttributeRelation = Left(_tempAttribute.AttributeRelation, _tempAttribute.AttributeRelation.Length - 1)
                        Else
                            ' Fallback when the split yields nothing usable: the last character is
                            ' replaced by the identifier.
                            _tempAttribute.AttributeRelation = Left(_tempAttribute.AttributeRelation, _tempAttribute.AttributeRelation.Length - 1) & _tempAttribute.AttributeCollectionIdentifer
                        End If
                    End If
                End If
            Else
                _tempAttribute.AttributeRelation = ""
            End If
            ' Errors in the dependency step are swallowed, so the re-keying below still runs.
            Try
                If _tempAttribute.AttributeDependentOn <> "" Then
                    ' A "$" identifier makes CDbl throw, so dependencies are skipped for such
                    ' attributes. Identifier "0" is skipped as well.
                    If CDbl(_tempAttribute.AttributeCollectionIdentifer) Then
                        lstrNewDependentOn = _tempAttribute.AttributeDependentOn
                        lstrTempCurDependentOnIdentifier = _tempAttribute.AttributeDependentOn.Split(",")(0).Split(" ")(1).Substring(1)
                        If mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "grader game show" Then
                            lstrTempCurDependentOnIdentifier = _tempAttribute.AttributeDependentOn.Split(",")(0).Split(" ")(1).Substring(2)
                        ElseIf mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "explorative branching simulation with picture and video" Or _
                        mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "explorative branching simulation with picture, text and video" Or _
                        mfrmXmlEditor.InteractionObject.InteractionName.ToLower = "explorative branching simulation with text" Then
                            lstrTempCurDependentOnIdentifier = _tempAttribute.AttributeDependentOn.Split(",")(0).Split(" ")(1).Substring(5)
                        End If

                        ' Skipped when the new number is already followed by a comma in the
                        ' string. For "a q5,b q5", old "5" and new "4", the Replace gives "a q4,b
                        ' q5".
                        If lstrNewDependentOn.Contains(_tempAttribute.AttributeCollectionIdentifer & ",") = False Then
                            lstrNewDependentOn = Replace(lstrNewDependentOn, lstrTempCurDependentOnIdentifier & ",", _tempAttribute.AttributeCollectionIdentifer & ",")
                            ' The last entry has no trailing comma, so its tail is swapped
                            ' separately. Continuing the example, the result is "a q4,b q4".
                            lstrNewDependentOn = Left(lstrNewDependentOn, lstrNewDependentOn.Length - lstrTempCurDependentOnIdentifier.Length) & _tempAttribute.AttributeCollectionIdentifer
                            _tempAttribute.AttributeDependentOn = lstrNewDependentOn
                        End If
                        ' mstrRelation is a class field, so the dependency string stays on the
                        ' instance after this call.
                        mstrRelation = _tempAttribute.AttributeDependentOn
                        lstrDependentOnArray = mstrRelation.Split(",")
                        If IsVarArrayFilled(lstrDependentOnArray) Then
                            lintUBound1 = UBound(lstrDependentOnArray)
                            For lintLoop1 = 0 To lintUBound1
                                If lstrDependentOnArray(lintLoop1) <> "" Then
                                    Try
                                        ' Collection.Item throws on an unknown key; the Catch
                                        ' creates the group and stores it under that key. The
                                        ' attribute is appended without checking whether the group
                                        ' already holds it.
                                        lcolReferenceControls = clsInteractionInterface.mcolRelation.Item(lstrDependentOnArray(lintLoop1))
                                        lcolReferenceControls.Add(_tempAttribute)
                                    Catch ex As Exception
                                        lcolReferenceControls = New Collection
                                        lcolReferenceControls.Add(_tempAttribute)
                                        clsInteractionInterface.mcolRelation.Add(lcolReferenceControls, lstrDependentOnArray(lintLoop1))
                                    End Try
                                End If
                            Next lintLoop1
                        End If
                    End If
                Else
                    _tempAttribute.AttributeDependentOn = ""
                End If
            Catch ex As Exception

            End Try
            Try
                If _tempAttribute.AttributeCollectionIdentifer <> "" Then
                    Try
                        ' Drops the entry that sits at the new key when the number is at or past
                        ' the deleted one, so the slot can be refilled. "$" identifiers make CDbl
                        ' throw and skip the removal.
                        If CDbl(_tempAttribute.AttributeCollectionIdentifer) >= deletedIdentifier Then
                            clsInteractionInterface.mcolInPlaceCustomization.Remove(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                        End If

                    Catch ex As Exception

                    End Try
                    ' + binds tighter than &, and with a string operand it adds numerically. For
                    ' "Title" and "3" the entry at "Title4" is copied under "Title3". The "Title4"
                    ' key itself is not removed here.
                    If clsInteractionInterface.mcolInPlaceCustomization.Contains(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer) = False Then
                        ltempControl = clsInteractionInterface.mcolInPlaceCustomization.Item(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer + 1)
                        clsInteractionInterface.mcolInPlaceCustomization.Add(ltempControl, _tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                    Else
                        ' Removing and re-adding under the same key moves the entry to the end of
                        ' the collection's order.
                        ltempControl = clsInteractionInterface.mcolInPlaceCustomization.Item(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                        clsInteractionInterface.mcolInPlaceCustomization.Remove(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                        clsInteractionInterface.mcolInPlaceCustomization.Add(ltempControl, _tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                ' Preprocessor objects are kept only for attributes whose display control is
                ' flash.
                If _tempAttribute.Displaycontrol.ToString.ToLower = "flash" Then
                    If _tempAttribute.AttributeCollectionIdentifer <> "" Then
                        Try
                            If CDbl(_tempAttribute.AttributeCollectionIdentifer) >= deletedIdentifier Then
                                clsInteractionInterface.mcolPreprocessorObjects.Remove(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                            End If

                        Catch ex As Exception

                        End Try

                        If clsInteractionInterface.mcolPreprocessorObjects.Contains(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer) = False Then
                            ltempAttributes = clsInteractionInterface.mcolPreprocessorObjects.Item(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer + 1)
                            clsInteractionInterface.mcolPreprocessorObjects.Add(ltempAttributes, _tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                        Else
                            ltempAttributes = clsInteractionInterface.mcolPreprocessorObjects.Item(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                            clsInteractionInterface.mcolPreprocessorObjects.Remove(_tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                            ' Unlike the other lookups, this branch stores _tempAttribute itself
                            ' under the key rather than the object it just read.
                            clsInteractionInterface.mcolPreprocessorObjects.Add(_tempAttribute, _tempAttribute.AttributeName & _tempAttribute.AttributeCollectionIdentifer)
                        End If
                    End If
                End If

            Catch ex As Exception

            End Try

            If _tempAttribute.ReferenceID <> "" Then
                lstrReferenceIDArray = _tempAttribute.ReferenceID.Split(",")
                If IsVarArrayFilled(lstrReferenceIDArray) Then
                    lintUBound1 = UBound(lstrReferenceIDArray)
                    For lintLoop1 = 0 To lintUBound1
                        If lstrReferenceIDArray(lintLoop1) <> "" Then
                            ' The key is reference ID, then identifier, then the count-relation
                            ' index when that value evaluates True. The same suffix is kept for
                            ' the plain-identifier keys below.
                            lstrNewDependentOnforIdentifier = IIf(_tempAttribute.AttributeCountRelationIndex, lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer & _tempAttribute.AttributeCountRelationIndex, lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer)
                            lstrColNameSuffixSep = ""
                            lstrColNameSuffixSep = IIf(_tempAttribute.AttributeCountRelationIndex, _tempAttribute.AttributeCountRelationIndex, "")
                            Try
                                ' If no group exists under this key, Item throws and the reference
                                ' ID is skipped entirely.
                                lcolReferenceControls = clsInteractionInterface.mcolReferenceControls.Item(lstrNewDependentOnforIdentifier)
                                Try
                                    If _tempAttribute.AttributeCollectionIdentifer.Contains("$") = True Then
                                        ' For "$" identifiers the number after "$" is compared
                                        ' with deletedIdentifier; it is also reused below to find
                                        ' the next slot.
                                        lintLoop2 = _tempAttribute.AttributeCollectionIdentifer.ToString.Split("$")(1)
                                        If lintLoop2 >= deletedIdentifier Then
                                            clsInteractionInterface.mcolReferenceControls.Remove(lstrNewDependentOnforIdentifier)
                                        End If

                                    ElseIf CDbl(_tempAttribute.AttributeCollectionIdentifer) >= deletedIdentifier Then
                                        clsInteractionInterface.mcolReferenceControls.Remove(lstrNewDependentOnforIdentifier)
                                    End If

                                Catch ex As Exception

                                End Try
                                If _tempAttribute.AttributeCollectionIdentifer.Contains("$") = True Then
                                    If clsInteractionInterface.mcolReferenceControls.Contains(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer) = False Then
                                        ' For ID "R", identifier "2$3" and deleted 3, "R2$3" is
                                        ' removed above, then refilled from "R2$4". No
                                        ' count-relation suffix is used on this path.
                                        lcolReferenceControls = clsInteractionInterface.mcolReferenceControls(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer.ToString.Split("$")(0) & "$" & lintLoop2 + 1)
                                        clsInteractionInterface.mcolReferenceControls.Add(lcolReferenceControls, lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer)
                                    Else
                                        lcolReferenceControls = clsInteractionInterface.mcolReferenceControls(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer)
                                        clsInteractionInterface.mcolReferenceControls.Remove(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer)
                                        clsInteractionInterface.mcolReferenceControls.Add(lcolReferenceControls, lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer)
                                    End If

                                Else
                                    If clsInteractionInterface.mcolReferenceControls.Contains(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer & lstrColNameSuffixSep) = False Then
                                        ' For ID "R", identifier "4" and suffix "", a missing "R4"
                                        ' is filled from "R5"; a suffix is appended to both keys
                                        ' alike.
                                        lcolReferenceControls = clsInteractionInterface.mcolReferenceControls(lstrReferenceIDArray(lintLoop1) & CDbl(_tempAttribute.AttributeCollectionIdentifer) + 1 & lstrColNameSuffixSep)
                                        clsInteractionInterface.mcolReferenceControls.Add(lcolReferenceControls, lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer & lstrColNameSuffixSep)
                                    Else
                                        lcolReferenceControls = clsInteractionInterface.mcolReferenceControls(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer & lstrColNameSuffixSep)
                                        clsInteractionInterface.mcolReferenceControls.Remove(lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer & lstrColNameSuffixSep)
                                        clsInteractionInterface.mcolReferenceControls.Add(lcolReferenceControls, lstrReferenceIDArray(lintLoop1) & _tempAttribute.AttributeCollectionIdentifer & lstrColNameSuffixSep)
                                    End If
                                End If

                            Catch ex As Exception

                            End Try
                        End If
                    Next lintLoop1
                End If
            End If
        Catch ex As Exception
            ' Only errors that escape the inner Try blocks reach here. The method then ends early
            ' with later steps undone.
            LogException(ex, "Arrtibute.UpdateAttributeList_AfterDelete")
        Finally
            ' Releases the local references whether the method finished or failed.
            lcolReferenceControls = Nothing
            lstrNewDependentOnforIdentifier = Nothing
            ltempControl = Nothing
            lstrReferenceIDArray = Nothing
            lstrRelationArray = Nothing
        End Try
    End Sub

#End Region


End Class
