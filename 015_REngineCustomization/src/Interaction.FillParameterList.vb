' Builds the parameter tree for an interaction from its XML definition and loads that XML from
' disk. FillParameterList walks each child of a parameters node and turns it into an
' InputParameter. It applies collection-counter suffixes to the relation fields and copies
' referenced media files into the working folders. It then recurses into nested Attributes and
' Parameters nodes. An optional second node tree, walked in step by child index, supplies the
' names. LoadXML reads the XML file and decrypts it first when it is encrypted, returning Nothing
' on any failure.
#If Not Debug Then
#Const _cSecEnabled = True
#End If

Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports REngineSkinsManager.Configruation
Imports REngineSkinsManager
Imports REnginePermitManager

Partial Public Class Interaction
    Implements ICloneable

#Region "Class Variables"
#End Region

#Region "Other Members"
    ''' <summary>
    ''' Returns one InputParameter per child of parametersNode, in document order. pParameter
    ''' becomes each item's parent, pintCollectionCounter is the 1-based position inside a
    ''' collection (0 outside one), and parametersNodeNew is a parallel tree read by the same child
    ''' index. Any exception is logged and the function then returns Nothing instead of a partial
    ''' array.
    ''' </summary>
    Public Function FillParameterList(ByVal parametersNode As Xml.XmlNode, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Integer = 0, Optional ByVal pCollectionParameter As InputParameter = Nothing, Optional ByVal parametersNodeNew As XmlNode = Nothing) As InputParameter()

        Try
            ' A node with no children gives an upper bound of -1, so the array below is empty and
            ' the loop does not run.
            Dim lngParameters As Int16 = CShort(parametersNode.ChildNodes.Count)
            Dim prmParameterList(lngParameters - 1) As InputParameter
            Dim lngX As Int16
            Dim subNode As Xml.XmlNode
            Dim subNodeNew As Xml.XmlNode
            Dim attribute As Object, imagename As String
            Dim param As InputParameter
            Dim attributesNode As Xml.XmlNode
            Dim attributesNodeNew As Xml.XmlNode
            Dim parameterNode As Xml.XmlNode
            Dim dependentOn As String
            Dim aryCountRelation() As String, intCountRelationIdx As Integer

            Dim attributesNewNode As XmlNodeList
            Dim parametersNewNode As XmlNodeList
            Dim child As Integer
            Dim paramtersNewNodeNew As XmlNode
            Dim strCountRelation As String
            Dim intCntIdx As Integer

            For lngX = 0 To lngParameters - 1
                subNode = CType(parametersNode.ChildNodes(lngX), Xml.XmlNode)
                ' The parallel node is matched purely by position, so both trees must list their
                ' children in the same order.
                If Not IsNothing(parametersNodeNew) Then
                    subNodeNew = parametersNodeNew.ChildNodes(lngX)
                End If

                param = New InputParameter

                With param
                    ' When a parallel node exists, its name wins over the name in the main node,
                    ' and it must carry a name attribute whenever the main node does.
                    If Not IsNothing(subNode.Attributes("name")) Then
                        If Not IsNothing(subNodeNew) Then
                            .PName = subNodeNew.Attributes("name").Value
                        Else
                            .PName = subNode.Attributes("name").Value
                        End If
                    End If
                    If Not IsNothing(subNode.Attributes("type")) Then .PType = subNode.Attributes("type").Value
                    If Not IsNothing(subNode.Attributes("source")) Then .PSource = subNode.Attributes("source").Value
                    If Not IsNothing(subNode.Attributes("value")) Then .PValue = subNode.Attributes("value").Value

                    If Not IsNothing(subNode.Attributes("defaultvalue")) Then
                        .PDefaultValue = subNode.Attributes("defaultvalue").Value
                    Else
                        .PDefaultValue = ""
                    End If

                    ' Inside a collection the counter is appended directly, so relation "grp" with
                    ' counter 2 becomes "grp2".
                    If Not IsNothing(subNode.Attributes("relation")) Then
                        If pintCollectionCounter <> 0 Then
                            .PRelation = subNode.Attributes("relation").Value & pintCollectionCounter
                        Else
                            .PRelation = subNode.Attributes("relation").Value
                        End If
                    Else
                        .PRelation = ""
                    End If
                    If Not IsNothing(subNode.Attributes("relationindex")) Then
                        .PRelationIndex = subNode.Attributes("relationindex").Value
                    Else
                        .PRelationIndex = "0"
                    End If
                    ' Each comma-separated entry gets the counter appended: "a,b" with counter 3
                    ' becomes "a3,b" after Replace and "a3,b3" after the final append.
                    If Not IsNothing(subNode.Attributes("dependenton")) Then
                        If pintCollectionCounter <> 0 Then
                            dependentOn = subNode.Attributes("dependenton").Value
                            dependentOn = Replace(dependentOn, ",", pintCollectionCounter & ",")
                            dependentOn = dependentOn & pintCollectionCounter
                            .PDependentOn = dependentOn
                        Else
                            .PDependentOn = subNode.Attributes("dependenton").Value
                        End If
                    Else
                        .PDependentOn = ""
                    End If

                    ' Inside a collection each non-empty entry gets "$" and the counter, and empty
                    ' entries are dropped. For example "x,,y" with counter 2 builds "x$2,y$2," and
                    ' the Left call trims the trailing comma to give "x$2,y$2".
                    If Not IsNothing(subNode.Attributes("countrelation")) Then
                        If pintCollectionCounter <> 0 Then
                            strCountRelation = subNode.Attributes("countrelation").Value
                            aryCountRelation = strCountRelation.Split(",")
                            If Utils.IsVarArrayFilled(aryCountRelation) Then
                                intCountRelationIdx = UBound(aryCountRelation)
                                .PCountRelation = ""
                                For intCntIdx = 0 To intCountRelationIdx
                                    If aryCountRelation(intCntIdx) <> "" Then
                                        .PCountRelation = .PCountRelation & aryCountRelation(intCntIdx) & "$" & pintCollectionCounter & ","
                                    End If
                                Next
                                .PCountRelation = Left(.PCountRelation, .PCountRelation.Length - 1)
                            Else
                                ' When the helper rejects the split result, the whole attribute
                                ' value gets a single suffix instead, e.g. "c" with counter 2
                                ' gives "c$2".
                                .PCountRelation = subNode.Attributes("countrelation").Value & "$" & pintCollectionCounter
                            End If
                        Else
                            .PCountRelation = subNode.Attributes("countrelation").Value
                        End If
                    Else
                        .PCountRelation = ""
                    End If
                    If Not IsNothing(subNode.Attributes("countrelationindex")) Then
                        .PCountRelationIndex = subNode.Attributes("countrelationindex").Value
                    Else
                        .PCountRelationIndex = "0"
                    End If
                    If Not IsNothing(subNode.Attributes("countdependenton")) Then
                        If pintCollectionCounter <> 0 Then
                            .PCountDependentOn = subNode.Attributes("countdependenton").Value & "$" & pintCollectionCounter
                        Else
                            .PCountDependentOn = subNode.Attributes("countdependenton").Value
                        End If
                    Else
                        .PCountDependentOn = ""
                    End If
                    If Not IsNothing(subNode.Attributes("referenceid")) Then
                        .ReferenceID = subNode.Attributes("referenceid").Value
                    Else
                        .ReferenceID = ""
                    End If
                    ' Open Source Interactivities Compliance. Fill data from respective xml
                    If Not IsNothing(subNode.Attributes("iscompliantparameter")) Then
                        ' CBool accepts "True"/"False" text or numbers, and any other text throws
                        ' into the Catch, which discards the whole list.
                        .IsCompliantParameter = CBool(subNode.Attributes("iscompliantparameter").Value)
                    Else
                        .IsCompliantParameter = False
                    End If
                    ' help and mandatory are read without a null check, so every parameter node
                    ' must carry both, or the whole call ends in the Catch.
                    .PHelp = subNode.Attributes("help").Value
                    .PMandatory = subNode.Attributes("mandatory").Value

                    ' Keeps only the folder part of the destination path, e.g.
                    ' "D:\lesson\data.xml" gives "D:\lesson". The destination must contain a
                    ' backslash, or the Left length becomes negative.
                    .InteractionXMLPath = Left(mstrXmldestination, InStrRev(mstrXmldestination, "\") - 1)

                    ' Media parameters name a file in their value. The block copies that file into
                    ' the matching working folder: Video for video extensions, Pics for other
                    ' images, and Waves for sound.
                    If .PType = "Image" Or .PType = "Sound" Or .PType = "Video" Or .PType = "SnapControl" Or .PType = "FlashInteractivity" Then

                        ' A late-bound FileSystemObject does the existence checks and the copies
                        ' below.
                        attribute = CreateObject("Scripting.FileSystemObject")

                        If .PType = "SnapControl" Then
                            ' SnapControl parameters also keep the node's inner text alongside the
                            ' file name.
                            .ParameterInnerText = subNode.InnerText
                        End If

                        imagename = .PValue

                        If .PType = "Image" Or .PType = "Video" Or .PType = "SnapControl" Or .PType = "FlashInteractivity" Then
                            ' Anything from the first "*" onward is cut off before the name is
                            ' used as a file name, so "pic.png*50" becomes "pic.png".
                            If InStr(imagename, "*") <> 0 Then
                                imagename = Left(imagename, InStr(imagename, "*") - 1)
                            End If

                            'if video do below code else keep previous code
                            If UCase(Utils.GetExtension(imagename)) = "SWF" Or UCase(Utils.GetExtension(imagename)) = "FLV" Or UCase(Utils.GetExtension(imagename)) = "OGV" Or UCase(Utils.GetExtension(imagename)) = "F4V" Or UCase(Utils.GetExtension(imagename)) = "MP4" Then
                                ' A non-empty Path means the file comes from the Video folder
                                ' under Path; otherwise it comes from the default video folder.
                                If Path <> "" Then
                                    ' The copy happens only when both folder checks pass and the
                                    ' source file exists. It is skipped when the target already
                                    ' exists, so an existing working copy is never replaced.
                                    If IsInsideFolder(Path & "\Video", imagename) AndAlso IsInsideFolder(Utils.mgstrVideoPath, imagename) AndAlso attribute.FileExists(Path & "\Video\" & imagename) Then
                                        If Not attribute.FileExists(Utils.mgstrVideoPath & "\" & imagename) Then
                                            attribute.CopyFile(Path & "\Video\" & imagename, Utils.mgstrVideoPath & "\" & imagename, True)
                                        End If
                                    End If
                                Else
                                    'video not exists in training folder then take from default folder
                                    If IsInsideFolder(Utils.mgstrDefaultVideoPath, imagename) AndAlso IsInsideFolder(Utils.mgstrVideoPath, imagename) AndAlso attribute.FileExists(Utils.mgstrDefaultVideoPath & "\" & imagename) Then
                                        If Not attribute.FileExists(Utils.mgstrVideoPath & "\" & imagename) Then
                                            attribute.CopyFile(Utils.mgstrDefaultVideoPath & "\" & imagename, Utils.mgstrVideoPath & "\" & imagename, True)
                                        End If
                                    End If
                                End If
                            Else
                                ' Non-video images follow the same rule, using the Pics folder
                                ' under Path or the default pictures folder.
                                If Path <> "" Then
                                    If IsInsideFolder(Path & "\Pics", imagename) AndAlso IsInsideFolder(Utils.mgstrPicturePath, imagename) AndAlso attribute.FileExists(Path & "\Pics\" & imagename) Then
                                        If Not attribute.FileExists(Utils.mgstrPicturePath & "\" & imagename) Then
                                            attribute.CopyFile(Path & "\Pics\" & imagename, Utils.mgstrPicturePath & "\" & imagename, True)
                                        End If
                                    End If
                                Else
                                    'picture is not exists in training  folder then take from default folder
                                    If IsInsideFolder(Utils.mgstrDefaultPicsPath, imagename) AndAlso IsInsideFolder(Utils.mgstrPicturePath, imagename) AndAlso attribute.FileExists(Utils.mgstrDefaultPicsPath & "\" & imagename) Then
                                        If Not attribute.FileExists(Utils.mgstrPicturePath & "\" & imagename) Then
                                            attribute.CopyFile(Utils.mgstrDefaultPicsPath & "\" & imagename, Utils.mgstrPicturePath & "\" & imagename, True)
                                        End If
                                    End If
                                End If
                            End If


                        Else ' sound file
                            ' Sound files use the Waves folder under Path or the default sound
                            ' folder, with the same checks and skip-if-present rule.
                            If Path <> "" Then

                                If IsInsideFolder(Path & "\Waves", imagename) AndAlso IsInsideFolder(Utils.mgstrSoundPath, imagename) AndAlso attribute.FileExists(Path & "\Waves\" & imagename) Then
                                    If Not attribute.FileExists(Utils.mgstrSoundPath & "\" & imagename) Then
                                        attribute.CopyFile(Path & "\Waves\" & imagename, Utils.mgstrSoundPath & "\" & imagename, True)
                                    End If
                                End If
                            Else
                                'sound file is not exists in training folder then copy file from default folder
                                If IsInsideFolder(Utils.mgstrDefaultSoundPath, imagename) AndAlso IsInsideFolder(Utils.mgstrSoundPath, imagename) AndAlso attribute.FileExists(Utils.mgstrDefaultSoundPath & "\" & imagename) Then
                                    If Not attribute.FileExists(Utils.mgstrSoundPath & "\" & imagename) Then
                                        attribute.CopyFile(Utils.mgstrDefaultSoundPath & "\" & imagename, Utils.mgstrSoundPath & "\" & imagename, True)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' For text-like and picker types, the node's inner text replaces whatever the
                    ' value attribute set earlier.
                    If UCase(.PType) = "TEXT" Or UCase(.PType) = "STRING" Then
                        .PValue = subNode.InnerText
                    End If

                    If UCase(.PType) = "DATEPICKER" Or (.PType.ToUpper.Equals("TIMESELECTOR")) Or (.PType.ToUpper.Equals("TIMEZONESELECTOR")) Then
                        .PValue = subNode.InnerText
                    End If

                    ' Top-level calls pass no parent, so the root parameters keep whatever PParent
                    ' InputParameter starts with.
                    If Not pParameter Is Nothing Then .PParent = pParameter

                    If subNode.Attributes("choices") Is Nothing Then
                        'Choice is an optional attribute and not required for all the interactivities
                    Else
                        .PChoices = subNode.Attributes("choices").Value
                    End If

                    ' max and min default to "0". A present value is forced through CInt, so "7"
                    ' stays "7" and non-numeric text throws into the Catch.
                    If subNode.Attributes("max") Is Nothing Then
                        .PMax = CStr(0)
                    Else
                        .PMax = CStr(CInt(subNode.Attributes("max").Value))
                    End If

                    If subNode.Attributes("min") Is Nothing Then
                        .PMin = CStr(0)
                    Else
                        .PMin = CStr(CInt(subNode.Attributes("min").Value))
                    End If

                    If Not subNode.Attributes("displaytext") Is Nothing Then
                        .PDisplayText = subNode.Attributes("displaytext").Value
                    Else
                        .PDisplayText = ""
                    End If

                    If Not subNode.Attributes("key") Is Nothing Then
                        .ParameterKey = subNode.Attributes("key").Value
                    End If

                    ' Adding collection identifier in case of ADD : custom code, so that it can be used later, ex: delete control even if deletion control is Fixed
                    If Not IsNothing(pCollectionParameter) Then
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

                    ' For collections, every Parameters child becomes one entry in PCollection,
                    ' numbered 1, 2, 3… by child. The new parameter is passed as both parent and
                    ' collection parameter, so nested names and identifiers pick up that number.
                    If .PType = "Collection" Or .PType = "FixedCollection" Then
                        attributesNode = subNode.SelectSingleNode("./Attributes")
                        If Not IsNothing(subNodeNew) Then
                            attributesNodeNew = subNodeNew.SelectSingleNode("./Attributes")
                        End If
                        If attributesNode Is Nothing Then
                            'Do nothing. There are no attributes for the parameter/collection
                        Else
                            .SetAttributeList(FillAttributeList(attributesNode, param, pintCollectionCounter, pCollectionParameter, attributesNodeNew))
                        End If
                        ' The size attribute is derived from the attribute list just set, so this
                        ' must run after SetAttributeList.
                        .PCollectionSizeAttribute = GetSizeAttrForCollection(.GetAttributeList)
                        attributesNewNode = subNode.SelectNodes("./Parameters")
                        If Not IsNothing(subNodeNew) Then
                            parametersNewNode = subNodeNew.SelectNodes("./Parameters")
                        End If
                        If attributesNewNode.Count > 0 Then
                            child = 0
                            For Each parameterNode In attributesNewNode

                                ' For a Collection, every entry takes its names from the first
                                ' Parameters node of the parallel tree. For a FixedCollection,
                                ' each entry uses its own node, so its own names are kept.
                                If .PType = "Collection" Then
                                    If Not IsNothing(parametersNewNode) Then
                                        paramtersNewNodeNew = parametersNewNode(0)
                                    End If
                                ElseIf .PType = "FixedCollection" Then
                                    paramtersNewNodeNew = parameterNode
                                End If

                                child += 1
                                .PCollection.Add(FillParameterList(parameterNode, param, child, param, paramtersNewNodeNew))
                            Next
                        End If

                    Else
                        ' Non-collection parameters use only the first Attributes and Parameters
                        ' child. The current counter and collection parameter are passed down
                        ' unchanged, so nested parameters inside a collection entry keep that
                        ' entry's suffixes.
                        attributesNode = subNode.SelectSingleNode("./Attributes")
                        If Not IsNothing(subNodeNew) Then
                            attributesNodeNew = subNodeNew.SelectSingleNode("./Attributes")
                        End If
                        parameterNode = subNode.SelectSingleNode("./Parameters")
                        If Not IsNothing(subNodeNew) Then
                            paramtersNewNodeNew = subNodeNew.SelectSingleNode("./Parameters")
                        End If
                        If attributesNode Is Nothing Then
                            'Do nothing. There are no attributes for the parameter/collection
                        Else
                            .SetAttributeList(FillAttributeList(attributesNode, param, pintCollectionCounter, pCollectionParameter, attributesNodeNew))
                        End If

                        If parameterNode Is Nothing Then
                            'Do nothing. There are no subparameters to this parameter
                        Else
                            .SetParameterList(FillParameterList(parameterNode, param, pintCollectionCounter, pCollectionParameter, paramtersNewNodeNew))
                        End If
                    End If
                End With

                prmParameterList(lngX) = param

                ' Resetting the parallel-tree nodes keeps a node from this child from leaking into
                ' the next one when the parallel tree has no matching child.
                subNodeNew = Nothing
                attributesNodeNew = Nothing
                parametersNewNode = Nothing
                paramtersNewNodeNew = Nothing
            Next
            subNode = Nothing
            attributesNode = Nothing
            parameterNode = Nothing

            FillParameterList = prmParameterList
            Exit Function
        Catch ex As Exception
            Utils.LogException(ex, "Interaction.FillParameterList")
        End Try
    End Function

    ''' <summary>
    ''' Loads datFile when given, otherwise the stored source path. Returns Nothing when the path is
    ''' empty, when the crypto object cannot be created, or when loading or decrypting fails; each
    ''' of these failures except the crypto-object case is only logged.
    ''' </summary>
    Public Function LoadXML(Optional ByVal datFile As String = "") As Xml.XmlDocument
        Dim xmlPath As String
        Dim lobjFusionCryptography As FusionCryptoLayer.FusionCryptography
        If Not String.IsNullOrEmpty(datFile) Then
            xmlPath = datFile
        Else
            xmlPath = mstrXmlSource
        End If

        Try
            Dim doc As XML.XmlDocument

            If xmlPath <> "" Then
                doc = New XML.XmlDocument

                'decrypt the encrypted file
                If Utils.CheckIfEncrypted(xmlPath) Then
                    lobjFusionCryptography = New FusionCryptoLayer.FusionCryptography
                    If IsNothing(lobjFusionCryptography) Then
                        Exit Function
                    End If
                    Dim ResBuffer As String
                    ResBuffer = lobjFusionCryptography.DecryptIDX(xmlPath)
                    lobjFusionCryptography = Nothing
                    doc.LoadXml(ResBuffer)
                Else
                    doc.Load(xmlPath)
                End If
                LoadXML = doc
            Else
                ' Thrown only so that the Catch logs it, which means callers receive Nothing
                ' rather than an exception.
                Throw (New Exception("xmlPath can not be null"))
            End If
        Catch ex As Exception
            Utils.LogException(ex, "Interaction.LoadXML")
        Finally
            ' The crypto reference is cleared here as well, covering the paths where decryption
            ' threw before the inline reset ran.
            If Not IsNothing(lobjFusionCryptography) Then
                lobjFusionCryptography = Nothing
            End If
        End Try
    End Function


#End Region

End Class
