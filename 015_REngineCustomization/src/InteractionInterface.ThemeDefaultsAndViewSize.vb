' Resets an interaction's user-editable colors and background images to the defaults of a selected
' color theme, and records each change as a command in a shared list. It also holds helpers for
' the theme menu check marks, the loader window, view-size scaling, duplicate name lookup and the
' HTML5 preview. SetDefaultParameterValues walks matching arrays of current and default input
' parameters. It recurses into nested parameter lists and collection items, and passes each
' parameter's attributes to SetDefaultAttributeValues, which applies the same reset to attributes.
' Both read shared theme state and copy background image files into mgstrPicturePath.
' FactorForTargetViewSize must run before ApplyFactorOnParameter, which multiplies positions by
' the factor it stores.
Option Strict Off
Option Explicit On
Imports System.IO
Imports REnginePublisher
Partial Public Class InteractionInterface

    Private _flag As Boolean = False
    Public IsFirstTime As Boolean = True

    ''' <summary>
    ''' Copies default values onto the matching interaction parameters, pairing the two arrays by
    ''' index. It only acts on parameters whose source is USER or USER/CONTAINER, and only while a
    ''' color theme is being applied. The arrays are passed ByRef but never reassigned; only the
    ''' objects inside them are changed.
    ''' </summary>
    Public Sub SetDefaultParameterValues(ByRef parrDefaultInputParameters() As InputParameter, ByRef parrInteractionInputParameters() As InputParameter, ByRef pObjSeletedThemeNode As Xml.XmlNode)

        Try
            Dim lsngLoopCounter As Int16
            Dim lvarStringArray As Array
            Dim lsngParraySize As Int16
            Dim lcolChoices As Collection
            Dim lintArraySize As Int16
            Dim lobjColorChangeCommand As ColorChangeCommand
            Dim lcolParameterList As Collection
            Dim larrInputParameter() As InputParameter
            Dim larrDefaultInputParameter() As InputParameter
            Dim lobjOldParameter
            Dim lobjDefault As InputParameter
            Dim lobjParameter As InputParameter
            Dim lfsoImage
            Dim lstring As String
            Dim larrAttribute(), larrDefaultAttributeList() As Attribute

            ' The default array's length drives the loop, so the interaction array must have at
            ' least as many elements. The Int16 counter limits an array to 32767 entries.
            lsngParraySize = parrDefaultInputParameters.Length
            For lsngLoopCounter = 0 To lsngParraySize - 1

                ' The first theme menu item being selected means images come from the
                ' interaction's own Pics folder. Any other theme uses the Pics folder of the
                ' essential pack under the application path.
                If gfrmInteractivityEditor.ctxtstrColorTheme.Items(0).Selected = True Then
                    lstring = musrInteraction.mstrPath & "\" & "Pics" & "\"
                Else
                    lstring = GetRaptivityApplicationPath() & "\IM_Packs\" & INIManager.EssentialPackName & "\Pics\"

                End If

                lobjParameter = parrInteractionInputParameters(lsngLoopCounter)
                lobjDefault = parrDefaultInputParameters(lsngLoopCounter)

                If (UCase(lobjParameter.PSource) = "USER" Or (UCase(lobjParameter.PSource) = "USER/CONTAINER")) AndAlso gblnIsColorThemeApplied Then
                    If UCase(lobjParameter.PType) = "IMAGE" And UCase(lobjParameter.PName) = "BACKGROUND IMAGE" Then
                        ' The command stores the value before and after the reset, so the theme
                        ' change can be undone or redone from
                        ' gObjColorThemeChanged.ColorChangeCommandList.
                        lobjOldParameter = New TextChangeCommand
                        With lobjOldParameter
                            .TargetObject = lobjParameter
                            .OriginalValue = lobjParameter.PValue
                            lobjParameter.PValue = lobjDefault.PValue
                            .NewValue = lobjParameter.PValue
                        End With
                        gObjColorThemeChanged.ColorChangeCommandList.add(lobjOldParameter)
                    ElseIf UCase(lobjParameter.PType) = "COLOR" Then
                        lobjColorChangeCommand = New ColorChangeCommand
                        lobjColorChangeCommand.TargetObject = lobjParameter
                        lobjColorChangeCommand.OriginalValue = lobjParameter.PValue
                        lobjParameter.PValue = lobjDefault.PValue
                        lobjColorChangeCommand.NewValue = lobjParameter.PValue
                        gObjColorThemeChanged.ColorChangeCommandList.add(lobjColorChangeCommand)
                    End If


                    ' The previous and current theme names are written for every matching
                    ' parameter, so the command list always carries the names of the theme being
                    ' applied. A theme node with no name attribute leaves them as they were.
                    If (IsNothing(pObjSeletedThemeNode.Attributes("name")) = False) Then
                        gObjColorThemeChanged.pPreviousColorTheme = gstrCurrentColorTheme
                        gObjColorThemeChanged.pCurrentColorTheme = pObjSeletedThemeNode.Attributes("name").Value
                    End If

                    If UCase(lobjParameter.PType) = "IMAGE" And UCase(lobjParameter.PName) = "BACKGROUND IMAGE" Then

                        If IsNothing(lobjParameter) = False Then
                            ' Image values can carry extra parts after a "*". Only the first
                            ' segment is used as the file name; for example "a.jpg*x" gives
                            ' "a.jpg", which is shown in the text box and appended to the Pics
                            ' folder path.
                            lvarStringArray = Split(lobjParameter.PValue, "*")

                        End If


                        If IsNothing(lobjParameter.mtxtTextBox) = False Then
                            If IsNothing(lvarStringArray) = False Then
                                lobjParameter.mtxtTextBox.Text = lvarStringArray(0)
                            End If
                        End If


                        If (IsNothing(lvarStringArray) = False And IsNothing(lobjParameter) = False) Then
                            lstring = lstring & lvarStringArray(0)
                        End If

                        'check for file existence
                        lfsoImage = CreateObject("Scripting.FileSystemObject")
                        If (Not (lfsoImage Is Nothing)) Then
                            ' Only a file that exists in the source Pics folder is copied. It
                            ' overwrites any file of the same name at mgstrPicturePath, and a
                            ' missing file is skipped silently.
                            If (lfsoImage.FileExists(lstring)) Then
                                'if file exists copy file to location and continue
                                lfsoImage.CopyFile(lstring, mgstrPicturePath, True)
                                lstring = ""

                            End If
                        End If
                    End If

                    ' This comparison is case-sensitive, unlike the USER and IMAGE checks above.
                    ' Container parameters reset their own attributes, then reset each collection
                    ' item against the default item at the same position.
                    If (lobjParameter.PType = "Collection" Or lobjParameter.PType = "FixedCollection") Then

                        larrAttribute = lobjParameter.GetAttributeList
                        larrDefaultAttributeList = lobjDefault.GetAttributeList
                        If larrAttribute Is Nothing = False Then
                            SetDefaultAttributeValues(larrAttribute, larrDefaultAttributeList, pObjSeletedThemeNode)
                        End If
                        lcolChoices = parrDefaultInputParameters(lsngLoopCounter).PCollection
                        lcolParameterList = parrInteractionInputParameters(lsngLoopCounter).PCollection
                        Dim larrDefaultInputParameterList() As InputParameter
                        Dim larrInputParameterList() As InputParameter
                        ' Collection items are 1-based. An item with no default counterpart,
                        ' because the default collection is shorter, is left unchanged.
                        For lintArraySize = 1 To lcolParameterList.Count

                            If (lcolChoices.Count >= lintArraySize) Then
                                larrDefaultInputParameterList = lcolChoices.Item(lintArraySize)
                                larrInputParameterList = lcolParameterList.Item(lintArraySize)
                                SetDefaultParameterValues(larrDefaultInputParameterList, larrInputParameterList, pObjSeletedThemeNode)
                            End If

                        Next
                    Else

                        larrAttribute = parrInteractionInputParameters(lsngLoopCounter).GetAttributeList
                        larrDefaultAttributeList = parrDefaultInputParameters(lsngLoopCounter).GetAttributeList

                        ' A plain parameter may hold a nested parameter list. When it has one, the
                        ' method recurses into it; a leaf parameter jumps straight to the next
                        ' index.
                        larrInputParameter = parrInteractionInputParameters(lsngLoopCounter).GetParameterList
                        larrDefaultInputParameter = parrDefaultInputParameters(lsngLoopCounter).GetParameterList

                        If larrAttribute Is Nothing = False Then
                            SetDefaultAttributeValues(larrAttribute, larrDefaultAttributeList, pObjSeletedThemeNode)
                        End If


                        If larrInputParameter Is Nothing Then GoTo ContinueLoop
                        SetDefaultParameterValues(larrDefaultInputParameter, larrInputParameter, pObjSeletedThemeNode)
                    End If
                End If



ContinueLoop:
            Next lsngLoopCounter
        Catch ex As Exception
            ' An exception stops the rest of this call's loop. A recursive call catches its own
            ' exceptions, so a failure inside a nested list does not stop the caller's loop.
            LogException(ex, "InteractionInterface.SetDefaultParameterValues")

        End Try
    End Sub


    ''' <summary>
    ''' Applies the theme reset to attributes, in the same way SetDefaultParameterValues does for
    ''' parameters, pairing current and default attributes by index. It also updates the color
    ''' swatch and the image text box shown for each attribute.
    ''' </summary>
    Public Sub SetDefaultAttributeValues(ByVal parrAttributeList() As Attribute, ByVal parrDefaultAttributeList() As Attribute, ByVal pObjSeletedThemeNode As Xml.XmlNode)
        Dim lsngTotalNumberOfAttributes As Int16
        Dim lobjAttribute As Attribute
        Dim lsngAttributeLoopCounter As Int16
        Dim larrAttributeValueList As Array
        Dim lobjDefaultAttribute As Attribute
        Dim lobjColorTextChangeCommand
        Dim lobjColorChangeCommand
        Dim lobjAttributeCommand
        Dim lstrAttributePath As String

        Try
            lsngTotalNumberOfAttributes = parrAttributeList.Length
            For lsngAttributeLoopCounter = 0 To lsngTotalNumberOfAttributes - 1

                ' The same folder choice as in SetDefaultParameterValues. It is rebuilt on each
                ' pass because a background image appends its file name to it.
                If gfrmInteractivityEditor.ctxtstrColorTheme.Items(0).Selected = True Then
                    lstrAttributePath = musrInteraction.mstrPath & "\" & "Pics" & "\"
                Else
                    lstrAttributePath = GetRaptivityApplicationPath() & "\IM_Packs\" & INIManager.EssentialPackName & "\Pics\"
                End If

                lobjAttribute = parrAttributeList(lsngAttributeLoopCounter)
                lobjDefaultAttribute = parrDefaultAttributeList(lsngAttributeLoopCounter)

                If ((UCase(lobjAttribute.AttributeSource) = "USER") Or (UCase(lobjAttribute.AttributeSource) = "USER/CONTAINER")) AndAlso gblnIsColorThemeApplied Then
                    If (UCase(lobjAttribute.AttributeType) = "IMAGE") Or (UCase(lobjAttribute.AttributeType) = "COLOR") Then

                        If parrDefaultAttributeList Is Nothing = False Then
                            If (UCase(lobjAttribute.AttributeType) = "IMAGE" And UCase(lobjAttribute.AttributeName) = "BACKGROUND IMAGE") Then
                                ' Here the original value is captured and the command queued
                                ' before the value is overwritten. NewValue is filled in further
                                ' down, once the default has been applied.
                                lobjColorTextChangeCommand = New TextChangeCommand
                                lobjColorTextChangeCommand.TargetObject = lobjAttribute
                                lobjColorTextChangeCommand.OriginalValue = lobjAttribute.AttributeValue
                                gObjColorThemeChanged.ColorChangeCommandList.add(lobjColorTextChangeCommand)
                                lobjAttribute.AttributeValue = lobjDefaultAttribute.AttributeValue
                            ElseIf UCase(lobjAttribute.AttributeType) = "COLOR" Then
                                lobjColorChangeCommand = New ColorChangeCommand
                                lobjColorChangeCommand.TargetObject = lobjAttribute
                                lobjColorChangeCommand.OriginalValue = lobjAttribute.AttributeValue
                                gObjColorThemeChanged.ColorChangeCommandList.add(lobjColorChangeCommand)
                                lobjAttribute.AttributeValue = lobjDefaultAttribute.AttributeValue
                            End If


                            If (IsNothing(pObjSeletedThemeNode.Attributes("name")) = False) Then
                                gObjColorThemeChanged.pPreviousColorTheme = gstrCurrentColorTheme
                                gObjColorThemeChanged.pCurrentColorTheme = pObjSeletedThemeNode.Attributes("name").Value
                            End If

                            ' This variable is declared outside the loop, so it can still hold a
                            ' command from an earlier attribute. NewValue is only written while it
                            ' is still empty.
                            If IsNothing(lobjColorTextChangeCommand) = False Then
                                If lobjColorTextChangeCommand.NewValue Is Nothing Then
                                    lobjColorTextChangeCommand.NewValue = lobjAttribute.AttributeValue
                                End If
                            End If

                            If IsNothing(lobjColorChangeCommand) = False AndAlso UCase(lobjAttribute.AttributeType) = "COLOR" Then

                                ' A color value containing "*" leaves the command's NewValue
                                ' unset.
                                If lobjAttribute.AttributeValue.Contains("*") = False Then
                                    lobjColorChangeCommand.NewValue = lobjAttribute.AttributeValue
                                End If

                            End If

                            If UCase(lobjAttribute.AttributeType) = "COLOR" Then
                                ' FromHtml accepts hex strings and named colors; for example
                                ' "#FF0000" gives red. The result updates the on-screen swatch to
                                ' match the reset value.
                                lobjAttribute.mPicBoxColor.BackColor = System.Drawing.ColorTranslator.FromHtml(lobjAttribute.AttributeValue)
                            End If


                            If UCase(lobjAttribute.AttributeType) = "IMAGE" And UCase(lobjAttribute.AttributeName) = "BACKGROUND IMAGE" Then

                                If IsNothing(lobjDefaultAttribute) = False Then
                                    ' The default attribute's value is split here. After the reset
                                    ' above it equals the attribute's own value, so both give the
                                    ' same file name.
                                    larrAttributeValueList = Split(lobjDefaultAttribute.AttributeValue, "*")
                                End If
                                If IsNothing(lobjAttribute.mtxtTextBox) = False Then
                                    If IsNothing(larrAttributeValueList) = False Then
                                        lobjAttribute.mtxtTextBox.Text = larrAttributeValueList(0)
                                    End If
                                End If



                                If (IsNothing(larrAttributeValueList) = False And IsNothing(lobjDefaultAttribute) = False) Then
                                    lstrAttributePath = lstrAttributePath & larrAttributeValueList(0)
                                End If
                                'check for file existence
                                lobjAttributeCommand = CreateObject("Scripting.FileSystemObject")
                                If (Not (lobjAttributeCommand Is Nothing)) Then
                                    If (lobjAttributeCommand.FileExists(lstrAttributePath)) Then

                                        lobjAttributeCommand.CopyFile(lstrAttributePath, mgstrPicturePath, True)
                                        lstrAttributePath = ""
                                    End If
                                End If
                            End If
                        End If
                    End If


                End If
            Next lsngAttributeLoopCounter

        Catch ex As Exception
            LogException(ex, "InteractionInterface.SetDefaultAttributeValues")

        End Try
    End Sub

    ''' <summary>
    ''' Checks exactly one theme menu item and unchecks the rest. A String sender is matched against
    ''' item text, ignoring case; any other sender is matched by reference to the menu item itself.
    ''' No return value is assigned, so callers get Nothing.
    ''' </summary>
    Public Function ApplyCheckMarkToSelectedTheme(ByVal sender) As Object
        Try
            If (Not (IsNothing(gfrmInteractivityEditor.ctxtstrColorTheme))) Then
                For Each STMI As ToolStripMenuItem In gfrmInteractivityEditor.ctxtstrColorTheme.Items
                    If (Not (STMI Is Nothing)) Then
                        If Not (TypeOf sender Is String) Then
                            If (STMI Is sender) Then
                                STMI.Checked = True
                            Else
                                STMI.Checked = False
                            End If
                        Else
                            If (UCase(STMI.Text) = UCase(sender)) Then
                                STMI.Checked = True
                            Else
                                STMI.Checked = False
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogException(ex, "InteractionInterface.ApplyCheckMarkToSelectedTheme")
        End Try
    End Function

    ''' <summary>
    ''' Clears every check mark in the theme menu and returns the text of the item that was checked.
    ''' If several were checked, the last one wins; if none was, Nothing is returned.
    ''' </summary>
    Public Function UncheckSelectedTheme() As String
        Dim lstrName As String

        Try

            If (Not (IsNothing(gfrmInteractivityEditor.ctxtstrColorTheme))) Then
                For Each STMI As System.Windows.Forms.ToolStripMenuItem In gfrmInteractivityEditor.ctxtstrColorTheme.Items
                    If (STMI IsNot Nothing) Then
                        If (STMI.Checked = True) Then
                            lstrName = STMI.Text
                        End If
                        STMI.Checked = False
                    End If
                Next
            End If

            UncheckSelectedTheme = lstrName
        Catch ex As Exception
            LogException(ex, "InteractionInterface.UncheckSelectedTheme")

        End Try
    End Function

    ''' <summary>
    ''' Called with no argument, this hides the loader. Showing it sets TopMost so it stays above
    ''' the editor while work runs.
    ''' </summary>
    Public Shared Sub ToggleLoader(Optional ByVal show As Boolean = False)
        If show Then
            frmLoader.TopMost = True
            frmLoader.Show()
        Else
            frmLoader.Hide()
        End If
    End Sub

    Public Sub New()
        collectionCount = 0
    End Sub

    ''' <summary>
    ''' Stores the ratio of the interaction's target width to its SWF width. For example, a width of
    ''' 1200 and an swfWidth of 800 give 1 + 400 / 800 = 1.5; the formula reduces to Width /
    ''' swfWidth.
    ''' </summary>
    Public Sub FactorForTargetViewSize()

        Try
            TaregtViewSizeFactor = 1 + ((Convert.ToInt32(musrInteraction.Width) - musrInteraction.swfWidth) / musrInteraction.swfWidth)
        Catch ex As Exception
            LogException(ex, "InteractionInterface.FactorForTargetViewSize")

        End Try
    End Sub

    ''' <summary>
    ''' Scales a "$"-separated position string by TaregtViewSizeFactor. Only the first four fields
    ''' are scaled, and later fields are kept as text. With a factor of 1.5, "100$50$200$80$abc"
    ''' becomes "150$75$300$120$abc".
    ''' </summary>
    Public Function ApplyFactorOnParameter(ByVal ObjectPosition As String) As String

        Dim lObjectStringCopy As String = String.Empty
        Dim lstrChangedValue As String
        Dim lintFinalPosition As Integer
        Dim filterContent As String()
        Dim ctr As Integer

        Try
            filterContent = (ObjectPosition.ToString.Split("$"))

            For ctr = 0 To filterContent.Length - 1
                If (ctr = 0 Or ctr = 1 Or ctr = 2 Or ctr = 3) Then
                    ' With Option Strict Off, the text field is converted to a number and
                    ' multiplied. The result is rounded to an Integer using banker's rounding, so
                    ' 75 * 1.5 = 112.5 becomes 112.
                    lintFinalPosition = filterContent(ctr) * TaregtViewSizeFactor
                    lstrChangedValue = lintFinalPosition.ToString()
                Else
                    lstrChangedValue = filterContent(ctr)
                End If
                ' The first field always gets a trailing "$", even when there is only one field,
                ' so "100" becomes "150$".
                If (lObjectStringCopy <> String.Empty) Then

                    If (ctr = filterContent.Length - 1) Then
                        lObjectStringCopy = lObjectStringCopy & lstrChangedValue
                    Else
                        lObjectStringCopy = lObjectStringCopy & lstrChangedValue & "$"
                    End If
                Else
                    lObjectStringCopy = lstrChangedValue & "$"
                End If
            Next
            ApplyFactorOnParameter = lObjectStringCopy
        Catch ex As Exception
            ' A non-numeric value among the first four fields throws here. The caller then gets
            ' the partly built string collected so far.
            LogException(ex, "InteractionInterface.ApplyFactorOnParameter")
            ApplyFactorOnParameter = lObjectStringCopy
        End Try

    End Function

    ''' <summary>
    ''' Returns True if a top-level input parameter, or one of its attributes, has exactly this name
    ''' (case-sensitive) and the source "user" (any case). USER/CONTAINER sources and nested
    ''' parameter lists are not searched, and an exception yields False.
    ''' </summary>
    Public Function checkForDuplicateEntry(ByVal nameToSearch As String) As Boolean


        Dim pObjInputParameter As InputParameter = Nothing
        Dim pObjAttribute As Attribute = Nothing
        Dim parrAttributeList As Attribute()
        Dim parrInputParameterList() As InputParameter
        checkForDuplicateEntry = False
        Try
            parrInputParameterList = musrInteraction.GetInputParameterList
            For Each pObjInputParameter In parrInputParameterList
                If pObjInputParameter.PName.Equals(nameToSearch) And pObjInputParameter.PSource.ToLower = "user" Then
                    Return True
                Else
                    parrAttributeList = pObjInputParameter.GetAttributeList
                    If parrAttributeList IsNot Nothing Then
                        For Each pObjAttribute In parrAttributeList
                            If pObjAttribute.AttributeName.Equals(nameToSearch) And pObjAttribute.AttributeSource.ToLower = "user" Then
                                Return True

                            End If
                        Next
                    End If
                End If
                parrAttributeList = Nothing
            Next
        Catch ex As Exception
            LogException(ex, "InteractionInterface.checkForDuplicateEntry")
        End Try

    End Function
    ' Click handler for HTML5 Preview button
    Private Sub cmdHTML5PublishPreview_Click(sender As Object, e As EventArgs)
        Try
            ' HTML5PublishClick guards against repeat clicks. Once it is set, later clicks do
            ' nothing until other code clears it. The XML is saved before the preview tab handler
            ' runs, so the preview uses the current data.
            If Not HTML5PublishClick Then
                HTML5PublishClick = True
                SaveXMLForHTML5Preview()
                mfrmInteractionXMLEditor.tabHTML5_Preview_Click(sender, e)
            End If
        Catch ex As Exception
            LogException(ex, "InteractionInterface.cmdInteractivityEditor_Click")
        End Try
    End Sub

End Class
