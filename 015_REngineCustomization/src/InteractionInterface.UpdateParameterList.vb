' Writes an array of InputParameter values back into XML parameter nodes, pairing the i-th array
' item with the i-th child of the given parameters node. Along the way each simple parameter can
' also be written as key/value entries into two secondary XML documents through
' CreateSmallXMLNode, with fonts and images split into several keys. When a category name is
' given, the media files that parameters refer to are copied into a per-category examples folder.
' Nested attributes go to UpdateAttributeList, and nested lists and collection items go to
' recursive calls that pass the same category and documents down. Failures are logged, not raised.
Imports System.Xml
Imports System.IO

Partial Public Class InteractionInterface

#Region " Private Members "
#End Region

#Region "Functions & Subs"

#Region "Structures"

    ''' <summary>
    ''' Update parameters list
    ''' </summary>
    Private Function UpdateParameterList(ByVal pxmlParametersNode As XmlNode, _
                                           ByVal parrParameters() As InputParameter, _
                                           Optional ByVal pstrCategory As String = "", _
                                           Optional ByVal lobjSmallXMLDoc As Xml.XmlDocument = Nothing, _
                                           Optional ByVal targetSizeSmallXMLDoc As Xml.XmlDocument = Nothing)

        ' Reset for every parameter; when True the whole node, including its attributes and nested
        ' lists, is left exactly as it is in the XML.
        Dim lwehaveToLangClone As Boolean = False
        ' Key and value handed to CreateSmallXMLNode; reused for each part of a multi-key type
        ' such as a font or image.
        Dim lstrSmallXMLKeyIndex As String
        Dim lobjChosenLanguagePAram As String
        Dim indx As Short
        Dim pCollectionIndex As Integer
        Dim numParameters As Short
        Dim objFileSystemObject As Object
        Dim strAudvidTemplateIDXFile As String
        Dim pstrFilename As String
        Dim lusrParameter As InputParameter
        Dim pAttributesNode As XmlNode
        Dim pParameterNode As XmlNode
        Dim pParametersNode As XmlNode
        Dim pParametersNodes As XmlNodeList
        Dim pParamForCollectionNode As XmlNode
        Dim pClonedParameter As XmlNode
        Dim strImageValueInfo() As String
        Dim strImageValue As String
        Dim strImageWidth As String
        Dim strImageHeight As String
        ' Holds the CDATA section built for TEXT and STRING values before it is inserted into the
        ' node.
        Dim lvntTextValue As Object

        ' An exception ends only the current level: nested calls catch their own errors, so a
        ' failure deep in a collection lets the outer loop go on, and nodes already written keep
        ' their new values.
        Try

            'update name and values of parameters
            numParameters = CShort(parrParameters.Length)
            ' Pairing is by position, so the array must be in the same order as the XML children;
            ' the array length, not the child count, bounds the loop.
            For indx = 0 To numParameters - 1

                'get parameter node & class
                pParameterNode = pxmlParametersNode.ChildNodes(indx)
                ' The XmlNodeList indexer returns Nothing past the last child, so array items with
                ' no matching node are skipped rather than failing.
                If Not pParameterNode Is Nothing Then

                    lusrParameter = parrParameters(indx)
                    With lusrParameter

                        lwehaveToLangClone = False
                        ' Only parameters whose source is NONE, in any letter case, are checked
                        ' for duplicates.
                        If .PSource.ToUpper.Equals("NONE") Then

                            ' Only the Boolean result is used here; a True result skips this
                            ' parameter entirely.
                            lwehaveToLangClone = checkForDuplicateEntry(.PName)

                        End If

                        If lwehaveToLangClone = False Then

                            ' Secondary entries are made only when the first document is supplied;
                            ' the second one is passed along as given.
                            If Not IsNothing(lobjSmallXMLDoc) Then

                                ' Container types never get an entry of their own, since their
                                ' children get entries through the recursive calls below; in
                                ' export mode, NONE-source parameters are left out too.
                                If Not (.PType.ToUpper = "FIXEDCOLLECTION") And _
                                     Not (.PType.ToUpper = "COLLECTION") And _
                                     Not (.PType.ToUpper = "BOOLEANEXTENDED") And _
                                     Not (.PType.ToUpper = "GROUP") And _
                                     Not (.PType.ToUpper = "GROUPBOX") And _
                                     Not (.PSource.ToUpper.Equals("NONE") And isExport) Then

                                    ' In export mode only TEXT, STRING and DATEPICKER produce
                                    ' entries, because every other branch is wrapped in a Not
                                    ' isExport test.
                                    If .PType.ToUpper = "FONT" Then

                                        'PFORMAT: FontName[; FontSize][; Bold][; Italic]

                                        If Not Me.isExport Then

                                            ' For PName "Title" and PCollectionIdentifer "2" the
                                            ' four keys are TitleFace2, TitleSize2, TitleBold2 and
                                            ' TitleItalic2.
                                            lstrSmallXMLKeyIndex = .PName & "Face" & .PCollectionIdentifer
                                            ' Part numbers 1 to 4 follow the PFORMAT order in the
                                            ' comment above: name, size, bold, italic.
                                            lobjChosenLanguagePAram = Utils.GetFontPart(.PValue, 1)
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            ' Every entry is written to both documents with the
                                            ' same key and value.
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                            lstrSmallXMLKeyIndex = .PName & "Size" & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = Utils.GetFontPart(.PValue, 2)
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                            lstrSmallXMLKeyIndex = .PName & "Bold" & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = Utils.GetFontPart(.PValue, 3)
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                            lstrSmallXMLKeyIndex = .PName & "Italic" & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = Utils.GetFontPart(.PValue, 4)
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                        End If

                                    ElseIf .PType.ToUpper = "COLOR" Then
                                        'PFORMAT = "0x.........."")

                                        If Not Me.isExport Then

                                            lstrSmallXMLKeyIndex = .PName & .PCollectionIdentifer
                                            ' Only the prefix changes: "#FF8800" becomes
                                            ' "0xFF8800"; the comparison is binary, so case
                                            ' matters.
                                            lobjChosenLanguagePAram = Replace(.PValue, "#", "0x", , , CompareMethod.Binary)
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                        End If

                                    ' IMAGE and SNAPCONTROL values share one format and produce
                                    ' the same three keys.
                                    ElseIf .PType.ToUpper = "IMAGE" Or .PType.ToUpper = "SNAPCONTROL" Then

                                        ' the format is   IMAGEFILENAME*imagewidth*imageheight

                                        If Not Me.isExport Then

                                            If .PValue <> "" Then

                                                ' "pic.png*320*240" splits into three parts, giving
                                                ' value pic.png, width 320 and height 240.
                                                strImageValueInfo = Split(.PValue, "*")

                                                ' With fewer than three parts, such as
                                                ' "pic.png*320", the whole string becomes the value
                                                ' and width and height are written as empty strings.
                                                If Utils.IsVarArrayFilled(strImageValueInfo) AndAlso UBound(strImageValueInfo) >= 2 Then
                                                    strImageValue = strImageValueInfo(0)
                                                    strImageWidth = strImageValueInfo(1)
                                                    strImageHeight = strImageValueInfo(2)
                                                Else
                                                    strImageValue = .PValue
                                                    strImageWidth = ""
                                                    strImageHeight = ""
                                                End If
                                            Else
                                                ' An empty value still produces the three keys, each
                                                ' with an empty value.
                                                strImageValue = .PValue
                                                strImageWidth = ""
                                                strImageHeight = ""

                                            End If

                                            lstrSmallXMLKeyIndex = .PName & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = strImageValue
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                            ' Width and height keys put the suffix before the
                                            ' collection identifier, e.g. TitleWidth2.
                                            lstrSmallXMLKeyIndex = .PName & "Width" & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = strImageWidth
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                            lstrSmallXMLKeyIndex = .PName & "Height" & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = strImageHeight
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                        End If

                                    ElseIf .PType.ToUpper = "TEXT" Or .PType.ToUpper = "STRING" Then

                                        lstrSmallXMLKeyIndex = .PName & .PCollectionIdentifer
                                        ' Line breaks are normalised for the secondary entry only,
                                        ' so "a" CRLF "b" becomes "a" LF "b"; the XML node itself
                                        ' keeps the original CRLF.
                                        lobjChosenLanguagePAram = Replace(.PValue, vbCrLf, Chr(10))
                                        CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                        CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                    ElseIf .PType.ToUpper = "SOUND" Or .PType.ToUpper = "VIDEO" Then

                                        If Not Me.isExport Then

                                            ' Sound and video values are file names and are
                                            ' written unchanged.
                                            lstrSmallXMLKeyIndex = .PName & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = .PValue
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                        End If

                                    ElseIf .PType.ToUpper = "DATEPICKER" Then

                                        lstrSmallXMLKeyIndex = .PName & .PCollectionIdentifer
                                        ' Date values get the same CRLF to LF normalisation as
                                        ' text.
                                        lobjChosenLanguagePAram = Replace(.PValue, vbCrLf, Chr(10))
                                        CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                        CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                    Else

                                        ' Any other type writes its raw value under the plain key,
                                        ' outside export mode.
                                        If Not Me.isExport Then

                                            lstrSmallXMLKeyIndex = .PName & .PCollectionIdentifer
                                            lobjChosenLanguagePAram = .PValue
                                            CreateSmallXMLNode(lobjSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)
                                            CreateSmallXMLNode(targetSizeSmallXMLDoc, lstrSmallXMLKeyIndex, lobjChosenLanguagePAram, .PHelp, .PType.ToUpper)

                                        End If

                                    End If

                                End If

                            End If

                            'update parameter node
                            pParameterNode.Attributes("name").Value = .PName
                            ' The name, type, source, value and help attributes must exist: a
                            ' missing one makes the indexer return Nothing, and the failing
                            ' assignment ends this level's loop.
                            pParameterNode.Attributes("type").Value = .PType
                            pParameterNode.Attributes("source").Value = .PSource
                            pParameterNode.Attributes("value").Value = .PValue
                            pParameterNode.Attributes("help").Value = .PHelp
                            ' The choices attribute is optional and is only updated, never
                            ' created.
                            If Not IsNothing(pParameterNode.Attributes("choices")) Then

                                pParameterNode.Attributes("choices").Value = .PChoices

                            End If

                            ' Now the user can change the start left image in the SingleImage interactivity
                            ' In the same way I select the file that will be used to create the interactivity template
                            If pstrCategory <> "" Then

                                ' Late-bound COM object, so FileExists and CopyFile are resolved
                                ' only at run time.
                                objFileSystemObject = CreateObject("Scripting.FileSystemObject")

                                ' Root of the per-category examples tree; files land under
                                ' MyExamples, then the category, then Video, Pics or Waves.
                                strAudvidTemplateIDXFile = Utils.AllUsersApplicationDataPath & "\" & Utils.INIManager.ApplicationName & "\Interactivities\IDX"


                                ' This Select is case-sensitive, unlike the earlier uppercase
                                ' tests, so only the exact spellings Image, SnapControl, Sound and
                                ' Video copy files.
                                Select Case .PType
                                    Case "Image", "SnapControl"

                                        pstrFilename = .PValue

                                        ' Strip off the width/resize extensions            
                                        If InStr(pstrFilename, "*") Then

                                            ' "pic.png*320*240" has its first asterisk at position
                                            ' 8, so Left keeps 7 characters: "pic.png".
                                            pstrFilename = Left(pstrFilename, InStr(pstrFilename, "*") - 1)

                                        End If

                                        ' The extension is upper-cased, so both swf and SWF go to
                                        ' the Video folder and every other extension goes to Pics.
                                        Select Case UCase(Utils.GetExtension(pstrFilename))

                                            Case "SWF"

                                                ' file name
                                                If objFileSystemObject.FileExists(Utils.mgstrVideoPath & "\" & pstrFilename) Then

                                                    ' A file is copied only when the source exists and
                                                    ' the target does not, so an existing target is
                                                    ' never replaced even though the overwrite flag is
                                                    ' True.
                                                    If Not objFileSystemObject.FileExists(strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Video\" & pstrFilename) Then

                                                        objFileSystemObject.CopyFile(Utils.mgstrVideoPath & "\" & pstrFilename, strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Video\" & pstrFilename, True)

                                                    End If

                                                End If

                                            Case Else

                                                ' file name
                                                If objFileSystemObject.FileExists(Utils.mgstrPicturePath & "\" & pstrFilename) Then

                                                    If Not objFileSystemObject.FileExists(strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Pics\" & pstrFilename) Then

                                                        objFileSystemObject.CopyFile(Utils.mgstrPicturePath & "\" & pstrFilename, strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Pics\" & pstrFilename, True)

                                                    End If

                                                End If

                                        End Select

                                        If .PType.ToUpper = "SNAPCONTROL" Then

                                            ' For SnapControl the node's first child is replaced
                                            ' by a CDATA section holding ParameterInnerText; this
                                            ' happens only when a category is given, since it sits
                                            ' inside that test.
                                            Dim cdataSection As Object = pParameterNode.OwnerDocument.CreateCDataSection(.ParameterInnerText)
                                            If pParameterNode.ChildNodes.Count > 0 Then

                                                ' Only the first child is removed, so any further
                                                ' children stay after the new CDATA section.
                                                pParameterNode.RemoveChild(pParameterNode.FirstChild)

                                            End If

                                            pParameterNode.AppendChild(cdataSection)

                                        End If

                                    Case "Sound"

                                        ' file name
                                        If objFileSystemObject.FileExists(Utils.mgstrSoundPath & "\" & .PValue) Then

                                            ' Sound files keep their plain value as file name; no
                                            ' asterisk stripping is done for them.
                                            If Not objFileSystemObject.FileExists(strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Waves\" & .PValue) Then

                                                objFileSystemObject.CopyFile(Utils.mgstrSoundPath & "\" & .PValue, strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Waves\" & .PValue, True)

                                            End If

                                        End If

                                    Case "Video"

                                        ' file name
                                        If objFileSystemObject.FileExists(Utils.mgstrVideoPath & "\" & .PValue) Then

                                            If Not objFileSystemObject.FileExists(strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Video\" & .PValue) Then

                                                objFileSystemObject.CopyFile(Utils.mgstrVideoPath & "\" & .PValue, strAudvidTemplateIDXFile & "\MyExamples\" & pstrCategory & "\Video\" & .PValue, True)

                                            End If

                                        End If

                                End Select

                                ' Releases the COM object before the next parameter creates a new
                                ' one.
                                objFileSystemObject = Nothing

                            End If

                            ' Text is moved out of the value attribute into a CDATA child, so it
                            ' survives line breaks and markup characters unescaped.
                            If UCase(.PType) = "TEXT" Or UCase(.PType) = "STRING" Then

                                pParameterNode.Attributes("value").Value = ""
                                lvntTextValue = pParameterNode.OwnerDocument.CreateCDataSection(.PValue)
                                ' Removes the old text child before the new one goes in; the node
                                ' is expected to have one.
                                pParameterNode.RemoveChild(pParameterNode.FirstChild)
                                ' With FirstChild now possibly Nothing, InsertBefore appends, so
                                ' the CDATA becomes the first or only child either way.
                                pParameterNode.InsertBefore(lvntTextValue, pParameterNode.FirstChild)

                            End If

                            'xarc 3.0 update choices attribute value
                            If pParameterNode.Attributes("choices") Is Nothing Then

                                'xarc 3.0 -- no code for values

                            Else

                                ' Nodes without a choices attribute stay unchanged; none is added.
                                pParameterNode.Attributes("choices").Value = .PChoices

                            End If

                            ' A FixedCollection keeps its existing Parameters children and updates
                            ' them in place, one per collection item, without adding or removing
                            ' any.
                            If .PType = "FixedCollection" _
                                Then

                                'check for the attributes node
                                pAttributesNode = pParameterNode.SelectSingleNode("./Attributes")
                                ' Attributes are updated only when an Attributes child exists,
                                ' with the same NONE-in-export exclusion as the secondary entries.
                                If Not pAttributesNode Is Nothing _
                                    And Not (.PSource.ToUpper.Equals("NONE") And isExport) Then

                                    'update the attributes
                                    UpdateAttributeList(pAttributesNode, .GetAttributeList, pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

                                End If

                                'get the parameter in each collection item
                                pParametersNodes = pParameterNode.SelectNodes("./Parameters")
                                ' Position counter that pairs each collection item with the
                                ' Parameters child of the same index.
                                pCollectionIndex = 0
                                For Each pCollection As Object In .PCollection

                                    ' Items beyond the number of Parameters children get Nothing
                                    ' here and are skipped.
                                    pParametersNode = pParametersNodes(pCollectionIndex)
                                    If Not pParametersNode Is Nothing Then

                                        'Create a new collection
                                        UpdateParameterList(pParametersNode, CType(pCollection, InputParameter()), pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

                                    End If

                                    ' Advances even when a node was missing, so later items stay
                                    ' aligned with their own positions.
                                    pCollectionIndex += 1

                                Next pCollection

                            ' Collection rebuilds its items: the first <Parameters> child is
                            ' deep-cloned as a pattern, every <Parameters> child is removed, and
                            ' one clone per PCollection item is appended and filled. When no
                            ' <Parameters> child exists, no items are appended and the rest of the
                            ' list is still written. An empty PCollection leaves no <Parameters>
                            ' child at all, so later saves have no pattern left to clone.
                            ElseIf .PType = "Collection" Then

                                'check for the attributes node
                                pAttributesNode = pParameterNode.SelectSingleNode("./Attributes")
                                ' Same attribute rule as for FixedCollection.
                                If Not pAttributesNode Is Nothing _
                                    And Not (.PSource.ToUpper.Equals("NONE") And isExport) Then

                                    'update the attributes
                                    UpdateAttributeList(pAttributesNode, .GetAttributeList, pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

                                End If

                                'erase all current parameters in the collection from file and class
                                pParamForCollectionNode = pParameterNode.SelectSingleNode("./Parameters")
                                ' Clone is deep, so the pattern keeps its full subtree and stays
                                ' usable after the loop below removes the originals.
                                If Not pParamForCollectionNode Is Nothing Then pParamForCollectionNode = pParamForCollectionNode.Clone
                                pParametersNodes = pParameterNode.SelectNodes("./Parameters")
                                For Each pParametersNode In pParametersNodes

                                    ' Removes every Parameters child, not only the first, so old
                                    ' item counts do not linger.
                                    pParameterNode.RemoveChild(pParametersNode)

                                Next pParametersNode

                                'recreate parameters in collection to file from class
                                For Each pCollection As Object In .PCollection

                                    ' Without a pattern no items can be built, and the loop simply
                                    ' adds nothing.
                                    If Not pParamForCollectionNode Is Nothing Then

                                        'Create a new collection
                                        pClonedParameter = pParamForCollectionNode.Clone
                                        ' AppendChild returns the node now in the document, so the
                                        ' recursive call fills the attached copy.
                                        pClonedParameter = pParameterNode.AppendChild(pClonedParameter)
                                        ' Each clone starts as a copy of the first original item,
                                        ' and the recursive call overwrites it by position with
                                        ' this item's parameters.
                                        UpdateParameterList(pClonedParameter, CType(pCollection, InputParameter()), pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

                                    End If

                                Next pCollection

                            Else

                                'get the parameters
                                pAttributesNode = pParameterNode.SelectSingleNode("./Attributes")
                                ' For any other type, at most one Attributes child and one
                                ' Parameters child are used; later ones are ignored.
                                pParametersNode = pParameterNode.SelectSingleNode("./Parameters")

                                ' parameters mandatory so go on
                                If pAttributesNode Is Nothing Then
                                    'xarc 3.0

                                    'xarc 3.0
                                ElseIf Not (.PSource.ToUpper.Equals("NONE") And isExport) Then

                                    ' update them ...
                                    UpdateAttributeList(pAttributesNode, .GetAttributeList, pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

                                End If

                                'update it...
                                If Not pParametersNode Is Nothing Then

                                    ' Nested parameters recurse with the same category and
                                    ' documents, so their entries and file copies follow the same
                                    ' rules as this level.
                                    UpdateParameterList(pParametersNode, .GetParameterList, pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

                                End If

                            End If

                        End If
                    End With

                End If

            Next

            'discard references
            pParameterNode = Nothing
            ' Clears node references once all parameters have been handled; the catch block below
            ' does the same.
            pAttributesNode = Nothing
            pParametersNode = Nothing
            pParametersNodes = Nothing
            pParamForCollectionNode = Nothing
            pClonedParameter = Nothing

        Catch ex As Exception
            ' The error is logged and swallowed, so the caller gets no signal that the update
            ' stopped partway.
            Utils.LogException(ex, "InteractionInterface.UpdateParameterList")

            'discard references
            pParameterNode = Nothing
            ' Same cleanup as the normal path, so both exits leave no node references held.
            pAttributesNode = Nothing
            pParametersNode = Nothing
            pParametersNodes = Nothing
            pParamForCollectionNode = Nothing
            pClonedParameter = Nothing

        End Try

    End Function

#End Region

#End Region

End Class
