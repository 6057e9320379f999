' Makes new copies of Attribute and InputParameter arrays so that a group of parameters can be
' duplicated, for example as a new element of a collection. FillParameterListForCopy walks an
' InputParameter tree recursively. It copies each parameter's fields, calls
' FillAttributeListForCopy for the parameter's attributes, and calls itself for child parameter
' lists and collection elements; GetSizeAttrForCollection then links each copied collection to its
' own size attribute. When a nonzero collection counter is passed, the relation and dependency key
' strings are renumbered so that their trailing suffix becomes the counter, and the collection
' identifier is rebuilt from the collection parameter. FillAttributeList copies attributes the
' same way but resets most values to their defaults, while FillAttributeListForCopy keeps the
' current values; each Fill method logs any exception and then returns Nothing.
#Region " Imports "
Imports REngineCustomization.Utils
Imports System.Xml
Imports System.Collections.Generic
#End Region
'==============================================================================
'   Class Name  :   Attribute
'   Content     :   Class to manipulate the Attribute input structure. 
'                   It contains properties of attributes.
'==============================================================================
Partial Public Class Attribute

#Region " Attributes & Properties "
#End Region

#Region "Methods"

    ''' <summary>
    ''' Used to fill the uswAttributeList with the usraAttributes array It is used in the case of collection
    ''' with all child parameters having relations and the cardinality is 0..*, then the
    ''' attributes array is created only with parameter
    ''' </summary>
    ''' <param name="pusrAttributes"></param>
    ''' <param name="pParameter"></param>
    ''' <param name="pintCollectionCounter"></param>
    ''' <param name="pCollectionParameter"></param>
    ''' <history>
    ''' 11 Jun 08 - Added code to handle the copy of the inputparameters
    ''' with Type, Parameter Key , Parameter DependendentOn
    ''' </history>
    ''' <remarks></remarks>
    Private Function FillAttributeList(ByVal pusrAttributes() As Attribute, _
     Optional ByRef pParameter As InputParameter = Nothing, _
     Optional ByVal pintCollectionCounter As Integer = 0, _
     Optional ByVal pCollectionParameter As InputParameter = Nothing) _
     As Attribute()
        ' Builds one new Attribute per source element, in the same order, so the result is the
        ' same length as pusrAttributes. An empty input gives an empty array. Any exception, such
        ' as a null input array, is logged, and the function returns Nothing.
        Try
            Dim iintArraySize As Short
            Dim iintArrayCounter As Short
            Dim iAttribute As Attribute
            Dim iAttributes() As Attribute
            Dim istrDepends() As String
            Dim mipCountRelation As String
            Dim istrTempDependentOn As String

            ' The counters are Short, so the loop covers inputs of up to 32767 elements.
            iintArraySize = pusrAttributes.Length

            ' ReDim to Length - 1 gives exactly one slot per source element; with zero elements
            ' the result is an empty array.
            ReDim iAttributes(iintArraySize - 1)

            For iintArrayCounter = 0 To iintArraySize - 1
                ' We will assign the values, since at the time of rectification, we dont need
                ' the relations or inner text
                iAttribute = New Attribute()
                ' Fields are read from the source element and written to a New Attribute, so every
                ' returned element is a separate object from the inputs.
                iAttribute.AttributeName = pusrAttributes(iintArrayCounter).AttributeName
                iAttribute.AttributeControlName = pusrAttributes(iintArrayCounter).AttributeControlName
                iAttribute.AttributeType = pusrAttributes(iintArrayCounter).AttributeType
                iAttribute.AttributeSource = pusrAttributes(iintArrayCounter).AttributeSource
                iAttribute.AttributeControlName = pusrAttributes(iintArrayCounter).AttributeControlName
                iAttribute.IsHyperlinkEnabled = pusrAttributes(iintArrayCounter).IsHyperlinkEnabled
                iAttribute.IsMultiple = pusrAttributes(iintArrayCounter).IsMultiple
                ' The current value is kept only for choice lists, related attributes and
                ' collection sizes. Every other attribute starts from its default value, or from a
                ' start date in the case below, so a freshly filled list does not carry over
                ' edited values.
                If pusrAttributes(iintArrayCounter).AttributeType = "VariableChoice" Or _
                   pusrAttributes(iintArrayCounter).AttributeRelation <> "" Or _
                   pusrAttributes(iintArrayCounter).AttributeType = "CollectionSize" Then
                    iAttribute.AttributeValue = pusrAttributes(iintArrayCounter).AttributeValue
                Else
                    ' Special case: while the interactivity editor shows an "Event Calendar"
                    ' interaction, the DatePicker named "Event Date" (both matched
                    ' case-insensitively through ToUpper) is seeded with startDateString instead
                    ' of its default. AndAlso tests the editor for Nothing first, so the property
                    ' chain is never read when no editor is open.
                    If gfrmInteractivityEditor IsNot Nothing AndAlso _
                            gfrmInteractivityEditor.InteractionObject.InteractionName.Equals("Event Calendar") AndAlso _
                            pusrAttributes(iintArrayCounter).AttributeType.ToUpper().Equals("DATEPICKER") AndAlso pusrAttributes(iintArrayCounter).AttributeName.ToUpper().Equals("EVENT DATE") Then
                        iAttribute.AttributeValue = startDateString
                    Else
                        iAttribute.AttributeValue = pusrAttributes(iintArrayCounter).AttributeDefaultValue
                    End If
                End If

                ' InnerText should be stored only when the values need to be stored into XMl
                iAttribute.AttributeInnerText = pusrAttributes(iintArrayCounter).mstrAttributeInnerText

                ' Shouldt we keep the value get transferred to inner text
                iAttribute.AttributeDefaultValue = pusrAttributes(iintArrayCounter).AttributeDefaultValue
                iAttribute.AttributeHelp = pusrAttributes(iintArrayCounter).AttributeHelp
                iAttribute.AttributeMandatory = pusrAttributes(iintArrayCounter).AttributeMandatory
                iAttribute.PMax = pusrAttributes(iintArrayCounter).PMax
                iAttribute.PMin = pusrAttributes(iintArrayCounter).PMin
                iAttribute.AttributeDisplayText = pusrAttributes(iintArrayCounter).AttributeDisplayText
                iAttribute.InteractionXMLPath = pusrAttributes(iintArrayCounter).InteractionXMLPath
                iAttribute.AttributeKey = pusrAttributes(iintArrayCounter).AttributeKey
                iAttribute.clsInteractionInterface = pusrAttributes(iintArrayCounter).clsInteractionInterface

                ' Associated Parameter Key is not required
                If Not pusrAttributes(iintArrayCounter).AttributeRelation = "" Then
                    ' With a counter of 0 the relation keys are copied unchanged. With a nonzero
                    ' counter, the last character of each key is replaced by the counter, which
                    ' renumbers the keys for that collection element.
                    If pintCollectionCounter <> 0 Then
                        mipCountRelation = pusrAttributes(iintArrayCounter).AttributeRelation
                        ' Split the AttributeRelation with "," add add to IpCountRelation
                        istrDepends = mipCountRelation.Split(",")

                        ' Each non-empty comma-separated key loses exactly one trailing character
                        ' and gets the counter appended. For example, "Name1,Size1" with counter 3
                        ' becomes "Name3,Size3,", and the final comma is then cut off to give
                        ' "Name3,Size3". Empty pieces, such as those from a doubled comma, are
                        ' skipped.
                        If IsVarArrayFilled(istrDepends) Then
                            Dim intCountUpperBound As Integer
                            Dim intCountArrIndex As Integer
                            intCountUpperBound = UBound(istrDepends)
                            iAttribute.AttributeRelation = ""
                            For intCountArrIndex = 0 To intCountUpperBound
                                If Not istrDepends(intCountArrIndex) = "" Then
                                    iAttribute.AttributeRelation = iAttribute.AttributeRelation & Microsoft.VisualBasic.Left(istrDepends(intCountArrIndex), istrDepends(intCountArrIndex).Length - 1) & CStr(pintCollectionCounter) & ","
                                End If
                            Next
                            ' Removes the comma left after the last key by the loop above.
                            iAttribute.AttributeRelation = Microsoft.VisualBasic.Left(iAttribute.AttributeRelation, iAttribute.AttributeRelation.Length - 1)
                        Else
                            ' If the split result is not reported as filled, the whole string is
                            ' treated as one key and its last character is swapped for the
                            ' counter.
                            iAttribute.AttributeRelation = Microsoft.VisualBasic.Left(pusrAttributes(iintArrayCounter).AttributeRelation, pusrAttributes(iintArrayCounter).AttributeRelation.Length - 1) & pintCollectionCounter
                        End If
                    Else
                        iAttribute.AttributeRelation = pusrAttributes(iintArrayCounter).AttributeRelation
                    End If
                Else
                    iAttribute.AttributeRelation = ""
                End If

                iAttribute.AttributeRelationIndex = pusrAttributes(iintArrayCounter).AttributeRelationIndex

                ' This block will take care of the Dependentson key of the request of user
                If Not pusrAttributes(iintArrayCounter).AttributeDependentOn = "" Then
                    ' Every "1," in the dependency string becomes the counter followed by a comma,
                    ' and the last character (the final key's suffix, which has no comma after it)
                    ' is replaced by the counter. For example, "Color1,Shape1" with counter 2
                    ' gives "Color2,Shape1" and then "Color2,Shape2". The renumbering therefore
                    ' expects each key to end in the single digit 1.
                    If pintCollectionCounter <> 0 Then
                        istrTempDependentOn = pusrAttributes(iintArrayCounter).AttributeDependentOn
                        istrTempDependentOn = Replace(istrTempDependentOn, "1,", CStr(pintCollectionCounter) & ",")
                        istrTempDependentOn = Microsoft.VisualBasic.Left(istrTempDependentOn, istrTempDependentOn.Length - 1) & pintCollectionCounter
                        iAttribute.AttributeDependentOn = istrTempDependentOn
                    Else
                        iAttribute.AttributeDependentOn = pusrAttributes(iintArrayCounter).AttributeDependentOn
                    End If
                Else
                    iAttribute.AttributeDependentOn = ""
                End If

                ' This block will take care of the relationsinbetween the attributes
                If Not pusrAttributes(iintArrayCounter).AttributeCountRelation = "" Then
                    ' The count relation is treated as a single key: only its last character is
                    ' replaced by the counter, so "Size1" with counter 4 becomes "Size4".
                    If pintCollectionCounter <> 0 Then
                        iAttribute.AttributeCountRelation = Microsoft.VisualBasic.Left(pusrAttributes(iintArrayCounter).AttributeCountRelation, pusrAttributes(iintArrayCounter).AttributeCountRelation.Length - 1) & pintCollectionCounter
                    Else
                        iAttribute.AttributeCountRelation = pusrAttributes(iintArrayCounter).AttributeCountRelation
                    End If
                Else
                    iAttribute.AttributeCountRelation = ""
                End If

                iAttribute.AttributeCountRelationIndex = pusrAttributes(iintArrayCounter).AttributeCountRelationIndex
                iAttribute.AttributeRelationIndex = pusrAttributes(iintArrayCounter).AttributeRelationIndex
                iAttribute.AttributeNodeTextValue = pusrAttributes(iintArrayCounter).AttributeNodeTextValue
                iAttribute.AttributeNodeType = pusrAttributes(iintArrayCounter).AttributeNodeType

                ' These codelines actually work out the relations between various attributes
                If Not pusrAttributes(iintArrayCounter).AttributeCountDependentOn = "" Then
                    ' Uses the same one-character suffix swap as the count relation above; a
                    ' counter of 0 keeps the string as it is.
                    If pintCollectionCounter <> 0 Then
                        iAttribute.AttributeCountDependentOn = Microsoft.VisualBasic.Left(pusrAttributes(iintArrayCounter).AttributeCountDependentOn, pusrAttributes(iintArrayCounter).AttributeCountDependentOn.Length - 1) & pintCollectionCounter
                    Else
                        iAttribute.AttributeCountDependentOn = pusrAttributes(iintArrayCounter).AttributeCountDependentOn
                    End If
                Else
                    iAttribute.AttributeCountDependentOn = ""
                End If

                iAttribute.ReferenceID = pusrAttributes(iintArrayCounter).ReferenceID
                iAttribute.IsCompliantParameter = pusrAttributes(iintArrayCounter).IsCompliantParameter

                ' A supplied parent parameter takes precedence. Otherwise the source's parent is
                ' reused, and if that is Nothing too, the new attribute keeps whatever parent its
                ' constructor gave it.
                If Not IsNothing(pParameter) Then
                    iAttribute.Pparent = pParameter
                Else
                    If Not pusrAttributes(iintArrayCounter).Pparent Is Nothing Then
                        iAttribute.Pparent = pusrAttributes(iintArrayCounter).Pparent
                    End If
                End If

                ' Choices are assigned only when the source has them; otherwise the new attribute
                ' keeps its own value.
                If pusrAttributes(iintArrayCounter).AttributeChoices Is Nothing Then
                Else
                    iAttribute.AttributeChoices = pusrAttributes(iintArrayCounter).AttributeChoices
                End If

                ' The attribute is stored in the result before its collection identifier is set.
                ' Attribute is a class, so the array slot refers to the same object and sees the
                ' assignments that follow.
                iAttributes(iintArrayCounter) = iAttribute
                ' Collection identifiers are changed only when a collection parameter is passed. A
                ' nonzero counter appends "$" and the counter to the collection's identifier, so
                ' "2" with counter 3 gives "2$3". An empty collection identifier gives just "3",
                ' and a zero counter clears the identifier.
                If pCollectionParameter IsNot Nothing Then
                    If pintCollectionCounter <> 0 Then
                        If pCollectionParameter.PCollectionIdentifer <> "" Then
                            iAttribute.AttributeCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & pintCollectionCounter
                        Else
                            iAttribute.AttributeCollectionIdentifer = pintCollectionCounter
                        End If
                    Else
                        iAttribute.AttributeCollectionIdentifer = ""
                    End If
                End If
                iAttribute.AttributeSetFocus = pusrAttributes(iintArrayCounter).AttributeSetFocus
                iAttribute.ShowControl = pusrAttributes(iintArrayCounter).ShowControl

                ' Only CollectionSize attributes carry their collection reference over to the
                ' copy.
                If iAttribute.AttributeType = "CollectionSize" Then
                    iAttribute.PCollection = pusrAttributes(iintArrayCounter).PCollection
                End If
            Next

            Return iAttributes

        Catch objException As Exception
            ' On any exception the error is logged and control falls through to the end of the
            ' function, so the caller gets Nothing rather than a partly filled array.
            LogException(objException, "Arrtibute.FillAttributeList")
        End Try
    End Function


    ''' <summary>
    ''' 11 Jun 08 - Added to handle the copy and paste functionality of parameters 
    ''' having new xml structure
    ''' </summary>
    ''' <param name="pusrInputParameters"></param>
    ''' <param name="pParameter"></param>
    ''' <param name="pintCollectionCounter"></param>
    ''' <param name="pCollectionParameter"></param>
    ''' <returns>all parameters with relavent attributes, child parameters and 
    ''' collectionparameters in it</returns>
    ''' <remarks></remarks>
    Private Function FillParameterListForCopy(ByVal pusrInputParameters() As InputParameter, _
         Optional ByRef pParameter As InputParameter = Nothing, _
         Optional ByVal pintCollectionCounter As Integer = 0, _
         Optional ByVal pCollectionParameter As InputParameter = Nothing) _
         As InputParameter()
        ' Copies each InputParameter into a new one and recurses into attributes, child parameter
        ' lists and collection elements, so the whole tree below the inputs is rebuilt. pParameter
        ' becomes the PParent of every top-level copy. A nested call that fails logs its own error
        ' and hands Nothing back to this level, which then carries on.
        Try
            Dim iAttributes As Attribute()
            Dim iInputParameters() As InputParameter
            Dim iEleInputParameters() As InputParameter
            Dim iintArraySize As Short
            Dim iintArrayCounter As Short
            Dim iInputParameter As InputParameter
            Dim istrTempDependentOn As String
            ' Numbers the elements of each collection parameter, starting from 1.
            Dim iParameterCounter As Integer

            iintArraySize = pusrInputParameters.Length
            ReDim iInputParameters(iintArraySize - 1)


            For iintArrayCounter = 0 To iintArraySize - 1
                ' Each copy is a New InputParameter, so the returned tree shares no parameter
                ' objects with the source tree.
                iInputParameter = New InputParameter()
                With iInputParameter
                    .PName = pusrInputParameters(iintArrayCounter).PName
                    .PType = pusrInputParameters(iintArrayCounter).PType

                    ' PB614: Added a new property "AttributeSource" to fetch the file source from which the 
                    ' control should be restricted.
                    .PSource = pusrInputParameters(iintArrayCounter).PSource
                    .ParameterInnerText = pusrInputParameters(iintArrayCounter).ParameterInnerText

                    ' Both branches copy PValue, so a parameter's current value is kept whatever
                    ' its type or relation.
                    If pusrInputParameters(iintArrayCounter).PType = "VariableChoice" Or _
                  pusrInputParameters(iintArrayCounter).PRelation <> "" Or _
                  pusrInputParameters(iintArrayCounter).PType = "CollectionSize" Then
                        .PValue = pusrInputParameters(iintArrayCounter).PValue
                    Else
                        .PValue = pusrInputParameters(iintArrayCounter).PValue
                    End If

                    .PDefaultValue = pusrInputParameters(iintArrayCounter).PDefaultValue
                    .PHelp = pusrInputParameters(iintArrayCounter).PHelp
                    .PMandatory = pusrInputParameters(iintArrayCounter).PMandatory
                    .PMax = pusrInputParameters(iintArrayCounter).PMax
                    .PMin = pusrInputParameters(iintArrayCounter).PMin
                    .PDisplayText = pusrInputParameters(iintArrayCounter).PDisplayText
                    .InteractionXMLPath = pusrInputParameters(iintArrayCounter).InteractionXMLPath
                    .ParameterKey = pusrInputParameters(iintArrayCounter).ParameterKey
                    .clsInteractionInterface = pusrInputParameters(iintArrayCounter).clsInteractionInterface

                    ' PRelation is treated as a single key: with a nonzero counter its last
                    ' character is swapped for the counter, so "Title1" with counter 2 gives
                    ' "Title2".
                    If Not pusrInputParameters(iintArrayCounter).PRelation = "" Then
                        If pintCollectionCounter <> 0 Then
                            .PRelation = Microsoft.VisualBasic.Left(pusrInputParameters(iintArrayCounter).PRelation, pusrInputParameters(iintArrayCounter).PRelation.Length - 1) & pintCollectionCounter
                        Else
                            .PRelation = pusrInputParameters(iintArrayCounter).PRelation
                        End If
                    Else
                        .PRelation = ""
                    End If

                    .PRelationIndex = pusrInputParameters(iintArrayCounter).PRelationIndex

                    ' Uses the same replacement as for attribute dependencies: each "1," becomes
                    ' the counter plus a comma, and the final character becomes the counter.
                    If Not pusrInputParameters(iintArrayCounter).PDependentOn = "" Then
                        If pintCollectionCounter <> 0 Then
                            istrTempDependentOn = pusrInputParameters(iintArrayCounter).PDependentOn
                            istrTempDependentOn = Replace(istrTempDependentOn, "1,", CStr(pintCollectionCounter) & ",")
                            istrTempDependentOn = Microsoft.VisualBasic.Left(istrTempDependentOn, istrTempDependentOn.Length - 1) & pintCollectionCounter
                            .PDependentOn = istrTempDependentOn
                        Else
                            .PDependentOn = pusrInputParameters(iintArrayCounter).PDependentOn
                        End If
                    Else
                        .PDependentOn = ""
                    End If

                    ' The count relation may hold several comma-separated keys. The last character
                    ' of each non-empty key is replaced by the counter and the trailing comma is
                    ' dropped, so "Size1,Count1" with counter 5 becomes "Size5,Count5".
                    If Not pusrInputParameters(iintArrayCounter).PCountRelation = "" Then
                        If pintCollectionCounter <> 0 Then
                            Dim mipCountRelation As String
                            mipCountRelation = pusrInputParameters(iintArrayCounter).PCountRelation

                            ' Split the PRelationCount with "," add add to IpCountRelation
                            Dim istrDepends() As String
                            istrDepends = mipCountRelation.Split(",")

                            If IsVarArrayFilled(istrDepends) Then
                                Dim intCountUpperBound As Integer
                                Dim intCountArrIndex As Integer
                                intCountUpperBound = UBound(istrDepends)
                                .PCountRelation = ""
                                For intCountArrIndex = 0 To intCountUpperBound
                                    If Not istrDepends(intCountArrIndex) = "" Then
                                        .PCountRelation = .PCountRelation & Microsoft.VisualBasic.Left(istrDepends(intCountArrIndex), istrDepends(intCountArrIndex).Length - 1) & pintCollectionCounter & ","
                                    End If
                                Next
                                .PCountRelation = Microsoft.VisualBasic.Left(.PCountRelation, .PCountRelation.Length - 1)
                            Else
                                ' If the split result is not reported as filled, the whole string
                                ' gets a single-character suffix swap.
                                .PCountRelation = Microsoft.VisualBasic.Left(pusrInputParameters(iintArrayCounter).PCountRelation, pusrInputParameters(iintArrayCounter).PCountRelation.Length - 1) & pintCollectionCounter
                            End If
                        Else
                            .PCountRelation = pusrInputParameters(iintArrayCounter).PCountRelation
                        End If
                    Else
                        .PCountRelation = ""
                    End If

                    .PCountRelationIndex = pusrInputParameters(iintArrayCounter).PCountRelationIndex

                    ' Uses the single-key suffix swap; a counter of 0 leaves the value untouched.
                    If Not pusrInputParameters(iintArrayCounter).PCountDependentOn = "" Then
                        If pintCollectionCounter <> 0 Then
                            .PCountDependentOn = Microsoft.VisualBasic.Left(pusrInputParameters(iintArrayCounter).PCountDependentOn, pusrInputParameters(iintArrayCounter).PCountDependentOn.Length - 1) & pintCollectionCounter
                        Else
                            .PCountDependentOn = pusrInputParameters(iintArrayCounter).PCountDependentOn
                        End If
                    Else
                        .PCountDependentOn = ""
                    End If

                    ' ReferenceID added for incorporating parameter or attribute reference id
                    .ReferenceID = pusrInputParameters(iintArrayCounter).ReferenceID
                    .IsCompliantParameter = pusrInputParameters(iintArrayCounter).IsCompliantParameter

                    ' Follows the same parent rule as attributes: a passed parameter first, then
                    ' the source's parent if it has one.
                    If Not IsNothing(pParameter) Then
                        .PParent = pParameter
                    Else
                        If Not pusrInputParameters(iintArrayCounter).PParent Is Nothing Then
                            .PParent = pusrInputParameters(iintArrayCounter).PParent
                        End If
                    End If

                    If pusrInputParameters(iintArrayCounter).PChoices Is Nothing Then
                    Else
                        .PChoices = pusrInputParameters(iintArrayCounter).PChoices
                    End If

                    ' Builds the identifier the same way as for attributes: the collection's
                    ' identifier, then "$" and the counter, or just the counter when the
                    ' collection has no identifier.
                    If pCollectionParameter IsNot Nothing Then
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

                    ' Collection and FixedCollection parameters copy their attributes, find the
                    ' size attribute among the copies, and then copy each element in turn.
                    If .PType = "Collection" Or .PType = "FixedCollection" Then
                        iAttributes = pusrInputParameters(iintArrayCounter).GetAttributeList()
                        If iAttributes Is Nothing Then
                        Else
                            .SetAttributeList(FillAttributeListForCopy(iAttributes, iInputParameter, _
                                                                   pintCollectionCounter, pCollectionParameter))
                        End If

                        ' The size attribute is looked up in the copied list, not the source list,
                        ' so the new collection points at its own "Size" or "Number of Gesture"
                        ' attribute; if no attribute matches, it gets Nothing.
                        .PCollectionSizeAttribute = GetSizeAttrForCollection( _
                        .GetAttributeList())

                        ' Reset for each collection parameter so that its elements are numbered 1,
                        ' 2, 3 in list order.
                        iParameterCounter = 0
                        ' If it is a collection type, fill all the parameters of the collection 
                        ' recursively
                        For Each iEleInputParameters In pusrInputParameters(iintArrayCounter).PCollection
                            iParameterCounter = iParameterCounter + 1
                            ' Each element is itself an InputParameter array. It is copied with
                            ' the new collection as both parent and collection parameter, and with
                            ' its position as the counter, so its keys take that position as
                            ' suffix and its identifier is built from the new collection's
                            ' identifier; an identifier of "2" gives "2$1", "2$2" and so on.
                            .PCollection.Add(FillParameterListForCopy( _
                             iEleInputParameters, iInputParameter, iParameterCounter, iInputParameter))
                        Next
                    Else
                        ' If there is an attribute list for the parameter, fill the attributes 
                        ' list of the parameter
                        iAttributes = pusrInputParameters(iintArrayCounter).GetAttributeList()
                        ' Non-collection parameters pass the current counter and collection
                        ' parameter down unchanged, so attributes and child parameters nested
                        ' inside a collection element are renumbered with that element's position
                        ' as well.
                        If iAttributes Is Nothing Then
                        Else
                            .SetAttributeList(FillAttributeListForCopy(iAttributes, iInputParameter, _
                                                        pintCollectionCounter, pCollectionParameter))
                        End If

                        ' If there is a parameter list (child parameters) for the parameter, 
                        ' fill the parameters list of the parameter
                        iEleInputParameters = pusrInputParameters(iintArrayCounter).GetParameterList()

                        If iEleInputParameters Is Nothing Then
                        Else
                            .SetParameterList(FillParameterListForCopy(iEleInputParameters, iInputParameter, _
                                                            pintCollectionCounter, pCollectionParameter))
                        End If

                    End If
                End With

                iInputParameters(iintArrayCounter) = iInputParameter
            Next

            ' The returned array matches the input position by position, with each slot holding
            ' the copy of the parameter at the same index.
            Return iInputParameters

        Catch objException As Exception
            ' Logs the error and returns Nothing; a recursive caller receives that Nothing in
            ' place of this subtree.
            LogException(objException, "Arrtibute.FillParameterListForCopy")
        End Try
    End Function

    ''' <summary>
    ''' 11 Jun 08 - Added to handle the copy and paste functionality of attributes 
    ''' having new xml structure
    ''' </summary>
    ''' <param name="pusrAttributes"></param>
    ''' <param name="pParameter"></param>
    ''' <param name="pintCollectionCounter"></param>
    ''' <param name="pCollectionParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FillAttributeListForCopy(ByVal pusrAttributes() As Attribute, _
     Optional ByRef pParameter As InputParameter = Nothing, _
     Optional ByVal pintCollectionCounter As Integer = 0, _
     Optional ByVal pCollectionParameter As InputParameter = Nothing) _
     As Attribute()
        ' Copies attributes in the same way as FillAttributeList, but keeps each attribute's
        ' current value. When renumbering, the split relation keys and the dependency string strip
        ' the length of the old collection identifier instead of a single character.
        Try
            Dim iintArraySize As Short
            Dim iintArrayCounter As Short
            Dim iAttribute As Attribute
            Dim iAttributes() As Attribute
            Dim istrTempDependentOn As String
            Dim istrCollectionIdentifer As String
            Dim istrDepends() As String
            Dim mipCountRelation As String
            iintArraySize = pusrAttributes.Length

            ReDim iAttributes(iintArraySize - 1)

            For iintArrayCounter = 0 To iintArraySize - 1
                ' We will assign the values, since at the time of rectification, we dont need
                ' the relations or inner text
                iAttribute = New Attribute()
                iAttribute.AttributeName = pusrAttributes(iintArrayCounter).AttributeName
                iAttribute.AttributeControlName = pusrAttributes(iintArrayCounter).AttributeControlName
                iAttribute.AttributeType = pusrAttributes(iintArrayCounter).AttributeType
                iAttribute.AttributeSource = pusrAttributes(iintArrayCounter).AttributeSource
                iAttribute.AttributeControlName = pusrAttributes(iintArrayCounter).AttributeControlName
                iAttribute.IsHyperlinkEnabled = pusrAttributes(iintArrayCounter).IsHyperlinkEnabled
                iAttribute.IsMultiple = pusrAttributes(iintArrayCounter).IsMultiple
                ' Both branches start from the current AttributeValue. In the second branch, the
                ' named card and position attributes are then reset to their defaults; the names
                ' are compared in lower case, so the case of the stored name does not matter.
                If pusrAttributes(iintArrayCounter).AttributeType = "VariableChoice" Or _
                   pusrAttributes(iintArrayCounter).AttributeRelation <> "" Or _
                   pusrAttributes(iintArrayCounter).AttributeType = "CollectionSize" Then
                    iAttribute.AttributeValue = pusrAttributes(iintArrayCounter).AttributeValue
                Else
                    iAttribute.AttributeValue = pusrAttributes(iintArrayCounter).AttributeValue
                    If iAttribute.AttributeName.ToLower = "cardposition" Or _
                    iAttribute.AttributeName.ToLower = "cardfronttxtposition" Or _
                    iAttribute.AttributeName.ToLower = "cardreversetxtposition" Then
                        iAttribute.AttributeValue = pusrAttributes(iintArrayCounter).AttributeDefaultValue
                    End If
                    If iAttribute.AttributeName.ToLower = "noteposition" Or _
                    iAttribute.AttributeName.ToLower = "imageposition" Or _
                    iAttribute.AttributeName.ToLower = "textposition" Or _
                    iAttribute.AttributeName.ToLower = "embosposition" Or _
                    iAttribute.AttributeName.ToLower = "pinposition" Then
                        iAttribute.AttributeValue = pusrAttributes(iintArrayCounter).AttributeDefaultValue
                    End If
                End If
                ' InnerText should be stored only when the values need to be stored into XMl
                iAttribute.AttributeInnerText = pusrAttributes(iintArrayCounter).mstrAttributeInnerText
                ' Shouldt we keep the value get transferred to inner text
                iAttribute.AttributeDefaultValue = pusrAttributes(iintArrayCounter).AttributeDefaultValue
                iAttribute.AttributeHelp = pusrAttributes(iintArrayCounter).AttributeHelp
                iAttribute.AttributeMandatory = pusrAttributes(iintArrayCounter).AttributeMandatory
                iAttribute.PMax = pusrAttributes(iintArrayCounter).PMax
                iAttribute.PMin = pusrAttributes(iintArrayCounter).PMin
                iAttribute.AttributeDisplayText = pusrAttributes(iintArrayCounter).AttributeDisplayText
                iAttribute.InteractionXMLPath = pusrAttributes(iintArrayCounter).InteractionXMLPath
                iAttribute.AttributeKey = pusrAttributes(iintArrayCounter).AttributeKey
                iAttribute.clsInteractionInterface = pusrAttributes(iintArrayCounter).clsInteractionInterface

                ' The source's collection identifier is read before the copy receives its new one,
                ' so it is the old suffix that the relation and dependency rewriting below strips
                ' from the keys.
                istrCollectionIdentifer = pusrAttributes(iintArrayCounter).AttributeCollectionIdentifer

                ' Associated Parameter Key is not required
                If Not pusrAttributes(iintArrayCounter).AttributeRelation = "" Then
                    If pintCollectionCounter <> 0 Then
                        mipCountRelation = pusrAttributes(iintArrayCounter).AttributeRelation
                        ' Split the AttributeRelation with "," add add to IpCountRelation
                        istrDepends = mipCountRelation.Split(",")

                        ' Each non-empty key loses as many trailing characters as the old
                        ' identifier has, then gets the counter appended. For example, old
                        ' identifier "2$1" (3 characters), key "Title2$1" and counter 3 give
                        ' "Title3".
                        If IsVarArrayFilled(istrDepends) Then
                            Dim intCountUpperBound As Integer
                            Dim intCountArrIndex As Integer
                            intCountUpperBound = UBound(istrDepends)
                            iAttribute.AttributeRelation = ""
                            For intCountArrIndex = 0 To intCountUpperBound
                                If Not istrDepends(intCountArrIndex) = "" Then
                                    iAttribute.AttributeRelation = iAttribute.AttributeRelation & Microsoft.VisualBasic.Left(istrDepends(intCountArrIndex), istrDepends(intCountArrIndex).Length - istrCollectionIdentifer.Length) & CStr(pintCollectionCounter) & ","
                                End If
                            Next
                            iAttribute.AttributeRelation = Microsoft.VisualBasic.Left(iAttribute.AttributeRelation, iAttribute.AttributeRelation.Length - 1)
                        Else
                            ' This fallback still trims only one character before appending the
                            ' counter.
                            iAttribute.AttributeRelation = Microsoft.VisualBasic.Left(pusrAttributes(iintArrayCounter).AttributeRelation, pusrAttributes(iintArrayCounter).AttributeRelation.Length - 1) & pintCollectionCounter
                        End If
                    Else
                        iAttribute.AttributeRelation = pusrAttributes(iintArrayCounter).AttributeRelation
                    End If
                Else
                    iAttribute.AttributeRelation = ""
                End If

                iAttribute.AttributeRelationIndex = pusrAttributes(iintArrayCounter).AttributeRelationIndex

                ' This block will take care of the Dependentson key of the request of user
                If Not pusrAttributes(iintArrayCounter).AttributeDependentOn = "" Then
                    ' Each occurrence of the old identifier followed by a comma becomes the
                    ' counter plus a comma. The last old identifier is then cut from the end and
                    ' the counter appended, so identifier "1", "Color1,Shape1" and counter 2 give
                    ' "Color2,Shape2".
                    If pintCollectionCounter <> 0 Then
                        istrTempDependentOn = pusrAttributes(iintArrayCounter).AttributeDependentOn
                        istrTempDependentOn = Replace(istrTempDependentOn, istrCollectionIdentifer & ",", CStr(pintCollectionCounter) & ",")
                        istrTempDependentOn = Microsoft.VisualBasic.Left(istrTempDependentOn, istrTempDependentOn.Length - istrCollectionIdentifer.Length) & pintCollectionCounter
                        iAttribute.AttributeDependentOn = istrTempDependentOn
                    Else
                        iAttribute.AttributeDependentOn = pusrAttributes(iintArrayCounter).AttributeDependentOn
                    End If
                Else
                    iAttribute.AttributeDependentOn = ""
                End If

                ' This block will take care of the relations inbetween the attributes
                If Not pusrAttributes(iintArrayCounter).AttributeCountRelation = "" Then
                    ' The count relation swaps only its last character for the counter, whatever
                    ' the length of the old identifier.
                    If pintCollectionCounter <> 0 Then
                        iAttribute.AttributeCountRelation = Microsoft.VisualBasic.Left(pusrAttributes(iintArrayCounter).AttributeCountRelation, pusrAttributes(iintArrayCounter).AttributeCountRelation.Length - 1) & pintCollectionCounter
                    Else
                        iAttribute.AttributeCountRelation = pusrAttributes(iintArrayCounter).AttributeCountRelation
                    End If
                Else
                    iAttribute.AttributeCountRelation = ""
                End If

                iAttribute.AttributeCountRelationIndex = pusrAttributes(iintArrayCounter).AttributeCountRelationIndex
                ' The count dependency also uses the one-character suffix swap; an empty value
                ' stays empty.
                If pusrAttributes(iintArrayCounter).AttributeCountDependentOn <> "" Then
                    If pintCollectionCounter <> 0 Then
                        iAttribute.AttributeCountDependentOn = Microsoft.VisualBasic.Left(pusrAttributes(iintArrayCounter).AttributeCountDependentOn, pusrAttributes(iintArrayCounter).AttributeCountDependentOn.Length - 1) & pintCollectionCounter
                    Else
                        iAttribute.AttributeCountDependentOn = pusrAttributes(iintArrayCounter).AttributeCountDependentOn
                    End If
                Else
                    iAttribute.AttributeCountDependentOn = ""
                End If

                iAttribute.ReferenceID = pusrAttributes(iintArrayCounter).ReferenceID
                iAttribute.IsCompliantParameter = pusrAttributes(iintArrayCounter).IsCompliantParameter

                ' A passed parent wins; otherwise the source's parent is reused when it is not
                ' Nothing.
                If Not IsNothing(pParameter) Then
                    iAttribute.Pparent = pParameter
                Else
                    If Not pusrAttributes(iintArrayCounter).Pparent Is Nothing Then
                        iAttribute.Pparent = pusrAttributes(iintArrayCounter).Pparent
                    End If
                End If

                If pusrAttributes(iintArrayCounter).AttributeChoices Is Nothing Then
                Else
                    iAttribute.AttributeChoices = pusrAttributes(iintArrayCounter).AttributeChoices
                End If
                ' The object is stored before its identifier is set; because the slot holds a
                ' reference, the later assignments still show in the returned array.
                iAttributes(iintArrayCounter) = iAttribute

                ' Applies the same identifier rule as FillAttributeList: the collection identifier
                ' plus "$" plus the counter, only the counter, or empty when the counter is 0.
                If pCollectionParameter IsNot Nothing Then
                    If pintCollectionCounter <> 0 Then
                        If pCollectionParameter.PCollectionIdentifer <> "" Then
                            iAttribute.AttributeCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & pintCollectionCounter
                        Else
                            iAttribute.AttributeCollectionIdentifer = pintCollectionCounter
                        End If
                    Else
                        iAttribute.AttributeCollectionIdentifer = ""
                    End If
                End If

                iAttribute.AttributeSetFocus = pusrAttributes(iintArrayCounter).AttributeSetFocus

                ' Only CollectionSize attributes take over the source's collection reference.
                If iAttribute.AttributeType = "CollectionSize" Then
                    iAttribute.PCollection = pusrAttributes(iintArrayCounter).PCollection
                End If

                iAttribute.ShowControl = pusrAttributes(iintArrayCounter).ShowControl
            Next

            ' Returns one copy per input attribute, in input order.
            Return iAttributes

        Catch objException As Exception
            ' Logs the error and returns Nothing, which FillParameterListForCopy then passes on to
            ' SetAttributeList.
            LogException(objException, "Arrtibute.FillAttributeListForCopy")
        End Try
    End Function
    ''' <summary>
    ''' This method give the CollectionSize child attribute of a collection
    ''' </summary>
    ''' <returns>Attribute</returns>
    ''' <remarks></remarks>
    Private Function GetSizeAttrForCollection(ByVal attributeList As Attribute()) As Attribute
        ' Scans the list in order and returns the first attribute named "Size" or "Number of
        ' Gesture"; with no match the loop ends and the function returns Nothing. It has no Try
        ' block, so a null list or a null element raises to the caller, where the Fill methods'
        ' handlers log it.
        Dim intAttrListCount As Integer
        For intAttrListCount = 0 To attributeList.Length - 1
            If (attributeList(intAttrListCount).AttributeName = "Size") Or _
                (attributeList(intAttrListCount).AttributeName = "Number of Gesture") Then
                Return (attributeList(intAttrListCount))
            End If
        Next
    End Function
#End Region

End Class
