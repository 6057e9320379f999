' Applies a chosen color theme, and optionally the global font, to the input parameters of the
' current interaction. UpdateParameterAttributeLists looks up the theme by name in ColorTheme.xml
' under the application's Data folder. If that Theme element has a non-empty path attribute, it
' loads the named file and looks the theme up again there. It then passes the interaction's
' parameter list to UpdateParameterNodeList, which walks parameters, collections and sub-parameter
' lists recursively. Each value it replaces is recorded with its original value in the global
' command holders. The current theme name is refreshed from the checked menu item only after that
' walk, so the recorded previous theme is the one in use before the call.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Xml
Imports REnginePublisher
Imports FusionCryptoLayer
Imports FusionExceptionHandler.RipleyExceptionHandler
Imports REnginePathManager

#Region "Interactivity Editor"

Partial Public Class InteractionInterface

#Region "Declarations"

#End Region

#Region "Methods"

    Public Sub UpdateParameterAttributeLists(ByVal pstrThemeSelected As String)

        Dim objDocument As New XmlDocument
        Dim strColorThemePath As String
        Dim objThemeElementNode As XmlNode
        Dim arrInputParameterList() As InputParameter
        Dim objFusionCryptography As FusionCryptoLayer.FusionCryptography
        Dim objThemeMenuItem As ToolStripMenuItem
        Try

            objFusionCryptography = New FusionCryptoLayer.FusionCryptography
            If IsNothing(objFusionCryptography) Then Exit Sub

            ' Both theme lookups below depend on this document, so if it comes back as Nothing, no
            ' parameter is changed.
            objDocument = LoadXML(GetRaptivityApplicationPath() & "\Data\ColorTheme.xml")

            If objDocument IsNot Nothing Then

                ' The //Theme query searches the whole document and returns the first Theme
                ' element whose name attribute equals the selected theme name exactly.
                objThemeElementNode = objDocument.DocumentElement.SelectSingleNode("//Theme[@name='" & pstrThemeSelected & "']")
                If objThemeElementNode IsNot Nothing Then

                    If Not IsNothing(objThemeElementNode.Attributes("path")) Then

                        strColorThemePath = objThemeElementNode.Attributes("path").Value
                        ' An empty path means the theme is handled by SetDefaultTheme, and
                        ' objDocument stays the index document, so the second lookup finds this
                        ' same node again.
                        If strColorThemePath = "" Then
                            SetDefaultTheme(objThemeElementNode)
                        Else
                            ' The path attribute is relative to the Data folder: a path of
                            ' Themes\Blue.xml resolves to the application path plus
                            ' \Data\Themes\Blue.xml.
                            strColorThemePath = (GetRaptivityApplicationPath() & "\Data\" & strColorThemePath)
                            ' This replaces the index document, so the loaded file must itself
                            ' contain a Theme element with the same name or no parameter is
                            ' updated.
                            objDocument = LoadXML(strColorThemePath)
                        End If

                    End If

                End If

            End If

            ' This also runs when the Theme element has no path attribute, in which case the
            ' lookup repeats against ColorTheme.xml.
            If objDocument Is Nothing = False Then

                objThemeElementNode = objDocument.DocumentElement.SelectSingleNode("//Theme[@name='" & pstrThemeSelected & "']")

                If objThemeElementNode Is Nothing = False Then


                    arrInputParameterList = musrInteraction.GetInputParameterList()
                    If Not IsNothing(arrInputParameterList) Then
                        UpdateParameterNodeList(objDocument, arrInputParameterList, objThemeElementNode)
                    End If

                End If

            End If

            ' Runs even when no theme was found. If several menu items are checked, the last
            ' checked item in menu order sets the current theme.
            If IsNothing(gfrmInteractivityEditor.ctxtstrColorTheme) = False Then
                For Each objThemeMenuItem In gfrmInteractivityEditor.ctxtstrColorTheme.Items
                    If Not objThemeMenuItem Is Nothing Then
                        If objThemeMenuItem.Checked Then gstrCurrentColorTheme = objThemeMenuItem.Text
                    End If
                Next

            End If


        Catch ex As Exception

            ' Exceptions are logged and not rethrown, so callers get no signal that the update
            ' stopped partway.
            LogException(ex, "InteractionInterface.UpdateParameterAttributeLists")

        Finally

            objDocument = Nothing
            objThemeElementNode = Nothing
        End Try

    End Sub

#End Region

#Region "Nodes Utility"

	Public Function UpdateParameterNodeList(ByVal pObjXmlDocument As XmlDocument, ByVal parrInputParameterList() As InputParameter, ByVal pObjSeletedThemeNode As XmlNode)

		Dim objInputParameter As InputParameter
		Dim strBackImagePath As String
		Dim arrAttributeList() As Attribute
		Dim scnt As Short
		Dim ncnt As Short
        Dim colCollection As Collection
		Dim objImgFileBrowseNode As XmlNode
        Dim objColorChangeCommand As ColorChangeCommand
        Dim objTextChangeCommand As TextChangeCommand
        Dim objFontChangeCommand As FontChangeCommand
        Dim arrstrImagePath As Array
        Dim strFontValue As String
        Dim strFontFaceName As String
        Dim objFile As Object
        Try

            ' An empty array skips the loop, while a Nothing array throws and ends in the Catch
            ' below.
            ncnt = parrInputParameterList.Length
            For scnt = 0 To ncnt - 1

                ' The path is rebuilt for every parameter because the image branch appends a file
                ' name to it and may clear it.
                strBackImagePath = GetRaptivityApplicationPath() & "\IM_Packs\" & INIManager.EssentialPackName & "\Pics\"
                objInputParameter = parrInputParameterList(scnt)

                ' Only parameters whose source is USER or USER/CONTAINER, compared
                ' case-insensitively, receive theme or font values.
                If UCase(objInputParameter.PSource) = "USER" Or UCase(objInputParameter.PSource) = "USER/CONTAINER" Then

                    If (gblnIsColorThemeApplied = True) Then

                        ' The ./element query matches only direct children of the selected Theme
                        ' node whose name attribute equals the trimmed parameter name.
                        If (Utils.ApplyGlobalSettings = False) Then objImgFileBrowseNode = pObjSeletedThemeNode.SelectSingleNode("./element[@name='" & Trim(objInputParameter.PName) & "']")

                        If UCase(objInputParameter.PType) = "IMAGE" Or UCase(objInputParameter.PType) = "COLOR" Then
                            If (Not IsNothing(pObjSeletedThemeNode)) Then


                                If Not IsNothing(objImgFileBrowseNode) Then

                                    If (UCase(objInputParameter.PType) = "IMAGE") Then

                                        objTextChangeCommand = New TextChangeCommand
                                        objTextChangeCommand.TargetObject = objInputParameter
                                        objTextChangeCommand.OriginalValue = objInputParameter.PValue
                                        ' If the matching element has no value attribute, this
                                        ' throws, and the Catch ends processing of every remaining
                                        ' parameter.
                                        objInputParameter.PValue = objImgFileBrowseNode.Attributes("value").Value
                                        objTextChangeCommand.NewValue = objInputParameter.PValue
                                        ' Image changes are stored as text commands but are added
                                        ' to the same ColorChangeCommandList as color changes.
                                        gObjColorThemeChanged.ColorChangeCommandList.add(objTextChangeCommand)

                                    ElseIf (UCase(objInputParameter.PType) = "COLOR") Then

                                        objColorChangeCommand = New ColorChangeCommand
                                        objColorChangeCommand.TargetObject = objInputParameter
                                        objColorChangeCommand.OriginalValue = objInputParameter.PValue
                                        objInputParameter.PValue = objImgFileBrowseNode.Attributes("value").Value
                                        objColorChangeCommand.NewValue = objInputParameter.PValue
                                        gObjColorThemeChanged.ColorChangeCommandList.add(objColorChangeCommand)

                                    End If

                                    If Not IsNothing(pObjSeletedThemeNode.Attributes("name")) Then

                                        If Not IsNothing(pObjSeletedThemeNode.Attributes("name").Value) Then

                                            ' gstrCurrentColorTheme still holds the theme in use
                                            ' before this call, because
                                            ' UpdateParameterAttributeLists updates it only after
                                            ' the walk.
                                            gObjColorThemeChanged.pPreviousColorTheme = gstrCurrentColorTheme
                                            gObjColorThemeChanged.pCurrentColorTheme = pObjSeletedThemeNode.Attributes("name").Value

                                        End If

                                    End If

                                End If

                            End If

                            If UCase(objInputParameter.PType) = "COLOR" AndAlso IsNothing(objInputParameter.mPicBoxColor) = False Then
                                ' This runs whether or not the value was just replaced, so PValue
                                ' must always parse with ColorTranslator.FromHtml, for example
                                ' "#FF0000" or a named color.
                                objInputParameter.mPicBoxColor.BackColor = ColorTranslator.FromHtml(objInputParameter.PValue)
                            End If


                            If UCase(objInputParameter.PType) = "IMAGE" Then

                                If IsNothing(objImgFileBrowseNode) = False Then
                                    If IsNothing(objImgFileBrowseNode.Attributes("value").Value) = False Then
                                        ' Only the text before the first "*" is used as the image
                                        ' file name, so "bg.jpg*extra" yields "bg.jpg".
                                        arrstrImagePath = Split(objImgFileBrowseNode.Attributes("value").Value, "*")
                                    End If
                                    If IsNothing(objInputParameter.mtxtTextBox) = False Then
                                        If IsNothing(arrstrImagePath) = False Then objInputParameter.mtxtTextBox.Text = arrstrImagePath(0)
                                    End If
                                Else
                                    arrstrImagePath = Nothing
                                End If

                                ' With a match, the result is the application path plus
                                ' \IM_Packs\, the essential pack name, \Pics\ and the file name.
                                ' Without one, it stays a folder path, FileExists returns False
                                ' and nothing is copied.
                                If IsNothing(arrstrImagePath) = False And IsNothing(objImgFileBrowseNode) = False Then strBackImagePath = strBackImagePath & arrstrImagePath(0)

                                ' The FileSystemObject is bound late, which Option Strict Off
                                ' allows.
                                objFile = CreateObject("Scripting.FileSystemObject")
                                If Not objFile Is Nothing Then

                                    If objFile.FileExists(strBackImagePath) Then
                                        ' The existing file at mgstrPicturePath is overwritten.
                                        objFile.CopyFile(strBackImagePath, mgstrPicturePath, True)
                                        strBackImagePath = ""
                                    End If

                                End If
                            End If

                        End If

                    End If

                    ' The font block runs independently of the color theme flag but still only for
                    ' USER sources.
                    If (gblnIsGlobalFontApplied = True) Then

                        strFontFaceName = mfrmInteractionXMLEditor.cmbFontFace.Text

                        If IsNothing(strFontFaceName) = False Then
                            If UCase(objInputParameter.PType) = "FONT" And (UCase(objInputParameter.PSource) = "USER" Or UCase(objInputParameter.PSource) = "USER/CONTAINER") Then
                                ' The new value is built from brace-delimited parts: the face
                                ' comes from the font combo, and parts 2 and 3 are copied from the
                                ' current value.
                                strFontValue = "{" & strFontFaceName & "}"

                                ' For Monotype Corsiva, part 4 is forced to "True" instead of
                                ' being copied from the current value.
                                If UCase(strFontFaceName) = "MONOTYPE CORSIVA" Then
                                    strFontValue = strFontValue & "{" & GetFontPart(objInputParameter.PValue, 2) & "}{" & GetFontPart(objInputParameter.PValue, 3) & "}{True}"
                                Else
                                    strFontValue = strFontValue & "{" & GetFontPart(objInputParameter.PValue, 2) & "}{" & GetFontPart(objInputParameter.PValue, 3) & "}{" & GetFontPart(objInputParameter.PValue, 4) & "}"
                                End If

                                objFontChangeCommand = New FontChangeCommand
                                objFontChangeCommand.TargetObject = objInputParameter
                                objFontChangeCommand.OriginalValue = objInputParameter.PValue
                                objInputParameter.PValue = strFontValue
                                objFontChangeCommand.NewValue = strFontValue

                                ' A blank or whitespace-only previous font is recorded as Nothing
                                ' rather than an empty string.
                                If Trim(gstrPreviousGlobalFont) = "" Then
                                    gstrPreviousGlobalFont = Nothing
                                End If

                                objFontChangeCommand.PreviousGlobalFont = gstrPreviousGlobalFont

                                gObjGlobalFontChangeCommand.FontChangeCommandList.add(objFontChangeCommand)

                                If objInputParameter.mlblFont Is Nothing = False Then
                                    objInputParameter.mlblFont.Text = GetFontPart(objInputParameter.PValue, 1)
                                    ' Parts 3 and 4 of the new value must convert with CBool. Any
                                    ' other text throws and stops the walk through the Catch.
                                    objInputParameter.mlblFont.Font = ReturnFont(strFontFaceName, 10, CBool(GetFontPart(strFontValue, 3)), CBool(GetFontPart(strFontValue, 4)), False)
                                End If

                            End If
                        End If

                    End If

                End If

                ' Unlike the other type checks, this comparison is case-sensitive.
                If objInputParameter.PType = "Collection" Or objInputParameter.PType = "FixedCollection" Then

                    arrAttributeList = objInputParameter.GetAttributeList()
                    If Not IsNothing(arrAttributeList) Then
                        UpdateAttributeNodeList(arrAttributeList, pObjSeletedThemeNode)
                    End If

                    colCollection = parrInputParameterList(scnt).PCollection

                    Dim arrCollectionParameterList() As InputParameter

                    ' Each item in PCollection must be an InputParameter array, and each one is
                    ' themed recursively with the same document and theme node.
                    For Each arrCollectionParameterList In colCollection

                        UpdateParameterNodeList(pObjXmlDocument, arrCollectionParameterList, pObjSeletedThemeNode)
                    Next

                Else


                    ' Non-collection parameters get their attributes updated and their
                    ' sub-parameters themed recursively, so the rules above apply at every depth.
                    arrAttributeList = parrInputParameterList(scnt).GetAttributeList()
                    Dim arrSubParameterList() As InputParameter
                    arrSubParameterList = parrInputParameterList(scnt).GetParameterList()


                    If arrAttributeList Is Nothing Then
                    Else
                        UpdateAttributeNodeList(arrAttributeList, pObjSeletedThemeNode)
                    End If

                    If arrSubParameterList Is Nothing Then
                    Else
                        UpdateParameterNodeList(pObjXmlDocument, arrSubParameterList, pObjSeletedThemeNode)
                    End If

                End If

            Next

        Catch ex As Exception

            LogException(ex, "InteractionInterface.UpdateParameterNodeList")

        Finally

            objImgFileBrowseNode = Nothing
            objFile = Nothing
            objImgFileBrowseNode = Nothing
        End Try

    End Function

#End Region

End Class

#End Region
