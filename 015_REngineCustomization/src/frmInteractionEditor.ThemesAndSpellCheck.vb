' Sizes the embedded preview control and fills two pickers: the color-theme context menu from an
' XML file and the font-face combo from installed fonts. A theme click or font pick applies the
' change through InteractionInterfaceObject.ApplyGlobalSettings, then pushes a new command object
' onto UndoStack and empties RedoStack. The OK, Cancel and Help buttons each have a twin image
' control that swaps in on hover. SpellCheck first confirms a "Spell Checker" entry in AddOns.xml
' and that no run is in progress, then ActivateSpellChecker walks the visible tree nodes and hands
' each text attribute control to PopulateSpellChecker. PopulateSpellChecker builds one
' frmSpellChecker on the first eligible control and restarts it for later ones. IgnoreAllList and
' ChangeAllList are copied back afterwards so the next run keeps them, and the cursor, running
' flag and tree selection are restored at the end.
#Region " Imports "
Imports System
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports REngineCustomization.Spell_Checker
Imports System.Windows.Forms.ToolStripItem
Imports REngineCustomization.Utils
Imports System.Text
#End Region

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region "Spell Checker Variables and Functions"
    'if the control is RichText Control we will hold its RTF in the value
#End Region


#Region "MenuStrip and ToolStrip Handlers"

    ''' <summary>
    ''' Picks the width and height for axFlshInteraction and shows them in lblViewSize. With no
    ''' settings form it uses InteractionObject.Height/Width, and lbDefaultSize selects the swf
    ''' dimensions. The stored InteractionWidth/InteractionHeight are used only when settings are
    ''' unchanged, InteractionHeight is nonzero, countFlag is not zero after its increment,
    ''' chkChanged is False and newClickCheck is True. Any exception is swallowed, so the control
    ''' keeps its previous size.
    ''' </summary>
    Private Function SetSize(ByVal lbDefaultSize As Boolean)
        Try
            ' Both panels are scrolled back to the top-left before the preview is resized.
            LeftPanel.AutoScrollPosition = New Point(0, 0)
            MainPanel.AutoScrollPosition = New Point(0, 0)
            Dim H As Integer, W As Integer
            If objfrmIMSettings Is Nothing Then
                H = CInt(InteractionObject.Height)
                W = CInt(InteractionObject.Width)

            ElseIf lbDefaultSize Then
                H = InteractionObject.swfHeight
                W = InteractionObject.swfWidth
            ElseIf Not objfrmIMSettings.SettingsChanged And InteractionHeight <> 0 Then
                ' countFlag is incremented before the test, so the next branch is taken only when
                ' countFlag was -1 on entry (-1 becomes 0).
                countFlag += 1
                If countFlag = 0 Then
                    'firstly set the original Interaction Height and width
                    H = CInt(InteractionObject.Height)
                    W = CInt(InteractionObject.Width)

                ElseIf chkChanged Then
                    H = CInt(InteractionObject.Height)
                    W = CInt(InteractionObject.Width)
                ElseIf newClickCheck Then
                    W = InteractionWidth
                    H = InteractionHeight
                    newClickCheck = True
                Else
                    H = CInt(InteractionObject.Height)
                    W = CInt(InteractionObject.Width)
                End If
            Else
                H = CInt(InteractionObject.Height)
                W = CInt(InteractionObject.Width)
            End If
            ' Example: W 800 and H 600 set the control to 800 by 600 and the label to "(800 X
            ' 600)".
            axFlshInteraction.Width = W
            axFlshInteraction.Height = H
            lblViewSize.Text = "(" & W & " X " & H & ")"

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Handler wired to each theme menu item by FillColorThemeComboBox. A fresh
    ''' ColorThemeChangeCommand with an empty collection is in place, and gblnIsColorThemeApplied is
    ''' True, for the whole time ApplyGlobalSettings runs; the command is then pushed onto
    ''' UndoStack.
    ''' </summary>
    Private Sub ColorTheme_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Used to preserve the color change state. 
        'This holds the command object and the state of the current change command
        Try
            gblnIsColorThemeApplied = True
            mblnChangedFlag = True
            gObjColorThemeChanged = New ColorThemeChangeCommand
            gObjColorThemeChanged.ColorChangeCommandList = New Collection
            If Not IsNothing(gfrmInteractivityEditor.ctxtstrColorTheme) Then
                Dim lobjmenuitem As ToolStripMenuItem
                ' Reads the theme menu of gfrmInteractivityEditor, not of Me, before
                ' ApplyCheckMarkToSelectedTheme runs. The first checked item's text is kept.
                ' Unchecked items met before it set the value to Nothing, so it ends as Nothing
                ' when no item is checked, and stays unchanged when the menu is empty.
                For Each lobjmenuitem In gfrmInteractivityEditor.ctxtstrColorTheme.Items
                    If Not lobjmenuitem Is Nothing Then
                        If lobjmenuitem.Checked = True Then
                            gstrCurrentColorTheme = lobjmenuitem.Text
                            Exit For
                        Else
                            gstrCurrentColorTheme = Nothing
                        End If
                    End If
                Next
            End If

            InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(sender)
            InteractionInterfaceObject.ApplyGlobalSettings(sender, e)
            ' A new action starts a fresh branch of history: undo is enabled and redo disabled on
            ' both the toolbar items and the separate toolstrip buttons, matching the RedoStack
            ' clear below.
            Me.tlbMain.Items.Item(0).Enabled = True 'undo
            Me.tlbMain.Items.Item(1).Enabled = False 'Redo
            UndoToolstripButton.Enabled = True
            RedoToolstripButton.Enabled = False
            If Not IsNothing(gObjColorThemeChanged) Then
                UndoStack.Push(gObjColorThemeChanged)
                RedoStack.DeleteStack()
            End If
            gblnIsColorThemeApplied = False
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ColorTheme_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each installed font family name is added once per family, in the order FontFamily.Families
    ''' returns them.
    ''' </summary>
    Private Sub FillFontFaceComboBox()
        'Fill the facecombo box with the font face present in the system
        Try
            Dim maxSize As Long
            Dim fonts As FontFamily
            For Each fonts In FontFamily.Families
                If maxSize < fonts.Name.Length Then
                    maxSize = fonts.Name.Length
                End If
                cmbFontFace.Items.Add(fonts.Name)
            Next
            ' Adds the longest name's character count to the combo's pixel width. Example: longest
            ' name 20 characters and width 150 gives a drop-down 170 pixels wide.
            cmbFontFace.DropDownWidth = maxSize + cmbFontFace.Width
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.FillFontFaceComboBox")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is built or pushed when the text is empty or when gblnIsUndoClicked,
    ''' gblnIsRedoClicked or gblnIsFontChanged is True. In that case the selection changes the combo
    ''' only.
    ''' </summary>
    Private Sub cmbFontFace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontFace.SelectedIndexChanged
        'This function has been added to set the default font for all the child nodes
        Try
            If cmbFontFace.Text <> "" Then
                If gblnIsUndoClicked = False And gblnIsRedoClicked = False And gblnIsFontChanged = False Then
                    gblnIsGlobalFontApplied = True
                    mblnChangedFlag = True
                    gObjGlobalFontChangeCommand = New GlobalFontChangeCommand
                    gObjGlobalFontChangeCommand.FontChangeCommandList = New Collection
                    InteractionInterfaceObject.ApplyGlobalSettings(sender, e)
                    ' Updated only after ApplyGlobalSettings returns, so during that call
                    ' gstrPreviousGlobalFont still holds the earlier font.
                    gstrPreviousGlobalFont = cmbFontFace.Text
                    If Not IsNothing(gObjGlobalFontChangeCommand) Then
                        UndoStack.Push(gObjGlobalFontChangeCommand)
                        RedoStack.DeleteStack()

                    End If
                    tlbMain.Items(0).Enabled = True 'Undo Button
                    tlbMain.Items(1).Enabled = False 'Redo Button
                    UndoToolstripButton.Enabled = True
                    RedoToolstripButton.Enabled = False
                    gblnIsGlobalFontApplied = False
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmbFontFace_SelectedValueChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Loads Data\ColorTheme.xml under the application path and adds the name attribute of every
    ''' Theme element as an item in ctxtstrColorTheme, with a Click handler to ColorTheme_Click. For
    ''' the CIM interaction pack, a theme named DEFAULT in any letter case is left out.
    ''' </summary>
    Private Sub FillColorThemeComboBox()
        Try
            Dim objXmlNode As XmlNode
            Dim ColorCol As XmlNodeList
            Dim lShortIndex As Short


            Dim objXmlDocument As New XmlDocument
            Dim lFusionCryptoObj As New FusionCryptoLayer.FusionCryptography
            Dim ColorThemeName As String
            Dim count As Short
            'check if Crypto object is available
            If IsNothing(lFusionCryptoObj) Then
                Exit Sub
            End If

            objXmlDocument = Utils.LoadXML(GetRaptivityApplicationPath() & "\Data\ColorTheme.xml")

            If Not (IsNothing(objXmlDocument)) Then
                ColorCol = objXmlDocument.DocumentElement.SelectNodes("//Theme")
                If UCase(InteractionObject.InteractionPack) = "CIM" Then
                    count = ColorCol.Count() - 2
                Else
                    count = ColorCol.Count() - 1
                End If

                ' Clearing first means a repeated call rebuilds the menu rather than appending
                ' duplicate themes.
                ctxtstrColorTheme.Items.Clear()

                For Each objXmlNode In ColorCol
                    If Not IsNothing(objXmlNode) Then
                        ColorThemeName = objXmlNode.Attributes("name").Value
                        If UCase(InteractionObject.InteractionPack) = "CIM" And UCase(ColorThemeName) = "DEFAULT" Then
                            Continue For
                        End If
                        ctxtstrColorTheme.Items.Add(ColorThemeName)
                        ' lShortIndex starts at 0 and counts only items actually added, so it
                        ' stays in step with the menu when nodes are skipped. Example for CIM with
                        ' themes Default, Blue, Green: Default is skipped, Blue gets index 0 and
                        ' Green index 1.
                        AddHandler ctxtstrColorTheme.Items.Item(lShortIndex).Click, AddressOf ColorTheme_Click
                        lShortIndex = lShortIndex + 1
                    End If
                Next
            End If


        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.FillColorThemeComboBox")

        End Try
    End Sub

    ''' <summary>
    ''' Each button has an overlapping mouse-over twin. Entering the normal control hides it and
    ''' shows the twin. The leave event is handled on the twin, because the normal control is hidden
    ''' while the pointer is over it.
    ''' </summary>
    Private Sub cmdOk_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.MouseHover, cmdOk.MouseEnter
        'OK button normal image change to Mouse over User uses mouse over to show the Click action
        Try
            cmdOk.Visible = False
            cmdOk_MouseOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmdOk_MouseEnter")
        End Try
    End Sub

    'Mouse Leave handler
    Private Sub cmdOk_MouseOver_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk_MouseOver.MouseLeave
        Try
            cmdOk.Visible = True
            cmdOk_MouseOver.Visible = False
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmdOk_MouseOver_MouseLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Same swap as the OK button, for Cancel and its mouse-over twin.
    ''' </summary>
    Private Sub CmdCancel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.MouseHover, CmdCancel.MouseEnter
        'Cancel button normal image change to Mouse over User uses mouse over to show the Click action
        Try
            CmdCancel.Visible = False
            CmdCancel_MouseOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.CmdCancel_MouseEnter")
        End Try
    End Sub
    'Mouse Leave handler
    Private Sub CmdCancel_MouseOver_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel_MouseOver.MouseLeave
        Try
            CmdCancel.Visible = True
            CmdCancel_MouseOver.Visible = False
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.CmdCancel_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Same swap as the OK button, for Help and its mouse-over twin.
    ''' </summary>
    Private Sub cmdHelp_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.MouseHover, cmdHelp.MouseEnter
        'Help button normal image change to Mouse over User uses mouse over to show the Click action
        Try
            cmdHelp.Visible = False
            cmdHelp_MouseOver.Visible = True
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmdHelp_MouseEnter")
        End Try
    End Sub

    'Mouse Leave handler
    Private Sub cmdHelp_MouseOver_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp_MouseOver.MouseLeave
        Try
            cmdHelp.Visible = True
            cmdHelp_MouseOver.Visible = False

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmdHelp_MouseOver_MouseLeave")
        End Try
    End Sub

    'This function is called on click of Ok button in Toolbar.
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Saving runs first. If it throws, ClearUnusedFiles and the BlankTemplate reset are
            ' both skipped and the exception is logged.
            InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
            ' To clear unused files.
            Utils.ClearUnusedFiles()
            Utils.BlankTemplate = False
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.btnOK_Click")
        End Try
    End Sub

#End Region

#Region "Spell Check"

    ''' <summary>
    ''' Acts only on a TextBox or RichTextControl whose Tag is an Attribute of type text, string or
    ''' richtextcontrol (any case); any other control returns True untouched. lFirstTime and
    ''' lInitiallySelectedNode are ByRef so the caller sees them change after the first eligible
    ''' control. Returns False when the checker reports "word not installed", and also after a
    ''' logged exception, since the function then ends without a Return; either stops
    ''' ActivateSpellChecker.
    ''' </summary>
    Private Function PopulateSpellChecker(ByVal lCtrlControl As Control, ByRef lFirstTime As Boolean, ByRef lInitiallySelectedNode As TreeNode, ByVal lNode As TreeNode) As Boolean
        'Sub to populate the values of the respective attributes in the spell checker class
        Dim lobjAttribute As New Attribute()
        Try
            If Not IsNothing(lCtrlControl.Tag) And TypeOf lCtrlControl.Tag Is Attribute And (TypeOf lCtrlControl Is TextBox Or TypeOf lCtrlControl Is RichTextControl) Then
                lobjAttribute = lCtrlControl.Tag
                If lobjAttribute.AttributeType.ToLower = "text" Or lobjAttribute.AttributeType.ToLower = "string" Or lobjAttribute.AttributeType.ToLower = "richtextcontrol" Then
                    Dim lRichControl As RichTextControl

                    ' Only the rich text path captures RTF; the other types pass Nothing in its
                    ' place to the checker.
                    If lobjAttribute.AttributeType.ToLower = "richtextcontrol" Then
                        lRichControl = DirectCast(lCtrlControl, RichTextControl)
                        'Variable to store the sentence stored in the textbox
                        misSpeltSentence = lRichControl.rchTextBox.Text
                        misSpeltSentenceRTF = lRichControl.rchTextBox.Rtf
                    Else
                        misSpeltSentence = lCtrlControl.Text
                    End If

                    'Spell Checking the sentence
                    If lFirstTime Then
                        If lobjAttribute.AttributeType.ToLower = "richtextcontrol" Then
                            ' The first eligible control creates the single checker, sharing
                            ' IgnoreAllList and ChangeAllList; later controls reuse it through
                            ' restartSpellChecker.
                            spellChecker = New frmSpellChecker(misSpeltSentence, hlpEditor.HelpNamespace, New Utils(), IgnoreAllList, ChangeAllList, misSpeltSentenceRTF)

                        Else
                            spellChecker = New frmSpellChecker(misSpeltSentence, hlpEditor.HelpNamespace, New Utils(), IgnoreAllList, ChangeAllList, Nothing)
                        End If


                        ' Remembers the node selected when checking began and hides its panel
                        ' through the late-bound Tag. ActivateSpellChecker later reselects that
                        ' node and shows the panel again.
                        lFirstTime = False
                        lInitiallySelectedNode = tvwInputTree.SelectedNode
                        lInitiallySelectedNode.Tag.Visible = False

                    Else
                        If lobjAttribute.AttributeType.ToLower = "richtextcontrol" Then
                            spellChecker.restartSpellChecker(misSpeltSentence, misSpeltSentenceRTF)
                        Else
                            spellChecker.restartSpellChecker(misSpeltSentence, Nothing)
                        End If
                    End If


                    ' ex is read from the checker rather than thrown. Only the "word not
                    ' installed" message is handled; any other message falls through and returns
                    ' True.
                    If (spellChecker.ex Is Nothing) Then
                        ' When noSuggestions is True the control is left unchanged and nothing is
                        ' shown.
                        If spellChecker.noSuggestions = False Then
                            'To display the panels and nodes
                            mCtrlCurrentPanel.Visible = True
                            tvwInputTree.SelectedNode = lNode

                            ' The saved cursor is shown while the modal dialog is open, and the
                            ' wait cursor returns after the panel is hidden again.
                            Cursor.Current = oldCursor

                            'If no spell check to be performed then do not create the form, 
                            'Shows the respective form per misspelt word
                            If spellChecker.sentenceFinished = False Then
                                spellChecker.ShowDialog()
                            End If

                            'sets the scentence changes based on user input.In case of rich text control, the TextChange event is not raised, so the changes are manually done
                            If spellChecker.isSentenceChanged Then
                                ' The corrected RTF goes back into the box, then AttributeValue is
                                ' rebuilt as the HTML tags from GetHTMLTags, the $$RAPTIVITY_RTF$$
                                ' marker and the Base64 of the RTF's ASCII bytes. Example: RTF
                                ' "{\rtf1}" encodes as "e1xydGYxfQ==".
                                If lobjAttribute.AttributeType.ToLower = "richtextcontrol" Then
                                    lRichControl.rchTextBox.Rtf = spellChecker.rectifiedSentenceRTF
                                    Dim objEncoding As New System.Text.ASCIIEncoding()
                                    Dim sRTFTags As String
                                    sRTFTags = Utils.GetHTMLTags(lRichControl, lobjAttribute.mblnHyperlinkEnabled)
                                    Dim mstrRTFText As String
                                    mstrRTFText = Convert.ToBase64String(objEncoding.GetBytes(lRichControl.rchTextBox.Rtf))
                                    lobjAttribute.AttributeValue = sRTFTags & "$$RAPTIVITY_RTF$$" & mstrRTFText
                                Else
                                    ' Each LF in rectifiedSentence becomes CRLF before it is
                                    ' written to the TextBox.
                                    lCtrlControl.Text = spellChecker.rectifiedSentence.Replace(vbLf, vbCrLf)

                                End If

                            End If
                            'Hides the respective panel
                            mCtrlCurrentPanel.Visible = False
                            Cursor.Current = Cursors.WaitCursor
                        End If


                    Else
                        Select Case spellChecker.ex.Message.ToLower
                            Case "word not installed"
                                MsgBox(GetString(220), , INIManager.ApplicationName) 'ms office not installed
                                Return False
                        End Select
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.PopulateSpellChecker")

        End Try
    End Function


    ''' <summary>
    ''' Visits nodes with NextVisibleNode from the first root, so the root itself is never checked
    ''' and children of collapsed nodes are skipped. Each visited node's Tag is treated as a panel.
    ''' Controls tagged InputParameter are searched one level down for Attribute-tagged children,
    ''' and controls tagged Attribute are checked directly. Exit Do on termination still shows the
    ''' completion message; Exit Function on False skips it, and cleanup then happens only in
    ''' Finally.
    ''' </summary>
    Private Function ActivateSpellChecker()
        Dim lInitiallySelectedNode As TreeNode
        Dim lOldTreeNode As TreeNode
        Try
            Dim lbCanSpell As Boolean
            Dim lFirstTime As Boolean


            lOldTreeNode = tvwInputTree.Nodes.Item(0)
            Dim lTreeNode As TreeNode = lOldTreeNode

            lFirstTime = True

            Dim lCtrlControl As Control

            Do While lTreeNode.NextVisibleNode IsNot Nothing
                lTreeNode = lTreeNode.NextVisibleNode
                mCtrlCurrentPanel = lTreeNode.Tag
                For Each lCtrlControl In mCtrlCurrentPanel.Controls
                    If Not IsNothing(lCtrlControl.Tag) And TypeOf lCtrlControl.Tag Is InputParameter Then
                        For Each lCtrlControl2 As Control In lCtrlControl.Controls
                            If Not IsNothing(lCtrlControl2.Tag) And TypeOf lCtrlControl2.Tag Is Attribute Then
                                lbCanSpell = PopulateSpellChecker(lCtrlControl2, lFirstTime, lInitiallySelectedNode, lTreeNode)
                                If Not IsNothing(spellChecker) AndAlso spellChecker.terminated Then
                                    Exit Do
                                End If
                                If lbCanSpell = False Then
                                    Exit Function
                                End If
                            End If
                        Next lCtrlControl2
                    ElseIf Not IsNothing(lCtrlControl.Tag) And TypeOf lCtrlControl.Tag Is Attribute Then
                        lbCanSpell = PopulateSpellChecker(lCtrlControl, lFirstTime, lInitiallySelectedNode, lTreeNode)
                        If Not IsNothing(spellChecker) AndAlso spellChecker.terminated Then
                            Exit Do
                        End If
                        If lbCanSpell = False Then
                            Exit Function
                        End If
                    End If
                Next lCtrlControl
            Loop

            'To unlink the changeAllList from spell checker so that next iteration of spell checker not affected

            If spellChecker IsNot Nothing Then
                ' The lists are copied back before Dispose so Ignore All and Change All choices
                ' carry into the next run. On the Exit Function or exception paths this copy does
                ' not happen.
                ChangeAllList = spellChecker.getChangeAllList()
                IgnoreAllList = spellChecker.getIgnoreAllList()
                spellChecker.Dispose()
                spellChecker = Nothing
            End If
            ' Restoration runs here for the completion message and again in Finally, so the
            ' cursor, flag and tree are also restored after Exit Function or an exception.
            Cursor.Current = oldCursor



            spellCheckerRunning = False


            'To initialize the tree view
            tvwInputTree.SelectedNode = lOldTreeNode
            If lInitiallySelectedNode IsNot Nothing Then
                'To reinitialize the tree view
                tvwInputTree.SelectedNode = lInitiallySelectedNode
                lInitiallySelectedNode.Tag.Visible = True
            End If

            ' Shown after a full walk and after the user terminates the checker.
            MsgBox(My.Resources.Resource.str290, MsgBoxStyle.Information, INIManager.ApplicationName)
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ActivateSpellChecker")
        Finally

            ' On the normal path spellChecker is already Nothing here, so Dispose runs once.
            If spellChecker IsNot Nothing Then
                spellChecker.Dispose()
                spellChecker = Nothing
            End If
            Cursor.Current = oldCursor


            spellCheckerRunning = False


            'To initialize the tree view
            tvwInputTree.SelectedNode = lOldTreeNode
            'To reinitialize the tree view
            If lInitiallySelectedNode IsNot Nothing Then
                tvwInputTree.SelectedNode = lInitiallySelectedNode
                lInitiallySelectedNode.Tag.Visible = True
            End If
        End Try
    End Function

    ''' <summary>
    ''' spellCheckerRunning blocks a second run while one is active; ActivateSpellChecker clears it
    ''' in its Finally.
    ''' </summary>
    Public Function SpellCheck()
        'Spell Checking
        Try
            If SpellCheckerInstalled() Then
                If Not spellCheckerRunning Then
                    spellCheckerRunning = True
                    Utils.Delay(1)
                    ' The cursor is saved before switching to the wait cursor; both spell-check
                    ' functions restore this saved value.
                    oldCursor = Me.Cursor
                    Cursor.Current = Cursors.WaitCursor
                    ActivateSpellChecker()
                End If
            Else
                'message spell checker not installed
                If AddOnXMLPresent Then
                    MsgBox(GetString(219), MsgBoxStyle.Information, INIManager.ApplicationName)
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.SpellCheck")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a child of the first AddOns element anywhere in the document has a
    ''' name attribute exactly equal to "Spell Checker" (case-sensitive). A missing file shows a
    ''' critical message and returns False. A missing AddOns element or a child without a name
    ''' attribute throws, is logged, and returns the default False.
    ''' </summary>
    Public Function SpellCheckerInstalled() As Boolean
        Try
            Dim IntCount As Integer
            Dim strAddOnsName() As String
            Dim lAddOnsXML As XmlDocument
            lAddOnsXML = New XmlDocument
            Dim lxmlnodedef As XmlNode
            Dim lxmlnodelist As XmlNodeList
            Dim objfileinfo As New IO.FileInfo(GetRaptivityApplicationPath() & "\AddOns.xml")
            If Not (objfileinfo.Exists) Then
                MsgBox(My.Resources.Resource.str291 & INIManager.ApplicationName & ".", MsgBoxStyle.Critical, INIManager.ApplicationName)
                Return False
            End If

            AddOnXMLPresent = True

            ' With XmlResolver set to Nothing, Load does not fetch external resources such as a
            ' DTD referenced by the file.
            lAddOnsXML.XmlResolver = Nothing
            lAddOnsXML.Load(GetRaptivityApplicationPath() & "\AddOns.xml")

            lxmlnodelist = lAddOnsXML.DocumentElement.SelectNodes("//AddOns")
            lxmlnodedef = lxmlnodelist.Item(0)
            ReDim strAddOnsName(lxmlnodedef.ChildNodes.Count - 1)
            If lxmlnodelist IsNot Nothing Then
                For IntCount = 0 To lxmlnodedef.ChildNodes.Count - 1
                    If lxmlnodedef.ChildNodes.Item(IntCount).Attributes("name").Value = "Spell Checker" Then
                        Return True
                    End If
                Next
            End If
            Return False

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.SpellCheckerInstalled")
        End Try
    End Function


#End Region

End Class
