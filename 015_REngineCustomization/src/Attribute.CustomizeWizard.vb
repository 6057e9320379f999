' Builds wizard pages from a tree of input parameters and copies such trees for each collection
' entry. CustomizeWizard walks parameters, their attributes, collection entries and child
' parameter lists recursively. For each user-sourced mandatory item with a usable display control,
' it adds a group box holding a label, an input control and help text to the wizard form and its
' ordered collection, advancing a shared ByRef insert position. GetParameterLength and
' GetAttrbuteLength count such items using the same source, mandatory and display-control tests.
' FillParameterList deep-copies parameters, renumbering relation, dependency and identifier
' strings for the collection entry being filled.
Imports System.Windows.Forms
Imports System.Drawing
Imports REngineRaptivity
Imports REngineChabby
Imports REngine.InterActionz
Imports System.Runtime.InteropServices
Partial Public Class Attribute


#Region "Customize Wizard"
    ''' <summary>
    ''' Recurses through the whole tree in document order, so pages appear in the same order the
    ''' parameters, attributes, collection entries and children are nested. pintIndexToAdd is shared
    ''' by every recursive call through ByRef, so each level continues from the position the
    ''' previous level reached. pstrObjectName becomes the caption of every group box created at
    ''' this level.
    ''' </summary>
    Private Function CustomizeWizard(ByVal parrParemeters() As InputParameter, ByRef pintIndexToAdd As Int32, Optional ByVal pstrObjectName As String = "")
        Try

            Dim arrParameters As InputParameter()
            Dim arrAttributes As Attribute()
            Dim objControl_L As Control
            Dim intCollectionCounter_L As Int32
            Dim intAttributeCounter_L As Int32
            Dim intControlCounter_L As Int32
            Dim intAttributeLength_L As Int32
            Dim Inparam As InputParameter
            Dim objControlGrp As GroupBox
            Dim strControl_L As String
            Dim objAttribute As Attribute
            Dim objInteractionObject As Interaction
            Dim mintControlIndex_L As Int32
            Dim strFlatenParameter As String

            ' The interaction's ParameterDataTypes maps a parameter or attribute type to the name
            ' of the control that displays it; every branch below depends on that lookup.
            objInteractionObject = mfrmInteractionWizard.InteractionObject


            mintControlIndex_L = parrParemeters.Length

            For intControlCounter_L = 0 To mintControlIndex_L - 1
                Inparam = parrParemeters(intControlCounter_L)

                If Not Inparam Is Nothing Then
                    strControl_L = objInteractionObject.ParameterDataTypes.GetDisplayControl(Inparam.PType)

                    If Not strControl_L Is Nothing Then
                        ' TreeNode and GroupBox types get no page of their own, but their
                        ' attributes, collection entries and child lists are still handled further
                        ' down in the same iteration.
                        If Not strControl_L = "TreeNode" And Not strControl_L = "GroupBox" Then
                            ' The display control name is recorded on the parameter even when the
                            ' source/mandatory test below fails and no page is built.
                            parrParemeters(intControlCounter_L).Displaycontrol = strControl_L
                            ' UCase makes the source and mandatory tests case-insensitive, so
                            ' "user", "User/Container" and "true" all qualify; any other source or
                            ' a non-"TRUE" mandatory flag gets no page.
                            If (UCase(parrParemeters(intControlCounter_L).PSource) = "USER" Or UCase(parrParemeters(intControlCounter_L).PSource) = "USER/CONTAINER") And UCase(parrParemeters(intControlCounter_L).PMandatory) = "TRUE" Then

                                objControlGrp = AddGroupBoxForWizard()
                                mfrmInteractionWizard.Controls.Add(objControlGrp)
                                objControlGrp.Text = pstrObjectName
                                ' Zero means append at the end of the collection. Otherwise the
                                ' current position goes in the fourth Add argument and the counter
                                ' then advances by one, so consecutive boxes keep their order.
                                ' Example: index 3 gives Tag 4, and pintIndexToAdd becomes 4 for
                                ' the next box.
                                If Not pintIndexToAdd = 0 Then
                                    objControlGrp.Tag = pintIndexToAdd + 1
                                    mfrmInteractionWizard.mcolCollection.Add(objControlGrp, , , pintIndexToAdd)
                                    pintIndexToAdd = objControlGrp.Tag
                                Else
                                    mfrmInteractionWizard.mcolCollection.Add(objControlGrp)
                                End If

                                ' The label sits at (16, 24) inside the box; the input control is
                                ' placed at top 24, left 150 by AssignControlPropertiesForWizard
                                ' below.
                                objControl_L = AddLabelForWizard(16, 24, parrParemeters(intControlCounter_L).PName, parrParemeters(intControlCounter_L).PName, parrParemeters(intControlCounter_L).PHelp)
                                objControlGrp.Controls.Add(objControl_L)


                                ' The parameter builds its own input control for this group box,
                                ' and the name "p:" plus PName is assigned to it afterwards.
                                objControl_L = parrParemeters(intControlCounter_L).GetControlForWizard(objControlGrp)
                                objControl_L.BringToFront()
                                objControl_L.Visible = True
                                objControlGrp.Controls.Add(objControl_L)
                                AssignControlPropertiesForWizard(objControl_L, 24, 150, "p:" & parrParemeters(intControlCounter_L).PName, Nothing, Nothing)

                                objControl_L = AddHelpLableForWizard()
                                objControlGrp.Controls.Add(objControl_L)

                                objControl_L = AddHelpTextControlForWizard()
                                objControl_L.Text = parrParemeters(intControlCounter_L).PHelp
                                objControlGrp.Controls.Add(objControl_L)

                            End If
                        End If
                    End If
                End If

                ' Attributes of the current parameter are examined whether or not the parameter
                ' itself received a page.
                arrAttributes = parrParemeters(intControlCounter_L).GetAttributeList

                If Not arrAttributes Is Nothing Then

                    intAttributeLength_L = arrAttributes.Length

                    For intAttributeCounter_L = 0 To intAttributeLength_L - 1
                        objAttribute = arrAttributes(intAttributeCounter_L)
                        If Not objAttribute Is Nothing Then
                            'Control is available for the current Attribute and Attribute is modifiable by the user and mandatory
                            If (UCase(objAttribute.AttributeSource) = "USER" Or UCase(objAttribute.AttributeSource) = "USER/CONTAINER") And UCase(objAttribute.AttributeMandatory) = "TRUE" Then


                                strControl_L = objInteractionObject.ParameterDataTypes.GetDisplayControl(objAttribute.AttributeType)
                                ' Unlike the parameter path, TreeNode and GroupBox are not
                                ' excluded here; any non-empty control name yields a page.
                                objAttribute.Displaycontrol = strControl_L

                                If Not strControl_L = "" And Not strControl_L = Nothing Then
                                    objControlGrp = AddGroupBoxForWizard()

                                    mfrmInteractionWizard.Controls.Add(objControlGrp)

                                    ' Same insert-position rule as for parameter pages, so
                                    ' attribute pages follow the parameter page they belong to.
                                    If Not pintIndexToAdd = 0 Then
                                        objControlGrp.Tag = pintIndexToAdd + 1
                                        mfrmInteractionWizard.mcolCollection.Add(objControlGrp, , , pintIndexToAdd)
                                        pintIndexToAdd = objControlGrp.Tag
                                    Else
                                        mfrmInteractionWizard.mcolCollection.Add(objControlGrp)
                                    End If

                                    objControl_L = AddLabelForWizard(16, 24, objAttribute.AttributeName, objAttribute.AttributeName, objAttribute.AttributeHelp)
                                    objControlGrp.Controls.Add(objControl_L)
                                    objControlGrp.Text = pstrObjectName

                                    ' This sets the label's visibility before the variable is
                                    ' reused for the input control.
                                    objControl_L.Visible = True
                                    objControl_L = objAttribute.GetControlForWizard(objControlGrp)
                                    objControl_L.BringToFront()
                                    objControl_L.Visible = True
                                    objControlGrp.Controls.Add(objControl_L)
                                    ' A CollectionSize attribute takes the enclosing parameter's
                                    ' collection and must be backed by a TextBox, otherwise CType
                                    ' throws. MaxLength 2 limits the typed size to two characters.
                                    ' Its Tag holds the current position plus the number of
                                    ' page-producing sibling attributes (CollectionSize excluded).
                                    ' Example: position 5 with two such siblings gives Tag 7. The
                                    ' Leave handler acts when focus leaves the box.
                                    If objAttribute.AttributeType = "CollectionSize" Then
                                        objAttribute.PCollection = Inparam.PCollection
                                        CType(objControl_L, System.Windows.Forms.TextBox).MaxLength = 2
                                        ' Reassigning the loop's limit variable here does not
                                        ' shorten the attribute loop, because Visual Basic
                                        ' evaluates a For limit once, on entry.
                                        intAttributeLength_L = Me.GetAttrbuteLength(arrAttributes)
                                        objControl_L.Tag = pintIndexToAdd + intAttributeLength_L
                                        AddHandler objControl_L.Leave, AddressOf objAttribute.ChangeCollectionObjectsForWizard
                                    End If
                                    ' Attribute controls are named after the owning parameter, not
                                    ' the attribute, and the help text shown is also the
                                    ' parameter's.
                                    AssignControlPropertiesForWizard(objControl_L, 24, 150, "p:" & parrParemeters(intControlCounter_L).PName, Nothing, Nothing)

                                    objControl_L = AddHelpLableForWizard()
                                    objControlGrp.Controls.Add(objControl_L)

                                    objControl_L = AddHelpTextControlForWizard()
                                    objControl_L.Text = parrParemeters(intControlCounter_L).PHelp
                                    objControlGrp.Controls.Add(objControl_L)
                                End If
                            End If
                        End If

                    Next
                End If

                ' Each collection entry is itself an array of parameters and is processed
                ' recursively with a 1-based index.
                If parrParemeters(intControlCounter_L).PType = "Collection" Or parrParemeters(intControlCounter_L).PType = "FixedCollection" Then
                    For intCollectionCounter_L = 1 To parrParemeters(intControlCounter_L).PCollection.Count
                        'If "%i" is in the display text then replace it with the collection index
                        If InStr(parrParemeters(intControlCounter_L).PDisplayText, "%i") Then
                            strFlatenParameter = Replace(parrParemeters(intControlCounter_L).PDisplayText, "%i", intCollectionCounter_L)
                        Else
                            strFlatenParameter = parrParemeters(intControlCounter_L).PDisplayText & " " & intCollectionCounter_L
                        End If
                        CustomizeWizard(parrParemeters(intControlCounter_L).PCollection(intCollectionCounter_L), pintIndexToAdd, strFlatenParameter)
                    Next
                End If

                ' Nested parameters keep the caption of the current level and continue from the
                ' shared insert position.
                arrParameters = parrParemeters(intControlCounter_L).GetParameterList

                If Not arrParameters Is Nothing Then
                    CustomizeWizard(arrParameters, pintIndexToAdd, pstrObjectName)
                End If
            Next
        Catch ex As Exception
            ' Any exception abandons the remaining parameters at this level after logging; callers
            ' still continue with their own loops.
            LogException(ex, "Arrtibute.CustomizeWizard")
        End Try
    End Function
    ''' <summary>
    ''' A zero top or left, or a Nothing string, leaves that property unchanged. When the control's
    ''' Tag holds another control, that companion is moved along with it through late-bound calls on
    ''' Tag.
    ''' </summary>
    Private Sub AssignControlPropertiesForWizard(ByVal pctrlControl As Control, ByVal pintTop As Integer, ByVal pintLeft As Integer, ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String)
        Try
            pctrlControl.Font = mobjControlFont
            ' The companion control is given the same top so both stay on one row.
            If Not pintTop = 0 Then
                pctrlControl.Top = pintTop

                If TypeOf pctrlControl.Tag Is Windows.Forms.Control Then
                    pctrlControl.Tag.Top = pintTop
                End If

            End If
            If Not pintLeft = 0 Then
                ' With a TextBox companion, the companion takes the requested left and the control
                ' sits 165 pixels to its right; with any other control companion, 105 to its
                ' right. Example: left 150 places the control at 315 or 255.
                If TypeOf pctrlControl.Tag Is Windows.Forms.TextBox Then
                    pctrlControl.Tag.Font = mobjControlFont
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 165
                ElseIf TypeOf pctrlControl.Tag Is Windows.Forms.Control Then
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 105
                Else
                    pctrlControl.Left = pintLeft
                End If
            End If
            ' In Visual Basic an empty string compares equal to Nothing, so "" is also treated as
            ' "leave unchanged" for name, text and tag.
            If Not pstrName = Nothing Then
                pctrlControl.Name = pstrName
            End If
            If Not pstrText = Nothing Then
                pctrlControl.Text = pstrText
            End If
            ' A tag string replaces any companion control stored in Tag, which is why positioning
            ' is done before this step.
            If Not pstrTag = Nothing Then
                pctrlControl.Tag = pstrTag
            End If
            ' Ellipsis buttons get the tooltip from resource string 134; other buttons show their
            ' own text as the tooltip.
            If TypeOf pctrlControl Is Button Then
                If pctrlControl.Text = "..." Then
                    mfrmInteractionWizard.ToolTip1.SetToolTip(pctrlControl, GetString(134))
                Else
                    mfrmInteractionWizard.ToolTip1.SetToolTip(pctrlControl, pctrlControl.Text)
                End If
            End If


        Catch e As Exception
            LogException(e, "Arrtibute.AssignControlPropertiesForWizard")
        End Try
    End Sub
#End Region

#Region "Get Parameter Length"
    ''' <summary>
    ''' Counts the pages a parameter tree produces: each user-sourced mandatory parameter whose
    ''' control is not TreeNode, GroupBox or Group, plus its qualifying attributes, plus the same
    ''' count for every nested parameter list. Collection entries are not counted. On an exception
    ''' the error is logged and 0 is returned.
    ''' </summary>
    Public Function GetParameterLength(ByVal pInputparameters() As InputParameter) As Int32

        Try
            Dim arrInputParameters As InputParameter()
            Dim arrAttributes As Attribute()
            Dim intCounter_L As Int32
            Dim intAttibuteCounter_L As Int32
            Dim intParameterCounter_L As Int32
            Dim intCollectionCounter_L As Int32
            Dim strControl_L As String
            Dim objAttribute As Attribute
            Dim objInputParameter As InputParameter
            Dim objInteractionObject As Interaction

            objInteractionObject = mfrmInteractionWizard.InteractionObject
            intParameterCounter_L = 0
            intCollectionCounter_L = pInputparameters.Length



            For intCounter_L = 0 To intCollectionCounter_L - 1
                objInputParameter = pInputparameters(intCounter_L)
                If Not objInputParameter Is Nothing Then


                    ' Attributes are counted only when their parameter passes this source and
                    ' mandatory test, even though CustomizeWizard builds attribute pages
                    ' regardless of the parameter's own flags.
                    If (UCase(objInputParameter.PSource) = "USER" Or UCase(objInputParameter.PSource) = "USER/CONTAINER") And UCase(objInputParameter.PMandatory) = "TRUE" Then

                        strControl_L = objInteractionObject.ParameterDataTypes.GetDisplayControl(objInputParameter.PType)

                        ' Group is excluded here in addition to TreeNode and GroupBox.
                        If Not strControl_L = "TreeNode" And Not strControl_L = "GroupBox" And Not strControl_L = "Group" Then
                            intParameterCounter_L = intParameterCounter_L + 1
                        End If

                        arrAttributes = objInputParameter.GetAttributeList

                        If Not arrAttributes Is Nothing Then
                            ' The limit variable is reused as the attribute count; the outer loop
                            ' is unaffected because its limit was fixed when it started.
                            intCollectionCounter_L = arrAttributes.Length
                            For intAttibuteCounter_L = 0 To intCollectionCounter_L - 1
                                objAttribute = arrAttributes(intAttibuteCounter_L)
                                If Not objAttribute Is Nothing Then
                                    'Control is available for the current Attribute and Attribute is modifiable by the user and mandatory

                                    If (UCase(objAttribute.AttributeSource) = "USER" Or UCase(objAttribute.AttributeSource) = "USER/CONTAINER") And UCase(objAttribute.AttributeMandatory) = "TRUE" Then


                                        strControl_L = objInteractionObject.ParameterDataTypes.GetDisplayControl(objAttribute.AttributeType)

                                        If Not strControl_L = "TreeNode" And Not strControl_L = "GroupBox" And Not strControl_L = "Group" Then
                                            intParameterCounter_L = intParameterCounter_L + 1
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                ' Nested lists are counted recursively whether or not the current parameter
                ' qualified.
                arrInputParameters = objInputParameter.GetParameterList

                If Not arrInputParameters Is Nothing Then
                    intParameterCounter_L = intParameterCounter_L + GetParameterLength(arrInputParameters)
                End If
            Next


            Return intParameterCounter_L
        Catch ex As Exception
            LogException(ex, "Arrtibute.GetParamterLength")
        End Try
    End Function
#End Region

#Region "Get Attribute Length"
    ''' <summary>
    ''' Counts page-producing attributes in one list, using the same source, mandatory and
    ''' display-control tests as GetParameterLength. CustomizeWizard uses it to work out how far
    ''' past the current insert position a CollectionSize control's pages reach. On an exception the
    ''' error is logged and 0 is returned.
    ''' </summary>
    Public Function GetAttrbuteLength(ByVal parrAttributeList() As Attribute) As Int32

        Try
            Dim intCounter_L As Int32
            Dim intAttibuteCounter_L As Int32
            Dim intParameterCounter_L As Int32
            Dim strControl_L As String
            Dim objAttribute As Attribute

            intAttibuteCounter_L = 0
            intParameterCounter_L = parrAttributeList.Length


            For intCounter_L = 0 To intParameterCounter_L - 1
                objAttribute = parrAttributeList(intCounter_L)

                If Not objAttribute.AttributeType = "CollectionSize" Then 'Condition added for attribute CollectionSize
                    'this condition added because there are now two CollectionSize attributes in case of Attribute CollectionSize - one has Collection attribute type and other CollectionSize type
                    'Control is available for the current Attribute and Attribute is modifiable by the user and mandatory
                    If (UCase(objAttribute.AttributeSource) = "USER" Or UCase(objAttribute.AttributeSource) = "USER/CONTAINER") And UCase(objAttribute.AttributeMandatory) = "TRUE" Then

                        strControl_L = mfrmInteractionWizard.InteractionObject.ParameterDataTypes.GetDisplayControl(objAttribute.AttributeType)

                        If Not strControl_L = "TreeNode" And Not strControl_L = "GroupBox" And Not strControl_L = "Group" Then
                            intAttibuteCounter_L = intAttibuteCounter_L + 1
                        End If
                    End If
                End If
            Next

            Return intAttibuteCounter_L
        Catch ex As Exception
            LogException(ex, "Arrtibute.GetAttributeLength")
        End Try
    End Function
#End Region

#Region "Fill Parameter List based on UserInput"
    ''' <summary>
    ''' Returns a new array of the same length, each element a fresh InputParameter copied from its
    ''' source. pParameter, when given, becomes every copy's parent. pintCollectionCounter is the
    ''' 1-based collection entry being filled; 0 means no entry, and the relation strings are then
    ''' copied unchanged. pCollectionParameter supplies the prefix for collection identifiers.
    ''' </summary>
    Private Function FillParameterList(ByVal pusrInputParameters() As InputParameter, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Int32 = 0, _
                                        Optional ByVal pCollectionParameter As InputParameter = Nothing) As InputParameter()

        Try
            Dim arrParamList() As Attribute
            Dim objLocalInputParam_L As InputParameter
            Dim arrInputParam_L() As InputParameter
            Dim intCollectionSize_L As Int16
            Dim intCounter_L As Int16
            Dim arrTempInputParameter() As InputParameter
            Dim strCollectionParameter() As String
            Dim strParamValue As String
            Dim strPDefaultValue_L As String
            Dim e As Exception
            Dim strPDependentOn As String
            Dim arrRelation() As String
            Dim intRelationCounter_L, intRelationLength_L As Int32
            Dim StrCount As String
            intCollectionSize_L = pusrInputParameters.Length
            ReDim arrTempInputParameter(intCollectionSize_L - 1)

            For intCounter_L = 0 To intCollectionSize_L - 1
                objLocalInputParam_L = New InputParameter

                With objLocalInputParam_L
                    .PName = pusrInputParameters(intCounter_L).PName
                    .PType = pusrInputParameters(intCounter_L).PType
                    .PSource = pusrInputParameters(intCounter_L).PSource
                    .ParameterInnerText = pusrInputParameters(intCounter_L).ParameterInnerText

                    ' VariableChoice, related and CollectionSize parameters keep their current
                    ' value; a Gesture rebuilds its value from the default; every other parameter
                    ' is reset to its default value.
                    If pusrInputParameters(intCounter_L).PType = "VariableChoice" Or Not pusrInputParameters(intCounter_L).PRelation = "" Or pusrInputParameters(intCounter_L).PType = "CollectionSize" Then
                        .PValue = pusrInputParameters(intCounter_L).PValue
                        'If Group Parameter "Gesture" is inserted then take the default value of that group parameter and change its index
                    ElseIf objLocalInputParam_L.PName = "Gesture" Then
                        Try
                            strPDefaultValue_L = pusrInputParameters(intCounter_L).PDefaultValue
                            ' The default must have at least six "$"-separated fields, and field
                            ' index 4 is replaced by the entry number. Example: "a$b$c$d$1$f" for
                            ' entry 3 becomes "a$b$c$d$3$f". Fields after the sixth are dropped.
                            ' With fewer than six fields the indexing throws, and the plain
                            ' default is used.
                            strCollectionParameter = strPDefaultValue_L.Split("$")
                            strParamValue = strCollectionParameter(0) & "$" & strCollectionParameter(1) & "$" & strCollectionParameter(2) & "$" & strCollectionParameter(3) & "$" & _
                                            pintCollectionCounter.ToString & "$" & strCollectionParameter(5)
                            .PValue = strParamValue
                        Catch e
                            .PValue = pusrInputParameters(intCounter_L).PDefaultValue
                        End Try
                    Else
                        .PValue = pusrInputParameters(intCounter_L).PDefaultValue
                    End If


                    .PDefaultValue = pusrInputParameters(intCounter_L).PDefaultValue
                    .PHelp = pusrInputParameters(intCounter_L).PHelp
                    .PMandatory = pusrInputParameters(intCounter_L).PMandatory
                    .PMax = pusrInputParameters(intCounter_L).PMax
                    .PMin = pusrInputParameters(intCounter_L).PMin
                    .PDisplayText = pusrInputParameters(intCounter_L).PDisplayText
                    .InteractionXMLPath = pusrInputParameters(intCounter_L).InteractionXMLPath
                    .ParameterKey = pusrInputParameters(intCounter_L).ParameterKey
                    .clsInteractionInterface = pusrInputParameters(intCounter_L).clsInteractionInterface
                    If Not pusrInputParameters(intCounter_L).PRelation = "" Then
                        If Not pintCollectionCounter = 0 Then
                            ' The last character of the relation is replaced by the entry number.
                            ' Example: "R1" for entry 2 becomes "R2"; for entry 12 it becomes
                            ' "R12".
                            .PRelation = Left(pusrInputParameters(intCounter_L).PRelation, pusrInputParameters(intCounter_L).PRelation.Length - 1) & CStr(pintCollectionCounter)
                        Else
                            .PRelation = pusrInputParameters(intCounter_L).PRelation
                        End If
                    Else
                        .PRelation = ""
                    End If

                    .PRelationIndex = pusrInputParameters(intCounter_L).PRelationIndex
                    'If the parameters depend upon first collection , then change index of the collection as well as the index of the 
                    'other parameters and parameterindex which is dependent upon index of the collection
                    If Not pusrInputParameters(intCounter_L).PDependentOn = "" Then
                        If Not pintCollectionCounter = 0 Then
                            strPDependentOn = pusrInputParameters(intCounter_L).PDependentOn
                            'Remove 1 from dependent index of the parameters and replace index 1 with the index of the current collectoin
                            strPDependentOn = Replace(strPDependentOn, "1,", CStr(pintCollectionCounter) + ",")
                            ' After the "1," replacement, the last character is also swapped.
                            ' Example: "1,5,1" for entry 3 becomes "3,5,1", then "3,5,3".
                            strPDependentOn = Left(strPDependentOn, strPDependentOn.Length - 1) & CStr(pintCollectionCounter)
                            .PDependentOn = strPDependentOn
                        Else
                            .PDependentOn = pusrInputParameters(intCounter_L).PDependentOn
                        End If
                    Else
                        .PDependentOn = ""
                    End If
                    'If the parameter 2 parameter dpends upon one collection, then if the current collection is 2nd collection then it should be changed with index 2
                    If Not pusrInputParameters(intCounter_L).PCountRelation = "" Then
                        If Not pintCollectionCounter = 0 Then
                            StrCount = pusrInputParameters(intCounter_L).PCountRelation
                            ' Each non-empty comma-separated item has its last character replaced
                            ' by the entry number, and the trailing comma is trimmed. Example:
                            ' "A1,B1" for entry 2 becomes "A2,B2".
                            arrRelation = StrCount.Split(",")
                            If IsVarArrayFilled(arrRelation) Then
                                intRelationLength_L = UBound(arrRelation)
                                .PCountRelation = ""
                                For intRelationCounter_L = 0 To intRelationLength_L
                                    If Not arrRelation(intRelationCounter_L) = "" Then
                                        .PCountRelation = .PCountRelation & Left(arrRelation(intRelationCounter_L), arrRelation(intRelationCounter_L).Length - 1) & CStr(pintCollectionCounter) & ","
                                    End If
                                Next
                                .PCountRelation = Left(.PCountRelation, (.PCountRelation.Length - 1))

                            Else

                                ' When the split yields nothing usable, the whole string is
                                ' treated as a single item and renumbered the same way.
                                .PCountRelation = Left(pusrInputParameters(intCounter_L).PCountRelation, pusrInputParameters(intCounter_L).PCountRelation.Length - 1) & CStr(pintCollectionCounter)
                            End If
                        Else
                            .PCountRelation = pusrInputParameters(intCounter_L).PCountRelation
                        End If
                    Else
                        .PCountRelation = ""
                    End If

                    .PCountRelationIndex = pusrInputParameters(intCounter_L).PCountRelationIndex
                    If Not pusrInputParameters(intCounter_L).PCountDependentOn = "" Then
                        If Not pintCollectionCounter = 0 Then
                            ' Same rule as the relation: the last character becomes the entry
                            ' number.
                            .PCountDependentOn = Left(pusrInputParameters(intCounter_L).PCountDependentOn, pusrInputParameters(intCounter_L).PCountDependentOn.Length - 1) & CStr(pintCollectionCounter)
                        Else
                            .PCountDependentOn = pusrInputParameters(intCounter_L).PCountDependentOn
                        End If
                    Else
                        .PCountDependentOn = ""
                    End If
                    .ReferenceID = pusrInputParameters(intCounter_L).ReferenceID
                    .IsCompliantParameter = pusrInputParameters(intCounter_L).IsCompliantParameter

                    ' An explicit parent overrides the source's parent. Without one, the source's
                    ' parent is kept and the new object's own default is left alone.
                    If Not IsNothing(pParameter) Then

                        .PParent() = pParameter
                    Else
                        If pusrInputParameters(intCounter_L).PParent Is Nothing Then
                            'do nothing
                        Else
                            .PParent() = pusrInputParameters(intCounter_L).PParent
                        End If
                    End If
                    If pusrInputParameters(intCounter_L).PChoices Is Nothing Then
                        'do nothing
                    Else
                        .PChoices = pusrInputParameters(intCounter_L).PChoices
                    End If
                    ' Identifiers nest with "$". Example: a collection parameter with identifier
                    ' "2" filling entry 3 gives "2$3"; with no prefix it gives "3"; entry 0 gives
                    ' "". When no collection parameter is passed, the identifier is not set.
                    If Not pCollectionParameter Is Nothing Then
                        If Not pintCollectionCounter = 0 Then
                            If Not pCollectionParameter.PCollectionIdentifer = "" Then
                                .PCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & pintCollectionCounter
                            Else
                                .PCollectionIdentifer = CStr(pintCollectionCounter)
                            End If
                        Else
                            .PCollectionIdentifer = ""
                        End If
                    End If
                    If .PType = "Collection" Or .PType = "FixedCollection" Then
                        arrParamList = pusrInputParameters(intCounter_L).GetAttributeList

                        If arrParamList Is Nothing Then
                            'no attributes for collection
                        Else
                            ' Attributes are copied with the same parent and entry context as the
                            ' parameter, so their strings are renumbered consistently.
                            .SetAttributeList(FillAttributeList(arrParamList, objLocalInputParam_L, pintCollectionCounter, pCollectionParameter))
                        End If

                        ' The size attribute is looked up from the copied attributes, not the
                        ' source ones, so it refers to objects owned by the new tree.
                        .PCollectionSizeAttribute = GetSizeAttrForCollection(.GetAttributeList)

                        'recursive fill the parameter inside the collection
                        Dim intCollectionCounter As Int32 = 0
                        Dim objParam As InputParameter()
                        ' Each source entry is filled with its 1-based position, and the new
                        ' collection parameter acts as both parent and identifier prefix. Nested
                        ' collections therefore build identifiers such as "2$3" from their
                        ' enclosing entry.
                        For Each objParam In pusrInputParameters(intCounter_L).PCollection
                            intCollectionCounter = intCollectionCounter + 1
                            .PCollection.Add(FillParameterList(objParam, objLocalInputParam_L, intCollectionCounter, objLocalInputParam_L), , , )
                        Next
                    Else
                        arrParamList = pusrInputParameters(intCounter_L).GetAttributeList
                        If arrParamList Is Nothing Then
                            'no attributes for the current parameter
                        Else
                            .SetAttributeList(FillAttributeList(arrParamList, objLocalInputParam_L, pintCollectionCounter, pCollectionParameter))
                        End If

                        arrInputParam_L = pusrInputParameters(intCounter_L).GetParameterList
                        If arrInputParam_L Is Nothing Then
                            'no parameter under the current parameter
                        Else
                            ' Non-collection children inherit the outer entry number and
                            ' collection parameter, so renumbering reaches the whole subtree of an
                            ' entry.
                            .SetParameterList(FillParameterList(arrInputParam_L, objLocalInputParam_L, pintCollectionCounter, pCollectionParameter))
                        End If

                    End If
                End With

                ' Copies keep the index of their source, so the result lines up element for
                ' element with the input.
                arrTempInputParameter(intCounter_L) = objLocalInputParam_L
            Next


            Return arrTempInputParameter

        Catch ex As Exception
            ' On any exception the error is logged and the function returns Nothing, so callers
            ' receive no partial array.
            LogException(ex, "Arrtibute.FillParamterList")
        End Try
    End Function
#End Region
End Class
