' Copies a changed text into the variable-choice controls related to this Attribute. A text-type
' node among the given parent's relations supplies the text; failing that, the caller's senderText
' is used. The text is written to slot mstrRelationIndex of each related Attribute or
' InputParameter, both in its combo box items and in its %%$%%-joined choices string. The numbered
' "Parent Node" keys of clsInteractionInterface.mcolRelation are walked from 1 to its Count. Any
' exception ends the update where it stands and is only logged.
Option Explicit On

Imports REngineSpellChecker
Imports REngineChabby.Chabby
Imports REnginePathManager.PathManager
Imports REngineInteractionManager
Imports REngineInteractionManager.clsParameterManager

Partial Public Class Attribute

#Region "New methods for on typecahnge changes in param type"
    ''' <summary>
    ''' mstrRelationIndex is read as a 1-based position, and its value minus one is used as the
    ''' zero-based index in every target.
    ''' </summary>
    Private Function UpdateParameterOnTypeChange(Optional ByVal ParentIndex As String = Nothing, Optional ByVal senderText As String = Nothing) As Boolean
        Try
            Dim lngCounter As Integer = 0
            Dim key As String = String.Empty
            ' "0" maps to the unnumbered key. Any other value is appended, so "3" gives "Parent
            ' Node3", and an omitted ParentIndex, appended as nothing, also gives "Parent Node".
            If ParentIndex = "0" Then
                key = "Parent Node"
            Else
                key = "Parent Node" & ParentIndex
            End If
            ' When several text nodes exist, the last one in the collection supplies the text.
            ' When there are none, the caller's senderText stands.
            For Each objInputParameter In clsInteractionInterface.mcolRelation(key)
                If objInputParameter IsNot Nothing Then
                    If TypeOf objInputParameter Is Attribute Then
                        ' The node type is lowered before the comparison, so "Text Only" also
                        ' matches.
                        If CType(objInputParameter, Attribute).AttributeNodeType.ToLower = "text only" Or CType(objInputParameter, Attribute).AttributeNodeType.ToLower = "text with image on left" Or CType(objInputParameter, Attribute).AttributeNodeType.ToLower = "text with image on right" Then
                            senderText = CType(objInputParameter, Attribute).AttributeNodeTextValue
                        Else
                            senderText = senderText
                        End If
                    End If
                End If
            Next
            Dim Noofrels As Integer = 0
            Noofrels = clsInteractionInterface.mcolRelation.Count
            ' Visits "Parent Node1" through "Parent NodeN", where N is the entry count of
            ' mcolRelation; the unnumbered "Parent Node" entry is not among them. A missing
            ' numbered key raises, which stops the whole walk.
            For lngCounter = 1 To Noofrels
                Dim keycollection As String = "Parent Node" & lngCounter
                Dim colChoices As Collection = clsInteractionInterface.mcolRelation(keycollection)
                For Each attributeObj In colChoices
                    'Checking the parent attribute has object not null.
                    If attributeObj IsNot Nothing Then
                        If TypeOf attributeObj Is Attribute Then

                            If CType(attributeObj, Attribute).AttributeType = "VariableChoice" Then

                                Dim selIndex1 As Object = CType(attributeObj, Attribute).mcboComboBox.SelectedIndex
                                ' When the list is shorter than the index it is padded with empty
                                ' entries and the text is appended at the index;
                                ' otherwise the entry at index - 1 is overwritten.
                                If CType(attributeObj, Attribute).mcboComboBox.Items.Count < Me.mstrRelationIndex Then
                                    ' With mstrRelationIndex 4 and two items, one empty item is
                                    ' added to make three, and the text lands as the fourth item,
                                    ' at index 3.
                                    Do While CType(attributeObj, Attribute).mcboComboBox.Items.Count < CInt(Me.mstrRelationIndex) - 1
                                        CType(attributeObj, Attribute).mcboComboBox.Items.Add("")
                                    Loop
                                    CType(attributeObj, Attribute).mcboComboBox.Items.Add(senderText)
                                Else
                                    CType(attributeObj, Attribute).mcboComboBox.Items(CInt(Me.mstrRelationIndex) - 1) = senderText
                                End If

                                ' If the changed slot is the selected one, the stored value
                                ' follows it, so AttributeValue matches the new text.
                                If CType(attributeObj, Attribute).mcboComboBox.SelectedIndex = CInt(Me.mstrRelationIndex) - 1 Then
                                    CType(attributeObj, Attribute).AttributeValue = senderText
                                End If

                                ' An empty text has already cleared AttributeValue above, but the
                                ' slot shows this placeholder instead of a blank item.
                                If senderText = "" Then
                                    CType(attributeObj, Attribute).mcboComboBox.Items(CInt(Me.mstrRelationIndex) - 1) = "This option is not available"
                                End If

                            End If

                            ' This runs for every related Attribute, whatever its AttributeType.
                            Dim strChoices_1() As String
                            strChoices_1 = Split(CType(attributeObj, Attribute).AttributeChoices, "%%$%%")

                            If IsVarArrayFilled(strChoices_1) Then
                                ' The slot is replaced only if the list already reaches it; a
                                ' shorter list is not padded and is written back unchanged.
                                ' Example: "A%%$%%B%%$%%C" with index 2 and text X becomes
                                ' "A%%$%%X%%$%%C".
                                If UBound(strChoices_1) >= CInt(Me.mstrRelationIndex) - 1 Then
                                    strChoices_1(CInt(Me.mstrRelationIndex) - 1) = senderText
                                End If
                                Dim intUpperBound As Integer
                                intUpperBound = UBound(strChoices_1)
                                Dim strcnew As String = ""
                                For lngCount As Integer = 0 To intUpperBound
                                    strcnew = strcnew + strChoices_1(lngCount) + "%%$%%"
                                Next
                                ' Removes the five-character delimiter added after the last
                                ' element.
                                strcnew = Left(strcnew, strcnew.Length - 5)

                                CType(attributeObj, Attribute).AttributeChoices = strcnew
                            End If
                        ElseIf TypeOf attributeObj Is InputParameter Then

                            ' Mirrors the Attribute branch through PType, PValue and PChoices,
                            ' with the same padding, selection refresh, placeholder and choices
                            ' rewrite.
                            If CType(attributeObj, InputParameter).PType = "VariableChoice" Then

                                If CType(attributeObj, InputParameter).mcboComboBox.Items.Count < Me.mstrRelationIndex Then
                                    Do While CType(attributeObj, InputParameter).mcboComboBox.Items.Count < CInt(Me.mstrRelationIndex) - 1
                                        CType(attributeObj, InputParameter).mcboComboBox.Items.Add("")
                                    Loop
                                    CType(attributeObj, InputParameter).mcboComboBox.Items.Add(senderText)
                                Else
                                    CType(attributeObj, InputParameter).mcboComboBox.Items(CInt(Me.mstrRelationIndex) - 1) = senderText
                                End If

                                If CType(attributeObj, InputParameter).mcboComboBox.SelectedIndex = CInt(Me.mstrRelationIndex) - 1 Then
                                    CType(attributeObj, InputParameter).PValue = senderText
                                End If

                                If senderText = "" Then
                                    CType(attributeObj, InputParameter).mcboComboBox.Items(CInt(Me.mstrRelationIndex) - 1) = "This option is not available"
                                End If

                            End If
                            Dim strChoices_1() As String
                            strChoices_1 = Split(CType(attributeObj, InputParameter).PChoices, "%%$%%")

                            If IsVarArrayFilled(strChoices_1) Then
                                If UBound(strChoices_1) >= CInt(Me.mstrRelationIndex) - 1 Then
                                    strChoices_1(CInt(Me.mstrRelationIndex) - 1) = senderText
                                End If
                                Dim intUpperBound As Integer
                                intUpperBound = UBound(strChoices_1)
                                Dim strcnew As String = ""
                                For lngCount As Integer = 0 To intUpperBound
                                    strcnew = strcnew + strChoices_1(lngCount) + "%%$%%"
                                Next
                                strcnew = Left(strcnew, strcnew.Length - 5)

                                CType(attributeObj, InputParameter).PChoices = strcnew
                            End If
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' A missing relation key or a non-numeric mstrRelationIndex lands here, and the
            ' changes already made stay in place.
            LogException(ex, "Arrtibute.UpdateParameterOnTypeChange")
        End Try
    End Function

#End Region

End Class
