' Writes an array of edited attribute objects back into the matching child elements of an XML
' attributes node. When flat "small" XML documents are supplied, it also emits one node per
' attribute value, or per value part, into both of them through CreateSmallXMLNode. Each attribute
' is paired by position with a child element and passed through a type-specific branch that
' reshapes its value. The value is then copied onto the element's attributes or into a CDATA
' child. A non-empty category also copies the image, video and sound files an attribute refers to
' into a per-category examples folder. The shared flags isExport, RightLeftAlign and rtolNoFlag
' decide which values are written and in what form.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Security
Imports System.Xml
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions

Partial Public Class InteractionInterface

''' <summary>
''' Callers get nothing back from this method; all its work is done on the XML it is given. No
''' result is assigned, so under Option Strict Off the implicit Object return is Nothing.
''' pxmlAttributesNode must have at least as many children as parrAttributes has entries, in the
''' same order. Each child must already carry name, type, source, value and help attributes.
''' lobjSmallXMLDoc gates all per-type small-XML output, and targetSizeSmallXMLDoc receives the same
''' calls with the same arguments.
''' </summary>
Private Function UpdateAttributeList(ByVal pxmlAttributesNode As XmlNode, ByVal parrAttributes() As Attribute, _
                            Optional ByVal pstrCategory As String = "", _
                             Optional ByVal lobjSmallXMLDoc As XmlDocument = Nothing, _
                             Optional ByVal targetSizeSmallXMLDoc As XmlDocument = Nothing)
        ' An exception from any attribute lands in the single Catch at the end. Because the loop
        ' sits inside this Try, that Catch logs it and abandons every remaining attribute.
        Try
            Dim shtIndex As Short
            Dim sDataToWrite As String
            Dim objAttribute As Attribute
            Dim objAttributeNode As XmlNode
            Dim shtArrLen As Short
            Dim sPathName As String
            Dim fso As Object
            Dim varHlpCont As String
            Dim isDublicateEntry As Boolean = False
            Dim imagePath As String

            ' Length is narrowed into a Short here, so more than 32767 attributes raise an
            ' overflow that goes straight to the Catch before any attribute is processed.
            shtArrLen = parrAttributes.Length
            Dim strReplacedText As String = String.Empty
            Dim finalText As String = String.Empty
            Dim fontTagRegex As New Regex("<font(.*?)size=[""'](?<fontsize>\d{1,})[""'](.*?)>", RegexOptions.IgnoreCase)
            Dim replacement As New MatchEvaluator(AddressOf GetCorrectedFontTag)

            ' Entry i of parrAttributes is paired with child i of pxmlAttributesNode, so both must
            ' list the attributes in the same order.
            For shtIndex = 0 To shtArrLen - 1

                objAttributeNode = pxmlAttributesNode.ChildNodes(shtIndex)
                objAttribute = parrAttributes(shtIndex)

                ' Duplicates are looked up only for attributes whose source is "NONE"; an
                ' attribute with any other source is always processed. A duplicate skips
                ' everything below for that index, so its XML element and small-XML nodes stay as
                ' they were.
                isDublicateEntry = False
                If objAttribute.AttributeSource.ToUpper.Equals("NONE") Then
                    isDublicateEntry = checkForDuplicateEntry(objAttribute.AttributeName)
                End If


                If isDublicateEntry = False Then
                    ' Link labels carry this fixed caption, and it is set before the value is
                    ' copied to the XML element below.
                    If UCase(objAttribute.AttributeType) = "LINKLABEL" Then
                        objAttribute.AttributeValue = "Launch Question Library"
                    End If
                    ' Small-XML output needs a supplied document and skips container-like types:
                    ' collections, extended booleans, groups and group boxes. During export it
                    ' also skips attributes whose source is "NONE".
                    If Not (IsNothing(lobjSmallXMLDoc)) AndAlso Not (objAttribute.AttributeType.ToUpper = "FIXEDCOLLECTION") And Not (objAttribute.AttributeType.ToUpper = "COLLECTION") And Not (objAttribute.AttributeType.ToUpper = "BOOLEANEXTENDED") And Not (objAttribute.AttributeType.ToUpper = "GROUP") And Not (objAttribute.AttributeType.ToUpper = "GROUPBOX") AndAlso Not (objAttribute.AttributeSource.ToUpper.Equals("NONE") And isExport = True) Then
                        ' A font value is split by GetFontPart into parts 1 to 4. Each part
                        ' becomes its own node, named after the attribute plus Face, Size, Bold or
                        ' Italic and then the collection identifier. Fonts are written only
                        ' outside export.
                        If (UCase(objAttribute.AttributeType) = "FONT") Then
                            If isExport = False Then
                                sPathName = objAttribute.AttributeName & "Face" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = GetFontPart(objAttribute.AttributeValue, 1)
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                                sPathName = objAttribute.AttributeName & "Size" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = GetFontPart(objAttribute.AttributeValue, 2)
                                ' The size part is turned into a whole number when it parses as a
                                ' double under the current culture. Convert.ToInt32 rounds halves
                                ' to even, so "10.5" becomes 10 and "11.5" becomes 12. Text that
                                ' does not parse is kept as GetFontPart returned it, because the
                                ' exception is swallowed.
                                Try
                                    sDataToWrite = Convert.ToInt32(Convert.ToDouble(sDataToWrite))
                                Catch ex As Exception
                                End Try
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                                sPathName = objAttribute.AttributeName & "Bold" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = GetFontPart(objAttribute.AttributeValue, 3)
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                                sPathName = objAttribute.AttributeName & "Italic" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = GetFontPart(objAttribute.AttributeValue, 4)
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            End If
                        ElseIf UCase(objAttribute.AttributeType) = "COLOR" Then
                            If isExport = False Then
                                sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                                ' Only the "#" is replaced, so "#FF8800" is written as "0xFF8800".
                                sDataToWrite = Replace(objAttribute.AttributeValue, "#", "0x")
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            End If
                        ElseIf UCase(objAttribute.AttributeType) = "IMAGE" Or UCase(objAttribute.AttributeType) = "SNAPCONTROL" Then
                            If isExport = False Then
                                Dim varImagePath() As String
                                Dim strImage, strWidth As String

                                ' An image value may pack a name, width and height separated by
                                ' "*"; for "logo.png*200*150" the three nodes receive logo.png,
                                ' 200 and 150. With fewer than three pieces, the whole value is
                                ' used as the name and width and height are written empty.
                                If (objAttribute.AttributeValue) <> "" Then
                                    varImagePath = Split(objAttribute.AttributeValue, "*")
                                    If Utils.IsVarArrayFilled(varImagePath) AndAlso UBound(varImagePath) >= 2 Then
                                        strImage = varImagePath(0)
                                        strWidth = varImagePath(1)
                                        ' The third "*" piece is kept here and is what gets
                                        ' written under the Height name below.
                                        varHlpCont = varImagePath(2)
                                    Else
                                        strImage = objAttribute.AttributeValue
                                        strWidth = ""
                                        varHlpCont = ""
                                    End If
                                Else
                                    strImage = objAttribute.AttributeValue
                                    strWidth = ""
                                    varHlpCont = ""
                                End If

                                sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = strImage
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                                sPathName = objAttribute.AttributeName & "Width" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = strWidth
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                                sPathName = objAttribute.AttributeName & "Height" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = varHlpCont
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                                ' A snap control also keeps its inner text in the XML element. The
                                ' first existing child is removed and a CDATA section holding
                                ' AttributeInnerText is appended in its place.
                                If UCase(objAttribute.AttributeType) = "SNAPCONTROL" Then
                                    Dim cdata As XmlCDataSection
                                    cdata = pxmlAttributesNode.ChildNodes(shtIndex).OwnerDocument.CreateCDataSection(objAttribute.AttributeInnerText)
                                    If pxmlAttributesNode.ChildNodes(shtIndex).ChildNodes.Count > 0 Then
                                        pxmlAttributesNode.ChildNodes(shtIndex).RemoveChild(pxmlAttributesNode.ChildNodes(shtIndex).FirstChild)
                                    End If
                                    pxmlAttributesNode.ChildNodes(shtIndex).AppendChild(cdata)
                                End If
                            End If
                            If UCase(objAttribute.AttributeType) = "LINKLABEL" Then
                                objAttribute.AttributeValue = "Launch Question Library"
                            End If
                        ElseIf UCase(objAttribute.AttributeType) = "RICHTEXTCONTROL" Then
                            Dim strAtribVal() As String
                            Dim intReturn As Integer = 0
                            Dim indexOf As Integer = 0
                            ' Only the text before the first "$$RAPTIVITY_RTF$$" marker goes to
                            ' the small XML; a value without the marker is used whole. The XML
                            ' element still receives the full AttributeValue further down.
                            strAtribVal = Split(objAttribute.AttributeValue, "$$RAPTIVITY_RTF$$")
                            ' During export, each font tag with a size is rebuilt by
                            ' GetCorrectedFontTag. Outside export, the text is passed on
                            ' unchanged.
                            If isExport = True Then
                                finalText = fontTagRegex.Replace(strAtribVal(0), replacement)
                            Else
                                finalText = strAtribVal(0)
                            End If
                            sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                            sDataToWrite = Replace(finalText, vbCrLf, vbLf)
                            ' When both right-to-left flags are set, every paragraph aligned left
                            ' or center is switched to Right. This change affects the small-XML
                            ' text only, and right-aligned paragraphs are left as they are.
                            If RightLeftAlign = True And rtolNoFlag = True Then
                                If sDataToWrite IsNot Nothing Then
                                    ' The count is taken before any edit and stays valid, because
                                    ' replacing an alignment never adds or removes a "<p align="
                                    ' occurrence.
                                    For i As Integer = 0 To CountString(sDataToWrite, "<p align=", False) - 1
                                        indexOf = sDataToWrite.IndexOf("<p align=", indexOf)
                                        ' Offset 10 skips the nine characters of "<p align=" plus
                                        ' the opening quote, so the alignment value starts there.
                                        ' The scan then stops at the next ">", so each such tag
                                        ' must be closed somewhere later in the text.
                                        Dim i1 As Integer = indexOf + 10
                                        Dim length As Integer = sDataToWrite.Length
                                        intReturn = i1
                                        While intReturn <= length
                                            If sDataToWrite.Substring(intReturn, 1).Equals(">") Then
                                                Exit While
                                            End If
                                            intReturn += 1
                                        End While
                                        ' The length leaves out the closing quote. For <p
                                        ' align="left"> at index 0, the value starts at 10 and ">"
                                        ' is at 15, so 15 - 10 - 1 = 4 characters give "left",
                                        ' which is then replaced by "Right".
                                        Dim alignValue As String = sDataToWrite.Substring(indexOf + 10, (intReturn - (indexOf + 10)) - 1)

                                        If Not alignValue.ToUpper.Equals("RIGHT") Then
                                            If alignValue.ToUpper.Equals("LEFT") Then
                                                sDataToWrite = sDataToWrite.Remove(indexOf + 10, (intReturn - (indexOf + 10)) - 1)
                                                sDataToWrite = sDataToWrite.Insert((indexOf + 10), "Right")
                                            ElseIf alignValue.ToUpper.Equals("CENTER") Then
                                                sDataToWrite = sDataToWrite.Remove(indexOf + 10, (intReturn - (indexOf + 10)) - 1)
                                                sDataToWrite = sDataToWrite.Insert((indexOf + 10), "Right")
                                            End If
                                        End If
                                        ' Stepping past the current tag makes the next IndexOf
                                        ' find the following occurrence instead of the same one
                                        ' again.
                                        indexOf = indexOf + 10
                                    Next

                                End If
                            End If

                            Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                        ElseIf UCase(objAttribute.AttributeType) = "TEXT" Or UCase(objAttribute.AttributeType) = "STRING" Then
                            sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                            sDataToWrite = Replace(objAttribute.AttributeValue, vbCrLf, vbLf)
                            Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                        ElseIf UCase(objAttribute.AttributeType) = "SOUND" Or UCase(objAttribute.AttributeType) = "VIDEO" Then
                            ' Sound and video values are written as they are, and only outside
                            ' export.
                            If isExport = False Then
                                sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = objAttribute.AttributeValue
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            End If
                        ElseIf UCase(objAttribute.AttributeType) = "DATEPICKER" Then
                            ' For the "Event Calendar" interaction, the start and end dates are
                            ' also stored in shared Utils fields, matched by attribute name
                            ' ignoring case. The value is then written like text.
                            If musrInteraction.InteractionName.Equals("Event Calendar") AndAlso objAttribute.AttributeName.ToUpper.Equals("START DATE") Then
                                Utils.startDateString = objAttribute.AttributeValue
                            ElseIf musrInteraction.InteractionName.Equals("Event Calendar") AndAlso objAttribute.AttributeName.ToUpper.Equals("END DATE") Then
                                Utils.endDateString = objAttribute.AttributeValue
                            End If
                            sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                            sDataToWrite = Replace(objAttribute.AttributeValue, vbCrLf, vbLf)
                            Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                        ElseIf UCase(objAttribute.AttributeType) = "REFERENCE" Or UCase(objAttribute.AttributeType) = "VARIABLECHOICE" Or UCase(objAttribute.AttributeType) = "CHOICEOFVALUES" Then
                            If isExport = False Then
                                sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = objAttribute.AttributeValue
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            End If
                        Else
                            ' Any other type whose source is "SOFTWARE" jumps straight to the XML
                            ' update and writes no small-XML node.
                            If objAttribute.AttributeSource.ToUpper.Equals("SOFTWARE") Then
                                GoTo l_NEXT
                            End If
                            If isExport = False Then
                                sPathName = objAttribute.AttributeName & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = objAttribute.AttributeValue
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                            End If
                        End If
                    End If
' The XML element is updated for every non-duplicate attribute, whether or not a small-XML node
' was written. All five attributes must already exist on the element: a missing one yields
' Nothing, and the assignment then throws into the Catch.
l_NEXT:
                    pxmlAttributesNode.ChildNodes(shtIndex).Attributes("name").Value = objAttribute.AttributeName

                    pxmlAttributesNode.ChildNodes(shtIndex).Attributes("type").Value = objAttribute.AttributeType

                    pxmlAttributesNode.ChildNodes(shtIndex).Attributes("source").Value = objAttribute.AttributeSource

                    pxmlAttributesNode.ChildNodes(shtIndex).Attributes("value").Value = objAttribute.AttributeValue

                    pxmlAttributesNode.ChildNodes(shtIndex).Attributes("help").Value = objAttribute.AttributeHelp

                    ' For choice-like types, the choices attribute is created when absent, so
                    ' these elements always end up with one. Other types only get it refreshed at
                    ' the end, and only if it already exists.
                    If (objAttribute.AttributeType.ToLower.Equals("variablechoice") Or objAttribute.AttributeType.ToLower.Equals("reference") Or objAttribute.AttributeType.ToLower.Equals("choiceofvalues")) Then
                        If IsNothing(pxmlAttributesNode.ChildNodes(shtIndex).Attributes("choices")) Then
                            Dim attribchoices As XmlAttribute = pxmlAttributesNode.ChildNodes(shtIndex).OwnerDocument.CreateAttribute("choices")
                            attribchoices.Value = objAttribute.AttributeChoices
                            pxmlAttributesNode.ChildNodes(shtIndex).Attributes.Append(attribchoices)
                        Else
                            pxmlAttributesNode.ChildNodes(shtIndex).Attributes("choices").Value = objAttribute.AttributeChoices
                        End If

                        ' A Parent Node attribute syncs ValueIndex only when the element already
                        ' has it, and then also writes it to both small-XML documents. Neither
                        ' lobjSmallXMLDoc nor isExport gates this write. nodetextvalue and
                        ' nodetype are likewise updated only where they are present.
                        If (objAttribute.AttributeName.Contains("Parent Node")) Then
                            If (pxmlAttributesNode.ChildNodes(shtIndex).Attributes("ValueIndex") IsNot Nothing) Then
                                pxmlAttributesNode.ChildNodes(shtIndex).Attributes("ValueIndex").Value = objAttribute.AttributeValueIndex

                                sPathName = "ValueIndex" & objAttribute.AttributeCollectionIdentifer
                                sDataToWrite = objAttribute.AttributeValueIndex
                                Call CreateSmallXMLNode(lobjSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))
                                Call CreateSmallXMLNode(targetSizeSmallXMLDoc, sPathName, sDataToWrite, objAttribute.AttributeHelp, UCase(objAttribute.AttributeType))

                            End If
                            If (pxmlAttributesNode.ChildNodes(shtIndex).Attributes("nodetextvalue") IsNot Nothing) Then
                                pxmlAttributesNode.ChildNodes(shtIndex).Attributes("nodetextvalue").Value = objAttribute.AttributeNodeTextValue

                            End If

                            If (pxmlAttributesNode.ChildNodes(shtIndex).Attributes("nodetype") IsNot Nothing) Then
                                pxmlAttributesNode.ChildNodes(shtIndex).Attributes("nodetype").Value = objAttribute.AttributeNodeType
                            End If

                        End If
                    End If

                    With objAttribute
                        ' A non-empty category triggers copying of the media this attribute refers
                        ' to. The files go under MyExamples in the shared IDX folder, into the
                        ' Video, Pics or Waves subfolder for that category. A file is copied only
                        ' when the source exists and the target does not exist yet.
                        If pstrCategory <> "" Then

                            ' The FileSystemObject is created late-bound, which Option Strict Off
                            ' permits. A new instance is made for each attribute with a category
                            ' and released after its files are handled.
                            fso = CreateObject("Scripting.FileSystemObject")

                            sPathName = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\Interactivities" & "\" & "IDX"


                            ' This Select compares the type with exact case, unlike the UCase
                            ' checks above. Only "Image", "SnapControl", "Sound" and "Video"
                            ' spelled exactly this way copy files.
                            Select Case .AttributeType

                                Case "Image", "SnapControl"
                                    imagePath = .AttributeValue

                                    ' Everything from the first "*" onward is dropped, so
                                    ' "clip.swf*320*240" looks up clip.swf.
                                    If InStr(imagePath, "*") <> 0 Then
                                        imagePath = Microsoft.VisualBasic.Left(imagePath, InStr(imagePath, "*") - 1)
                                    End If


                                    ' SWF files are taken from the video folder and copied into
                                    ' Video; every other extension is taken from the picture
                                    ' folder and copied into Pics.
                                    Select Case UCase(GetExtension(imagePath))
                                        Case "SWF"

                                            If fso.FileExists(mgstrVideoPath & "\" & imagePath) Then
                                                If (fso.FileExists(sPathName & "\MyExamples\" & pstrCategory & "\Video\" & imagePath) = False) Then
                                                    fso.CopyFile(mgstrVideoPath & "\" & imagePath, sPathName & "\MyExamples\" & pstrCategory & "\Video\" & imagePath, True)
                                                End If
                                            End If
                                        Case Else

                                            If fso.FileExists(mgstrPicturePath & "\" & imagePath) Then
                                                If (fso.FileExists(sPathName & "\MyExamples\" & pstrCategory & "\Pics\" & imagePath) = False) Then
                                                    fso.CopyFile(mgstrPicturePath & "\" & imagePath, sPathName & "\MyExamples\" & pstrCategory & "\Pics\" & imagePath, True)
                                                End If
                                            End If
                                    End Select

                                    ' In this step the CDATA rewrite depends on AttributeChoices
                                    ' being "SnapControl" and on inner text being present, not on
                                    ' the attribute type.
                                    If .AttributeChoices = "SnapControl" Then
                                        If objAttribute.AttributeInnerText IsNot Nothing Then
                                            Dim cdata As XmlCDataSection
                                            cdata = pxmlAttributesNode.ChildNodes(shtIndex).OwnerDocument.CreateCDataSection(objAttribute.AttributeInnerText)
                                            If pxmlAttributesNode.ChildNodes(shtIndex).ChildNodes.Count > 0 Then
                                                pxmlAttributesNode.ChildNodes(shtIndex).RemoveChild(pxmlAttributesNode.ChildNodes(shtIndex).FirstChild)
                                            End If
                                            pxmlAttributesNode.ChildNodes(shtIndex).AppendChild(cdata)
                                        End If
                                    End If

                                Case "Sound"
                                    ' Sound values are used as file names as they are, with no "*"
                                    ' stripping.
                                    If fso.FileExists(mgstrSoundPath & "\" & .AttributeValue) Then
                                        If (fso.FileExists(sPathName & "\MyExamples\" & pstrCategory & "\Waves\" & .AttributeValue) = False) Then
                                            fso.CopyFile(mgstrSoundPath & "\" & .AttributeValue, sPathName & "\MyExamples\" & pstrCategory & "\Waves\" & .AttributeValue, True)
                                        End If
                                    End If
                                Case "Video"
                                    imagePath = .AttributeValue

                                    If InStr(imagePath, "*") <> 0 Then
                                        imagePath = Microsoft.VisualBasic.Left(imagePath, InStr(imagePath, "*") - 1)
                                    End If
                                    If fso.FileExists(mgstrVideoPath & "\" & imagePath) Then
                                        If (fso.FileExists(sPathName & "\MyExamples\" & pstrCategory & "\Video\" & imagePath) = False) Then
                                            fso.CopyFile(mgstrVideoPath & "\" & imagePath, sPathName & "\MyExamples\" & pstrCategory & "\Video\" & imagePath, True)
                                        End If
                                    End If

                            End Select



                            fso = Nothing

                        End If


                    End With

                    If UCase(objAttribute.AttributeType) = "LINKLABEL" Then
                        objAttribute.AttributeValue = "Launch Question Library"
                    End If

                    ' In a mind map interaction, the Node Type choice also syncs its
                    ' relationindex, which must already exist on the element.
                    If UCase(objAttribute.AttributeType) = "CHOICEOFVALUES" And (InteractionObject.InteractionName.ToLower() = "mind map") Then
                        'Condition added for updating relation index of node type attribute
                        If objAttribute.AttributeName = "Node Type" Then
                            pxmlAttributesNode.ChildNodes(shtIndex).Attributes("relationindex").Value = objAttribute.AttributeRelationIndex
                        End If
                    End If


                    ' Rich text, text, string and date values are moved out of the value attribute
                    ' into a CDATA child. The attribute is emptied, and the first existing child
                    ' is replaced by a CDATA section holding the raw AttributeValue. That raw
                    ' value keeps its CRLF breaks and any "$$RAPTIVITY_RTF$$" marker with what
                    ' follows it.
                    If UCase(objAttribute.AttributeType) = "RICHTEXTCONTROL" Then
                        Dim cdata As XmlCDataSection
                        pxmlAttributesNode.ChildNodes(shtIndex).Attributes("value").Value = ""
                        ' The Node Text of a mind map also syncs relationindex, which must already
                        ' exist on the element.
                        If (objAttribute.AttributeName = "Node Text") And (InteractionObject.InteractionName.ToLower() = "mind map") Then
                            'Condition added for updating relation index of node text attribute
                            pxmlAttributesNode.ChildNodes(shtIndex).Attributes("relationindex").Value = objAttribute.AttributeRelationIndex
                        End If
                        cdata = pxmlAttributesNode.ChildNodes(shtIndex).OwnerDocument.CreateCDataSection(objAttribute.AttributeValue)
                        If pxmlAttributesNode.ChildNodes(shtIndex).ChildNodes.Count > 0 Then
                            pxmlAttributesNode.ChildNodes(shtIndex).RemoveChild(pxmlAttributesNode.ChildNodes(shtIndex).FirstChild)
                        End If
                        pxmlAttributesNode.ChildNodes(shtIndex).AppendChild(cdata)
                    End If

                    ' Text and strings get the same move into CDATA as rich text, with the value
                    ' left unchanged.
                    If UCase(objAttribute.AttributeType) = "TEXT" Or UCase(objAttribute.AttributeType) = "STRING" Then
                        Dim cdata As XmlCDataSection
                        pxmlAttributesNode.ChildNodes(shtIndex).Attributes("value").Value = ""
                        cdata = pxmlAttributesNode.ChildNodes(shtIndex).OwnerDocument.CreateCDataSection(objAttribute.AttributeValue)
                        If pxmlAttributesNode.ChildNodes(shtIndex).ChildNodes.Count > 0 Then
                            pxmlAttributesNode.ChildNodes(shtIndex).RemoveChild(pxmlAttributesNode.ChildNodes(shtIndex).FirstChild)
                        End If
                        pxmlAttributesNode.ChildNodes(shtIndex).AppendChild(cdata)
                    End If

                    If (UCase(objAttribute.AttributeType) = "DATEPICKER") Then
                        Dim cdata As XmlCDataSection
                        pxmlAttributesNode.ChildNodes(shtIndex).Attributes("value").Value = ""
                        cdata = pxmlAttributesNode.ChildNodes(shtIndex).OwnerDocument.CreateCDataSection(objAttribute.AttributeValue)
                        If pxmlAttributesNode.ChildNodes(shtIndex).ChildNodes.Count > 0 Then
                            pxmlAttributesNode.ChildNodes(shtIndex).RemoveChild(pxmlAttributesNode.ChildNodes(shtIndex).FirstChild)
                        End If
                        pxmlAttributesNode.ChildNodes(shtIndex).AppendChild(cdata)
                    End If

                    ' Any element that already has a choices attribute gets it refreshed from
                    ' AttributeChoices, whatever the attribute type.
                    If pxmlAttributesNode.ChildNodes(shtIndex).Attributes("choices") IsNot Nothing Then
                        pxmlAttributesNode.ChildNodes(shtIndex).Attributes("choices").Value = objAttribute.AttributeChoices
                    End If

                End If

            Next
        Catch ex As Exception
            ' The failure is logged under this method's name, and the caller gets no sign that the
            ' update stopped partway.
            LogException(ex, "InteractionInterface.UpdateAttributeList")
        End Try
    End Function

End Class
