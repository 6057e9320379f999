' Reads attribute definitions from XML into Attribute arrays, copies an Interaction, finds a
' collection's size attribute, and writes a small XML description of the interaction.
' FillAttributeList_old turns each child node's XML attributes into an Attribute. When it gets a
' collection counter, it adds that counter to the relation and dependency names. It also copies
' any image, video or sound file an attribute names into the working media folders. SaveSmallXML
' builds a root element of interaction settings, has UpdateParameterListForSmallXML add the
' parameters, and saves the result as .xml, plus an _html.xml copy for some pack versions. On an
' exception each function logs it through LogException and returns Nothing or False.
Imports System.Xml
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports REnginePermitManager.REnginePermitManager

Partial Public Class Interaction
    Implements ICloneable


    ''' <summary>
    ''' Builds one Attribute per child of attributesNode, in document order. pintCollectionCounter
    ''' defaults to 0, so passing 0 behaves the same as omitting it: no counter suffixes and an
    ''' empty collection identifier. Any exception discards the whole list and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function FillAttributeList_old(ByVal attributesNode As XmlNode, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Int32 = Nothing, Optional ByVal pCollectionParameter As InputParameter = Nothing) As Attribute()
        Try
            Dim pobjAttribute As Attribute
            Dim pintAttributeCount As Int16
            ' Int16 holds at most 32767, so a larger child count raises an overflow that the outer
            ' handler logs.
            pintAttributeCount = attributesNode.ChildNodes.Count
            ' With no child nodes the bound is -1, which gives a zero-length array rather than
            ' Nothing.
            Dim pobjAttributeList(pintAttributeCount - 1) As Attribute
            Dim pintAttributecounter As Int16
            Dim pobjNode As XmlNode
            For pintAttributecounter = 0 To pintAttributeCount - 1
                'code added for getrting the collection paramenter in attributelist
                pobjNode = attributesNode.ChildNodes(pintAttributecounter)
                pobjAttribute = New Attribute
                ' name, type, source, value, help and mandatory are read with no null check, so a
                ' child missing one of them, or a non-element child, throws. The call then returns
                ' Nothing.
                pobjAttribute.AttributeName = pobjNode.Attributes("name").Value
                pobjAttribute.AttributeType = pobjNode.Attributes("type").Value
                pobjAttribute.AttributeSource = pobjNode.Attributes("source").Value
                pobjAttribute.AttributeValue = pobjNode.Attributes("value").Value

                If Not IsNothing(pobjNode.Attributes("defaultvalue")) Then
                    pobjAttribute.AttributeDefaultValue = pobjNode.Attributes("defaultvalue").Value
                Else
                    pobjAttribute.AttributeDefaultValue = ""
                End If
                pobjAttribute.AttributeHelp = pobjNode.Attributes("help").Value
                pobjAttribute.AttributeMandatory = pobjNode.Attributes("mandatory").Value
                ' Keeps the folder part of mstrXmldestination with its trailing backslash, e.g.
                ' "C:\a\b.xml" gives "C:\a\". If there is no backslash, InStrRev returns 0 and the
                ' result is "".
                pobjAttribute.InteractionXMLPath = Left(mstrXmldestination, InStrRev(mstrXmldestination, "\"))
                ' For text, string, date, time and time-zone types the stored value comes from the
                ' element's inner text. The "value" attribute is still required but is
                ' overwritten. These type checks ignore case.
                If (UCase(pobjAttribute.AttributeType) = "TEXT") Or (UCase(pobjAttribute.AttributeType) = "STRING") Then
                    pobjAttribute.AttributeValue = pobjNode.InnerText
                End If
                If (UCase(pobjAttribute.AttributeType) = "DATEPICKER") Or (pobjAttribute.AttributeType.ToUpper.Equals("TIMESELECTOR")) Or (pobjAttribute.AttributeType.ToUpper.Equals("TIMEZONESELECTOR")) Then
                    pobjAttribute.AttributeValue = pobjNode.InnerText
                End If
                '' if condition for the collection type.
                If Not IsNothing(pobjNode.Attributes("relation")) Then
                    'for the collection type 

                    If Not pintCollectionCounter = Nothing Then
                        Dim pstrRelation As String
                        pstrRelation = pobjNode.Attributes("relation").Value
                        Dim pstrArray As String()
                        pstrArray = pstrRelation.Split(",")
                        If IsVarArrayFilled(pstrArray) Then
                            Dim pintArrayUBound As Integer
                            Dim pintArrayindex As Integer
                            pintArrayUBound = UBound(pstrArray)
                            pobjAttribute.AttributeRelation = ""
                            For pintArrayindex = 0 To pintArrayUBound
                                If pstrArray(pintArrayindex) <> "" Then
                                    pobjAttribute.AttributeRelation = pobjAttribute.AttributeRelation + pstrArray(pintArrayindex) + CStr(pintCollectionCounter) + ","
                                End If
                            Next
                            pobjAttribute.AttributeRelation = Left(pobjAttribute.AttributeRelation, pobjAttribute.AttributeRelation.Length - 1)
                        Else
                            ' Here the counter is appended once to the whole raw relation text.
                            pobjAttribute.AttributeRelation = pobjNode.Attributes("relation").Value + CStr(pintCollectionCounter)
                        End If
                    Else
                        pobjAttribute.AttributeRelation = pobjNode.Attributes("relation").Value
                    End If
                Else
                    'if the parameter is not the collection type

                    pobjAttribute.AttributeRelation = ""
                End If
                ' Missing relationindex and countrelationindex values default to the string "0",
                ' not an empty string.
                If Not IsNothing(pobjNode.Attributes("relationindex")) Then
                    pobjAttribute.AttributeRelationIndex = pobjNode.Attributes("relationindex").Value
                Else
                    pobjAttribute.AttributeRelationIndex = "0"
                End If
                ''dependenton
                If Not IsNothing(pobjNode.Attributes("dependenton")) Then
                    If Not pintCollectionCounter = Nothing Then
                        Dim pstrText As String
                        pstrText = pobjNode.Attributes("dependenton").Value
                        ' Adds the counter before every comma and again at the end. For example,
                        ' "x,y" with counter 2 becomes "x2,y" and then "x2,y2".
                        pstrText = Replace(pstrText, ",", CStr(pintCollectionCounter) & ",")
                        pstrText = pstrText & CStr(pintCollectionCounter)
                        pobjAttribute.AttributeDependentOn = pstrText
                    Else
                        pobjAttribute.AttributeDependentOn = pobjNode.Attributes("dependenton").Value
                    End If
                Else
                    pobjAttribute.AttributeDependentOn = ""
                End If

                ' Unlike relation, countrelation and countdependenton get the counter only once,
                ' at the end, even if they contain commas.
                If Not IsNothing(pobjNode.Attributes("countrelation")) Then
                    If Not pintCollectionCounter = Nothing Then
                        pobjAttribute.AttributeCountRelation = pobjNode.Attributes("countrelation").Value & CStr(pintCollectionCounter)
                    Else
                        pobjAttribute.AttributeCountRelation = pobjNode.Attributes("countrelation").Value
                    End If
                Else
                    'if the parameter is not the collection type
                    pobjAttribute.AttributeCountRelation = ""
                End If
                If Not IsNothing(pobjNode.Attributes("countrelationindex")) Then
                    pobjAttribute.AttributeCountRelationIndex = pobjNode.Attributes("countrelationindex").Value
                Else
                    pobjAttribute.AttributeCountRelationIndex = "0"
                End If
                If Not IsNothing(pobjNode.Attributes("countdependenton")) Then
                    If Not pintCollectionCounter = Nothing Then
                        pobjAttribute.AttributeCountDependentOn = pobjNode.Attributes("countdependenton").Value & CStr(pintCollectionCounter)
                    Else
                        pobjAttribute.AttributeCountDependentOn = pobjNode.Attributes("countdependenton").Value
                    End If
                Else
                    'if the parameter is not the collection type
                    pobjAttribute.AttributeCountDependentOn = ""
                End If

                If Not IsNothing(pobjNode.Attributes("referenceid")) Then
                    pobjAttribute.ReferenceID = pobjNode.Attributes("referenceid").Value
                Else
                    pobjAttribute.ReferenceID = ""
                End If
                ' When iscompliantparameter is absent, the attribute counts as non-compliant.
                If Not IsNothing(pobjNode.Attributes("iscompliantparameter")) Then
                    pobjAttribute.IsCompliantParameter = pobjNode.Attributes("iscompliantparameter").Value
                Else
                    pobjAttribute.IsCompliantParameter = False
                End If
                ' These media type names are compared case-sensitively, unlike the TEXT/STRING
                ' check above. The file-system object is late bound through COM, so its calls are
                ' resolved at run time.
                If pobjAttribute.AttributeType = "Image" Or pobjAttribute.AttributeType = "Sound" Or pobjAttribute.AttributeType = "Video" Then
                    Dim pObject As Object
                    pObject = CreateObject("Scripting.FileSystemObject")
                    Dim pstrimagename As String
                    pstrimagename = pobjAttribute.AttributeValue

                    If pobjAttribute.AttributeType = "Image" Or pobjAttribute.AttributeType = "Video" Then
                        ' Anything from the first "*" onward is dropped before the file name is
                        ' used. For example, "clip.swf*x" becomes "clip.swf".
                        If InStr(pstrimagename, "*") <> 0 Then
                            pstrimagename = Left(pstrimagename, InStr(pstrimagename, "*") - 1)
                        End If
                        ' SWF files go to the video folders. Any other image or video extension
                        ' goes to the picture folders.
                        If UCase(GetExtension(pstrimagename)) = "SWF" Then
                            ' The source folder is Path plus a media subfolder when Path is set,
                            ' otherwise the default media folder. A file is copied only when the
                            ' source exists and the target does not, so existing working files are
                            ' never replaced.
                            If Path <> "" Then
                                If pObject.FileExists(Path & "\Video\" & pstrimagename) Then
                                    If Not pObject.FileExists(mgstrVideoPath & "\" & pstrimagename) Then
                                        pObject.CopyFile(Path & "\Video\" & pstrimagename, mgstrVideoPath & "\" & pstrimagename, True)
                                    End If
                                End If
                            Else
                                If pObject.FileExists(mgstrDefaultVideoPath & "\" & pstrimagename) Then
                                    If Not pObject.FileExists(mgstrVideoPath & "\" & pstrimagename) Then
                                        pObject.CopyFile(mgstrDefaultVideoPath & "\" & pstrimagename, mgstrVideoPath & "\" & pstrimagename, True)
                                    End If
                                End If
                            End If
                        Else
                            If Path <> "" Then
                                If pObject.FileExists(Path & "\Pics\" & pstrimagename) Then
                                    If Not pObject.FileExists(mgstrPicturePath & "\" & pstrimagename) Then
                                        pObject.CopyFile(Path & "\Pics\" & pstrimagename, mgstrPicturePath & "\" & pstrimagename, True)
                                    End If
                                End If
                            Else
                                If pObject.FileExists(mgstrDefaultPicsPath & "\" & pstrimagename) Then
                                    If Not pObject.FileExists(mgstrPicturePath & "\" & pstrimagename) Then
                                        pObject.CopyFile(mgstrDefaultPicsPath & "\" & pstrimagename, mgstrPicturePath & "\" & pstrimagename, True)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Sound files follow the same rule, using the Waves subfolder and the
                        ' sound folders.
                        If Path <> "" Then
                            If pObject.FileExists(Path & "\Waves\" & pstrimagename) Then
                                If Not pObject.FileExists(mgstrSoundPath & "\" & pstrimagename) Then
                                    pObject.CopyFile(Path & "\Waves\" & pstrimagename, mgstrSoundPath & "\" & pstrimagename, True)
                                End If
                            End If
                        Else
                            If pObject.FileExists(mgstrDefaultSoundPath & "\" & pstrimagename) Then
                                If Not pObject.FileExists(mgstrSoundPath & "\" & pstrimagename) Then
                                    pObject.CopyFile(mgstrDefaultSoundPath & "\" & pstrimagename, mgstrSoundPath & "\" & pstrimagename, True)
                                End If
                            End If
                        End If
                    End If
                End If
                ' Pparent stays unset when no owning parameter is passed.
                If Not pParameter Is Nothing Then
                    pobjAttribute.Pparent = pParameter
                End If

                ' When the node has no choices, AttributeChoices keeps whatever value a new
                ' Attribute starts with.
                If pobjNode.Attributes("choices") Is Nothing Then
                    'do nothing
                Else
                    pobjAttribute.AttributeChoices = pobjNode.Attributes("choices").Value
                End If
                ' A missing max or min becomes 0. A non-numeric value makes CInt throw, which
                ' loses the whole list.
                If pobjNode.Attributes("max") Is Nothing Then
                    pobjAttribute.PMax = 0
                Else
                    pobjAttribute.PMax = CInt(pobjNode.Attributes("max").Value)
                End If
                If pobjNode.Attributes("min") Is Nothing Then
                    pobjAttribute.PMin = 0
                Else
                    pobjAttribute.PMin = CInt(pobjNode.Attributes("min").Value)
                End If

                'code added for assigning the display text if the display text is selected for the parameter type string.
                If Not pobjNode.Attributes("displaytext") Is Nothing Then
                    pobjAttribute.AttributeDisplayText = pobjNode.Attributes("displaytext").Value
                Else
                    pobjAttribute.AttributeDisplayText = ""
                End If
                'if attribute key is there
                If Not pobjNode.Attributes("key") Is Nothing Then
                    ' AttributeKey is assigned only when the node has a key, so it otherwise keeps
                    ' its default.
                    pobjAttribute.AttributeKey = pobjNode.Attributes("key").Value
                End If
                'end of code added for atribute key 
                pobjAttributeList(pintAttributecounter) = pobjAttribute
                ' The identifier is set after the attribute is stored in the array, which still
                ' works because the array holds the same object. For example, identifier "grp"
                ' with counter 2 gives "grp$2", and an empty identifier gives just "2". Without a
                ' collection parameter the identifier is left unassigned.
                If Not pCollectionParameter Is Nothing Then
                    If Not pintCollectionCounter = Nothing Then
                        If Not pCollectionParameter.PCollectionIdentifer = "" Then
                            pobjAttribute.AttributeCollectionIdentifer = pCollectionParameter.PCollectionIdentifer + "$" + CStr(pintCollectionCounter)
                        Else
                            pobjAttribute.AttributeCollectionIdentifer = CStr(pintCollectionCounter)
                        End If
                    Else
                        pobjAttribute.AttributeCollectionIdentifer = ""
                    End If
                End If
            Next
            pobjNode = Nothing
            FillAttributeList_old = pobjAttributeList
        Catch ex As Exception
            ' The partly built array is dropped and the function returns Nothing.
            LogException(ex, "Interaction.FillAttributeList_Old")
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing if any assignment throws. The copy gets its own musrInputParameters array
    ''' holding the same InputParameter objects, so putting another parameter in place in one is
    ''' not seen by the other. mbRtoLflag, mbShowProperty and mstrXmldestination are not copied and
    ''' keep their defaults.
    ''' </summary>
    Private Function CreateDeepCopy() As Interaction
        ' The constructor runs outside the Try, so an exception there reaches the caller instead
        ' of being logged.
        Dim objInteraction As New Interaction(Utils.INIManager)
        Try
            With objInteraction
                .mstrName = mstrName
                .mstrType = mstrType
                .mstrCategory = mstrCategory
                .mstrCodebase = mstrCodebase
                If Not musrInputParameters Is Nothing Then .musrInputParameters = CType(musrInputParameters.Clone(), InputParameter())
                .mstrXmlSource = mstrXmlSource
                .mstrShowWizard = mstrShowWizard

                .InteractionCategory = InteractionCategory
                .InteractionCodebase = InteractionCodebase
                .InteractionName = InteractionName
                .InteractionType = InteractionType
                .InteractionXMLSource = InteractionXMLSource
                ' ParameterDataTypes is set from musrPatatypes, and InteractionMessage is set from
                ' mstrShowWizard, the same field copied above.
                .ParameterDataTypes = musrPatatypes
                .InteractionMessage = mstrShowWizard
            End With
            CreateDeepCopy = objInteraction
        Catch ex As Exception
            LogException(ex, "Interaction.CreateDeepCopy")

        End Try
    End Function

    ''' <summary>
    '''Find Size Attribute for the collection Interaction
    ''' </summary>
    ''' <param name="attributeList">Attribute list to be processed</param>
    ''' <returns>Attribute: Attribute if found else return Nothing</returns>
    ''' <remarks></remarks>
    Private Function GetSizeAttrForCollection(ByVal attributeList() As Attribute) As Attribute
        ' Returns the first attribute whose type is exactly "CollectionSize", with case counting.
        ' A Nothing list or a Nothing element throws, is logged, and gives Nothing.
        Try
            Dim pintAttributeCounter As Integer
            For pintAttributeCounter = 0 To attributeList.Length - 1
                If attributeList(pintAttributeCounter).AttributeType = "CollectionSize" Then
                    Return attributeList(pintAttributeCounter)
                End If
            Next
        Catch ex As Exception
            LogException(ex, "Interaction.GetAttributeSizeForCollection")
        End Try
    End Function

#Region "Save Interaction Definition into smallxml"
    ''' <summary>
    ''' Returns True even when OutputType is not XML and nothing is written. It returns False only
    ''' when an exception is caught in the main body.
    ''' </summary>
    Public Function SaveSmallXML() As Boolean
        Dim pxmlNode As XmlNode
        Dim pxmlDoc As XmlDataDocument
        Try
            Dim strFileName As String
            Dim pintDotPosition As Integer
            Try
                strFileName = Me.InteractionXMLSaveLocation
                ' code added for checking the ouput type
                If StrComp(OutputType.ToUpper(), "XML", CompareMethod.Text) = 0 Then
                    pxmlDoc = New XmlDataDocument
                    ' The root element's name comes from string resource 192. Every setting below
                    ' is added to it as an XML attribute.
                    pxmlNode = pxmlDoc.CreateNode(XmlNodeType.Element, "", GetString(192), "")

                    Dim pxmlNameAttribute As XmlAttribute
                    pxmlNameAttribute = pxmlDoc.CreateAttribute("name")
                    pxmlNameAttribute.Value = Me.InteractionName
                    pxmlNode.Attributes.Append(pxmlNameAttribute)

                    Dim pxmlVersionAttribute As XmlAttribute
                    pxmlVersionAttribute = pxmlDoc.CreateAttribute("version")
                    pxmlVersionAttribute.Value = Me.InteractionVersion
                    pxmlNode.Attributes.Append(pxmlVersionAttribute)

                    Dim pxmlIsCompliantRequired As XmlAttribute
                    pxmlIsCompliantRequired = pxmlDoc.CreateAttribute("iscompliancerequired")
                    pxmlIsCompliantRequired.Value = Me.IsCompliantRequired
                    pxmlNode.Attributes.Append(pxmlIsCompliantRequired)

                    Dim pxmlLicenceType As XmlAttribute
                    ' The type attribute is "trial" while the interaction's pack is not activated,
                    ' and otherwise the license's Mode.
                    If Not LicenseObject.isPackActivated(Me.InteractionPack, False) Then
                        pxmlLicenceType = pxmlDoc.CreateAttribute("type")
                        pxmlLicenceType.Value = "trial"
                        pxmlNode.Attributes.Append(pxmlLicenceType)
                    Else
                        pxmlLicenceType = pxmlDoc.CreateAttribute("type")
                        pxmlLicenceType.Value = LicenseObject.Mode
                        pxmlNode.Attributes.Append(pxmlLicenceType)
                    End If

                    Dim pxmlHeightAttribute As XmlAttribute
                    pxmlHeightAttribute = pxmlDoc.CreateAttribute("height")
                    pxmlHeightAttribute.Value = Me.Height
                    pxmlNode.Attributes.Append(pxmlHeightAttribute)

                    Dim pxmlWidthAttribute As XmlAttribute
                    pxmlWidthAttribute = pxmlDoc.CreateAttribute("width")
                    pxmlWidthAttribute.Value = Me.Width
                    pxmlNode.Attributes.Append(pxmlWidthAttribute)

                    Dim pxmlSwfAttribute As XmlAttribute
                    pxmlSwfAttribute = pxmlDoc.CreateAttribute("swfHeight")
                    pxmlSwfAttribute.Value = Me.swfHeight
                    pxmlNode.Attributes.Append(pxmlSwfAttribute)

                    pxmlSwfAttribute = pxmlDoc.CreateAttribute("swfWidth")
                    pxmlSwfAttribute.Value = Me.swfWidth
                    pxmlNode.Attributes.Append(pxmlSwfAttribute)

                    Dim pxmltrackingAttribute As XmlAttribute
                    pxmltrackingAttribute = pxmlDoc.CreateAttribute("trackingThrough")
                    ' trackingThrough and SharedObjectName are always written as empty values.
                    pxmltrackingAttribute.Value = ""  'blank

                    pxmlNode.Attributes.Append(pxmltrackingAttribute)
                    Dim pxmlSharedObjectName As XmlAttribute
                    pxmlSharedObjectName = pxmlDoc.CreateAttribute("SharedObjectName")
                    pxmlSharedObjectName.Value = ""
                    pxmlNode.Attributes.Append(pxmlSharedObjectName)
                    'code added for rtol flag 
                    pxmlSwfAttribute = pxmlDoc.CreateAttribute("RtoLflag")
                    ' Both flags come from fields that CreateDeepCopy does not copy, so a copy
                    ' saves their default values.
                    pxmlSwfAttribute.Value = Me.mbRtoLflag
                    pxmlNode.Attributes.Append(pxmlSwfAttribute)
                    pxmlSwfAttribute = pxmlDoc.CreateAttribute("ShowPropFlag")
                    pxmlSwfAttribute.Value = Me.mbShowProperty
                    pxmlNode.Attributes.Append(pxmlSwfAttribute)
                    'code added for rtol flag end

                    pxmlDoc.AppendChild(pxmlNode)


                    ' The root is attached before this call, so UpdateParameterListForSmallXML
                    ' receives the full document and adds the parameter entries to it.
                    Me.UpdateParameterListForSmallXML(Me.GetInputParameterList, pxmlDoc)

                    ' Replaces everything after the last dot with ".xml", e.g. "C:\x\quiz.dat"
                    ' becomes "C:\x\quiz.xml". A save location with no dot gives -1, Substring
                    ' throws, and the function returns False.
                    pintDotPosition = strFileName.LastIndexOf(".")
                    strFileName = strFileName.Substring(0, pintDotPosition) + ".xml"
                    ' Save replaces any file already at this path.
                    pxmlDoc.Save(strFileName)
                    Try
                        FindPackVersion()
                        ' The _html.xml copy is skipped when the pack is the power pack below
                        ' version 1.3, or any other pack below 7.4. The jump lands on the label
                        ' just before Return True, so the first file is still reported as saved.
                        If Me.InteractionPack.ToString().ToLower().Equals(GetString("powerpackname").ToLower()) And PackVersion < "1.3" Then
                            GoTo here
                        End If
                        If PackVersion < 7.4 And (Not Me.InteractionPack.ToString().ToLower().Equals(GetString("powerpackname").ToLower())) Then
                            GoTo here
                        End If
                        ' code added for saving a generic xml for all the packs
                        strFileName = strFileName.Substring(0, pintDotPosition) + "_html.xml"
                        ' Uses the dot position from the original name, so "quiz.dat" becomes
                        ' "quiz_html.xml" with the same content. An exception in this block is
                        ' swallowed, and the function still returns True.
                        pxmlDoc.Save(strFileName)
                    Catch ex As Exception
                    End Try
                End If
' Reached both by the GoTo jumps and by normal flow, including the non-XML output case.
here:

                Return True

            Catch ex As Exception
                LogException(ex, "Interaction.SaveSmallXML")
                Return False
            End Try
        Finally
            ' Runs on every exit, including the early returns, so the document and node references
            ' are always released.
            pxmlDoc = Nothing
            pxmlNode = Nothing
        End Try
    End Function
#End Region

End Class
