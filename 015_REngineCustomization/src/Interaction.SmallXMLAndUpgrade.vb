' Flattens an interaction's input parameters and their attributes into a flat "small XML"
' document, and upgrades an opened interaction's ID XML to match a newer IDX definition from its
' pack. UpdateParameterListForSmallXML walks the parameter tree: for each parameter it writes its
' own value, hands its attributes to UpdateAttributeListForSmallXML, then recurses into collection
' items or child parameters. Both walkers write each scalar value through CreateSmallXMLNode. Both
' also share lusrInteractionInterface for duplicate checks, which only the parameter walker
' creates, so the walk must start there. UpgradeIDXML reads the version attribute to decide
' whether an opened document is older than the pack's IDX file; if so, UpgradeOpenedInteractivity
' merges newer settings into it and musrInputParameters is rebuilt from both documents.
Imports System.IO

Partial Public Class Interaction
    Implements ICloneable
#Region "Private Declarations"


#End Region

#Region "Methods"
#Region "Private Methods"

#Region "Updating parameterlist for creating small xml"

#Region "updating attribute list for small XML"

#Region "updating paremeter list for small xml"

    ''' <summary>
    ''' Recursively writes one small-XML element per scalar value found in parparameters and in
    ''' everything nested under them, into lobjSmallXMLDoc's root. Each parameter is handled in
    ''' array order: its own value first, then its attributes, then its collection items or child
    ''' parameters, so the output is a depth-first flat list. With no document passed, no elements
    ''' are written, but the walk and its duplicate checks still run.
    ''' </summary>
    Private Function UpdateParameterListForSmallXML(ByVal parrParameters As InputParameter(), Optional ByVal lobjSmallXMLDoc As System.Xml.XmlDocument = Nothing)
        Dim lintIndex As Short
        Dim lintFixedCollectionCount As Integer
        Dim lintCollectionIndex As Short
        Dim lpm As InputParameter
        Dim lValueOfParameter As Object
        Dim lbolISDuplicate As Boolean = False
        Dim lstrColorAttribName As String
        Dim lstrColorAttribValue As String
        Dim lstrImageAttribValue As String
        Dim lstrImageHeightAttribValue As String
        Dim lstrImageWidthAttribValue As String
        Dim larrImageAttributes() As String
        Dim lxmlChild As System.Xml.XmlNode

        Try
            ' A Nothing array is a leaf of the recursion and produces no output.
            If Not IsNothing(parrParameters) Then

                'set Interaction object in Interfaceobject
                If lusrInteractionInterface Is Nothing Then
                    ' Created lazily on first use and kept for later calls;
                    ' UpdateAttributeListForSmallXML uses it without creating it, so it depends on
                    ' this line having run first.
                    lusrInteractionInterface = New InteractionInterface
                End If

                Dim llngLen As Short = parrParameters.Length

                For lintIndex = 0 To llngLen - 1

                    lpm = parrParameters(lintIndex)

                    With lpm

                        ' Reset for every parameter, so a duplicate found earlier never suppresses
                        ' a later one.
                        lbolISDuplicate = False

                        'check for dublicate entry
                        If .PSource.ToUpper.Equals("NONE") Then
                            ' The checker is given this interaction before it is asked about a
                            ' name; only parameters whose source is "NONE" (any case) are checked
                            ' at all.
                            If lusrInteractionInterface.InteractionObject Is Nothing Then
                                lusrInteractionInterface.InteractionObject = Me
                            End If
                            lbolISDuplicate = lusrInteractionInterface.checkForDuplicateEntry(.PName)
                        End If

                        ' A duplicate skips everything for this parameter, including its
                        ' attributes and nested parameters, not just its own element.
                        If lbolISDuplicate Then GoTo SkipDublicate
                        If Not IsNothing(lobjSmallXMLDoc) Then
                            ' Container-like types (collections, extended booleans, groups) get no
                            ' element of their own; only their nested values are written by the
                            ' recursion below.
                            If .PType.ToUpper <> "FIXEDCOLLECTION" And .PType.ToUpper <> "COLLECTION" And .PType.ToUpper <> "BOOLEANEXTENDED" And .PType.ToUpper <> "GROUP" And .PType.ToUpper <> "GROUPBOX" Then
                                ' A font value is split by GetFontPart into four separate elements
                                ' keyed by name plus "Face", "Size", "Bold" and "Italic", each
                                ' followed by the collection identifier. For example, name "Title"
                                ' with identifier "1" gives TitleFace1, TitleSize1, TitleBold1 and
                                ' TitleItalic1.
                                If .PType.ToUpper = "FONT" Then
                                    'set fontFace attribute 
                                    lstrColorAttribName = .PName & "Face" & .PCollectionIdentifer
                                    lstrColorAttribValue = GetFontPart(.PValue, 1)
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)

                                    'set fontsize attribute
                                    lstrColorAttribName = .PName & "Size" & .PCollectionIdentifer
                                    lstrColorAttribValue = GetFontPart(.PValue, 2)
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                    'set fontBold attribute
                                    lstrColorAttribName = .PName & "Bold" & .PCollectionIdentifer
                                    lstrColorAttribValue = GetFontPart(.PValue, 3)
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                    'set fontItalic attribute
                                    lstrColorAttribName = .PName & "Italic" & .PCollectionIdentifer
                                    lstrColorAttribValue = GetFontPart(.PValue, 4)
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                ElseIf .PType.ToUpper = "COLOR" Then
                                    lstrColorAttribName = .PName & .PCollectionIdentifer
                                    ' Every "#" is replaced by "0x", so "#FF0000" is written as
                                    ' "0xFF0000".
                                    lstrColorAttribValue = Replace(.PValue, "#", "0x")
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                ElseIf .PType.ToUpper = "IMAGE" Or .PType.ToUpper = "SNAPCONTROL" Then
                                    ' Image values may pack url, width and height separated by
                                    ' "*": "pic.png*120*80" gives url "pic.png", width "120" and
                                    ' height "80". If the split result does not pass
                                    ' IsVarArrayFilled, the whole value is used as the url and
                                    ' width and height are empty.
                                    If .PValue <> "" Then
                                        larrImageAttributes = Split(.PValue, "*")
                                        If IsVarArrayFilled(larrImageAttributes) Then
                                            lstrImageAttribValue = larrImageAttributes(0)
                                            lstrImageWidthAttribValue = larrImageAttributes(1)
                                            lstrImageHeightAttribValue = larrImageAttributes(2)
                                        Else
                                            lstrImageAttribValue = .PValue
                                            lstrImageWidthAttribValue = ""
                                            lstrImageHeightAttribValue = ""
                                        End If
                                    Else
                                        lstrImageAttribValue = .PValue
                                        lstrImageWidthAttribValue = ""
                                        lstrImageHeightAttribValue = ""
                                    End If
                                    'set image url attribbute
                                    lstrColorAttribName = .PName & .PCollectionIdentifer
                                    lstrColorAttribValue = lstrImageAttribValue
                                    ' Three elements are always written for an image or snap
                                    ' control (name, name+"Width", name+"Height"), even when width
                                    ' and height are empty.
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                    'set image width attribbute
                                    lstrColorAttribName = .PName & "Width" & .PCollectionIdentifer
                                    lstrColorAttribValue = lstrImageWidthAttribValue
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                    'set image height attribbute
                                    lstrColorAttribName = .PName & "Height" & .PCollectionIdentifer
                                    lstrColorAttribValue = lstrImageHeightAttribValue
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                ElseIf .PType.ToUpper = "TEXT" Or .PType.ToUpper = "STRING" Then
                                    lstrColorAttribName = .PName & .PCollectionIdentifer
                                    ' CR LF pairs become a single LF, so multi-line text is stored
                                    ' with one line-break style.
                                    lstrColorAttribValue = Replace(.PValue, vbCrLf, vbLf)
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                Else
                                    ' Any other type is written unchanged under name plus
                                    ' collection identifier.
                                    lstrColorAttribName = .PName & .PCollectionIdentifer
                                    lstrColorAttribValue = .PValue
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)

                                End If
                            End If
                        End If
                        ' These comparisons are case-sensitive, unlike the ToUpper checks above,
                        ' so only the exact spellings "FixedCollection" and "Collection" take the
                        ' collection branches. Each item of PCollection is passed back in as a
                        ' parameter array.
                        If .PType = "FixedCollection" Then
                            UpdateAttributeListForSmallXML(lpm.GetAttributeList, lobjSmallXMLDoc)
                            lintFixedCollectionCount = 0
                            For Each lValueOfParameter In .PCollection
                                UpdateParameterListForSmallXML(lValueOfParameter, lobjSmallXMLDoc)
                                lintFixedCollectionCount += 1
                            Next
                        ElseIf .PType = "Collection" Then
                            UpdateAttributeListForSmallXML(lpm.GetAttributeList, lobjSmallXMLDoc)
                            For Each lValueOfParameter In .PCollection
                                UpdateParameterListForSmallXML(lValueOfParameter, lobjSmallXMLDoc)
                            Next
                        Else
                            ' Every other type writes its attributes and then recurses into its
                            ' own child parameter list, which ends the recursion when that list is
                            ' Nothing.
                            UpdateAttributeListForSmallXML(lpm.GetAttributeList, lobjSmallXMLDoc)
                            UpdateParameterListForSmallXML(lpm.GetParameterList, lobjSmallXMLDoc)
                        End If
' Target of the duplicate jump; control continues with the next parameter in the array.
SkipDublicate:
                    End With
                Next
                lxmlChild = Nothing
            End If
        Catch ex As Exception
            ' Only this level's loop stops on an exception. A caller further up the recursion
            ' catches nothing and carries on with its next parameter, so the output can be partial
            ' without any error reaching the caller.
            LogException(ex, "Interaction.UpdateParameterListFromSmallXML")
            lxmlChild = Nothing
        End Try
    End Function
#End Region

#Region "updating attribute list for small xml"

    ''' <summary>
    ''' Writes one small-XML element per scalar attribute, using the same duplicate rule, type
    ''' branches and name-plus-identifier keys as the parameter walker. It adds rounding of font
    ''' sizes, rich-text handling, skipping of "SOFTWARE"-sourced plain attributes and an extra
    ''' index element for mind maps.
    ''' </summary>
    Private Function UpdateAttributeListForSmallXML(ByVal parrAttributes() As Attribute, Optional ByVal lobjSmallXMLDoc As System.Xml.XmlDocument = Nothing)
        Dim lbolISDuplicate As Boolean = False
        Dim lstrColorAttribName As String
        Dim lstrColorAttribValue As String
        Dim lintAttribIndex As Short
        Dim larrSplitAttribValue() As String
        Dim larrImageAttributes() As String
        Dim lstrImageAttribValue As String
        Dim lstrImageHeightAttribValue As String
        Dim lstrImageWidthAttribValue As String
        Dim llngAttribLen As Short
        Dim lValueOfAttribute As Attribute
        Try
            If Not IsNothing(parrAttributes) Then
                llngAttribLen = parrAttributes.Length


                For lintAttribIndex = 0 To llngAttribLen - 1
                    lValueOfAttribute = parrAttributes(lintAttribIndex)
                    lbolISDuplicate = False

                    'check for dublicate entry
                    If lValueOfAttribute.AttributeSource.ToUpper.Equals("NONE") Then
                        ' lusrInteractionInterface is used here without a Nothing check, so this
                        ' method relies on UpdateParameterListForSmallXML having created it.
                        If lusrInteractionInterface.InteractionObject Is Nothing Then
                            lusrInteractionInterface.InteractionObject = Me
                        End If
                        lbolISDuplicate = lusrInteractionInterface.checkForDuplicateEntry(lValueOfAttribute.AttributeName)
                    End If

                    If lbolISDuplicate Then GoTo SkipDuplicate
                    If Not IsNothing(lobjSmallXMLDoc) Then
                        If lValueOfAttribute.AttributeType.ToUpper <> "FIXEDCOLLECTION" And lValueOfAttribute.AttributeType.ToUpper <> "COLLECTION" And lValueOfAttribute.AttributeType.ToUpper <> "BOOLEANEXTENDED" And lValueOfAttribute.AttributeType.ToUpper <> "GROUP" And lValueOfAttribute.AttributeType.ToUpper <> "GROUPBOX" Then
                            If lValueOfAttribute.AttributeType.ToUpper = "FONT" Then
                                'set fontFace attribute 
                                lstrColorAttribName = lValueOfAttribute.AttributeName & "Face" & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = GetFontPart(lValueOfAttribute.AttributeValue, 1)
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)

                                'set fontsize attribute
                                lstrColorAttribName = lValueOfAttribute.AttributeName & "Size" & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = GetFontPart(lValueOfAttribute.AttributeValue, 2)
                                Try
                                    ' The font size is rounded to a whole number with Math.Round's
                                    ' default to-even rule: "10.6" becomes "11", "10.5" becomes
                                    ' "10" and "11.5" becomes "12". A value that cannot be parsed
                                    ' as a number is kept as returned by GetFontPart, because the
                                    ' exception is swallowed.
                                    lstrColorAttribValue = Convert.ToInt32(Math.Round(Convert.ToDouble(lstrColorAttribValue)))
                                Catch ex As Exception

                                End Try
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                'set fontBold attribute
                                lstrColorAttribName = lValueOfAttribute.AttributeName & "Bold" & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = GetFontPart(lValueOfAttribute.AttributeValue, 3)
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                'set fontItalic attribute
                                lstrColorAttribName = lValueOfAttribute.AttributeName & "Italic" & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = GetFontPart(lValueOfAttribute.AttributeValue, 4)
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                            ElseIf lValueOfAttribute.AttributeType.ToUpper = "COLOR" Then
                                lstrColorAttribName = lValueOfAttribute.AttributeName & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = Replace(lValueOfAttribute.AttributeValue, "#", "0x")
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                            ElseIf lValueOfAttribute.AttributeType.ToUpper = "IMAGE" Or lValueOfAttribute.AttributeType.ToUpper = "SNAPCONTROL" Then
                                If lValueOfAttribute.AttributeValue <> "" Then
                                    larrImageAttributes = Split(lValueOfAttribute.AttributeValue, "*")
                                    If IsVarArrayFilled(larrImageAttributes) Then
                                        lstrImageAttribValue = larrImageAttributes(0)
                                        lstrImageWidthAttribValue = larrImageAttributes(1)
                                        lstrImageHeightAttribValue = larrImageAttributes(2)
                                    Else
                                        lstrImageAttribValue = lValueOfAttribute.AttributeValue
                                        lstrImageWidthAttribValue = ""
                                        lstrImageHeightAttribValue = ""
                                    End If
                                Else
                                    lstrImageAttribValue = lValueOfAttribute.AttributeValue
                                    lstrImageWidthAttribValue = ""
                                    lstrImageHeightAttribValue = ""
                                End If
                                'set image url attribbute
                                lstrColorAttribName = lValueOfAttribute.AttributeName & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = lstrImageAttribValue
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                'set image width attribbute
                                lstrColorAttribName = lValueOfAttribute.AttributeName & "Width" & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = lstrImageWidthAttribValue
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                'set image height attribbute
                                lstrColorAttribName = lValueOfAttribute.AttributeName & "Height" & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = lstrImageHeightAttribValue
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                            ElseIf lValueOfAttribute.AttributeType.ToUpper = "RICHTEXTCONTROL" Then
                                ' Rich text holds plain text and further content separated by a
                                ' fixed marker string; only the part before the first marker is
                                ' written, with CR LF turned into LF.
                                larrSplitAttribValue = Split(lValueOfAttribute.AttributeValue, "$$RAPTIVITY_RTF$$")
                                lstrColorAttribName = lValueOfAttribute.AttributeName & lValueOfAttribute.AttributeCollectionIdentifer
                                lstrColorAttribValue = Replace(larrSplitAttribValue(0), vbCrLf, Chr(10))
                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                            Else
                                ' The "SOFTWARE" source filter applies only to the remaining
                                ' generic types. Font, color, image and rich-text attributes from
                                ' that source are still written above.
                                If lValueOfAttribute.AttributeSource.ToUpper = "SOFTWARE" Then GoTo SkipDuplicate
                                If lValueOfAttribute.AttributeType.ToUpper = "TEXT" Or lValueOfAttribute.AttributeType.ToUpper = "STRING" Then
                                    'Replace all vbcrlf into vblf to resolve \n and \r issue in languages
                                    lstrColorAttribName = lValueOfAttribute.AttributeName & lValueOfAttribute.AttributeCollectionIdentifer
                                    lstrColorAttribValue = Replace(lValueOfAttribute.AttributeValue, vbCrLf, vbLf)
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                Else
                                    lstrColorAttribName = lValueOfAttribute.AttributeName & lValueOfAttribute.AttributeCollectionIdentifer
                                    lstrColorAttribValue = lValueOfAttribute.AttributeValue
                                    CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                    ' For interactions named "mind map" (any case), an attribute
                                    ' whose name contains "Parent Node" also gets a second
                                    ' element, "ValueIndex" plus its collection identifier,
                                    ' holding its AttributeValueIndex. This element is written
                                    ' only when the identifier is not Nothing.
                                    If InteractionName.ToLower = "mind map" Then
                                        If lValueOfAttribute.AttributeName.Contains("Parent Node") Then
                                            If Not lValueOfAttribute.AttributeCollectionIdentifer Is Nothing Then
                                                lstrColorAttribName = "ValueIndex" & lValueOfAttribute.AttributeCollectionIdentifer
                                                lstrColorAttribValue = lValueOfAttribute.AttributeValueIndex
                                                CreateSmallXMLNode(lobjSmallXMLDoc, lstrColorAttribName, lstrColorAttribValue)
                                            End If
                                        End If
                                    End If


                                End If
                            End If
                        End If
                    End If
SkipDuplicate:
                Next
            End If
        Catch ex As Exception
            ' As in the parameter walker, an exception ends this attribute list only; the calling
            ' parameter walker continues.
            LogException(ex, "Interaction.UpdateAttributeListForSmallXML")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Appends one element to the document root, carrying the key in an "id" attribute and the
    ''' value as a CDATA section. The root element must already exist; otherwise the failure is only
    ''' logged. The declared return node is never assigned, so callers get nothing back and none of
    ''' them use it.
    ''' </summary>
    Private Function CreateSmallXMLNode(ByVal lobjSmallXMLDoc As System.Xml.XmlDocument, ByVal id As String, ByVal value As String) As System.Xml.XmlNode
        Dim lxmlSmallChild As System.Xml.XmlNode
        Dim lxmlSmallChildAttribute As System.Xml.XmlAttribute

        Try

            ' The element name comes from GetString(193), so every element in the small XML shares
            ' that one name and is told apart only by its id attribute.
            lxmlSmallChild = lobjSmallXMLDoc.CreateNode(System.Xml.XmlNodeType.Element, "", GetString(193), "")
            lxmlSmallChildAttribute = CType(lobjSmallXMLDoc.CreateNode(System.Xml.XmlNodeType.Attribute, "", "id", ""), System.Xml.XmlAttribute)
            lxmlSmallChildAttribute.Value = id
            lxmlSmallChild.Attributes.Append(lxmlSmallChildAttribute)
            ' CDATA keeps the value's characters, such as "<" or "&" in text, unescaped in the
            ' serialized XML.
            lxmlSmallChild.AppendChild(lobjSmallXMLDoc.CreateCDataSection(value))
            ' Appending straight to the root keeps the small XML flat, with elements in the order
            ' the walkers call this method.
            lobjSmallXMLDoc.DocumentElement.AppendChild(lxmlSmallChild)

        Catch ex As Exception
            LogException(ex, "Interaction.GetSmallXMLCode")
            lxmlSmallChild = Nothing
            lxmlSmallChildAttribute = Nothing
        End Try

    End Function
#End Region

#End Region

    ''' <summary>
    ''' Upgrades an opened interaction document whose major version is below 4, using the IDX file
    ''' for the same category and name in its pack. It fills the interaction's fields from the
    ''' document's root attributes, and only if the IDX file's version is higher does it merge the
    ''' document and rebuild musrInputParameters. It returns True only when that merge succeeds;
    ''' every other path, including a logged exception, returns False.
    ''' </summary>
    Public Function UpgradeIDXML(ByRef pObjXmlDocument As System.Xml.XmlDocument, ByVal pstrFolderPath As String, ByVal pstrSmallxmlPath As String) As Boolean
        Try
            Dim pstrVersion As String
            Dim lShrtOldversion As Short
            Dim larrVersion As Array
            Dim pstrInteractionOLDVersion As String
            If Not IsNothing(pObjXmlDocument) Then
                ' A document without a version attribute leaves the old version as Nothing, so the
                ' major version stays 0 and the document is treated as older than 4.
                If Not IsNothing(pObjXmlDocument.DocumentElement.Attributes("version")) Then
                    pstrInteractionOLDVersion = pObjXmlDocument.DocumentElement.Attributes("version").Value
                End If

                If Not IsNothing(pstrInteractionOLDVersion) Then
                    ' Only the first dot-separated part is kept as the major version, so "3.5"
                    ' becomes 3 and "4.2" becomes 4.
                    larrVersion = pstrInteractionOLDVersion.Split(New [Char]() {"."c})
                    If Not IsNothing(larrVersion) Then
                        lShrtOldversion = larrVersion(0)
                    Else
                        lShrtOldversion = CType(pstrInteractionOLDVersion, Integer)
                    End If
                End If
                'No backward compatibility from 4.0.1 version for ID XML
                If lShrtOldversion < 4.0 Then
                    'If Interaction version is less than 4 then get create a Interaction from ID XML and create dummy object which is not compitable with new xml
                    'Call load method for getting details of Interaction information from any other object

                    mstrName = pObjXmlDocument.DocumentElement.Attributes("name").Value
                    ' name, category, type and codebase are read without a Nothing check, so a
                    ' pre-4 document missing any of them ends in the logged exception with a False
                    ' result.
                    mstrCategory = pObjXmlDocument.DocumentElement.Attributes("category").Value
                    mstrType = pObjXmlDocument.DocumentElement.Attributes("type").Value
                    mstrCodebase = pObjXmlDocument.DocumentElement.Attributes("codebase").Value

                    If Not pObjXmlDocument.DocumentElement.Attributes("help") Is Nothing Then
                        mstrHelp = pObjXmlDocument.DocumentElement.Attributes("help").Value
                    End If
                    If Not pObjXmlDocument.DocumentElement.Attributes("version") Is Nothing Then
                        mstrVersion = pObjXmlDocument.DocumentElement.Attributes("version").Value
                    End If

                    If Not pObjXmlDocument.DocumentElement.Attributes("pack") Is Nothing Then
                        mstrPack = pObjXmlDocument.DocumentElement.Attributes("pack").Value
                    Else
                        ' A document with no pack attribute is treated as belonging to the default
                        ' "IT Pack".
                        mstrPack = "IT Pack"
                    End If

                    If Not pObjXmlDocument.DocumentElement.Attributes("mandatory") Is Nothing Then
                        mstrShowWizard = pObjXmlDocument.DocumentElement.Attributes("mandatory").Value
                    End If

                    Dim pstrCodeBasePath As String
                    Dim lstrIDXFileName As String
                    Dim pstrPackName As String
                    Dim pstrpackPath As String
                    Dim pstrThemeFlashPath As String
                    Dim pstrThemeIDXFile As String

                    ' Destination of the codebase file copy at the end: the Activities subfolder
                    ' of pstrFolderPath.
                    pstrThemeFlashPath = pstrFolderPath & "\Activities\" & mstrCodebase
                    If Not pObjXmlDocument.DocumentElement.Attributes("pack") Is Nothing Then
                        pstrPackName = pObjXmlDocument.DocumentElement.Attributes("pack").Value
                    Else
                        pstrPackName = "IT Pack"
                    End If
                    If Not IsNothing(pstrPackName) Then
                        ' The CIM pack (compared case-insensitively after ToUpper) is never
                        ' upgraded; it jumps straight to the False result.
                        If StrComp(pstrPackName.ToUpper, "CIM") = 0 Then
                            GoTo ExistFromHere
                        End If
                    Else
                        GoTo ExistFromHere
                    End If

                    ' The IDX and codebase source paths come from the pack folder when GetPackPath
                    ' finds one, otherwise from mgstrActivityBuilderPath. For example, pack folder
                    ' "P", category and name resolving to "x.xml", and codebase "a.swf" give
                    ' "P\IDX\x.xml" and "P\Flash\a.swf".
                    pstrpackPath = GetPackPath(pstrPackName)
                    lstrIDXFileName = GetIDXName(pstrpackPath, mstrCategory, mstrName)
                    If pstrpackPath <> "" Then
                        pstrThemeIDXFile = pstrpackPath & "\IDX\" & lstrIDXFileName
                        pstrCodeBasePath = pstrpackPath & "\Flash\" & mstrCodebase
                    Else
                        pstrThemeIDXFile = mgstrActivityBuilderPath & "\IDX\" & lstrIDXFileName
                        pstrCodeBasePath = mgstrActivityBuilderPath & "\Flash\" & mstrCodebase
                    End If

                    'If Pack is not available then use default path i.e. activity builder

                    If Not IsNothing(pstrThemeIDXFile) Then
                        ' Before any upgrade, the codebase must exist in the pack's Flash folder.
                        ' When the pack has no path, a named pack other than the default or empty
                        ' one must instead have the codebase under mstrFlashPath. Failing either
                        ' check returns False.
                        If StrComp(mstrPack.ToUpper, "CIM") <> 0 Then
                            mstrPath = GetPackPath(mstrPack)
                            If mstrPath <> "" Then
                                If File.Exists(mstrPath & "\Flash\" & mstrCodebase) = False Then
                                    UpgradeIDXML = False
                                    Exit Function
                                End If
                            Else
                                If Not (StrComp(mstrPack, "IT Pack", CompareMethod.Text) = 0) And Not (StrComp(mstrPack, "", CompareMethod.Text) = 0) Then
                                    If File.Exists(mstrFlashPath & "\" & mstrCodebase) = False Then
                                        'mstrPack not belongs to any pack
                                        UpgradeIDXML = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                        Dim lCurrentIDXDoc As New System.Xml.XmlDocument

                        ' With no IDX file on disk nothing is upgraded, and the method falls
                        ' through to the False result.
                        If File.Exists(pstrThemeIDXFile) = True Then
                            'Open the xml for validation
                            lCurrentIDXDoc = LoadXML(pstrThemeIDXFile)
                            If Not IsNothing(lCurrentIDXDoc) Then
                                If Not IsNothing(lCurrentIDXDoc.DocumentElement.Attributes("version")) Then
                                    pstrVersion = lCurrentIDXDoc.DocumentElement.Attributes("version").Value
                                    ' mstrVersion takes the IDX file's version here, before the
                                    ' comparison, so it changes even when no upgrade follows.
                                    mstrVersion = pstrVersion
                                End If


                                ' Here the whole version strings are converted to Integer, not
                                ' just the major parts used above. Only a strictly lower opened
                                ' version leads to an upgrade.
                                If CType(pstrInteractionOLDVersion, Integer) < CType(pstrVersion, Integer) Then
                                    If UpgradeOpenedInteractivity(lCurrentIDXDoc, pObjXmlDocument, pstrThemeIDXFile, pstrSmallxmlPath) Then

                                        Dim lIOParameterNode As System.Xml.XmlNode
                                        If Not IsNothing(lCurrentIDXDoc) Then
                                            lIOParameterNode = lCurrentIDXDoc.DocumentElement.SelectSingleNode("//InputParameters")
                                        End If
                                        Dim pIPparameterNode As System.Xml.XmlNode = pObjXmlDocument.DocumentElement.SelectSingleNode("//InputParameters")
                                        ' The parameter list is rebuilt from the upgraded opened
                                        ' document's InputParameters, with the IDX file's
                                        ' InputParameters passed as a further argument to
                                        ' FillParameterList.
                                        musrInputParameters = FillParameterList(pIPparameterNode, Nothing, 0, Nothing, lIOParameterNode)

                                        ' The pack's codebase file overwrites the activity's copy
                                        ' only when a file already exists at the destination; no
                                        ' new file is created.
                                        If File.Exists(pstrThemeFlashPath) Then
                                            File.Copy(pstrCodeBasePath, pstrThemeFlashPath, True)
                                        End If
                                        UpgradeIDXML = True
                                        Exit Function
                                    Else
                                        UpgradeIDXML = False
                                        Exit Function
                                    End If
                                Else
                                    UpgradeIDXML = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
ExistFromHere:
                    UpgradeIDXML = False
                End If
            End If
            ' Reached on every path that does not exit early with True, so the default result is
            ' False.
            UpgradeIDXML = False
        Catch ex As Exception
            LogException(ex, "Interaction.UpgradeIDXML")
        End Try
    End Function

    ''' <summary>
    ''' Merges settings from the newer IDX document into the opened document in place: the root
    ''' attributes sfocompliance, outputtype, scormcompliance and version, the OutPutParameters
    ''' block and the "Max Score" parameter. It returns True only when the merge runs. Otherwise it
    ''' only sets gblnIsOlderVersionInteractivity and returns False.
    ''' </summary>
    Public Function UpgradeOpenedInteractivity(ByRef pObjUpdatedIDXmlDocument As System.Xml.XmlDocument, ByRef pObjOpenedIDXmlDocument As System.Xml.XmlDocument, ByVal pstrPackPath As String, ByVal pstrSmallxmlPath As String) As Boolean
        Try
            Dim lstrVersion As String
            Dim lstrPathOldVersion As String
            If Not IsNothing(pObjUpdatedIDXmlDocument.DocumentElement.Attributes("version")) Then
                lstrVersion = pObjUpdatedIDXmlDocument.DocumentElement.Attributes("version").Value
            End If
            If Not IsNothing(pObjOpenedIDXmlDocument.DocumentElement.Attributes("version")) Then
                lstrPathOldVersion = pObjOpenedIDXmlDocument.DocumentElement.Attributes("version").Value
            End If

            Dim pxmlImpChildNode As System.Xml.XmlNode
            Dim pxmlAttrAttribute As System.Xml.XmlAttribute
            Dim lxmlIOParameterNode As System.Xml.XmlNode
            Dim pxmlIOParameterChildNode As System.Xml.XmlNode
            Dim pxmlOOParameterNode As System.Xml.XmlNode
            Dim pxmlNewChildNode As System.Xml.XmlNode
            Dim pxmlIPparameterNode As System.Xml.XmlNode
            Dim pxmlIPparameterChildNode As System.Xml.XmlNode
            Dim pxmlLastChildNode As System.Xml.XmlNode

            ' The merge runs only when the IDX version is at least 4 and the opened version is
            ' strictly lower. For example, IDX "5" and opened "3" merge; IDX "5" and opened "5" do
            ' not.
            If CType(lstrVersion, Integer) >= 4.0 And CType(lstrPathOldVersion, Integer) < CType(lstrVersion, Integer) Then

                If Not IsNothing(pObjUpdatedIDXmlDocument.DocumentElement.Attributes("sfocompliance")) Then
                    ' XmlAttributeCollection.Append replaces an attribute of the same name, so
                    ' existing values in the opened document are overwritten instead of
                    ' duplicated.
                    pxmlAttrAttribute = pObjOpenedIDXmlDocument.CreateAttribute("sfocompliance")
                    pObjOpenedIDXmlDocument.DocumentElement.Attributes.Append(pxmlAttrAttribute)
                    pObjOpenedIDXmlDocument.DocumentElement.Attributes("sfocompliance").Value = pObjUpdatedIDXmlDocument.DocumentElement.Attributes("sfocompliance").Value
                End If

                If Not IsNothing(pObjUpdatedIDXmlDocument.DocumentElement.Attributes("outputtype")) Then
                    ' outputtype is also kept in mstrOutputType for this interaction.
                    mstrOutputType = pObjUpdatedIDXmlDocument.DocumentElement.Attributes("outputtype").Value
                    pxmlAttrAttribute = pObjOpenedIDXmlDocument.CreateAttribute("outputtype")
                    pObjOpenedIDXmlDocument.DocumentElement.Attributes.Append(pxmlAttrAttribute)
                    pObjOpenedIDXmlDocument.DocumentElement.Attributes("outputtype").Value = pObjUpdatedIDXmlDocument.DocumentElement.Attributes("outputtype").Value
                End If

                If Not IsNothing(pObjUpdatedIDXmlDocument.DocumentElement.Attributes("scormcompliance")) Then
                    pxmlAttrAttribute = pObjOpenedIDXmlDocument.CreateAttribute("scormcompliance")
                    pObjOpenedIDXmlDocument.DocumentElement.Attributes.Append(pxmlAttrAttribute)
                    pObjOpenedIDXmlDocument.DocumentElement.Attributes("scormcompliance").Value = pObjUpdatedIDXmlDocument.DocumentElement.Attributes("scormcompliance").Value
                End If

                If Not IsNothing(pObjUpdatedIDXmlDocument.DocumentElement.Attributes("version")) Then
                    ' version is appended only when missing and then always overwritten, so after
                    ' the merge the opened document carries the IDX version.
                    If IsNothing(pObjOpenedIDXmlDocument.DocumentElement.Attributes("version")) Then
                        pxmlAttrAttribute = pObjOpenedIDXmlDocument.CreateAttribute("version")
                        pObjOpenedIDXmlDocument.DocumentElement.Attributes.Append(pxmlAttrAttribute)
                    End If

                    pObjOpenedIDXmlDocument.DocumentElement.Attributes("version").Value = pObjUpdatedIDXmlDocument.DocumentElement.Attributes("version").Value
                End If

                'Replacing OutParameters in Opened ID XML with updated/new out parameters from the updated/new XML.
                pxmlOOParameterNode = pObjOpenedIDXmlDocument.DocumentElement.SelectSingleNode("//OutPutParameters")
                If Not IsNothing(pxmlOOParameterNode) Then
                    ' The whole OutPutParameters block is replaced only when the opened document
                    ' has one, the IDX has one and the opened document has an
                    ' InputOutputParameters node. If any is missing, the old block stays.
                    pxmlIOParameterChildNode = pObjUpdatedIDXmlDocument.DocumentElement.SelectSingleNode("//OutPutParameters")
                    If Not IsNothing(pxmlIOParameterChildNode) Then
                        pxmlImpChildNode = pObjOpenedIDXmlDocument.ImportNode(pxmlIOParameterChildNode, True)
                        lxmlIOParameterNode = pObjOpenedIDXmlDocument.DocumentElement.SelectSingleNode("//InputOutputParameters")
                        If Not IsNothing(lxmlIOParameterNode) Then
                            ' The old block is removed and the imported copy is inserted before
                            ' InputOutputParameters, so the position is fixed by that node and not
                            ' by where the old block was.
                            pObjOpenedIDXmlDocument.DocumentElement.RemoveChild(pxmlOOParameterNode)
                            pObjOpenedIDXmlDocument.DocumentElement.InsertBefore(pxmlImpChildNode, lxmlIOParameterNode)
                        End If
                    End If
                End If

                'Add Max Score parameter below to Accessibility parameters
                pxmlIPparameterChildNode = pObjUpdatedIDXmlDocument.DocumentElement.SelectSingleNode("//InputParameters")
                If Not IsNothing(pxmlIPparameterChildNode) Then
                    ' An XPath starting with "//" searches the whole owning document, so this
                    ' finds the first "Max Score" parameter anywhere in the IDX document, not only
                    ' under its InputParameters.
                    pxmlNewChildNode = pxmlIPparameterChildNode.SelectSingleNode("//Parameter[@name=" & Chr(34) & "Max Score" & Chr(34) & "]")
                    If Not IsNothing(pxmlNewChildNode) Then
                        pxmlImpChildNode = pObjOpenedIDXmlDocument.ImportNode(pxmlNewChildNode, True)
                        pxmlIPparameterNode = pObjOpenedIDXmlDocument.DocumentElement.SelectSingleNode("//InputParameters")
                        If Not IsNothing(pxmlIPparameterNode) Then
                            ' The imported parameter goes before the last child when that child is
                            ' the "Accessibility Settings" parameter (name trimmed, any case),
                            ' otherwise at the end. If the last child has no name attribute, it is
                            ' not added at all.
                            pxmlLastChildNode = pxmlIPparameterNode.LastChild
                            If Not IsNothing(pxmlLastChildNode.Attributes("name")) Then
                                If Trim(UCase(pxmlLastChildNode.Attributes("name").Value)) = "ACCESSIBILITY SETTINGS" Then
                                    pxmlIPparameterNode.InsertBefore(pxmlImpChildNode, pxmlLastChildNode)
                                Else
                                    pxmlIPparameterNode.AppendChild(pxmlImpChildNode)
                                End If
                            End If
                        End If

                    End If
                End If

                ' Exit Function skips the default False result below.
                UpgradeOpenedInteractivity = True
                Exit Function
            Else
                ' Without a merge, the opened document is compared with a threshold that depends
                ' on the application name from INIManager: 100, 0 or 4 for the three known names,
                ' and 0 for any other name.
                Dim lngVersion As Long = 0

                If INIManager.ApplicationName.ToLower.Equals("raptivity presenter") Then
                    lngVersion = 100
                ElseIf INIManager.ApplicationName.ToLower.Equals("sitejazzer desktop") Then
                    lngVersion = 0
                ElseIf INIManager.ApplicationName.ToLower.Equals("raptivity") Then
                    lngVersion = 4
                End If

                ' A version at or below the threshold marks the interactivity as older. With
                ' threshold 4, opened version "3" or "4" sets the flag to True and "5" sets it to
                ' False.
                If CType(lstrPathOldVersion, Integer) > lngVersion Then
                    gblnIsOlderVersionInteractivity = False
                Else
                    gblnIsOlderVersionInteractivity = True
                End If

            End If
            ' Every path that reaches this line, including the no-merge branch, returns False.
            UpgradeOpenedInteractivity = False
        Catch ex As Exception
            LogException(ex, "Interaction.UpgradeOpenedInteractivity")
        End Try
    End Function
#End Region
#End Region
End Class
