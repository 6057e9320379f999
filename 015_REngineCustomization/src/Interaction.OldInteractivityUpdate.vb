' Upgrades and imports interactivity definitions that are held as XML. An older packaged
' definition can be upgraded, encrypted and saved, and its companion settings file gets a new
' version stamp. A pack check reads a definition's pack and codebase attributes and tests them
' against installed packs and the license. The import path starts in UpdateDatFile, which loads
' the source document into the class field smallXMLDoc. UpdateParameterList then walks the
' InputParameters tree recursively, UpdateAttributeList and UpdateNode rewrite each named node,
' and GetNodeValue looks values up by id in that same field. Collection items are matched through
' a key suffix built from their positions, so the source must be loaded before the walk begins.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports REngineSpellChecker
Imports System.Text.RegularExpressions
Imports REnginePermitManager
Imports REngineInteractionManager

Partial Public Class Interaction
    Implements ICloneable


    ''' <summary>
    ''' Upgrades the definition at Activities\&lt;dll name&gt; inside the folder. Only when
    ''' UpgradeIDXML reports success does it encrypt, save and write pstrVersion into the root
    ''' "version" attribute of the settings file. Example: folder C:\P and Quiz.dll give
    ''' C:\P\Activities\Quiz.dll, an XML path of C:\P\Activities\Quiz.xml, and a settings path of
    ''' C:\P\Quiz plus INIManager.FileExtension. Exceptions are logged, not raised.
    ''' </summary>
    Public Function UpdateOpenedOldInteractivity(ByVal pstrFolderPath As String, ByVal pstrDLLName As String, ByVal pstrVersion As String)
        Dim lobjXMLDoc As Xml.XmlDocument
        Dim lintIndex, lintPackNameExtnIndex As Integer
        Dim lobjFusionCryptography As FusionCryptoLayer.FusionCryptography
        Dim lstrDLLPath, lstrXMLPath, lstrPackNameWithExtn, lstrINIFilePath As String
        Try
            If IsNothing(lobjXMLDoc) Then
                lobjXMLDoc = New Xml.XmlDocument
            End If

            'Step 7) Set their properties as below:
            lstrDLLPath = pstrFolderPath & "\Activities\" & pstrDLLName
            ' The extension is cut at the last dot of the whole path, so the XML path keeps the
            ' DLL's base name.
            lintIndex = lstrDLLPath.LastIndexOf(".")
            lstrXMLPath = lstrDLLPath.Substring(0, lintIndex) & ".xml"
            ' Source and save location are both set to the DLL path before the definition is
            ' loaded.
            InteractionXMLSource = lstrDLLPath
            InteractionXMLSaveLocation = lstrDLLPath
            lobjXMLDoc = LoadXML("")
            ' If loading gives Nothing, the method returns before any encryption or file write.
            If IsNothing(lobjXMLDoc) Then
                Exit Function
            End If
            lobjFusionCryptography = New FusionCryptoLayer.FusionCryptography
            gblnIsOlderVersionInteractivity = False
            ' UpgradeIDXML receives the loaded document, the folder and the derived XML path; the
            ' encrypt, save and version steps below run only when it returns True.
            If UpgradeIDXML(lobjXMLDoc, pstrFolderPath, lstrXMLPath) Then
                ' The upgraded markup is encrypted to mstrXmlSource first, and only after that is
                ' the save step run.
                lobjFusionCryptography.EncryptIDX(lobjXMLDoc.OuterXml, mstrXmlSource)
                lobjFusionCryptography = Nothing
                If Not IsNothing(lstrXMLPath) Then
                    SaveXmlAfterUgradation()
                End If

                lobjXMLDoc = Nothing
                lintPackNameExtnIndex = pstrDLLName.LastIndexOf(".")
                ' The settings file lies directly in the folder, not under Activities, and is
                ' named after the DLL without its extension.
                lstrINIFilePath = pstrFolderPath & "\" & pstrDLLName.Substring(0, lintPackNameExtnIndex) & INIManager.FileExtension
                lobjXMLDoc = New Xml.XmlDocument()
                lobjXMLDoc.Load(lstrINIFilePath)
                ' The version is only overwritten when the root already carries a "version"
                ' attribute, but the file is saved either way.
                If Not IsNothing(lobjXMLDoc.DocumentElement.Attributes("version")) Then
                    lobjXMLDoc.DocumentElement.Attributes("version").Value = pstrVersion
                End If
                lobjXMLDoc.Save(lstrINIFilePath)
            End If
        Catch ex As Exception
            LogException(ex, "Interaction.UpdateOpenedOldInteractivity")
        Finally
            lobjXMLDoc = Nothing
        End Try
    End Function


    ''' <summary>
    ''' This function checks the value of 'outputtype' attribute 
    ''' from opened xml file of the Interaction.
    ''' After that it calles the save function to save the interaction if it is not XML Based.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveXmlAfterUgradation() As Xml.XmlDocument
        Dim oInteractionInterface As InteractionInterface
        Dim smallXMLDoc As Xml.XmlDocument
        Try
            'Now save the converted interactivity
            If IsNothing(smallXMLDoc) Then
                smallXMLDoc = New Xml.XmlDocument()
            End If

            ' This local smallXMLDoc hides the class field of the same name, so GetNodeValue does
            ' not read this document.
            smallXMLDoc = LoadXML("")
            If Not IsNothing(smallXMLDoc) Then

                ' A missing outputtype attribute leaves mstrOutputType as an empty string; it is
                ' stored on the instance before the save runs.
                mstrOutputType = CType(If(Not smallXMLDoc.DocumentElement.Attributes("outputtype") Is Nothing, smallXMLDoc.DocumentElement.Attributes("outputtype").Value, ""), String)

                ' The save is delegated to InteractionInterface with this instance as its object;
                ' nothing is saved when loading returned Nothing.
                oInteractionInterface = New InteractionInterface
                oInteractionInterface.InteractionObject = Me
            
                oInteractionInterface.Save()

            End If
        Catch ex As Exception
            LogException(ex, "Interaction.SaveXmlAfterUpgradation")
        Finally
            smallXMLDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the definition at datPath can be opened with the packs present. A "CIM"
    ''' pack in any letter case passes at once. A pack without an installed path needs its codebase
    ''' file in mstrFlashPath unless it is "IT Pack" or blank. The power pack, matched by its
    ''' localized name, must be activated and licensed at a version no lower than the definition's.
    ''' A definition failing IsValidInteractionDefinitionXML also yields True. Each refusal shows a
    ''' message first; an exception is logged and the function ends with the Boolean default, False.
    ''' </summary>
    Public Function CheckIfPackInstalled(ByVal datPath As String) As Boolean
        Dim smallXMLDoc As Xml.XmlDocument
        Dim objPack As Object
        Dim packVersion As Object
        Try
            InteractionXMLSource = datPath
            smallXMLDoc = LoadXML("")

            If Me.IsValidInteractionDefinitionXML(smallXMLDoc) Then
                ' A missing pack attribute defaults to "IT Pack", which later exempts the
                ' definition from the codebase file check.
                InteractionPack = CType(If(Not smallXMLDoc.DocumentElement.Attributes("pack") Is Nothing, smallXMLDoc.DocumentElement.Attributes("pack").Value, "IT Pack"), String)

                ' codebase is read without a presence check, so a definition lacking it throws
                ' here and the result becomes False.
                InteractionCodebase = smallXMLDoc.DocumentElement.Attributes("codebase").Value

                If StrComp(InteractionPack.ToUpper, "CIM") = 0 Then
                    Return True
                End If

                ' This sets the instance's Path member; an empty result means no installed
                ' location was found for the pack.
                Path = GetPackPath(InteractionPack)
                If Path = "" Then
                    If InteractionPack.ToLower.Equals(GetString("powerpackname").ToLower) Then
                        If (LicenseObject.NonActivatedPacks.Contains(InteractionPack)) Then
                            MsgBox(GetString(217) & InteractionPack & GetString(218), 64, GetString(101))
                            Return False
                        End If

                        objPack = Nothing
                        packVersion = smallXMLDoc.DocumentElement.Attributes("version").Value
                        ' Each license entry whose PackName equals the pack exactly,
                        ' case-sensitive, is compared. A single entry with a lower PackVersion is
                        ' enough to refuse. objPack is Object, so its members are resolved
                        ' late-bound.
                        For Each objPack In LicenseObject.PackList
                            If objPack.PackName.ToString.Equals(InteractionPack) Then
                                If objPack.PackVersion < packVersion Then
                                    MsgBox(GetString("powerpackversioncheck") & InteractionPack & "' v " & packVersion, 64, GetString(101))
                                    Return False
                                End If
                            End If
                        Next
                    End If

                    ' The two comparisons are case-insensitive; only a pack named "IT Pack" or an
                    ' empty name skips the file check.
                    If Not (StrComp(InteractionPack, "IT Pack", CompareMethod.Text) = 0 Or StrComp(InteractionPack, "", CompareMethod.Text) = 0) Then
                        If Not File.Exists(mstrFlashPath & "\" & InteractionCodebase) Then
                            MsgBox(GetString(217) & InteractionPack & GetString(218), 64, GetString(101))
                            Return False
                        End If
                    End If
                Else
                    ' When an installed path exists, only the power pack checks apply, and only if
                    ' IsOldPackInstalled reports False; there is no codebase file check in this
                    ' branch.
                    If IsOldPackInstalled(InteractionPack) = False Then
                        If InteractionPack.ToLower.Equals(GetString("powerpackname").ToLower) Then
                            If (LicenseObject.NonActivatedPacks.Contains(InteractionPack)) Then
                                MsgBox(GetString(217) & InteractionPack & GetString(218), 64, GetString(101))
                                Return False
                            End If

                            objPack = Nothing
                            packVersion = smallXMLDoc.DocumentElement.Attributes("version").Value
                            For Each objPack In LicenseObject.PackList
                                If objPack.PackName.ToString.Equals(InteractionPack) Then
                                    If objPack.PackVersion < packVersion Then
                                        MsgBox(GetString("powerpackversioncheck") & InteractionPack & " v" & packVersion & GetString("str237"), 64, GetString(101))
                                        Return False
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

            End If
            Return True
        Catch ex As Exception
            LogException(ex, "Interaction.checkIfPackInstalled")
        Finally
           
        End Try
    End Function


    ''' <summary>
    ''' Returns the attribute's value, or an empty string when the attribute is absent. The node is
    ''' cast to XmlElement, so passing a non-element node throws InvalidCastException.
    ''' </summary>
    Public Function GetAttributeValue(ByVal xNode As Xml.XmlNode, ByVal attributeToFind As String) As String
        Dim attributeValue As String = String.Empty
        If CType(xNode, Xml.XmlElement).HasAttribute(attributeToFind) Then
            attributeValue = xNode.Attributes(attributeToFind).Value
        End If
        Return attributeValue
    End Function


    ''' <summary>
    ''' Renamed to UpdateDatFile
    ''' </summary>
    ''' <param name="sourceXMLPath"></param>
    ''' <param name="workingDir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateDatFile(ByVal sourceXMLPath As String, ByVal workingDir As String) As Boolean
        ' The definition being updated is a fixed file in the temp folder, read and written in
        ' place; sourceXMLPath only supplies the values.
        Dim lstrLocalXmlFilePath As String = IO.Path.Combine(mstrTempFolderPath, "trial.dll")
        Dim lobjFusionCryptography As FusionCryptoLayer.FusionCryptography
        Dim lobjInputParameters As Xml.XmlNode
        Try
            ' The log is opened before any work and closed in Finally, so it is also closed on the
            ' early returns below.
            ImportLogFile = IO.Path.Combine(workingDir, "ImportLog.txt")
            OpenLog()
            Log("Import Status")
            Log("--------------------------")

            lobjFusionCryptography = New FusionCryptoLayer.FusionCryptography
            If IsNothing(lobjFusionCryptography) Then
                Exit Function
            End If

            ' lobjXMLDoc and smallXMLDoc are class fields here, not locals; smallXMLDoc must hold
            ' the source before UpdateParameterList runs, because GetNodeValue queries it.
            lobjXMLDoc = New Xml.XmlDocument
            lobjXMLDoc = Utils.LoadXML(lstrLocalXmlFilePath)
            smallXMLDoc = New Xml.XmlDocument
            smallXMLDoc.Load(sourceXMLPath)

            ' A source whose root has iscompliancerequired stops the import with False before
            ' anything is changed or written.
            If smallXMLDoc.DocumentElement.HasAttribute("iscompliancerequired") Then
                Return False
            End If

            ' The "//" path searches the whole document and takes the first InputParameters
            ' element as the root of the walk.
            lobjInputParameters = lobjXMLDoc.DocumentElement.SelectSingleNode("//InputParameters")
            UpdateParameterList(lobjInputParameters)
            ' outputtype is compared without regard to case. XML output is encrypted into the same
            ' file, and any other type is saved as plain XML. A missing outputtype throws, which
            ' leads to False.
            If StrComp(lobjXMLDoc.DocumentElement.Attributes("outputtype").Value.ToUpper, "XML", CompareMethod.Text) = 0 Then
                lobjFusionCryptography.EncryptIDX(lobjXMLDoc.OuterXml, lstrLocalXmlFilePath)
            Else
                lobjXMLDoc.Save(lstrLocalXmlFilePath)
            End If
            UpdateDatFile = True
            Log("=============================")
            Log("")
        Catch ex As Exception
            LogException(ex, "Interaction.UpdateDatFile")
            UpdateDatFile = False
        Finally
            lobjXMLDoc = Nothing
            ' Runs on every exit, including failures, after the RichTextControl conversions in
            ' UpdateNode have used HTMLtoRTF.
            HTMLtoRTF.DestroyWordObject()
            CloseLog()
        End Try
    End Function


    ''' <summary>
    ''' Update each parameter in the list.
    ''' </summary>
    ''' <param name="prmparametersNode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateParameterList(ByVal prmparametersNode As Xml.XmlNode, Optional ByVal prmiCollectionCount As String = "") As Boolean
        Dim i As Integer
        Dim J As Integer
        Dim type As String
        Dim lnkParameter As Xml.XmlNode
        Dim lnlAttributes As Xml.XmlNodeList
        Dim icCountArry As String()
        Dim iCount As Integer

        Try
            ' Parameters without a type attribute are skipped. For collections and groups, the
            ' first child holds the attribute nodes and the remaining children are the items or
            ' members.
            For i = 0 To prmparametersNode.ChildNodes.Count - 1
                lnkParameter = prmparametersNode.ChildNodes(i)
                If Not lnkParameter.Attributes("type") Is Nothing Then
                    type = lnkParameter.Attributes("type").Value
                    If StrComp(type, "Collection", CompareMethod.Text) = 0 Or _
                        StrComp(type, "FixedCollection", CompareMethod.Text) = 0 Then
                        lnlAttributes = lnkParameter.FirstChild.ChildNodes
                        UpdateAttributeList(lnlAttributes, prmiCollectionCount)
                        ' The first attribute's "value" is the declared item count; an unparseable
                        ' or missing value leaves iCount at 0.
                        Integer.TryParse(GetAttributeValue(lnlAttributes(0), "value"), iCount)
                        ' Makes the number of items match the declared count. Example: count 3
                        ' with 5 children (1 attribute block and 4 items) runs the removal loop
                        ' once (0 to 5-1-3-1=0). Count 5 with 4 children runs the clone loop twice
                        ' (0 to 5-3-1=1).
                        If iCount <> lnkParameter.ChildNodes.Count - 1 Then
                            If iCount < lnkParameter.ChildNodes.Count - 1 Then
                                For J = 0 To lnkParameter.ChildNodes.Count - 1 - iCount - 1
                                    lnkParameter.RemoveChild(lnkParameter.LastChild)
                                Next
                            Else
                                For J = 0 To iCount - (lnkParameter.ChildNodes.Count - 1) - 1
                                    ' New items are clones of the last item, so they keep its
                                    ' structure and old values until the import overwrites them.
                                    lnkParameter.InsertAfter(lnkParameter.LastChild.Clone, lnkParameter.LastChild)
                                Next
                            End If
                        End If
                    
                        For J = 1 To lnkParameter.ChildNodes.Count - 1             ''Starting value of J will always be 1 as attribute lnodes are already dealt.
                            If Not String.IsNullOrEmpty(prmiCollectionCount) Then
                                ' Rebuilds the key from its first segment plus this item's
                                ' position. Example: "2" becomes "2$1" for J=1. On the next pass,
                                ' "2$1" splits back to "2" and becomes "2$2".
                                icCountArry = prmiCollectionCount.Split("$".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                                If icCountArry.Length > 0 Then
                                    prmiCollectionCount = icCountArry(0)
                                End If
                                prmiCollectionCount = prmiCollectionCount & "$" & J
                            End If
                            Dim lnkChildParameter As Xml.XmlNode = CType(lnkParameter.ChildNodes(J), Xml.XmlNode)
                            If String.IsNullOrEmpty(prmiCollectionCount) Then
                                ' In a top-level collection, the key is just the item position,
                                ' converted to text, so item 1 looks up names ending in "1".
                                UpdateParameterList(lnkChildParameter, J)
                            Else
                                UpdateParameterList(lnkChildParameter, prmiCollectionCount)
                            End If
                        Next
                    ElseIf StrComp(type, "Group", CompareMethod.Text) = 0 Or _
                    StrComp(type, "GroupBox", CompareMethod.Text) = 0 Or _
                    StrComp(type, "Flash", CompareMethod.Text) = 0 Then
                        'Handle different way for groups.
                        lnlAttributes = lnkParameter.FirstChild.ChildNodes
                        UpdateAttributeList(lnlAttributes, prmiCollectionCount)
                        ' Group members recurse with only their own position J, so an outer
                        ' collection key is not carried into them.
                        For J = 1 To lnkParameter.ChildNodes.Count - 1             ''Starting value of J will always be 1 as attribute lnodes are already dealt.
                            Dim lnkGroupChild As Xml.XmlNode = CType(lnkParameter.ChildNodes(J), Xml.XmlNode)
                            UpdateParameterList(lnkGroupChild, J)
                        Next
                    Else
                        ' A plain parameter is updated itself, and then each node in its first
                        ' child is updated with the same key and that node's own type.
                        UpdateNode(lnkParameter, type, prmiCollectionCount)
                        If lnkParameter.ChildNodes.Count > 0 Then
                            For Each AttributeNode As Xml.XmlNode In lnkParameter.FirstChild.ChildNodes
                                UpdateNode(AttributeNode, GetAttributeValue(AttributeNode, "type"), prmiCollectionCount)
                            Next
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            LogException(ex, "Interaction.UpdateParameterList")
        End Try
    End Function

    ''' <summary>
    ''' Update each attribute in attribute list.
    ''' </summary>
    ''' <param name="prmAttributesNodeList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateAttributeList(ByVal prmAttributesNodeList As Xml.XmlNodeList, Optional ByVal prmiCollectionCount As String = "") As Boolean
        Dim iCount As Integer
        Dim type As String
        Dim lnkParameter As Xml.XmlNode
        Try

            ' Attribute nodes without a type are skipped; each typed one goes to UpdateNode with
            ' the current collection key.
            For iCount = 0 To prmAttributesNodeList.Count - 1
                lnkParameter = prmAttributesNodeList(iCount)
                If Not lnkParameter.Attributes("type") Is Nothing Then
                    type = lnkParameter.Attributes("type").Value

                    UpdateNode(lnkParameter, type, prmiCollectionCount, iCount)

                End If
            Next
        Catch ex As Exception
            LogException(ex, "Interaction.UpdateAttributeList")
        End Try
    End Function

    ''' <summary>
    ''' Writes one node's value, looked up in the source by the node's name plus the collection key.
    ''' On a write it logs "Imported" and returns True; otherwise it logs "NOT Imported" and returns
    ''' False. Type-specific branches are tried first. When their lookup finds nothing, control
    ''' falls through to the generic lookup, which sets the "value" attribute.
    ''' </summary>
    Private Function UpdateNode(ByRef prmXMLNode As Xml.XmlNode, ByVal prmsNodeType As String, Optional ByVal prmiCollectionCount As String = "", Optional ByVal AttrCount As Integer = -1) As Boolean
        Dim lstrNodeValue As String
        Dim lstrName As String
        Dim lstrCDataString As String = String.Empty
        Dim lobjCDataSection As Object
        Dim lstrFontString As String
        Dim fndMatchEval As MatchEvaluator
        Dim objHTMLtoRTF As HTMLtoRTF
        Dim rtfHTMLConverter As RichTextBox
        Dim strmRTFFile As Stream
        Dim testText As String
        Dim linksMatch As MatchCollection
        Dim innerText As String
        Dim regpattern As Regex
        Dim linkPattern As Regex
        Dim ASCIIEncoder As System.Text.ASCIIEncoding
        Dim nFontSize As Integer, allTagsRegex, regcheck As Regex
        Dim tagsMatch As MatchCollection
        Dim testLinkPattern As String
        Dim selStart As Integer
        Dim selLen As Integer
        Dim selFont As Font
        Dim ltrimValue As Integer

        Try
            lstrNodeValue = String.Empty
            If Not prmXMLNode.Attributes("name") Is Nothing Then
                lstrName = prmXMLNode.Attributes("name").Value

                If StrComp(prmsNodeType, "Text", CompareMethod.Text) = 0 Or _
                StrComp(prmsNodeType, "String", CompareMethod.Text) = 0 Then
                    ' Text and String replace the node's first child with a CDATA section; an
                    ' empty lookup falls through to the generic path.
                    lstrNodeValue = GetNodeValue(lstrName & prmiCollectionCount)
                    If Not String.IsNullOrEmpty(lstrNodeValue) Then
                        lobjCDataSection = prmXMLNode.OwnerDocument.CreateCDataSection(lstrNodeValue)
                        prmXMLNode.RemoveChild(prmXMLNode.FirstChild)
                        prmXMLNode.InsertBefore(lobjCDataSection, prmXMLNode.FirstChild)
                        Log(lstrName & prmiCollectionCount & " : " & "Imported.")
                        Return True
                    End If
                End If

                If StrComp(prmsNodeType, "Font", CompareMethod.Text) = 0 Then
                    ' The face is looked up by the bare name, but size, bold and italic use the
                    ' key. Example: name Title with key 2$1 reads TitleFace and TitleSize2$1 and
                    ' gives "{face}{size}{bold}{italic}". If any part is missing, the whole string
                    ' is emptied.
                    lstrNodeValue = GetNodeValue(lstrName & "Face")
                    If Not String.IsNullOrEmpty(lstrNodeValue) Then
                        lstrFontString = "{" & lstrNodeValue & "}"

                        lstrNodeValue = GetNodeValue(lstrName & "Size" & prmiCollectionCount)
                        If Not String.IsNullOrEmpty(lstrNodeValue) Then
                            lstrFontString = lstrFontString & "{" & lstrNodeValue & "}"
                            lstrNodeValue = GetNodeValue(lstrName & "Bold" & prmiCollectionCount)
                            If Not String.IsNullOrEmpty(lstrNodeValue) Then
                                lstrFontString = lstrFontString & "{" & lstrNodeValue & "}"
                                lstrNodeValue = GetNodeValue(lstrName & "Italic" & prmiCollectionCount)

                                If Not String.IsNullOrEmpty(lstrNodeValue) Then
                                    lstrFontString = lstrFontString & "{" & lstrNodeValue & "}"
                                Else
                                    lstrFontString = String.Empty
                                End If
                            Else
                                lstrFontString = String.Empty
                            End If
                        Else
                            lstrFontString = String.Empty
                        End If
                    Else
                        lstrFontString = String.Empty
                    End If

                    If Not String.IsNullOrEmpty(lstrFontString) Then
                        prmXMLNode.Attributes("value").Value = lstrFontString
                        Log(lstrName & prmiCollectionCount & " : " & "Imported.")
                        Return True
                    End If
                End If


                If StrComp(prmsNodeType, "RichTextControl", CompareMethod.Text) = 0 Then
                    rtfHTMLConverter = New RichTextBox
                    objHTMLtoRTF = New HTMLtoRTF With {.srcFileName = "temp2.doc", .destFileName = "temp2.rtf"}
                    regcheck = New Regex("<font(.*?)size=[""'](?<fontsize>\d{1,})[""'](.*?)>", RegexOptions.IgnoreCase)
                    fndMatchEval = New MatchEvaluator(AddressOf GetCorrectedFontTag)
                    lstrNodeValue = GetNodeValue(lstrName & prmiCollectionCount)
                    ' Every size in font tags is raised by 5 before conversion; later, the value
                    ' stored in the CDATA keeps these raised sizes.
                    lstrNodeValue = regcheck.Replace(lstrNodeValue, fndMatchEval)

                    If Not String.IsNullOrEmpty(lstrNodeValue) Then
                        ' The HTML is converted to an RTF stream through temp2.doc and temp2.rtf
                        ' and loaded into the box; the stream is then closed and the file deleted.
                        strmRTFFile = objHTMLtoRTF.ConvertHTMLtoRTF(lstrNodeValue)
                        rtfHTMLConverter.LoadFile(strmRTFFile, RichTextBoxStreamType.RichText)
                        objHTMLtoRTF.closeStream()
                        objHTMLtoRTF.deleteFile()

                        testText = String.Empty
                        testLinkPattern = String.Empty

                        linkPattern = New Regex("<a\shref=[""'](?<link>(.*?))[""'](.*?)>(?<text>(.*?))</a>")
                        regpattern = New Regex("<(?!http|https|mailto|www)(.*?)>", RegexOptions.IgnoreCase Or RegexOptions.Compiled)
                        allTagsRegex = New Regex("<font(.*?)size=[""'](?<fontsize>[\d]+)[""'](.*?)>(?<innerHtml>([\s\S]*?))</font>", RegexOptions.IgnoreCase Or RegexOptions.Compiled)
                        Try
                            testText = lstrNodeValue
                            ' For each font block that has a size, the size is re-applied word by
                            ' word to the matching text in the box.
                            tagsMatch = allTagsRegex.Matches(testText)
                            For Each tag As Match In tagsMatch
                                innerText = tag.Result("${innerHtml}")
                                linksMatch = linkPattern.Matches(innerText)
                                For Each linkstring As Match In linksMatch
                                    ' Links become "text <link> " so they match the box's plain
                                    ' text. regpattern then strips every other tag but leaves
                                    ' brackets starting with http, https, mailto or www, which
                                    ' keeps the rewritten links. Surrounding spaces and
                                    ' backslashes are trimmed.
                                    testLinkPattern = linkstring.Result("${text}") & " <" & linkstring.Result("${link}") & "> "
                                    innerText = innerText.Replace(linkstring.Value, testLinkPattern)
                                Next
                                innerText = regpattern.Replace(innerText, "").Trim.Trim("\")


                                Dim arrtag() As String
                                arrtag = innerText.Split(" ".ToCharArray, StringSplitOptions.None)
                                If arrtag.Length > 0 Then
                                    For Each s As String In arrtag
                                        ''' Below logic is done to handle the already existing words.
                                        selStart = rtfHTMLConverter.Text.IndexOf(s, ltrimValue)
                                        ltrimValue = selStart + s.Length
                                        selLen = s.Length
                                        If selStart > -1 Then
                                            Integer.TryParse(tag.Result("${fontsize}"), nFontSize)
                                            ' Family and style are taken from the word's first
                                            ' character; the selection is then widened to the word
                                            ' plus one following character.
                                            rtfHTMLConverter.Select(selStart, 1)
                                            If Not rtfHTMLConverter.SelectionFont Is Nothing Then
                                                selFont = rtfHTMLConverter.SelectionFont
                                            End If
                                            rtfHTMLConverter.Select(selStart, selLen + 1)
                                            ' Undoes the raise from GetCorrectedFontTag: 8 becomes
                                            ' 3, while a size of 5 or less is kept as it is, so 5
                                            ' stays 5.
                                            nFontSize = IIf(nFontSize - 5 > 0, nFontSize - 5, nFontSize)
                                            rtfHTMLConverter.SelectionFont = New Font(selFont.FontFamily, CType(nFontSize, Single), selFont.Style)
                                            rtfHTMLConverter.Select(0, 0)
                                        End If
                                    Next
                                End If
                            Next

                        Catch ex As Exception
                            ' A failure while resizing is only logged; the converted RTF is still
                            ' stored below.
                            LogException(ex, "Interaction.UpdateNode")
                        End Try


                        ASCIIEncoder = New System.Text.ASCIIEncoding
                        ' The RTF is turned into ASCII bytes and then Base64 so it can sit in
                        ' CDATA. The stored text is the HTML with raised sizes, the marker, then
                        ' the Base64 RTF.
                        lstrCDataString = Convert.ToBase64String(ASCIIEncoder.GetBytes(rtfHTMLConverter.Rtf))
                        lstrCDataString = lstrNodeValue & "$$RAPTIVITY_RTF$$" & lstrCDataString
                        lobjCDataSection = prmXMLNode.OwnerDocument.CreateCDataSection(lstrCDataString)
                        prmXMLNode.RemoveChild(prmXMLNode.FirstChild)
                        prmXMLNode.InsertBefore(lobjCDataSection, prmXMLNode.FirstChild)
                        rtfHTMLConverter.Dispose()
                        rtfHTMLConverter = Nothing
                        Log(lstrName & prmiCollectionCount & " : " & "Imported.")
                        Return True
                    End If
                End If

                ' Generic path for every other type, and the fallback for the branches above when
                ' their lookup found nothing.
                lstrNodeValue = GetNodeValue(lstrName & prmiCollectionCount)
                If Not String.IsNullOrEmpty(lstrNodeValue) Then
                    prmXMLNode.Attributes("value").Value = lstrNodeValue
                    Log(lstrName & prmiCollectionCount & " : " & "Imported.")
                    Return True
                End If
            End If

            ' lstrName stays empty when the node has no name attribute, so unnamed nodes are not
            ' logged.
            If Not String.IsNullOrEmpty(lstrName) Then
                Log(lstrName & prmiCollectionCount & " : " & "NOT Imported.")
            End If
            Return False
        Catch ex As Exception
            LogException(ex, "Interaction.UpdateNode")

            If Not String.IsNullOrEmpty(lstrName) Then
                Log(lstrName & prmiCollectionCount & " : " & "NOT Imported.")
            End If
            Return False
        Finally
            ' Disposes the box on every exit path; the success path has already disposed it and
            ' set it to Nothing.
            If Not rtfHTMLConverter Is Nothing Then
                rtfHTMLConverter.Dispose()
            End If
        End Try
    End Function

    Private Function GetCorrectedFontTag(ByVal paramMatch As Match) As String
        Dim fontSize As Integer
        Dim fontSizeStr As String
        Dim matchedvalue As String = paramMatch.Value
        fontSizeStr = paramMatch.Groups("fontsize").Value
        ' The pattern only captures digits, so parsing fails only on overflow, and in that case
        ' the match is returned unchanged.
        If Integer.TryParse(fontSizeStr, fontSize) Then
            fontSize = fontSize + 5
            ' The size is raised by 5 before the HTML goes to the RTF converter, and UpdateNode
            ' later takes 5 off when it re-applies sizes word by word. For example, size="3"
            ' becomes size="8" here, and 8 - 5 = 3 is applied again afterwards. Both the
            ' double-quoted and the single-quoted forms are replaced.
            matchedvalue = matchedvalue.Replace("size=""" + fontSizeStr + """", "size=""" + fontSize.ToString + """")
            matchedvalue = matchedvalue.Replace("size='" + fontSizeStr + "'", "size='" + fontSize.ToString + "'")
        End If
        Return matchedvalue
    End Function

    ''' <summary>
    ''' Get Specified node value by using XPathNavigator object. 
    ''' </summary>
    ''' <param name="prmsNodeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetNodeValue(ByVal prmsNodeName As String) As String
        ' Queries the class field smallXMLDoc for "//node[@id=...]" and uses the first match's
        ' InnerText. A node that is found but empty returns a single space, so callers treat it as
        ' present and write a space. No match, or any exception, returns an empty string.
        Dim lblucparameterElement As Xml.XmlNodeList
        Dim lstrValue As String = String.Empty
        Try
            lblucparameterElement = smallXMLDoc.SelectNodes("//node[@id='" & prmsNodeName & "']")
            If Not lblucparameterElement Is Nothing AndAlso lblucparameterElement.Count > 0 Then
                lstrValue = CType(IIf(String.IsNullOrEmpty(lblucparameterElement(0).InnerText), " ", lblucparameterElement(0).InnerText), String)
            End If
        Catch ex As Exception
            LogException(ex, "Interaction.GetNodeValue")
        End Try
        Return lstrValue
    End Function

End Class
