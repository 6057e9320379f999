' Builds fresh copies of an interaction's parameter tree so that each item of a collection gets
' its own parameters and attributes. FillParameterList walks an array of InputParameter and copies
' each field. It recurses into nested parameter lists and into every item of a Collection or
' FixedCollection, and FillAttributeList copies each parameter's attributes the same way. A
' non-zero collection counter ties the copy to that numbered item: the last character of relation
' and dependency keys is replaced by the counter, and an identifier path joined with "$" is built.
' Most values are reset to defaults, while some attribute values come from the last entry of
' paramList or from addcontrol.
Imports System.Collections.ObjectModel
Imports System.Xml

Imports REngineCustomization.Utility
Imports REngineCustomization.Constants
Imports REngineCustomization.CustomControl

Partial Public Class InteractionInterface

#Region "Properties"


#End Region

#Region "Methods"


    ''' <summary>
    ''' This method is used to fill paramters for collections
    ''' </summary>
    Private Function FillParameterList(ByVal pusrInputParameters() As InputParameter, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Integer = 0, Optional ByVal pCollectionParameter As InputParameter = Nothing, Optional ByVal addcontrol As String = Nothing) As InputParameter()

        ' Copies each input parameter into a new InputParameter. A counter of 0 means the
        ' parameter is not inside a collection item, so keys are copied unchanged. Any exception
        ' is caught silently and the function returns Nothing, because the result is only assigned
        ' after the loop. Such exceptions include a null array, or more than 32767 entries
        ' overflowing the Int16 count. An empty array yields an empty array, since ReDim to -1
        ' creates zero slots.
        Try
            Dim pintCount As Int16
            Dim plstSelected As Int16
            Dim pusrSelectedParameteList() As InputParameter
            Dim pusrNewParameter As InputParameter
            Dim pstrPDependentOn As String
            Dim parrCountRelation() As String
            Dim pintCountRelationCounter As Integer
            Dim pintUBound As Integer
            Dim pstrCountRelation As String

            pintCount = pusrInputParameters.Length


            ReDim pusrSelectedParameteList(pintCount - 1)

            For plstSelected = 0 To pintCount - 1
                pusrNewParameter = New InputParameter

                With pusrNewParameter
                    .PName = pusrInputParameters(plstSelected).PName
                    .PType = pusrInputParameters(plstSelected).PType
                    .PSource = pusrInputParameters(plstSelected).PSource
                    ' Only variable choices, collection sizes and parameters with a relation keep
                    ' their current value; every other copy starts again from its default value.
                    If pusrInputParameters(plstSelected).PType = "VariableChoice" Or pusrInputParameters(plstSelected).PRelation <> "" Or pusrInputParameters(plstSelected).PType = "CollectionSize" Then
                        .PValue = pusrInputParameters(plstSelected).PValue
                    Else
                        .PValue = pusrInputParameters(plstSelected).PDefaultValue
                    End If
                    .PDefaultValue = pusrInputParameters(plstSelected).PDefaultValue
                    .PHelp = pusrInputParameters(plstSelected).PHelp
                    .PMandatory = pusrInputParameters(plstSelected).PMandatory
                    .PMax = pusrInputParameters(plstSelected).PMax
                    .PMin = pusrInputParameters(plstSelected).PMin
                    .PDisplayText = pusrInputParameters(plstSelected).PDisplayText
                    ' These fields are copied as they are, whatever the counter.
                    .InteractionXMLPath = pusrInputParameters(plstSelected).InteractionXMLPath
                    .ParameterKey = pusrInputParameters(plstSelected).ParameterKey
                    .clsInteractionInterface = pusrInputParameters(plstSelected).clsInteractionInterface

                    If pusrInputParameters(plstSelected).PRelation <> "" Then
                        If pintCollectionCounter <> 0 Then
                            ' Inside a collection item the last character of the relation key is
                            ' dropped and the counter appended, so "Size1" with counter 3 becomes
                            ' "Size3". Only one character is dropped, so with counter 12 it
                            ' becomes "Size12".
                            .PRelation = Left(pusrInputParameters(plstSelected).PRelation, pusrInputParameters(plstSelected).PRelation.Length - 1) & pintCollectionCounter
                        Else
                            .PRelation = pusrInputParameters(plstSelected).PRelation
                        End If
                    Else
                        .PRelation = ""
                    End If
                    ' The relation index is copied unchanged even when the relation key itself is
                    ' renumbered.
                    .PRelationIndex = pusrInputParameters(plstSelected).PRelationIndex


                    If pusrInputParameters(plstSelected).PDependentOn <> "" Then
                        If pintCollectionCounter <> 0 Then
                            pstrPDependentOn = pusrInputParameters(plstSelected).PDependentOn
                            ' Every "1," is renumbered first, then the final character is
                            ' replaced, so "a1,b1" with counter 2 becomes "a2,b1" and then
                            ' "a2,b2".
                            pstrPDependentOn = Replace(pstrPDependentOn, "1,", pintCollectionCounter & ",")
                            pstrPDependentOn = Left(pstrPDependentOn, pstrPDependentOn.Length - 1) & pintCollectionCounter
                            .PDependentOn = pstrPDependentOn
                        Else
                            .PDependentOn = pusrInputParameters(plstSelected).PDependentOn
                        End If
                    Else
                        .PDependentOn = ""
                    End If


                    If pusrInputParameters(plstSelected).PCountRelation <> "" Then
                        If pintCollectionCounter <> 0 Then

                            pstrCountRelation = pusrInputParameters(plstSelected).PCountRelation
                            ' The count relation may hold several comma-separated keys. Each
                            ' non-empty key gets its last character replaced by the counter, and
                            ' the trailing comma is trimmed after the loop, so "c1,d1" with
                            ' counter 4 becomes "c4,d4".
                            parrCountRelation = pstrCountRelation.Split(",")
                            'Done as some version does not have 3rd attribute so split function does not return anything
                            'Then it generates error array has no element
                            If IsVarArrayFilled(parrCountRelation) Then

                                pintUBound = UBound(parrCountRelation)
                                .PCountRelation = ""
                                'if no countrelation rel is specified in parameter by the developer 
                                'if condition is added to avoid array null exception

                                For pintCountRelationCounter = 0 To pintUBound
                                    If parrCountRelation(pintCountRelationCounter) <> "" Then
                                        .PCountRelation = .PCountRelation & Left(parrCountRelation(pintCountRelationCounter), parrCountRelation(pintCountRelationCounter).Length - 1) & pintCollectionCounter & ","
                                    End If
                                Next
                                .PCountRelation = Left(.PCountRelation, .PCountRelation.Length - 1)
                            Else
                                ' When IsVarArrayFilled rejects the split result, the whole string
                                ' is treated as a single key and renumbered by its last character.
                                .PCountRelation = Left(pusrInputParameters(plstSelected).PCountRelation, pusrInputParameters(plstSelected).PCountRelation.Length - 1) & pintCollectionCounter

                            End If
                        Else
                            .PCountRelation = pusrInputParameters(plstSelected).PCountRelation
                        End If
                    Else
                        .PCountRelation = ""
                    End If

                    .PCountRelationIndex = pusrInputParameters(plstSelected).PCountRelationIndex


                    If pusrInputParameters(plstSelected).PCountDependentOn <> "" Then
                        If pintCollectionCounter <> 0 Then
                            ' Same last-character renumbering as the relation key above.
                            .PCountDependentOn = Left(pusrInputParameters(plstSelected).PCountDependentOn, pusrInputParameters(plstSelected).PCountDependentOn.Length - 1) & pintCollectionCounter
                        Else
                            .PCountDependentOn = pusrInputParameters(plstSelected).PCountDependentOn
                        End If
                    Else
                        .PCountDependentOn = ""
                    End If
                    .ReferenceID = pusrInputParameters(plstSelected).ReferenceID
                    .IsCompliantParameter = pusrInputParameters(plstSelected).IsCompliantParameter

                    ' PParent and PChoices are assigned only when set on the source; otherwise the
                    ' copy keeps whatever the InputParameter constructor gives.
                    If pusrInputParameters(plstSelected).PParent Is Nothing Then
                    Else
                        .PParent = pusrInputParameters(plstSelected).PParent
                    End If
                    If pusrInputParameters(plstSelected).PChoices Is Nothing Then
                    Else
                        .PChoices = pusrInputParameters(plstSelected).PChoices
                    End If

                    ' The collection identifier is set only when a collection parameter is passed.
                    ' Inside an item it extends the parent's identifier, so parent "2" and counter
                    ' 3 give "2$3", and a parent without one gives just "3". With counter 0 it is
                    ' cleared.
                    If pCollectionParameter Is Nothing Then
                    Else
                        If pintCollectionCounter <> 0 Then
                            If pCollectionParameter.PCollectionIdentifer <> "" Then
                                .PCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & pintCollectionCounter
                            Else
                                .PCollectionIdentifer = pintCollectionCounter
                            End If
                        Else
                            .PCollectionIdentifer = ""
                        End If
                    End If


                    'call getattriburelist function method to copy attributelist of orignal array to new array reference

                    Dim pusrNewAttributeList() As Attribute
                    Dim pusrOldAttributeList() As Attribute

                    ' Collections copy their attributes without addcontrol. The size attribute is
                    ' then looked up among the copied attributes, so PCollectionSizeAttribute
                    ' points into the new list rather than the source's.
                    If .PType = "Collection" Or .PType = "FixedCollection" Then
                        pusrOldAttributeList = pusrInputParameters(plstSelected).GetAttributeList
                        If pusrOldAttributeList Is Nothing Then
                        Else
                            'Passing p parameter to fill attribute list
                            pusrNewAttributeList = FillAttributeList(pusrOldAttributeList, pusrNewParameter, pintCollectionCounter, pCollectionParameter)
                            .SetAttributeList(pusrNewAttributeList)
                        End If
                        ' This is Nothing when no attribute has type CollectionSize. A null
                        ' attribute list makes GetSizeAttrForCollection throw, and the handler
                        ' above swallows that, so the whole call returns Nothing.
                        pusrNewParameter.PCollectionSizeAttribute = GetSizeAttrForCollection(pusrNewParameter.GetAttributeList())
                        Dim pintIndex As Integer = 0
                        Dim pusrNewParameterList() As InputParameter
                        Dim pusrOldParameterList() As InputParameter
                        ' Each element of PCollection is one item of the collection, itself an
                        ' array of parameters. Items are numbered from 1 in order, so keys of item
                        ' 1 that end in "1" stay as they are. The new parameter is passed as the
                        ' collection parameter, so the items' identifiers extend this copy's
                        ' identifier, for example "2$1".
                        For Each pusrOldParameterList In pusrInputParameters(plstSelected).PCollection
                            pintIndex = pintIndex + 1
                            pusrNewParameterList = FillParameterList(pusrOldParameterList, pusrNewParameter, pintIndex, pusrNewParameter)
                            ' The copied item is appended to the new parameter's own PCollection,
                            ' keeping the source order.
                            .PCollection.Add(pusrNewParameterList)
                        Next
                        GoTo jump
                    Else
                        pusrOldAttributeList = pusrInputParameters(plstSelected).GetAttributeList
                        If pusrOldAttributeList Is Nothing Then
                        Else
                            'Passing p parameter to fill attribute list
                            pusrNewAttributeList = FillAttributeList(pusrOldAttributeList, pusrNewParameter, pintCollectionCounter, pCollectionParameter, addcontrol)
                            ' Plain parameters pass addcontrol to their attributes, where only the
                            ' first attribute that reaches the addcontrol branch takes that value.
                            .SetAttributeList(pusrNewAttributeList)

                        End If
                        Dim pusrNewParameterList() As InputParameter
                        Dim pusrOldParameterList() As InputParameter
                        ' Nested parameters of a plain parameter get the same counter and
                        ' collection parameter, so they are renumbered for the enclosing item;
                        ' addcontrol is not passed down.
                        pusrOldParameterList = pusrInputParameters(plstSelected).GetParameterList()
                        If pusrOldParameterList Is Nothing Then
                        Else
                            pusrNewParameterList = FillParameterList(pusrOldParameterList, pusrNewParameter, pintCollectionCounter, pCollectionParameter)
                            .SetParameterList(pusrNewParameterList)
                        End If
                    End If
jump:
                End With
                ' The copy goes into the same index as its source, so the output order matches the
                ' input.
                pusrSelectedParameteList(plstSelected) = pusrNewParameter
            Next
            FillParameterList = pusrSelectedParameteList
            Exit Function
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' This method is used to fill attributes of the parameters
    ''' </summary>
    Private Function FillAttributeList(ByVal pusrAttributes() As Attribute, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Integer = 0, Optional ByVal pCollectionParameter As InputParameter = Nothing, Optional ByVal addcontrol As String = Nothing) As Attribute()
        ' Attribute counterpart of FillParameterList, with the same rules for empty input, Int16
        ' counters and exceptions, except that the exception is logged. Each value is chosen from
        ' the attribute's type and name, from paramList or from addcontrol.
        Try

            Dim pintCount As Int16
            Dim plstSelected As Int16
            Dim pusrSelectedAttributeList() As Attribute
            Dim pusrNewAttribute As Attribute

            Dim pstrRelation As String
            Dim parrRelations() As String
            Dim pintRelationCounter As Integer
            Dim pintUBound As Integer
            Dim pstrDependentOn As String

            pintCount = pusrAttributes.Length


            ReDim pusrSelectedAttributeList(pintCount - 1)

            For plstSelected = 0 To pintCount - 1

                pusrNewAttribute = New Attribute

                With pusrNewAttribute

                    .AttributeName = pusrAttributes(plstSelected).AttributeName
                    .AttributeType = pusrAttributes(plstSelected).AttributeType
                    .AttributeSource = pusrAttributes(plstSelected).AttributeSource
                    .AttributeControlName = pusrAttributes(plstSelected).AttributeControlName
                    .IsHyperlinkEnabled = pusrAttributes(plstSelected).IsHyperlinkEnabled
                    .IsMultiple = pusrAttributes(plstSelected).IsMultiple


                    'To close the tags in the xml with right case used so converted Attribute type value obtained to lower case

                    If pusrAttributes(plstSelected).AttributeType = "VariableChoice" Or pusrAttributes(plstSelected).AttributeType = "CollectionSize" Or pusrAttributes(plstSelected).AttributeRelation <> "" Then
                        'Added elseif condition to bypass the condition where attribute type is variable choice but attribute name is parent node
                        If pusrAttributes(plstSelected).AttributeType.ToLower = "video" Then
                            ' The video test can only succeed for an attribute with a relation,
                            ' because otherwise the outer condition requires type VariableChoice
                            ' or CollectionSize.
                            .AttributeValue = pusrAttributes(plstSelected).AttributeDefaultValue
                        ElseIf pusrNewAttribute.AttributeName.Contains("Parent Node") Then
                            ' When AttributeValueIndex on the new attribute is Nothing, no value
                            ' is assigned here and the attribute keeps the constructor's value.
                            If pusrNewAttribute.AttributeValueIndex IsNot Nothing Then
                                'To fill the parent option value with new parent option specified index 
                                Dim strValueByDeveloperIndex As String = paramList(paramList.Length - 1).Split("$")(6)
                                Dim parrChoices() As String
                                ' Choices are stored as one string separated by "%%$%%"; with
                                ' choices "A%%$%%B" and index "1" the value becomes "B".
                                parrChoices = Split(pusrAttributes(plstSelected).AttributeChoices, "%%$%%")
                                Dim str5CharacterSplitedChoice As String
                                str5CharacterSplitedChoice = parrChoices(strValueByDeveloperIndex)


                                ' An empty choice at that index is shown as this fixed text rather
                                ' than as a blank value.
                                If str5CharacterSplitedChoice = "" Then
                                    .AttributeValue = "This option is not available"
                                Else
                                    .AttributeValue = str5CharacterSplitedChoice
                                End If
                                .AttributeValueIndex = strValueByDeveloperIndex

                                'Add nodetext and nodetype attribute
                                .AttributeNodeTextValue = pusrAttributes(plstSelected).AttributeNodeTextValue
                                .AttributeNodeType = pusrAttributes(plstSelected).AttributeNodeType
                            End If

                        ElseIf InteractionObject.InteractionName.ToLower = "mind map" And pusrAttributes(plstSelected).AttributeName = "Node Text" Then
                            ' Node Text attributes of a mind map start empty in the copy instead
                            ' of taking the default.
                            .AttributeValue = String.Empty
                        Else
                            .AttributeValue = pusrAttributes(plstSelected).AttributeDefaultValue
                        End If

                    ElseIf pusrAttributes(plstSelected).AttributeType.ToLower = "choiceofvalues" Then


                        'Handle highlight attribute

                        'Get if the index of the value selected by developer 
                        Dim parrParamList() As String
                        Dim strCurrentConfiguredParameterValue As String
                        ' Choice-of-values attributes read the last "$"-separated field of the
                        ' last paramList entry. The single letters l, o, c and h map to shape
                        ' names.
                        parrParamList = paramList(paramList.Length - 1).Split("$")
                        strCurrentConfiguredParameterValue = parrParamList(parrParamList.Length - 1)
                        'Using the index of developer selected value in the list set the same as the attribute value
                        Select Case strCurrentConfiguredParameterValue
                            Case "l"
                                .AttributeValue = "Line"
                            Case "o"
                                .AttributeValue = "Oval"
                            Case "c"
                                .AttributeValue = "Circle"
                            Case "h"
                                .AttributeValue = "Highlight"
                            Case Else
                                ' Any other letter falls back to the seventh field for the System
                                ' Path Custom Animation interaction, and to the default otherwise.
                                ' Here the interaction name comes from the editor form's
                                ' interaction object, not from InteractionObject.
                                If Utils.gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("System Path Custom Animation") Then
                                    .AttributeValue = parrParamList(6)
                                Else
                                    .AttributeValue = pusrAttributes(plstSelected).AttributeDefaultValue
                                End If


                        End Select

                        'Set the ControlName value as the attribute value
                    ElseIf Not String.IsNullOrEmpty(addcontrol) Then
                        ' addcontrol is a ByVal copy, so clearing it here means only the first
                        ' attribute in this list that reaches this branch gets the control name.
                        ' The caller's value is not changed.
                        .AttributeValue = addcontrol
                        addcontrol = ""
                    Else
                        .AttributeValue = pusrAttributes(plstSelected).AttributeDefaultValue
                    End If

                    .AttributeDefaultValue = pusrAttributes(plstSelected).AttributeDefaultValue
                    .AttributeHelp = pusrAttributes(plstSelected).AttributeHelp
                    .AttributeMandatory = pusrAttributes(plstSelected).AttributeMandatory
                    .PMax = pusrAttributes(plstSelected).PMax
                    .PMin = pusrAttributes(plstSelected).PMin
                    .AttributeDisplayText = pusrAttributes(plstSelected).AttributeDisplayText
                    .InteractionXMLPath = pusrAttributes(plstSelected).InteractionXMLPath
                    .AttributeKey = pusrAttributes(plstSelected).AttributeKey
                    .clsInteractionInterface = pusrAttributes(plstSelected).clsInteractionInterface

                    If pusrAttributes(plstSelected).AttributeRelation <> "" Then
                        'under collection if the configured attribute is of type variable choice then its relation is also added with collection counter appended to it to make is distingushable
                        If pintCollectionCounter <> 0 Then
                            pstrRelation = pusrAttributes(plstSelected).AttributeRelation
                            ' Same comma-wise renumbering as the count relation of parameters, so
                            ' "r1,s1" with counter 2 becomes "r2,s2".
                            parrRelations = pstrRelation.Split(",")
                            'To avoid the error raised when there is no second value(attribute relation index)in attribute type
                            If IsVarArrayFilled(parrRelations) Then

                                pintUBound = UBound(parrRelations)
                                .AttributeRelation = ""

                                For pintRelationCounter = 0 To pintUBound
                                    If parrRelations(pintRelationCounter) <> "" Then
                                        .AttributeRelation = .AttributeRelation & Left(parrRelations(pintRelationCounter), parrRelations(pintRelationCounter).Length - 1) & pintCollectionCounter & ","
                                    End If
                                Next
                                .AttributeRelation = Left(.AttributeRelation, .AttributeRelation.Length - 1)
                            Else
                                ' When IsVarArrayFilled rejects the split, the whole relation is
                                ' renumbered by its last character only.
                                .AttributeRelation = Left(pusrAttributes(plstSelected).AttributeRelation, pusrAttributes(plstSelected).AttributeRelation.Length - 1) & pintCollectionCounter
                            End If
                        Else
                            .AttributeRelation = pusrAttributes(plstSelected).AttributeRelation
                        End If
                    Else
                        .AttributeRelation = ""
                    End If
                    If (InteractionObject.InteractionName.ToLower = "mind map") And (pusrAttributes(plstSelected).AttributeName = "Node Text" Or pusrAttributes(plstSelected).AttributeName = "Node Type") Then
                        ' Mind map Node Text and Node Type attributes get an index one above the
                        ' counter, so item 2 gets index 3 and a copy with counter 0 gets 1.
                        .AttributeRelationIndex = pintCollectionCounter + 1
                    Else
                        .AttributeRelationIndex = pusrAttributes(plstSelected).AttributeRelationIndex
                    End If


                    If pusrAttributes(plstSelected).AttributeDependentOn <> "" Then
                        If pintCollectionCounter <> 0 Then
                            ' Same two-step renumbering as PDependentOn: "x1,y1" with counter 5
                            ' becomes "x5,y5".
                            pstrDependentOn = pusrAttributes(plstSelected).AttributeDependentOn
                            pstrDependentOn = Replace(pstrDependentOn, "1,", pintCollectionCounter & ",")
                            pstrDependentOn = Left(pstrDependentOn, pstrDependentOn.Length - 1) & pintCollectionCounter
                            .AttributeDependentOn = pstrDependentOn
                        Else
                            .AttributeDependentOn = pusrAttributes(plstSelected).AttributeDependentOn
                        End If
                    Else
                        .AttributeDependentOn = ""
                    End If
                    If pusrAttributes(plstSelected).AttributeCountRelation <> "" Then
                        If pintCollectionCounter <> 0 Then
                            ' The count keys of attributes get a plain last-character replacement,
                            ' without splitting on commas.
                            .AttributeCountRelation = Left(pusrAttributes(plstSelected).AttributeCountRelation, pusrAttributes(plstSelected).AttributeCountRelation.Length - 1) & pintCollectionCounter
                        Else
                            .AttributeCountRelation = pusrAttributes(plstSelected).AttributeCountRelation
                        End If
                    Else
                        .AttributeCountRelation = ""
                    End If

                    .AttributeCountRelationIndex = pusrAttributes(plstSelected).AttributeCountRelationIndex

                    If pusrAttributes(plstSelected).AttributeCountDependentOn <> "" Then
                        If pintCollectionCounter <> 0 Then
                            .AttributeCountDependentOn = Left(pusrAttributes(plstSelected).AttributeCountDependentOn, pusrAttributes(plstSelected).AttributeCountDependentOn.Length - 1) & pintCollectionCounter
                        Else
                            .AttributeCountDependentOn = pusrAttributes(plstSelected).AttributeCountDependentOn
                        End If
                    Else
                        .AttributeCountDependentOn = ""
                    End If

                    .ReferenceID = pusrAttributes(plstSelected).ReferenceID
                    .IsCompliantParameter = pusrAttributes(plstSelected).IsCompliantParameter
                    ' Pparent and AttributeChoices are assigned only when set on the source, as
                    ' for parameters.
                    If pusrAttributes(plstSelected).Pparent Is Nothing Then

                    Else
                        .Pparent = pusrAttributes(plstSelected).Pparent
                    End If
                    If pusrAttributes(plstSelected).AttributeChoices Is Nothing Then
                    Else
                        .AttributeChoices = pusrAttributes(plstSelected).AttributeChoices
                    End If
                    pusrSelectedAttributeList(plstSelected) = pusrNewAttribute
                    'Avoid the huge number error when id of collection is null

                    If pCollectionParameter Is Nothing Then
                    Else
                        ' The identifier follows the parameter rule: the parent's identifier, then
                        ' "$" and the counter, or the counter alone, or empty for counter 0.
                        If pintCollectionCounter <> 0 Then
                            If pCollectionParameter.PCollectionIdentifer <> "" Then
                                .AttributeCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & pintCollectionCounter
                            Else
                                .AttributeCollectionIdentifer = pintCollectionCounter
                            End If
                        Else
                            .AttributeCollectionIdentifer = ""

                        End If
                    End If
                    .ShowControl = pusrAttributes(plstSelected).ShowControl
                End With
            Next
            FillAttributeList = pusrSelectedAttributeList
            Exit Function
        Catch ex As Exception
            ' After logging, the function returns Nothing, since the result is assigned only once
            ' the loop completes.
            LogException(ex, "InteractionInterface.FillAttributeList")
        End Try

    End Function


    ''' <summary>
    ''' Returns the first attribute whose type is exactly "CollectionSize", with case counting. When
    ''' none matches it returns Nothing, because the loop ends without a Return. There is no handler
    ''' here, so a null list throws to the caller.
    ''' </summary>
    Private Function GetSizeAttrForCollection(ByVal attributeList() As Attribute) As Attribute
        ''Description: Get the attribute whose configuration is to be updated on addition of child in collection
        For intCount As Integer = 0 To attributeList.Length - 1
            If attributeList(intCount).AttributeType = "CollectionSize" Then
                Return attributeList(intCount)
            End If
        Next

    End Function

#End Region

End Class
