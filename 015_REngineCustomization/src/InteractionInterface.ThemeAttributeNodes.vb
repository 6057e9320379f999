' Applies a chosen colour theme and/or a global font to an interaction's attribute list, and
' reloads the interaction's XML definition so its default parameter values can be set against a
' theme node. UpdateAttributeNodeList changes only attributes whose source is USER or
' USER/CONTAINER. Before overwriting a value it records an undo command holding the old and new
' values, adding it to gObjColorThemeChanged or gObjGlobalFontChangeCommand. The global flags
' gblnIsColorThemeApplied and gblnIsGlobalFontApplied choose which of the two passes run, so both
' can run for the same attribute. SetDefaultTheme works out where the interaction's XML file is,
' parses its InputParameters, and passes them with the current parameter list and theme node to
' SetDefaultParameterValues. Both methods catch and log every exception instead of passing it on.
Imports REnginePathManager.PathManager
Imports Microsoft.Office.Interop
Imports System.Xml
Imports System.Text
Imports Microsoft.Win32
Partial Public Class InteractionInterface

    '
    'Function Name : UpdateAttributeNodeList
    '
    'Input Parameters : - Node List
    '
    'Output Parameters : void
    '
    'Purpose : To update those values in XML which are applied on colorchange
    Public Function UpdateAttributeNodeList(ByVal parrAttributeList As Attribute(), ByVal pObjSeletedThemeNode As XmlNode)
        ' intCount and i are Short, so a list longer than 32767 attributes makes the Length
        ' assignment throw an overflow, which the Catch below logs before any attribute is
        ' changed.
        Dim intCount As Short, i As Short
        Dim pObjDefaultParameterAttrib As Attribute
        ' Holds the '*'-separated parts of an image value. It is declared outside the loop, so it
        ' stays Nothing only until the first image value is split.
        Dim arrValue As Array
        Dim pObjColorChangeCommand As REngineCustomization.ColorChangeCommand
        Dim pObjTextChangeCommand As REngineCustomization.TextChangeCommand
        Dim pObjNode As XmlNode
        Dim pObjFontChangeCommand As REngineCustomization.FontChangeCommand
        Dim pobjFSO As Object
        Dim pRichTextControlObject As REngineCustomization.RichTextControl
        Dim pstrFontName, strImagePath As String

        '-- Surround this function with Exception Handler so that any unusual exception can be logged
        Try
            'Gets all parameter's count 
            intCount = parrAttributeList.Length
            ' Each attribute is handled on its own. USER and USER/CONTAINER sources may get theme
            ' and font changes, SOFTWARE sources (other than LINKLABEL) get a fixed text, and any
            ' other source is left untouched.
            For i = 0 To intCount - 1
                'Initializes the string
                strImagePath = GetRaptivityApplicationPath() + "\IM_Packs\" + INIManager.EssentialPackName + "\Pics\"

                pObjDefaultParameterAttrib = parrAttributeList(i)

                '-- Update the attributes whose source is internal (Software/User/Container/User_container)
                If UCase(pObjDefaultParameterAttrib.AttributeSource) = "USER" Or UCase(pObjDefaultParameterAttrib.AttributeSource) = "USER/CONTAINER" Then

                    ' The theme pass runs only while the global colour-theme flag is set. It is
                    ' independent of the font pass further down.
                    If gblnIsColorThemeApplied = True Then
                        ' A reference-typed "Background Type" attribute is forced to "Background
                        ' Image" and the first combo entry before the theme lookup. No undo
                        ' command is added for this change here.
                        If pObjDefaultParameterAttrib.AttributeName = "Background Type" And UCase(pObjDefaultParameterAttrib.AttributeType) = "REFERENCE" Then
                            pObjDefaultParameterAttrib.AttributeValue = "Background Image"
                            pObjDefaultParameterAttrib.mcboComboBox.SelectedIndex = 0
                        End If
                        'Image 
                        If UCase(pObjDefaultParameterAttrib.AttributeType) = "IMAGE" Or UCase(pObjDefaultParameterAttrib.AttributeType) = "COLOR" Or UCase(pObjDefaultParameterAttrib.AttributeType) = "RICHTEXTCONTROL" Then
                            'Updating the attribute control values in attribute list from selected theme's node
                            pObjNode = pObjSeletedThemeNode.SelectSingleNode("./element[@name='" & Trim(pObjDefaultParameterAttrib.AttributeName) & "']")
                            ' When the theme node has no element with this attribute's name, the
                            ' attribute keeps its value and no command is recorded.
                            If Not pObjNode Is Nothing Then
                                pObjTextChangeCommand = Nothing
                                pObjColorChangeCommand = Nothing
                                ' Each of the three types gets a command whose OriginalValue is
                                ' captured before the value is overwritten. Images use a
                                ' TextChangeCommand, while colours and rich text use a
                                ' ColorChangeCommand, and all of them go into the same
                                ' ColorChangeCommandList.
                                If UCase(pObjDefaultParameterAttrib.AttributeType) = "IMAGE" Then
                                    pObjTextChangeCommand = New REngineCustomization.TextChangeCommand
                                    pObjTextChangeCommand.TargetObject = pObjDefaultParameterAttrib
                                    pObjTextChangeCommand.OriginalValue = pObjDefaultParameterAttrib.AttributeValue
                                    gObjColorThemeChanged.ColorChangeCommandList.add(pObjTextChangeCommand)
                                ElseIf UCase(pObjDefaultParameterAttrib.AttributeType) = "COLOR" Then
                                    pObjColorChangeCommand = New REngineCustomization.ColorChangeCommand
                                    pObjColorChangeCommand.TargetObject = pObjDefaultParameterAttrib
                                    pObjColorChangeCommand.OriginalValue = pObjDefaultParameterAttrib.AttributeValue
                                    gObjColorThemeChanged.ColorChangeCommandList.add(pObjColorChangeCommand)
                                ElseIf UCase(pObjDefaultParameterAttrib.AttributeType) = "RICHTEXTCONTROL" Then
                                    pObjColorChangeCommand = New REngineCustomization.ColorChangeCommand
                                    pObjColorChangeCommand.TargetObject = pObjDefaultParameterAttrib
                                    pObjColorChangeCommand.OriginalValue = pObjDefaultParameterAttrib.AttributeValue
                                    gObjColorThemeChanged.ColorChangeCommandList.add(pObjColorChangeCommand)
                                End If
                                ' The theme names are written for every matched attribute. The
                                ' previous name comes from gstrCurrentColorTheme, which this
                                ' method never changes, so repeated writes store the same pair.
                                If Not IsNothing(pObjSeletedThemeNode.Attributes("name")) AndAlso Not IsNothing(pObjSeletedThemeNode.Attributes("name").Value) Then
                                    gObjColorThemeChanged.pPreviousColorTheme = gstrCurrentColorTheme
                                    gObjColorThemeChanged.pCurrentColorTheme = pObjSeletedThemeNode.Attributes("name").Value
                                End If

                                'E.g. Color#FFFFFF and Image#Brush001
                                If UCase(pObjDefaultParameterAttrib.AttributeType) <> "RICHTEXTCONTROL" Then
                                    ' Rich text is excluded because its value is rebuilt from the
                                    ' theme colour and the stored RTF further below.
                                    If Not IsNothing(pObjNode.Attributes("value").Value) Then
                                        pObjDefaultParameterAttrib.AttributeValue = pObjNode.Attributes("value").Value
                                    End If
                                End If
                                If UCase(pObjDefaultParameterAttrib.AttributeType) = "LINKLABEL" Then
                                    pObjDefaultParameterAttrib.AttributeValue = "Source USER UpdateAttributeList of InteractionInterface"
                                End If
                                'Storing the applied value in the command which was added in collection for reverting this value.
                                If Not IsNothing(pObjTextChangeCommand) Then
                                    ' Set after the overwrite, so the text command pairs the old
                                    ' value with the theme's value.
                                    pObjTextChangeCommand.NewValue = pObjDefaultParameterAttrib.AttributeValue
                                End If
                                'Checks whether the applied value is {#FFFFFF*BKG Type*Background Image}(having '*') or {#FFFFFF}.
                                If Not IsNothing(pObjColorChangeCommand) Then
                                    ' A compound value such as "#FFFFFF*…*…" is never stored as
                                    ' NewValue; only a plain colour string is, so a compound value
                                    ' leaves NewValue unset at this point.
                                    If Not pObjDefaultParameterAttrib.AttributeValue.Contains("*") Then
                                        pObjColorChangeCommand.NewValue = pObjDefaultParameterAttrib.AttributeValue
                                    End If
                                End If
                                'Setting the Backcolor
                                If UCase(pObjDefaultParameterAttrib.AttributeType) = "COLOR" Then
                                    ' FromHtml accepts "#RRGGBB" or a named colour. Only the part
                                    ' before any "*" is passed to it.
                                    pObjDefaultParameterAttrib.mPicBoxColor.BackColor = ColorTranslator.FromHtml(Split(pObjDefaultParameterAttrib.AttributeValue, "*")(0))
                                End If

                                'if the value of attribute is an image(type) then split it by * and show only image name in the textbox
                                If UCase(pObjDefaultParameterAttrib.AttributeType) = "IMAGE" Then
                                    If Not IsNothing(pObjNode) Then
                                        If Not IsNothing(pObjNode.Attributes("value").Value) Then
                                            ' A limit of -1 keeps every part. The first part is
                                            ' the image name, e.g. "Brush001*x" gives "Brush001",
                                            ' which is shown in the text box and appended to the
                                            ' Pics folder path.
                                            arrValue = Split(pObjNode.Attributes("value").Value, "*", -1, CompareMethod.Binary)
                                        End If
                                    End If
                                    If Not IsNothing(pObjDefaultParameterAttrib.mtxtTextBox) Then
                                        If Not IsNothing(arrValue) Then
                                            pObjDefaultParameterAttrib.mtxtTextBox.Text = arrValue(0)
                                        End If
                                    End If
                                    ' reset the strImagePath if the Attribute Type is image
                                    If Not IsNothing(arrValue) And Not IsNothing(pObjNode) Then
                                        ' strImagePath becomes the application path, then
                                        ' IM_Packs, the essential pack name, Pics, and the image
                                        ' name. It is rebuilt at the top of each iteration, so one
                                        ' attribute's path never carries over to the next.
                                        strImagePath = strImagePath & arrValue(0)
                                    End If
                                    ' The scripting file-system object is late bound. The copy
                                    ' overwrites the file at mgstrPicturePath, and only happens
                                    ' when the source file exists.
                                    pobjFSO = CreateObject("Scripting.FileSystemObject")
                                    If Not pobjFSO Is Nothing Then
                                        ' If no image name was appended, the path names the Pics
                                        ' folder itself, FileExists returns False for a folder,
                                        ' and nothing is copied.
                                        If pobjFSO.FileExists(strImagePath) Then
                                            pobjFSO.CopyFile(strImagePath, mgstrPicturePath, True)
                                            'Avoid further copying of the image when Theme is set back to default.
                                            'E.g. {#FFFFFF*Background Image} from old theme colors to {#FFFFFF*Background Image} of new theme
                                            strImagePath = ""
                                        End If
                                    End If
                                End If
                                '-- Code to decode RTF string from Default Value and store it in the control 
                                If UCase(pObjDefaultParameterAttrib.AttributeType) = "RICHTEXTCONTROL" Then
                                    ' The same ASCII encoding decodes and re-encodes the RTF. Any
                                    ' byte above 127 comes back as '?'.
                                    Dim pEncoding As ASCIIEncoding = New ASCIIEncoding()
                                    Dim pstrDefaultValue As String ' default value from xml

                                    pRichTextControlObject = New RichTextControl
                                    pstrDefaultValue = pObjDefaultParameterAttrib.AttributeValue
                                    ' The stored value is expected as HTML, the RTF marker, then
                                    ' base64 RTF. The last element is taken, so a value without
                                    ' the marker is treated wholly as base64. A non-base64 value
                                    ' throws here, and the Catch then stops all remaining
                                    ' attributes.
                                    Dim arrValues() = Split(pstrDefaultValue, "$$RAPTIVITY_RTF$$")

                                    pRichTextControlObject.rchTextBox.Rtf = pEncoding.GetString(Convert.FromBase64String(arrValues(arrValues.Length - 1)))

                                    ' For rich text, the theme element's value is used only as the
                                    ' text colour. It is never copied into AttributeValue
                                    ' directly.
                                    pRichTextControlObject.rchTextBox.ForeColor = ColorTranslator.FromHtml(pObjNode.Attributes("value").Value)

                                    ' Both halves of the new value come from the re-coloured
                                    ' temporary control, so the HTML and the RTF stay consistent
                                    ' with each other.
                                    Dim pstrRTFHTMLString As String = GetHTMLTags(pRichTextControlObject, True)
                                    Dim pstrRTFString As String = Convert.ToBase64String(pEncoding.GetBytes(pRichTextControlObject.rchTextBox.Rtf))

                                    'Default value in pObjDefaultParameterAttrib should be in format 'HTML$$RAPTIVITY_RTF$$RTFBASE64String
                                    pObjDefaultParameterAttrib.AttributeValue = pstrRTFHTMLString & "$$RAPTIVITY_RTF$$" & pstrRTFString
                                    ' This replaces any NewValue stored by the plain-value check
                                    ' above, which saw the value before it was rebuilt.
                                    If Not IsNothing(pObjColorChangeCommand) Then
                                        pObjColorChangeCommand.NewValue = pObjDefaultParameterAttrib.AttributeValue
                                    End If

                                    'Finally, Setting RTFTEXT AND updated FONT value
                                    If Not pObjDefaultParameterAttrib.mrchTxtboxControl Is Nothing Then
                                        ' Only the attribute's own editor control is updated. The
                                        ' temporary control exists only to produce the new RTF and
                                        ' HTML.
                                        pObjDefaultParameterAttrib.mrchTxtboxControl.rchTextBox.Rtf = pRichTextControlObject.rchTextBox.Rtf
                                        pObjDefaultParameterAttrib.mrchTxtboxControl.rchTextBox.Refresh()
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The font pass applies the font chosen in the editor's font combo to every
                    ' FONT attribute from a user source, independent of the theme pass.
                    If gblnIsGlobalFontApplied = True Then
                        pstrFontName = Me.mfrmInteractionXMLEditor.cmbFontFace.Text()
                        If Not IsNothing(pstrFontName) AndAlso (UCase(pObjDefaultParameterAttrib.AttributeType) = "FONT" And (UCase(pObjDefaultParameterAttrib.AttributeSource) = "USER" Or UCase(pObjDefaultParameterAttrib.AttributeSource) = "USER/CONTAINER")) Then
                            Dim pstrDefaultValue As String
                            ' The new value is the font name in braces, then parts 2 and 3 of the
                            ' current value each in braces, then part 4, or the literal {True} for
                            ' Monotype Corsiva. For example, Arial gives "{Arial}{p2}{p3}{p4}".
                            pstrDefaultValue = "{" & pstrFontName & "}"
                            If UCase(pstrFontName) = "MONOTYPE CORSIVA" Then
                                pstrDefaultValue = pstrDefaultValue & "{" & GetFontPart(pObjDefaultParameterAttrib.AttributeValue, 2) & "}{" & GetFontPart(pObjDefaultParameterAttrib.AttributeValue, 3) & "}{True}"
                            Else
                                pstrDefaultValue = pstrDefaultValue & "{" & GetFontPart(pObjDefaultParameterAttrib.AttributeValue, 2) & "}{" & GetFontPart(pObjDefaultParameterAttrib.AttributeValue, 3) & "}{" & GetFontPart(pObjDefaultParameterAttrib.AttributeValue, 4) & "}"
                            End If
                            ' This follows the same undo pattern as the theme pass: the original
                            ' value is captured before AttributeValue is overwritten, and the new
                            ' value is stored alongside it.
                            pObjFontChangeCommand = New REngineCustomization.FontChangeCommand
                            pObjFontChangeCommand.TargetObject = pObjDefaultParameterAttrib
                            pObjFontChangeCommand.OriginalValue = pObjDefaultParameterAttrib.AttributeValue
                            pObjDefaultParameterAttrib.AttributeValue = pstrDefaultValue
                            pObjFontChangeCommand.NewValue = pstrDefaultValue
                            ' A blank or whitespace-only previous font is stored in the command as
                            ' Nothing rather than an empty string.
                            If Trim(gstrPreviousGlobalFont) = "" Then
                                gstrPreviousGlobalFont = Nothing
                            End If
                            pObjFontChangeCommand.PreviousGlobalFont = gstrPreviousGlobalFont
                            gObjGlobalFontChangeCommand.FontChangeCommandList.add(pObjFontChangeCommand)
                            'Updating the attribute control values in attribute list
                            If Not pObjDefaultParameterAttrib.mlblFont Is Nothing Then
                                pObjDefaultParameterAttrib.mlblFont.Text = GetFontPart(pObjDefaultParameterAttrib.AttributeValue, 1)
                                ' The label preview always uses size 10, whatever size the
                                ' attribute's value holds.
                                pObjDefaultParameterAttrib.mlblFont.Font = ReturnFont(pstrFontName, 10, GetFontPart(pstrDefaultValue, 3), GetFontPart(pstrDefaultValue, 4), False)
                            End If
                        End If
                    End If

                ElseIf UCase(pObjDefaultParameterAttrib.AttributeSource) = "SOFTWARE" AndAlso UCase(pObjDefaultParameterAttrib.AttributeType) <> "LINKLABEL" Then
                    ' SOFTWARE attributes get this fixed text whether or not a theme or font flag
                    ' is set.
                    pObjDefaultParameterAttrib.AttributeValue = "Update Attribute Node List of Interaction Interface"
                End If
            Next
        Catch ex As Exception
            ' Attributes and commands changed before the failure keep their changes, so a failure
            ' part-way leaves the list partly updated. The Function returns Nothing in every case.
            LogException(ex, "InteractionInterface.UpdateAttributeNodeList")
        End Try
    End Function
    '*********************************************************
    '     Function Name   : SetDefaultTheme
    '     Input parameters: pObjThemeNode
    '     Output Paramter : Nothing
    '     Purpose         : This Function is used to apply the Default Theme.
    '*********************************************************
    Public Sub SetDefaultTheme(ByRef pObjThemeNode As XmlNode)
        Dim strInteractionName As String, strInteractionPack As String, strInteractionPath As String, _
        strInteractionCodeBase As String, strInteractionCategory As String
        Dim pXMLDoc As XmlDocument
        Dim pobjNode As XmlNode
        Dim arrInteractionParameters() As InputParameter
        Dim objParameterlist() As InputParameter
        Dim strVersion As String
        Dim pObjRegistryKey As RegistryKey
        Try
            ' Nothing happens when the interaction has no name.
            If Not IsNothing(musrInteraction.InteractionName) Then
                strInteractionName = musrInteraction.InteractionName
                strInteractionPack = musrInteraction.InteractionPack
                strInteractionCodeBase = musrInteraction.InteractionCodebase
                strInteractionCategory = musrInteraction.InteractionCategory

                ' Interactions with no pack, or with the "CIM" pack (compared case-insensitively
                ' through ToUpper), are skipped, so no default values are set for them.
                If Not IsNothing(strInteractionPack) AndAlso StrComp(strInteractionPack.ToUpper, "CIM") <> 0 Then

                    strInteractionPath = GetPackPath(strInteractionPack)
                    'check the version of idx

                    pObjRegistryKey = Registry.LocalMachine.OpenSubKey("Software\Harbinger Knowledge Products\Raptivity", False)
                    ' A missing registry key or Version value yields "0".
                    If pObjRegistryKey IsNot Nothing Then
                        strVersion = pObjRegistryKey.GetValue("Version", 0.0).ToString
                        pObjRegistryKey.Close()
                    Else
                        strVersion = (0.0).ToString
                    End If
                    ' The name is replaced by GetIDXName's result, and the IDX path below is built
                    ' from that result.
                    strInteractionName = GetIDXName(strInteractionPath, strInteractionCategory, strInteractionName)
                    ' The saved XML location is used only when the interaction's version compares
                    ' at or below the installed version and a save location is set. Otherwise the
                    ' IDX file under the pack path is used, or under the activity builder path
                    ' when the pack path is empty.
                    If musrInteraction.InteractionVersion <= strVersion And musrInteraction.InteractionXMLSaveLocation <> "" Then
                        strInteractionCodeBase = musrInteraction.InteractionXMLSaveLocation
                    Else
                        If strInteractionPath <> "" Then
                            strInteractionCodeBase = strInteractionPath + "\IDX\" + strInteractionName
                        Else
                            strInteractionCodeBase = mgstrActivityBuilderPath + "\IDX\" + strInteractionName
                        End If
                    End If
                    If IsNothing(pXMLDoc) Then
                        pXMLDoc = New XmlDocument()
                    End If

                    ' If LoadXML returns Nothing, the DocumentElement access below throws, and the
                    ' Catch logs it.
                    pXMLDoc = LoadXML(strInteractionCodeBase)
                    objParameterlist = musrInteraction.GetInputParameterList
                    ' "//" searches the whole document for the first InputParameters element. If
                    ' there is none, pobjNode is Nothing and is passed on unchanged.
                    pobjNode = pXMLDoc.DocumentElement.SelectSingleNode("//InputParameters")
                    ' The parameters parsed from the file are paired with the interaction's
                    ' current parameter list, and both go with the theme node to
                    ' SetDefaultParameterValues.
                    arrInteractionParameters = musrInteraction.FillParameterList(pobjNode, Nothing, 0, Nothing, Nothing)
                    SetDefaultParameterValues(arrInteractionParameters, objParameterlist, pObjThemeNode)

                End If
            End If
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the caller cannot tell whether the
            ' defaults were set.
            LogException(ex, "InteractionInterface.SetDefaultTheme")
        End Try
    End Sub
End Class
