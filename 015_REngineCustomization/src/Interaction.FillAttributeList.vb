' Builds an array of Attribute objects, one per child element of an XML node and in the same
' order, filling each from that child's XML attributes and giving optional ones a default. When a
' nonzero collection counter is passed, relation and dependency references get the counter
' appended, so a copy of a collection item points at its own sibling controls. For the character
' dialog and drag-drop-sort interactions, a count attribute is written into the shared
' Utils.CharacterCollectionSize. Attributes that come after it use that size to pad value lists
' and to generate choice lists. Media attributes also copy their files from the interaction's own
' folders or the default folders into the working folders, but only when IsInsideFolder accepts
' both paths.
Imports System.Xml
Imports REnginePublisher
Partial Public Class Interaction
    Implements ICloneable

#Region "Class Scope Variables"
#End Region


#Region "Class Functions.."

#Region "Fill The Attribute List"
    ''' <summary>
    ''' This counter function fills the attributes/parameters in a array
    ''' </summary>
    ''' <param name="attributesNode">This holds the data to be filled</param>
    ''' <param name="pParameter">This is the null value for the parent in case of collections</param>
    ''' <returns>Returns the filled attribute array, or Nothing on error</returns>
    Private Function FillAttributeList(ByVal attributesNode As XmlNode, Optional ByRef pParameter As InputParameter = Nothing, Optional ByVal pintCollectionCounter As Integer = 0, Optional ByVal pCollectionParameter As InputParameter = Nothing, Optional ByVal attributesNodeNew As XmlNode = Nothing) As Attribute()
        ' Every child must be an element that carries name, type, source, value, help and
        ' mandatory attributes; if one is missing, .Value throws and the Catch at the end ends the
        ' whole call.
        Try
            Dim mobjhastable As Attribute
            ' The array gets exactly one slot per child node, so a node with no children gives an
            ' empty array with upper bound -1, not Nothing.
            Dim intNoOfAttributes As Short = attributesNode.ChildNodes.Count
            Dim Attributes(intNoOfAttributes - 1) As Attribute
            Dim mobjattributesNode As XmlNode
            Dim mobjattributesNodeNew As XmlNode
            Dim intCount As Short
            For intCount = 0 To intNoOfAttributes - 1
                mobjattributesNode = attributesNode.ChildNodes(intCount)
                ' When a second node is given, only the name is read from its child at the same
                ' index; everything else still comes from attributesNode. If the second node has
                ' fewer children, ChildNodes returns Nothing for that index and the child's own
                ' name is used.
                If (Not IsNothing(attributesNodeNew)) Then
                    mobjattributesNodeNew = attributesNodeNew.ChildNodes(intCount)
                End If

                mobjhastable = New Attribute
                If Not IsNothing(mobjattributesNode) Then
                    If (Not IsNothing(mobjattributesNodeNew)) Then
                        mobjhastable.AttributeName = mobjattributesNodeNew.Attributes("name").Value
                    Else
                        mobjhastable.AttributeName = mobjattributesNode.Attributes("name").Value
                    End If
                End If
                mobjhastable.AttributeType = mobjattributesNode.Attributes("type").Value
                mobjhastable.AttributeSource = mobjattributesNode.Attributes("source").Value

                'This has been done to assign a default dialog with each character.
                If InteractionName.ToLower() = "character dialog" Then
                    If (mobjhastable.AttributeName = "Disappear Character(s) with callout") Then
                        ' The stored value uses %%$%% as its separator, so splitting on the single
                        ' % leaves empty and $ tokens between the numbers, and IsNumeric keeps
                        ' only the numbers. Example: 1%%$%%4 splits into 1, empty, $, empty, 4,
                        ' and the list becomes 1, 4.
                        Dim strData() = mobjattributesNode.Attributes("value").Value.ToString().Split("%")
                        Dim lstCollection As List(Of String) = New List(Of String)
                        Dim intDataCt As Integer = 0
                        For i = 0 To (strData.Length - 1)
                            If (IsNumeric(mobjattributesNode.Attributes("value").Value.Split("%")(i))) Then
                                lstCollection.Add(mobjattributesNode.Attributes("value").Value.Split("%")(i))
                            End If
                        Next

                        Dim strResult As String = String.Empty
                        ' The list is forced to exactly CharacterCollectionSize entries, padded
                        ' with 0 when short and cut when long. Size 4 with list 1, 4 gives
                        ' 1%%$%%4%%$%%0%%$%%0; size 2 with list 1, 4, 2 gives 1%%$%%4. An empty
                        ' list makes lstCollection(0) throw, which ends the call through the
                        ' Catch.
                        If lstCollection.Count < Convert.ToInt32(Utils.CharacterCollectionSize) Then
                            Dim intToAdditionalChars As Integer = Convert.ToInt32(Utils.CharacterCollectionSize) - lstCollection.Count
                            strResult = lstCollection(0)
                            For i = 1 To lstCollection.Count - 1
                                strResult = strResult & "%%$%%" & lstCollection(i)
                            Next
                            For i = 1 To intToAdditionalChars
                                strResult = strResult & "%%$%%" & 0
                            Next
                        Else
                            strResult = lstCollection(0)
                            For i = 1 To (Convert.ToInt32(Utils.CharacterCollectionSize) - 1)
                                strResult = strResult & "%%$%%" & lstCollection(i)
                            Next
                        End If
                        mobjhastable.AttributeValue = strResult
                    Else
                        mobjhastable.AttributeValue = mobjattributesNode.Attributes("value").Value
                    End If
                Else
                    mobjhastable.AttributeValue = mobjattributesNode.Attributes("value").Value
                End If

                'This has been done to set the collection size of characters on the value of number of characters parameter for Character Dialog
                If InteractionName.ToLower() = "character dialog" Then
                    If (mobjhastable.AttributeName = "Number of Characters") Then
                        ' The size is stored in shared Utils state, which the Disappear and
                        ' Associate attributes read. They see the new size only if they come after
                        ' this attribute in child order, and the value stays set for later calls.
                        Utils.CharacterCollectionSize = mobjhastable.AttributeValue
                    End If
                End If
                'This has been done to set the collection size of buckets on the value of number of buckets parameter for drag-drop-sort
                If InteractionName.ToLower() = "drag-drop-sort" Then
                    If (mobjhastable.AttributeName = "Number of Buckets") Then
                        ' Drag-drop-sort reuses the same shared size as its bucket count, which
                        ' the Associate Item with Bucket choices below read.
                        Utils.CharacterCollectionSize = mobjhastable.AttributeValue
                    End If
                End If

                If Not mobjattributesNode.Attributes("advanced") Is Nothing Then Boolean.TryParse(mobjattributesNode.Attributes("advanced").Value, mobjhastable.IsHyperlinkEnabled)
                If Not mobjattributesNode.Attributes("ismultiplerefparam") Is Nothing Then Boolean.TryParse(mobjattributesNode.Attributes("ismultiplerefparam").Value, mobjhastable.IsMultiple)
                If Not IsNothing(mobjattributesNode.Attributes("defaultvalue")) Then
                    ' For integer types, compared without case, that have both max and
                    ' countrelation, the default becomes max, converted by CInt, so a non-numeric
                    ' max throws. In every other case the defaultvalue text is copied as it is.
                    If (StrComp(mobjhastable.AttributeType.ToLower(), "integer", CompareMethod.Text) = 0) Then
                        If Not (mobjattributesNode.Attributes("max") Is Nothing) Then
                            If Not (IsNothing(mobjattributesNode.Attributes("countrelation"))) Then
                                mobjhastable.AttributeDefaultValue = CInt(mobjattributesNode.Attributes("max").Value)
                            Else
                                mobjhastable.AttributeDefaultValue = mobjattributesNode.Attributes("defaultvalue").Value
                            End If
                        Else
                            mobjhastable.AttributeDefaultValue = mobjattributesNode.Attributes("defaultvalue").Value
                        End If
                    Else
                        mobjhastable.AttributeDefaultValue = mobjattributesNode.Attributes("defaultvalue").Value
                    End If
                Else
                    ' Without a defaultvalue, software-sourced attributes take their current value
                    ' as the default. This happens before the InnerText replacements below, so for
                    ' text-like types the default is the value attribute, not the element text.
                    If (UCase(mobjhastable.AttributeSource) = "SOFTWARE") Then
                        mobjhastable.AttributeDefaultValue = mobjhastable.AttributeValue
                    Else
                        mobjhastable.AttributeDefaultValue = ""
                    End If
                End If
                mobjhastable.AttributeHelp = mobjattributesNode.Attributes("help").Value
                mobjhastable.AttributeMandatory = mobjattributesNode.Attributes("mandatory").Value
                ' Keeps the destination path up to and including its last backslash, so
                ' C:\Work\item.xml gives C:\Work\. With no backslash, InStrRev returns 0 and the
                ' result is empty.
                mobjhastable.InteractionXMLPath = Left(mstrXmldestination, InStrRev(mstrXmldestination, "\"))

                ' For text, string, date, time, time-zone and rich text types, the element's inner
                ' text replaces whatever value was set above.
                If (UCase(mobjhastable.AttributeType) = "TEXT") Or (UCase(mobjhastable.AttributeType) = "STRING") Then
                    mobjhastable.AttributeValue = mobjattributesNode.InnerText
                End If

                If (UCase(mobjhastable.AttributeType) = "DATEPICKER") Or mobjhastable.AttributeType.ToUpper().Equals("TIMESELECTOR") Or mobjhastable.AttributeType.ToUpper().Equals("TIMEZONESELECTOR") Then
                    mobjhastable.AttributeValue = mobjattributesNode.InnerText
                End If

                If (UCase(mobjhastable.AttributeType) = "LINKLABEL") Then
                    mobjhastable.AttributeValue = mobjhastable.AttributeValue
                End If

                If (UCase(mobjhastable.AttributeType) = "RICHTEXTCONTROL") Then
                    mobjhastable.AttributeValue = mobjattributesNode.InnerText
                End If

                If Not IsNothing(mobjattributesNode.Attributes("relation")) Then
                    ' A nonzero counter converts to True, so 0 means no collection copy and the
                    ' relation is kept as written. For a copy, each comma-separated name gets the
                    ' counter appended and empty entries are dropped. Example: txtA,txtB, with
                    ' counter 2 becomes txtA2,txtB2 once the trailing comma is trimmed.
                    If (pintCollectionCounter) Then
                        Dim mstrRelation As String = mobjattributesNode.Attributes("relation").Value
                        Dim mstrRelationsArr As String() = mstrRelation.Split(",")
                        If Utils.IsVarArrayFilled(mstrRelationsArr) Then
                            Dim mintRelationsArr As Integer = UBound(mstrRelationsArr)
                            Dim mintCount As Integer
                            mobjhastable.AttributeRelation = ""
                            For mintCount = 0 To mintRelationsArr
                                If mstrRelationsArr(mintCount) <> "" Then
                                    mobjhastable.AttributeRelation = mobjhastable.AttributeRelation & mstrRelationsArr(mintCount) & CStr(pintCollectionCounter) & ","
                                End If
                            Next
                            mobjhastable.AttributeRelation = Left(mobjhastable.AttributeRelation, mobjhastable.AttributeRelation.Length - 1)
                        Else
                            ' When Utils.IsVarArrayFilled rejects the split array, the counter is
                            ' appended to the whole relation string instead.
                            mobjhastable.AttributeRelation = mobjattributesNode.Attributes("relation").Value & CStr(pintCollectionCounter)
                        End If
                    Else
                        mobjhastable.AttributeRelation = mobjattributesNode.Attributes("relation").Value
                    End If
                Else
                    mobjhastable.AttributeRelation = ""
                End If

                ' A missing index attribute defaults to the string 0, not to an empty string; the
                ' count relation index below follows the same rule.
                If Not IsNothing(mobjattributesNode.Attributes("relationindex")) Then
                    mobjhastable.AttributeRelationIndex = mobjattributesNode.Attributes("relationindex").Value
                Else
                    mobjhastable.AttributeRelationIndex = "0"
                End If

                If Not IsNothing(mobjattributesNode.Attributes("dependenton")) Then
                    If (pintCollectionCounter) Then
                        Dim mstrDependant As String = mobjattributesNode.Attributes("dependenton").Value
                        ' Replace suffixes every name that comes before a comma, and the next line
                        ' suffixes the last name, so a,b with counter 3 becomes a3,b3.
                        mstrDependant = Replace(mstrDependant, ",", CStr(pintCollectionCounter) & ",")
                        mstrDependant = mstrDependant & CStr(pintCollectionCounter)
                        mobjhastable.AttributeDependentOn = mstrDependant
                    Else
                        mobjhastable.AttributeDependentOn = mobjattributesNode.Attributes("dependenton").Value
                    End If
                Else
                    mobjhastable.AttributeDependentOn = ""
                End If

                If Not IsNothing(mobjattributesNode.Attributes("countrelation")) Then
                    If (pintCollectionCounter) Then
                        ' Count relations join the counter with a $ instead of plain
                        ' concatenation, so x with counter 2 becomes x$2; countdependenton below
                        ' follows the same rule.
                        mobjhastable.AttributeCountRelation = mobjattributesNode.Attributes("countrelation").Value & "$" & CStr(pintCollectionCounter)
                    Else
                        mobjhastable.AttributeCountRelation = mobjattributesNode.Attributes("countrelation").Value
                    End If
                Else
                    mobjhastable.AttributeCountRelation = ""
                End If

                If Not IsNothing(mobjattributesNode.Attributes("countrelationindex")) Then
                    mobjhastable.AttributeCountRelationIndex = mobjattributesNode.Attributes("countrelationindex").Value
                Else
                    mobjhastable.AttributeCountRelationIndex = "0"
                End If

                If Not IsNothing(mobjattributesNode.Attributes("countdependenton")) Then
                    If (pintCollectionCounter) Then
                        mobjhastable.AttributeCountDependentOn = mobjattributesNode.Attributes("countdependenton").Value & "$" & CStr(pintCollectionCounter)
                    Else
                        mobjhastable.AttributeCountDependentOn = mobjattributesNode.Attributes("countdependenton").Value
                    End If
                Else
                    mobjhastable.AttributeCountDependentOn = ""
                End If
                If Not (IsNothing(mobjattributesNode.Attributes("referenceid"))) Then
                    mobjhastable.ReferenceID = mobjattributesNode.Attributes("referenceid").Value
                Else
                    mobjhastable.ReferenceID = ""
                End If
                ' The lookup is for ValueIndex with capitals, and XmlAttributeCollection lookups
                ' by name are case-sensitive, so an attribute written as valueindex is not found
                ' and the index defaults to 0.
                If Not (IsNothing(mobjattributesNode.Attributes("ValueIndex"))) Then
                    mobjhastable.AttributeValueIndex = mobjattributesNode.Attributes("ValueIndex").Value
                Else
                    mobjhastable.AttributeValueIndex = "0"
                End If


                ' Node text value and node type keep their initial values when absent, unlike the
                ' neighbouring fields, which are reset to a default.
                If Not IsNothing(mobjattributesNode.Attributes("nodetextvalue")) Then
                    mobjhastable.AttributeNodeTextValue = mobjattributesNode.Attributes("nodetextvalue").Value
                End If


                If Not IsNothing(mobjattributesNode.Attributes("nodetype")) Then
                    mobjhastable.AttributeNodeType = mobjattributesNode.Attributes("nodetype").Value
                End If

                If (Not IsNothing(mobjattributesNode.Attributes("iscompliantparameter"))) Then
                    mobjhastable.IsCompliantParameter = mobjattributesNode.Attributes("iscompliantparameter").Value
                Else
                    mobjhastable.IsCompliantParameter = False
                End If

                'This code will assign Control name to each attributes.
                If Not IsNothing(mobjattributesNode.Attributes("controlname")) Then
                    mobjhastable.AttributeControlName = mobjattributesNode.Attributes("controlname").Value
                Else
                    mobjhastable.AttributeControlName = ""
                End If

                'This code assign HyperLink setting to Each Attribute
                If Not IsNothing(mobjattributesNode.Attributes("advanced")) Then
                    ' When advanced is absent, the hyperlink flag is reset to False; when it is
                    ' present but cannot be parsed, TryParse also sets it to False.
                    Boolean.TryParse(mobjattributesNode.Attributes("advanced").Value, mobjhastable.IsHyperlinkEnabled)
                Else
                    mobjhastable.IsHyperlinkEnabled = False
                End If


                ' Media attributes name a file in AttributeValue. These type comparisons are
                ' case-sensitive, unlike the UCase checks above, so a lower-case image type is not
                ' treated as media. The late-bound Scripting.FileSystemObject does the existence
                ' checks and the copies.
                If mobjhastable.AttributeType = "Image" Or mobjhastable.AttributeType = "Sound" Or mobjhastable.AttributeType = "Video" Or mobjhastable.AttributeType = "SnapControl" Or mobjhastable.AttributeType = "FlashInteractivity" Then
                    Dim mobjFso
                    mobjFso = CreateObject("Scripting.FileSystemObject")
                    Dim mstrFileName As String = mobjhastable.AttributeValue
                    If mobjhastable.AttributeType = "Image" Or mobjhastable.AttributeType = "Video" Or mobjhastable.AttributeType = "SnapControl" Or mobjhastable.AttributeType = "FlashInteractivity" Then
                        If (mobjhastable.AttributeType = "SnapControl") Then
                            mobjhastable.AttributeInnerText = mobjattributesNode.InnerText
                        End If
                        ' Everything from the first * onward is dropped before the file lookup, so
                        ' photo.png*extra gives photo.png. The sound branch below uses the value
                        ' unchanged.
                        If InStr(mstrFileName, "*") <> 0 Then
                            mstrFileName = Left(mstrFileName, (InStr(mstrFileName, "*") - 1))
                        End If

                        'this code copy image while copying the interaction
                        If UCase(Utils.GetExtension(mstrFileName)) = "SWF" Or UCase(Utils.GetExtension(mstrFileName)) = "FLV" Or UCase(Utils.GetExtension(mstrFileName)) = "OGV" Or UCase(Utils.GetExtension(mstrFileName)) = "F4V" Or UCase(Utils.GetExtension(mstrFileName)) = "MP4" Then
                            ' With Path set, the source is its Video subfolder; otherwise it is
                            ' the default video folder. A file is copied only if both paths stay
                            ' inside their folders, the source exists and the target does not, so
                            ' an existing working file is never overwritten even though the
                            ' overwrite flag is True.
                            If Path <> "" Then
                                If IsInsideFolder(Path & "\Video", mstrFileName) AndAlso IsInsideFolder(Utils.mgstrVideoPath, mstrFileName) AndAlso mobjFso.FileExists(Path & "\Video\" & mstrFileName) Then
                                    If Not mobjFso.FileExists(Utils.mgstrVideoPath & "\" & mstrFileName) Then
                                        mobjFso.CopyFile(Path & "\Video\" & mstrFileName, Utils.mgstrVideoPath & "\" & mstrFileName, True)
                                    End If
                                End If
                            Else
                                If IsInsideFolder(Utils.mgstrDefaultVideoPath, mstrFileName) AndAlso IsInsideFolder(Utils.mgstrVideoPath, mstrFileName) AndAlso mobjFso.FileExists(Utils.mgstrDefaultVideoPath & "\" & mstrFileName) Then
                                    If Not mobjFso.FileExists(Utils.mgstrVideoPath & "\" & mstrFileName) Then
                                        mobjFso.CopyFile(Utils.mgstrDefaultVideoPath & "\" & mstrFileName, Utils.mgstrVideoPath & "\" & mstrFileName, True)
                                    End If
                                End If
                            End If
                        Else

                            ' Pictures follow the same rules, using the Pics subfolder or the
                            ' default picture folder.
                            If Path <> "" Then
                                If IsInsideFolder(Path & "\Pics", mstrFileName) AndAlso IsInsideFolder(Utils.mgstrPicturePath, mstrFileName) AndAlso mobjFso.FileExists(Path & "\Pics\" & mstrFileName) Then
                                    If Not mobjFso.FileExists(Utils.mgstrPicturePath & "\" & mstrFileName) Then
                                        mobjFso.CopyFile(Path & "\Pics\" & mstrFileName, Utils.mgstrPicturePath & "\" & mstrFileName, True)
                                    End If
                                End If
                            Else
                                If IsInsideFolder(Utils.mgstrDefaultPicsPath, mstrFileName) AndAlso IsInsideFolder(Utils.mgstrPicturePath, mstrFileName) AndAlso mobjFso.FileExists(Utils.mgstrDefaultPicsPath & "\" & mstrFileName) Then
                                    If Not mobjFso.FileExists(Utils.mgstrPicturePath & "\" & mstrFileName) Then
                                        mobjFso.CopyFile(Utils.mgstrDefaultPicsPath & "\" & mstrFileName, Utils.mgstrPicturePath & "\" & mstrFileName, True)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Sound files use the Waves subfolder or the default sound folder, with
                        ' the same containment and no-overwrite checks.
                        If Path <> "" Then
                            If IsInsideFolder(Path & "\Waves", mstrFileName) AndAlso IsInsideFolder(Utils.mgstrSoundPath, mstrFileName) AndAlso mobjFso.FileExists(Path & "\Waves\" & mstrFileName) Then
                                If Not mobjFso.FileExists(Utils.mgstrSoundPath & "\" & mstrFileName) Then
                                    mobjFso.CopyFile(Path & "\Waves\" & mstrFileName, Utils.mgstrSoundPath & "\" & mstrFileName, True)
                                End If
                            End If
                        Else
                            If IsInsideFolder(Utils.mgstrDefaultSoundPath, mstrFileName) AndAlso IsInsideFolder(Utils.mgstrSoundPath, mstrFileName) AndAlso mobjFso.FileExists(Utils.mgstrDefaultSoundPath & "\" & mstrFileName) Then
                                If Not mobjFso.FileExists(Utils.mgstrSoundPath & "\" & mstrFileName) Then
                                    mobjFso.CopyFile(Utils.mgstrDefaultSoundPath & "\" & mstrFileName, Utils.mgstrSoundPath & "\" & mstrFileName, True)
                                End If
                            End If
                        End If
                    End If
                End If
                ' The parent link is set only when a parent is passed; otherwise the Attribute
                ' keeps its initial value.
                If Not pParameter Is Nothing Then
                    mobjhastable.Pparent = pParameter
                End If
                If mobjattributesNode.Attributes("choices") Is Nothing Then

                Else
                    'This has been done to assign a default dialog with each character.
                    If InteractionName.ToLower() = "character dialog" Then
                        ' The XML choices are read but then replaced by a generated list with
                        ' CharacterCollectionSize entries. Size 3 gives Character 1,Character
                        ' 2,Character 3, and a size of 1 or less gives just Character 1.
                        If (mobjhastable.AttributeName = "Associate Character with Callout") Then
                            mobjhastable.AttributeChoices = mobjattributesNode.Attributes("choices").Value
                            Dim strValues() As String = mobjhastable.AttributeChoices.ToString().Split(",")
                            Dim strResult As String = "Character 1"
                            For i = 2 To Convert.ToInt32(Utils.CharacterCollectionSize)
                                strResult = strResult & ",Character " & i
                            Next
                            mobjhastable.AttributeChoices = strResult
                        ElseIf (mobjhastable.AttributeName = "Disappear Character(s) with callout") Then
                            'This code has been done to assign options to the character dropdown.
                            mobjhastable.AttributeChoices = mobjattributesNode.Attributes("choices").Value
                            ' The Disappear list is built the same way but joined with %%$%%, the
                            ' same separator as its value built above.
                            Dim strResult As String = "Character 1"
                            For i = 2 To Convert.ToInt32(Utils.CharacterCollectionSize)
                                strResult = strResult & "%%$%%Character " & i
                            Next
                            mobjhastable.AttributeChoices = strResult
                        Else
                            mobjhastable.AttributeChoices = mobjattributesNode.Attributes("choices").Value
                        End If
                    ElseIf InteractionName.ToLower() = "drag-drop-sort" Then
                        ' Bucket choices are generated from the same shared size, so size 2 gives
                        ' Bucket 1,Bucket 2.
                        If (mobjhastable.AttributeName = "Associate Item with Bucket") Then
                            mobjhastable.AttributeChoices = mobjattributesNode.Attributes("choices").Value
                            Dim strValues() As String = mobjhastable.AttributeChoices.ToString().Split(",")
                            Dim strResult As String = "Bucket 1"
                            For i = 2 To Convert.ToInt32(Utils.CharacterCollectionSize)
                                strResult = strResult & ",Bucket " & i
                            Next
                            mobjhastable.AttributeChoices = strResult
                        Else
                            mobjhastable.AttributeChoices = mobjattributesNode.Attributes("choices").Value
                        End If
                    Else
                        mobjhastable.AttributeChoices = mobjattributesNode.Attributes("choices").Value
                    End If
                End If
                ' Missing limits become 0; a max or min that is present but not numeric makes CInt
                ' throw and ends the call through the Catch.
                If mobjattributesNode.Attributes("max") Is Nothing Then
                    mobjhastable.PMax = 0
                Else
                    mobjhastable.PMax = CInt(mobjattributesNode.Attributes("max").Value)
                End If
                If mobjattributesNode.Attributes("min") Is Nothing Then
                    mobjhastable.PMin = 0
                Else
                    mobjhastable.PMin = CInt(mobjattributesNode.Attributes("min").Value)
                End If

                'setting default display text
                If mobjattributesNode.Attributes("displaytext") Is Nothing = False Then
                    mobjhastable.AttributeDisplayText = mobjattributesNode.Attributes("displaytext").Value
                Else
                    mobjhastable.AttributeDisplayText = ""
                End If

                If mobjattributesNode.Attributes("key") Is Nothing = False Then
                    mobjhastable.AttributeKey = mobjattributesNode.Attributes("key").Value
                End If

                ' The focus flag is set only for integer types, checked on the raw XML type
                ' without case. A missing setfocus means True, and a value CBool cannot convert
                ' throws.
                If (mobjattributesNode.Attributes("type").Value.ToLower() = "integer") Then

                    If Not IsNothing(mobjattributesNode.Attributes("setfocus")) Then
                        mobjhastable.AttributeSetFocus = CBool(mobjattributesNode.Attributes("setfocus").Value)
                    Else
                        mobjhastable.AttributeSetFocus = True
                    End If

                End If

                ' Each slot is filled at the child's own index, so Attributes(i) matches
                ' ChildNodes(i).
                Attributes(intCount) = mobjhastable

                ' Collection identifiers are set only when a collection parameter is passed, and a
                ' counter of 0 clears them. Otherwise the parent's identifier and the counter are
                ' joined with $, so 2 and 3 give 2$3; when the parent's identifier is empty, the
                ' bare counter 3 is used.
                If Not pCollectionParameter Is Nothing Then
                    If Not pintCollectionCounter = 0 Then
                        If pCollectionParameter.PCollectionIdentifer <> "" Then
                            mobjhastable.AttributeCollectionIdentifer = pCollectionParameter.PCollectionIdentifer & "$" & CStr(pintCollectionCounter)
                        Else
                            mobjhastable.AttributeCollectionIdentifer = pintCollectionCounter
                        End If
                    Else
                        mobjhastable.AttributeCollectionIdentifer = ""
                    End If
                End If

                ' When showcontrol is absent, the flag keeps its initial value; a value that
                ' cannot be parsed makes TryParse set it to False.
                If mobjattributesNode.Attributes("showcontrol") Is Nothing = False Then
                    Boolean.TryParse(mobjattributesNode.Attributes("showcontrol").Value, mobjhastable.ShowControl)
                End If
            Next
            mobjattributesNode = Nothing
            Return Attributes
        Catch ex As Exception
            ' The exception is only logged, so the function returns Nothing; files already copied
            ' for earlier children stay in place.
            Utils.LogException(ex, "Interaction.FillAttributeList")
        End Try
    End Function

    ''' <summary>
    ''' Both paths are resolved with GetFullPath, and the file path must start with the folder path
    ''' plus a backslash, compared without case. Base C:\Pics with ..\x.png resolves to C:\x.png and
    ''' fails, and the trailing backslash stops C:\PicsOld\a.png from matching. Any exception, such
    ''' as invalid path characters, gives False.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal fileName As String) As Boolean
        Try
            Dim strBase As String = Global.System.IO.Path.GetFullPath(baseFolder & "\")
            Dim strTarget As String = Global.System.IO.Path.GetFullPath(baseFolder & "\" & fileName)
            Return strTarget.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

#End Region
#End Region

End Class
