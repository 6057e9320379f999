Imports System.Xml


Partial Public Class Interaction
    Implements System.ICloneable

#Region " Class Member Declarations "

#End Region

#Region " Code "

    '********************************************************************************
    'Description:  Parses the Interaction.XML for the parameters of an Interaction
    '              and stores them in an array of Parameter objects
    'Parameters:   ParametersNode - XML Node containing the parameters in XML format
    'Returns:      Array of Parameter objects
    'Modification history:
    '
    ' Date      Reason
    ' 11/20/2003 Added a Conditional statement( IF Pparent not Nothing) in order to make the PParent of the Parameter Object equal to the Parm Object.
    ' 11/21/2003 Added a Conditional statement to pass the Not displayable parameter attributes of a collection to the function FillAttributeList
    '            and then add the returned list to the PAttributeList of the parameter object.
    ' 11/21/2003 Added the parameter values of the Collection parameters (which were stored in the child node Parameters of the Collection Node)
    '            to the PCollection of the parameter Object.
    '********************************************************************************

    Public Function FillParameterList_old(ByVal parametersNode As XmlNode, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Integer = 0, Optional ByVal pCollectionParameter As InputParameter = Nothing) As InputParameter()
        ' Any exception, including a missing help or mandatory attribute, is logged and passed on
        ' to the caller instead of returning a partial array. A recursive call that fails ends
        ' the outer call as well.
        Try
            Dim intLoop As Short
            Dim intNumParameters As Short
            Dim Parameters() As InputParameter
            Dim objFSO As Object
            Dim strFile As String
            Dim objParameter As InputParameter
            Dim attributesNode As XmlNode

            Dim currentParameter As XmlNode
            ' 11/17/2003 added the following variables to handle the Collection Param attributes.
            Dim lstrTempDepndntOn As String
            Dim lstrTempCntDpdntOn() As String
            Dim lintUbound, lcounter As Integer
            Dim lstrTempCntRelatin As String
            Dim lcollectionParmeternode As XmlNode
            Dim lintNumCollections As Integer
            Dim lintCntr As Integer



            ' Every child node is read as a parameter element. A comment or text child has no
            ' Attributes collection and ends the parse through the handler. A count above
            ' Short.MaxValue overflows the Short variable.
            intNumParameters = parametersNode.ChildNodes.Count

            ' With no children this makes an empty array, and the loop below does not run.
            ReDim Parameters(intNumParameters - 1)
            For intLoop = 0 To intNumParameters - 1
                'get the contents of the current parameter and store it in a new parameter object

                currentParameter = parametersNode.ChildNodes(intLoop)


                objParameter = New InputParameter

                With objParameter
                    If Not IsNothing(currentParameter.Attributes("name")) Then .PName = currentParameter.Attributes("name").Value
                    If Not IsNothing(currentParameter.Attributes("type")) Then .PType = currentParameter.Attributes("type").Value
                    If Not IsNothing(currentParameter.Attributes("source")) Then .PSource = currentParameter.Attributes("source").Value
                    If Not IsNothing(currentParameter.Attributes("value")) Then .PValue = currentParameter.Attributes("value").Value
                    If Not IsNothing(currentParameter.Attributes("defaultvalue")) Then .PDefaultValue = currentParameter.Attributes("defaultvalue").Value Else .PDefaultValue = ""
                    If Not IsNothing(currentParameter.Attributes("relation")) Then
                        If pintCollectionCounter <> 0 Then
                            ' Counter 0 means the parameter is not inside a collection item and
                            ' its names stay unsuffixed. Collection items are numbered from 1, so
                            ' "rel" in the second item becomes "rel2".
                            .PRelation = currentParameter.Attributes("relation").Value & pintCollectionCounter
                        Else
                            .PRelation = currentParameter.Attributes("relation").Value
                        End If
                    Else : .PRelation = ""
                    End If
                    If Not IsNothing(currentParameter.Attributes("relationindex")) Then .PRelationIndex = currentParameter.Attributes("relationindex").Value Else .PRelationIndex = "0"
                    If Not IsNothing(currentParameter.Attributes("dependenton")) Then
                        If pintCollectionCounter <> 0 Then
                            lstrTempDepndntOn = currentParameter.Attributes("dependenton").Value
                            ' The counter is inserted before every comma and then appended at the
                            ' end. With "a,b" and counter 2 this gives "a2,b2".
                            lstrTempDepndntOn = Replace(lstrTempDepndntOn, ",", pintCollectionCounter & ",")
                            lstrTempDepndntOn = lstrTempDepndntOn & pintCollectionCounter
                            .PDependentOn = lstrTempDepndntOn
                        Else
                            .PDependentOn = currentParameter.Attributes("dependenton").Value
                        End If

                    Else : .PDependentOn = ""
                    End If

                    '11/17/2003 Adding countdependenton etc attributes into pparameter object so that it can be used
                    '           further to initialize the Pparameter.Dependenton etc. while adding them to the arraylist of
                    '           parameters in the ConfigureCurrentInteraction function
                    If Not IsNothing(currentParameter.Attributes("countrelation")) Then
                        If pintCollectionCounter <> 0 Then
                            lstrTempCntRelatin = currentParameter.Attributes("countrelation").Value
                            ' Each comma-separated entry gets the counter appended, and empty
                            ' entries are dropped. With "x,,y" and counter 3 this gives "x3,y3".
                            lstrTempCntDpdntOn = lstrTempCntRelatin.Split(","c)
                            If IsVarArrayFilled(lstrTempCntDpdntOn) Then
                                lintUbound = UBound(lstrTempCntDpdntOn)
                                .PCountRelation = ""
                                For lcounter = 0 To lintUbound
                                    If lstrTempCntDpdntOn(lcounter) <> "" Then
                                        .PCountRelation = .PCountRelation & lstrTempCntDpdntOn(lcounter) & pintCollectionCounter & ","
                                    End If
                                Next
                                ' Removes the trailing comma left by the loop.
                                .PCountRelation = Left(.PCountRelation, .PCountRelation.Length - 1)
                            Else : .PCountRelation = currentParameter.Attributes("countrelation").Value & pintCollectionCounter
                            End If
                        Else
                            .PCountRelation = currentParameter.Attributes("countrelation").Value
                        End If
                    Else : .PCountRelation = ""
                    End If
                    If Not IsNothing(currentParameter.Attributes("countrelationindex")) Then .PCountRelationIndex = currentParameter.Attributes("countrelationindex").Value Else .PCountRelationIndex = "0"
                    If Not IsNothing(currentParameter.Attributes("countdependenton")) Then
                        If pintCollectionCounter <> 0 Then
                            ' The counter is appended once to the whole value, so "a,b" with
                            ' counter 2 gives "a,b2".
                            .PCountDependentOn = currentParameter.Attributes("countdependenton").Value & pintCollectionCounter
                        Else
                            .PCountDependentOn = currentParameter.Attributes("countdependenton").Value
                        End If
                    Else : .PCountDependentOn = ""
                    End If

                    'bug no-51395-if reference id is provided then it saves it
                    If Not IsNothing(currentParameter.Attributes("referenceid")) Then .ReferenceID = currentParameter.Attributes("referenceid").Value Else .ReferenceID = ""

                    ' 11/26/2003 Adding the iscompliantParameter attr. to the parameter Obj
                    If Not IsNothing(currentParameter.Attributes("iscompliantparameter")) Then
                        ' CBool accepts "True", "False" or a number; any other text throws.
                        .IsCompliantParameter = CBool(currentParameter.Attributes("iscompliantparameter").Value)
                    Else
                        .IsCompliantParameter = False
                    End If

                    ' These two attributes are read without a presence check, so every parameter
                    ' element must carry them.
                    .PHelp = currentParameter.Attributes("help").Value
                    .PMandatory = currentParameter.Attributes("mandatory").Value

                    '*CP-3604: Interaction is not opening in windowless mode if image, sound or video parameter of interaction xml contains single or multiple space
                    .InteractionXMLPath = Left(mstrXmldestination, InStrRev(mstrXmldestination, "\") - 1)

                    'Copying associated files
                    If .PType = "Image" Or .PType = "Sound" Or .PType = "Video" Then

                        ' The object is late bound, so FileExists and CopyFile are resolved at run
                        ' time.
                        objFSO = CreateObject("Scripting.FileSystemObject")

                        'setting default values for parmObj
                        strFile = .PValue

                        ' The value is kept as read, so the PValue of an Image or Video parameter
                        ' still carries any "*" part.
                        If .PType = "Image" Or .PType = "Video" Then

                            ' Only the text before the first "*" is treated as the file name, so
                            ' "a.png*x" copies "a.png".
                            If InStr(strFile, "*") <> 0 Then
                                strFile = Left(strFile, InStr(strFile, "*") - 1)
                            Else

                            End If

                            ' An SWF file is fetched from the Video folders even when the
                            ' parameter type is Image.
                            If UCase(GetExtension(strFile)) = "SWF" Then
                                If Path <> "" Then
                                    ' A file is copied only when its name stays inside both the
                                    ' source and the working folder, the source exists, and the
                                    ' target is absent. An existing working file is therefore
                                    ' never replaced, even though CopyFile is called with
                                    ' overwrite set to True.
                                    If IsWithinFolder(Path & "\Video", strFile) AndAlso IsWithinFolder(mgstrVideoPath, strFile) AndAlso objFSO.FileExists(Path & "\Video\" & strFile) = True Then
                                        If objFSO.FileExists(mgstrVideoPath & "\" & strFile) = False Then
                                            objFSO.CopyFile(Path & "\Video\" & strFile, mgstrVideoPath & "\" & strFile, True)
                                        End If
                                    End If
                                Else
                                    If IsWithinFolder(mgstrDefaultVideoPath, strFile) AndAlso IsWithinFolder(mgstrVideoPath, strFile) AndAlso objFSO.FileExists(mgstrDefaultVideoPath & "\" & strFile) = True Then
                                        If objFSO.FileExists(mgstrVideoPath & "\" & strFile) = False Then
                                            objFSO.CopyFile(mgstrDefaultVideoPath & "\" & strFile, mgstrVideoPath & "\" & strFile, True)
                                        End If
                                    End If
                                End If
                            Else
                                If Path <> "" Then
                                    If IsWithinFolder(Path & "\Pics", strFile) AndAlso IsWithinFolder(mgstrPicturePath, strFile) AndAlso objFSO.FileExists(Path & "\Pics\" & strFile) = True Then
                                        If objFSO.FileExists(mgstrPicturePath & "\" & strFile) = False Then
                                            objFSO.CopyFile(Path & "\Pics\" & strFile, mgstrPicturePath & "\" & strFile, True)
                                        End If
                                    End If
                                Else
                                    If IsWithinFolder(mgstrDefaultPicsPath, strFile) AndAlso IsWithinFolder(mgstrPicturePath, strFile) AndAlso objFSO.FileExists(mgstrDefaultPicsPath & "\" & strFile) = True Then
                                        If objFSO.FileExists(mgstrPicturePath & "\" & strFile) = False Then
                                            objFSO.CopyFile(mgstrDefaultPicsPath & "\" & strFile, mgstrPicturePath & "\" & strFile, True)
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf .PType = "Sound" Then
                            If Path <> "" Then
                                If IsWithinFolder(Path & "\Waves", strFile) AndAlso IsWithinFolder(mgstrSoundPath, strFile) AndAlso objFSO.FileExists(Path & "\Waves\" & strFile) = True Then
                                    If objFSO.FileExists(mgstrSoundPath & "\" & strFile) = False Then
                                        objFSO.CopyFile(Path & "\Waves\" & strFile, mgstrSoundPath & "\" & strFile, True)
                                    End If
                                End If
                            Else
                                If IsWithinFolder(mgstrDefaultSoundPath, strFile) AndAlso IsWithinFolder(mgstrSoundPath, strFile) AndAlso objFSO.FileExists(mgstrDefaultSoundPath & "\" & strFile) = True Then
                                    If objFSO.FileExists(mgstrSoundPath & "\" & strFile) = False Then
                                        objFSO.CopyFile(mgstrDefaultSoundPath & "\" & strFile, mgstrSoundPath & "\" & strFile, True)
                                    End If
                                End If
                            End If
                        End If

                    End If
                    ' For these types the element's inner text replaces any value attribute. This
                    ' comparison ignores case, while the media and collection type checks require
                    ' exact case.
                    If UCase(.PType) = "TEXT" Or UCase(.PType) = "STRING" Then
                        .PValue = currentParameter.InnerText
                    End If

                    '---------------------------------------------------------------
                    'CP-3202 DATEPICKER
                    'The Date selected by the user, puts inside the innertext of parameter.
                    '---------------------------------------------------------------

                    'CP-3205 TIMESELECTOR
                    If UCase(.PType) = "DATEPICKER" Or .PType.ToUpper.Equals("TIMESELECTOR") Or .PType.ToUpper.Equals("TIMEZONESELECTOR") Then
                        .PValue = currentParameter.InnerText
                    End If
                    ' Without a passed parent, PParent is left as the new object set it.
                    If Not pParameter Is Nothing Then .PParent = pParameter

                    If currentParameter.Attributes("choices") Is Nothing Then
                    Else
                        .PChoices = currentParameter.Attributes("choices").Value
                    End If
                    '23 March 2006 for Storing Constraints in the Param Obj for Validation purposes
                    If currentParameter.Attributes("max") Is Nothing Then .PMax = 0 Else .PMax = CInt(currentParameter.Attributes("max").Value)
                    ' A missing max or min becomes 0, and non-numeric text makes CInt throw.
                    If currentParameter.Attributes("min") Is Nothing Then .PMin = 0 Else .PMin = CInt(currentParameter.Attributes("min").Value)
                    ' CP-3311
                    If Not currentParameter.Attributes("displaytext") Is Nothing Then .PDisplayText = currentParameter.Attributes("displaytext").Value _
                    Else .PDisplayText = ""

                    '26 Feb 2007
                    ' Localization : Adding the key to the param object

                    If Not currentParameter.Attributes("key") Is Nothing Then .ParameterKey = currentParameter.Attributes("key").Value
                    ' CP-3460 : Adding Parent collection identifer to the pParameter Obj
                    If Not pCollectionParameter Is Nothing Then
                        If pintCollectionCounter <> 0 Then
                            If pCollectionParameter.PCollectionIdentifer <> "" Then
                                ' Nested collection items chain their numbers with "$". The second
                                ' item inside an item identified as "1" gets "1$2".
                                .PCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & pintCollectionCounter
                            Else
                                .PCollectionIdentifer = pintCollectionCounter
                            End If
                        Else
                            ' A parameter reached through a non-collection child list with counter
                            ' 0 gets an empty identifier. When no collection parameter is passed,
                            ' the identifier is left unchanged.
                            .PCollectionIdentifer = ""
                        End If
                    End If
                    If .PType = "Collection" Or .PType = "FixedCollection" Then

                        'get the attribute nodes of the collection parameter
                        attributesNode = currentParameter.SelectSingleNode("./Attributes")

                        If attributesNode Is Nothing Then
                        Else
                            ' Attributes are filled with the same counter and collection owner as
                            ' their parameter, so their names get the same suffix.
                            .SetAttributeList(FillAttributeList_old(attributesNode, objParameter, pintCollectionCounter, pCollectionParameter))
                        End If

                        'For storing collection size attribute.

                        .PCollectionSizeAttribute = GetSizeAttrForCollection(.GetAttributeList)
                        'For adding PCollection of the Parameter Object.Collection of the Input Interaction.
                        Dim lCollectionParameterNodeList As XmlNodeList
                        Dim lcollectionParmNode As XmlNode

                        lCollectionParameterNodeList = currentParameter.SelectNodes("./Parameters")
                        ' A collection without "Parameters" children gets no items but still has
                        ' its size attribute set above.
                        lintNumCollections = lCollectionParameterNodeList.Count
                        If lintNumCollections > 0 Then
                            lintCntr = 0
                            ' Each "Parameters" child of a collection is one item. Items are
                            ' numbered from 1, and the new parameter is passed as both parent and
                            ' collection owner, so item members get suffixed names and
                            ' identifiers.
                            For Each lcollectionParmNode In lCollectionParameterNodeList
                                lintCntr = lintCntr + 1
                                'fillparameterList function is a recursive call. which fills the Parameterlist of the Collection Node.
                                'The following statement adds the Parameter list for the collection member Plobjcollection in to the
                                'Collection of parameters Pcollection in the InputInteraction.
                                .PCollection.Add(FillParameterList_old(lcollectionParmNode, objParameter, lintCntr, objParameter))
                            Next
                        End If

                    Else
                        attributesNode = currentParameter.SelectSingleNode("./Attributes")
                        ' Outside collections only the first "Parameters" child is read.
                        lcollectionParmeternode = currentParameter.SelectSingleNode("./Parameters")

                        If attributesNode Is Nothing Then
                        Else
                            .SetAttributeList(FillAttributeList_old(attributesNode, objParameter, pintCollectionCounter, pCollectionParameter))
                        End If

                        If lcollectionParmeternode Is Nothing Then
                        Else
                            ' The incoming counter and collection owner are passed on unchanged,
                            ' so nested parameters keep the suffix of the enclosing collection
                            ' item.
                            .SetParameterList(FillParameterList_old(lcollectionParmeternode, objParameter, pintCollectionCounter, pCollectionParameter))
                        End If
                    End If
                End With
                Parameters(intLoop) = objParameter

            Next intLoop
            currentParameter = Nothing
            attributesNode = Nothing
            lcollectionParmeternode = Nothing


            Return Parameters
        Catch ex As Exception
            Utils.LogException(ex, "Interaction.FillParameterList_Old")
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the file name resolves to a path strictly inside the base folder. For
    ''' base "C:\M", "a.png" gives "C:\M\a.png" (True), while "..\a.png" resolves to "C:\a.png" and
    ''' is rejected. Any exception, for example from invalid path characters, also yields False.
    ''' </summary>
    Private Shared Function IsWithinFolder(ByVal baseFolder As String, ByVal fileName As String) As Boolean
        Try
            Dim lstrBase As String = System.IO.Path.GetFullPath(baseFolder & "\")
            Dim lstrFull As String = System.IO.Path.GetFullPath(baseFolder & "\" & fileName)
            ' The length test rejects a name that resolves to the base folder itself, such as an
            ' empty name or ".". The trailing "\" on the base prevents a match on a sibling folder
            ' like "C:\M2".
            Return lstrFull.Length > lstrBase.Length AndAlso lstrFull.StartsWith(lstrBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    '******************************************************************************************************
#End Region

End Class
