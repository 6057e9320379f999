' Sets up the editor form when it loads and handles its keyboard shortcuts. Loading scales the
' layout from a 1024x768 design to the primary screen, sizes the split view and side panels, loads
' the interaction's movie and XML settings, and finally fills combos, themes and tree properties.
' ResizeOuterControls walks the control tree using the ScreenWidth and ScreenHeight ratios, so the
' Load handler computes those ratios before any layout call. ShowPanels keeps one story-board
' panel visible, tracked in mCtrlCurrentPanel, and keeps the tree selection in step with it.
' Closing the form deletes the temp folder the editor works from.
Imports System.IO
Imports System.Xml


Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region "Design"

    ''' <summary>
    ''' Recursively scales named layout controls by the screen ratios. A child that has children is
    ''' handled by the recursive call, which scales that child itself in its own tail block after
    ''' its children. A leaf child is scaled in the loop, so each control is scaled once. For
    ''' example, on a 1280x1024 screen ScreenWidth is 1.25, and a 400-pixel-wide panel becomes 500,
    ''' rounded to an integer on assignment.
    ''' </summary>
    Private Sub ResizeOuterControls(ByVal c As Control)
        Dim Childctrl As Control
        Try
            If c.Controls.Count <> 0 Then
                For Each Childctrl In c.Controls
                    If Childctrl.Controls.Count <> 0 Then
                        ResizeOuterControls(Childctrl)
                    Else
                        ' The main panels get their Left, Width and Height scaled but keep their
                        ' Top.
                        If Childctrl.Name = "InputOutputParameterPanel" Or Childctrl.Name = "InputParameterPanel" Or Childctrl.Name = "InteractionPanel" Or Childctrl.Name = "OutputParameterPanel" Or Childctrl.Name = "MainPanel" Or Childctrl.Name = "PreviewPanel" Then
                            Childctrl.Left = Childctrl.Left * ScreenWidth
                            Childctrl.Height = Childctrl.Height * ScreenHeight
                            Childctrl.Width = Childctrl.Width * ScreenWidth
                        End If
                        ' The tree and the left panel keep their position; only their size is
                        ' scaled.
                        If Childctrl.Name = "tvwInputTree" Or Childctrl.Name = "LeftPanel" Then
                            Childctrl.Height = Childctrl.Height * ScreenHeight
                            Childctrl.Width = Childctrl.Width * ScreenWidth
                        End If
                        If Childctrl.Name = "SplitContainer1" Then
                            Childctrl.Height = Childctrl.Height * ScreenHeight
                            Childctrl.Width = Childctrl.Width * ScreenWidth
                        End If
                        ' The more-info panels scale Top, Width and Height but keep Left.
                        If Childctrl.Name = "pnlMoreInfoTitle" Or Childctrl.Name = "pnlMoreInfoDesc" Then
                            Childctrl.Top = Childctrl.Top * ScreenHeight
                            Childctrl.Width = Childctrl.Width * ScreenWidth
                            Childctrl.Height = Childctrl.Height * ScreenHeight
                        End If
                        If Childctrl.Name = "picMoreInfo2" Or Childctrl.Name = "picMoreInfo1" Then
                            Childctrl.Left = Childctrl.Left * ScreenWidth
                            Childctrl.Height = Childctrl.Height * ScreenHeight
                            Childctrl.Width = Childctrl.Width * ScreenWidth
                            Childctrl.Top = Childctrl.Top * ScreenHeight
                        End If
                        ' The label scales only its width, so its height and position stay as
                        ' designed.
                        If Childctrl.Name = "lblMoreInfo" Then
                            Childctrl.Width = Childctrl.Width * ScreenWidth
                        End If
                    End If
                Next
                ' The container itself is scaled after its children, with the same name rules as
                ' the loop above.
                If c.Name = "InputOutputParameterPanel" Or c.Name = "InputParameterPanel" Or c.Name = "InteractionPanel" Or c.Name = "OutputParameterPanel" Or c.Name = "MainPanel" Or c.Name = "PreviewPanel" Then
                    c.Left = c.Left * ScreenWidth
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                End If
                If c.Name = "tvwInputTree" Or c.Name = "LeftPanel" Then
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                End If
                If c.Name = "SplitContainer1" Then
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                End If
                If c.Name = "pnlMoreInfoTitle" Or c.Name = "pnlMoreInfoDesc" Then
                    c.Top = c.Top * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                    c.Height = c.Height * ScreenHeight
                End If
                If c.Name = "picMoreInfo2" Or c.Name = "picMoreInfo1" Then
                    c.Left = c.Left * ScreenWidth
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                    c.Top = c.Top * ScreenHeight
                End If
                If c.Name = "lblMoreInfo" Then
                    c.Width = c.Width * ScreenWidth
                End If
            Else
                ' A control with no children is scaled directly when it is passed in.
                If c.Name = "InputOutputParameterPanel" Or c.Name = "InputParameterPanel" Or c.Name = "InteractionPanel" Or c.Name = "OutputParameterPanel" Or c.Name = "MainPanel" Or c.Name = "PreviewPanel" Then
                    c.Left = c.Left * ScreenWidth
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                End If
                If c.Name = "tvwInputTree" Or c.Name = "LeftPanel" Then
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                End If
                If c.Name = "SplitContainer1" Then
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                End If
                If c.Name = "pnlMoreInfoTitle" Or c.Name = "pnlMoreInfoDesc" Then
                    c.Top = c.Top * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                    c.Height = c.Height * ScreenHeight
                End If
                If c.Name = "picMoreInfo2" Or c.Name = "picMoreInfo1" Then
                    c.Left = c.Left * ScreenWidth
                    c.Height = c.Height * ScreenHeight
                    c.Width = c.Width * ScreenWidth
                    c.Top = c.Top * ScreenHeight
                End If
                If c.Name = "lblMoreInfo" Then
                    c.Width = c.Width * ScreenWidth
                End If
            End If
        Catch ex As Exception
            ' An exception stops scaling for the rest of this level; the error is only logged.
            LogException(ex, "ResizeControls()")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the whole temp folder tree on close; errors are ignored so the form still closes.
    ''' </summary>
    Private Sub frmInteractionEditor_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Directory.Exists(Utils.mstrTempFolderPath) Then
                Directory.Delete(Utils.mstrTempFolderPath, True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmInteractionEditor_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Ratios are relative to a 1024x768 design. For example, 1920x1080 gives ScreenWidth
            ' 1.875 and ScreenHeight 1.40625. They must be set before ResizeOuterControls runs.
            ScreenHeight = Screen.PrimaryScreen.Bounds.Height / 768
            ScreenWidth = Screen.PrimaryScreen.Bounds.Width / 1024

            SERVER_PATH = My.Resources.Resource.ServerPath

            TempSplitterDistance = 0
            If InteractionObject.ShowPropFlagInt = True Then
                mnuShowProperty.Checked = True
            End If

            'Sets the Size of the Form
            Me.Height = Me.Height * ScreenHeight
            Me.Width = Me.Width * ScreenWidth
            Dim Ctrl As Control
            ' Sets the size and location of all the outer controls of the form.
            For Each Ctrl In Me.Controls
                If Ctrl.Controls.Count <> 0 Then
                    ResizeOuterControls(Ctrl)
                End If
                If Ctrl.Name = "picClose" Then
                    Ctrl.Left = Ctrl.Left * ScreenWidth
                End If
            Next

            ' Splits the view in half, then sets the height from the screen rather than the scaled
            ' value. For example, a 768-pixel screen gives 593.
            SplitContainer1.SplitterDistance = SplitContainer1.Width / 2
            SplitContainer1.Height = Screen.PrimaryScreen.Bounds.Height - 175

            ' Each temp panel copies the size of the opposite side: pnlSplitterTemp from Panel2
            ' and pnlSplitterTempr from Panel1.
            pnlSplitterTemp.Height = SplitContainer1.Panel2.Height
            pnlSplitterTempr.Height = SplitContainer1.Panel1.Height
            pnlSplitterTemp.Width = SplitContainer1.Panel2.Width
            pnlSplitterTempr.Width = SplitContainer1.Panel1.Width

            ' Panels are 66 pixels shorter than the split container; a 593 height gives 527.
            InputOutputParameterPanel.Height = SplitContainer1.Height - 66
            OutputParameterPanel.Height = SplitContainer1.Height - 66
            InputParameterPanel.Height = SplitContainer1.Height - 66
            InteractionPanel.Height = SplitContainer1.Height - 66
            LeftPanel.Height = SplitContainer1.Height - 66
            tvwInputTree.Height = SplitContainer1.Height - 66
            picSetParameterValue.Width = LeftPanel.Width + OutputParameterPanel.Width - 1
            picPanelMovement.Left = picSetParameterValue.Width - picPanelMovement.Width - 10
            picPanelMovement.BringToFront()
            ' These widths are recorded as originals so later layout changes can return to them.
            OrigSpliterDistance = SplitContainer1.SplitterDistance
            InteractionPanelWidth = InteractionPanel.Width
            InputOutputParameterPanelWidth = InputOutputParameterPanel.Width
            OutputParameterPanelWidth = OutputParameterPanel.Width
            InputParameterPanelWidth = InputParameterPanel.Width

            ' The description sits 17 pixels above the split bottom, and the title overlaps it by
            ' 2. The title's top is saved before it is pushed down by the description height. For
            ' example, split 593, description 100 and title 30 give a description top of 476 and a
            ' saved title top of 448. The title then moves to 548, which becomes
            ' FlashPanelHeightLimit.
            pnlMoreInfoDesc.Top = SplitContainer1.Height - 17 - pnlMoreInfoDesc.Height
            pnlMoreInfoTitle.Top = pnlMoreInfoDesc.Top - pnlMoreInfoTitle.Height + 2
            pnlMoreInfoTitleTop = pnlMoreInfoTitle.Top
            pnlMoreInfoDescHeight = pnlMoreInfoDesc.Height
            pnlMoreInfoTitle.Top = pnlMoreInfoTitle.Top + pnlMoreInfoDesc.Height
            FlashPanelHeightLimit = pnlMoreInfoTitle.Top
            OrigtvwInputTreeWidth = tvwInputTree.Width
            OrigLeftPanelWidth = LeftPanel.Width
            ' The dictionary is reused and emptied when the form loads again.
            If UnusedFiles Is Nothing Then
                UnusedFiles = New Dictionary(Of String, Boolean)
            Else
                UnusedFiles.Clear()
            End If
            ' The tree needs at least one node; otherwise the exception skips the rest of the
            ' load.
            tvwInputTree.SelectedNode = tvwInputTree.Nodes(0)

            NoFlag = True
            SetSize(False)
            GetCaptions()
            spellCheckerRunning = False
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            mstrXMlPath = Utils.mstrTempFolderPath & "\trial.dll"
            ' A copy of the movie in the temp folder takes precedence over the one in the flash
            ' folder.
            If FSO.FileExists(mstrTempFolderPath & "\" & InteractionObject.InteractionCodebase) Then
                axFlshInteraction.Movie = mstrTempFolderPath & "\" & InteractionObject.InteractionCodebase
            Else
                axFlshInteraction.Movie = Utils.mstrFlashPath & "\" & InteractionObject.InteractionCodebase
            End If

            axFlshInteraction.Play()

            ' At exactly 600 pixels of screen height, the form is fixed at 800x600 and scrolls
            ' instead.
            If Screen.PrimaryScreen.Bounds.Height = 600 Then
                Me.AutoScroll = True
                Me.Width = 800
                Me.Height = 600
            Else
                Me.AutoScroll = False
            End If

            Dim postoSt As String

            gsHelpFileName = "Raptivity.chm"
            hlpEditor.HelpNamespace = INIManager.ApplicationInstallPath & "\Help\" & gsHelpFileName

            If FSO.FileExists(mstrTempFolderPath & "\InteractionStory.html") Then
                mstrTempFolderPath = ReplaceSlashes(mstrTempFolderPath)
                Dim u As Uri = New Uri(mstrTempFolderPath & "\InteractionStory.html", UriKind.Absolute)
            End If

            postoSt = InteractionObject.InteractionName
            Dim oXMLDocument As XmlDocument = InteractionObject.LoadXML("")
            Dim oChildNode As XmlNode = oXMLDocument.DocumentElement.SelectSingleNode("//FlexiInfo")
            Dim oMobileNode As XmlNode = oXMLDocument.DocumentElement.SelectSingleNode("//MobileInfo")
            If Not InteractionObject.Width = "" And Not InteractionObject.Height = "" Then
                If axFlshInteraction.Width < PreviewPanel.Width - 4 Then
                    MainPanel.Left = 0
                Else
                    MainPanel.Left = 0
                End If
                If axFlshInteraction.Height < PreviewPanel.Height - 4 Then
                    MainPanel.Top = 0
                Else
                    MainPanel.Top = 0
                End If
            End If

            ' Toolbar items are addressed by position, so reordering tlbMain changes which buttons
            ' these lines affect.
            If StrComp(InteractionObject.InteractionPack, "CIM", CompareMethod.Text) = 0 Then
                tlbMain.Items(3).Enabled = False
            Else
                tlbMain.Items(6).Enabled = True

            End If

            FillFontFaceComboBox()
            FillColorThemeComboBox()
            ' The theme check mark comes from the root element's selectedtheme attribute, or
            ' "Default" when the attribute is absent.
            If oXMLDocument.DocumentElement.HasAttribute("selectedtheme") = True Then
                InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme(oXMLDocument.DocumentElement.Attributes("selectedtheme").Value)
            Else
                InteractionInterfaceObject.ApplyCheckMarkToSelectedTheme("Default")
            End If

            ' The settings form receives the view and swf dimensions from the interaction object.
            objfrmIMSettings = New frmInteractivitySettings
            objfrmIMSettings.ViewHeight = InteractionObject.Height
            objfrmIMSettings.ViewWidth = InteractionObject.Width

            objfrmIMSettings.swfHeight = InteractionObject.swfHeight
            objfrmIMSettings.swfWidth = InteractionObject.swfWidth

            ' The maximum height is computed before the size menu for the checked view option is
            ' clicked.
            CalculateMaxHeight()
            If FittoViewRadioButton.Checked = True Then
                mnuFitToScreen.PerformClick()
            End If

            If DefaultViewRadioButton.Checked = True Then
                mnuDefaultSize.PerformClick()
            End If

            ' The panel width gain is kept in TitleSpaceOffset. For example, an original width of
            ' 300 and a Panel1 width of 400 give a width of 380 and an offset of 80, with the
            ' icons placed at Left 355.
            OrignalWidthTitle = pnlMoreInfoDesc.Width
            pnlMoreInfoTitle.Width = SplitContainer1.Panel1.Width - 20
            pnlMoreInfoDesc.Width = SplitContainer1.Panel1.Width - 20
            picMoreInfo2.Left = pnlMoreInfoTitle.Width - 25
            picMoreInfo1.Left = pnlMoreInfoTitle.Width - 25
            TitleSpaceOffset = pnlMoreInfoDesc.Width - OrignalWidthTitle

            ShowInteractionData()

            InteractionInterfaceObject.ShowComplianceControls(chkIsCompliant.Checked)
            btnOK.SendToBack()
            btnCancel.SendToBack()
            btnHelp.SendToBack()

            MainPanel.Left = 0
            ' The version string goes through CDbl, so a non-numeric value throws and skips the
            ' rest of the load. The pack name comparison ignores case.
            If CDbl(InteractionObject.InteractionVersion) < 6.5 And Not InteractionObject.InteractionPack.ToLower().Equals(Utils.GetString("powerpackname").ToLower()) Then
                mnuShowProperty.Checked = True
            End If

            If Not Utils.IsHTML5Enabled Then
                tabHTML5_Preview.Visible = False
            End If

            ' Pins the form to the top-left of its host.
            Me.Left = 0
            Me.Top = 0

            Dim parentctrl As Control = Nothing
            ' Requires the form to sit two container levels deep. The first control named
            ' pnltooltip, matched in any case, becomes the shared tooltip panel.
            For Each parentctrl In Me.Parent.Parent.Controls
                If parentctrl.Name.ToLower().Equals("pnltooltip") Then
                    Utils.ToolTipPanel = DirectCast(parentctrl, System.Windows.Forms.Panel)
                    Utils.ToolTipPanel.BackColor = ColorTranslator.FromHtml("#ffffe5")
                    Exit For
                End If
            Next

            ' Tree properties are applied last, after all panels and data are in place.
            SetPropertiesToTreeView()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        Catch ex As Exception
            ' Any failure is logged, and the steps after it in this handler are skipped.
            LogException(ex, "frmInteractionEditor.vb.frmInteractionEditor_Load")
        End Try
    End Sub


    ''' <summary>
    ''' Looks up a panel and a focus control under the same key. A lookup that throws leaves its
    ''' variable Nothing, so that half is skipped. The shown panel replaces the previous one, the
    ''' previously selected tree node is remembered, and the tree selects the node stored in the
    ''' panel's Tag.
    ''' </summary>
    Public Function ShowPanels(ByVal pstrPanel As String) As Boolean
        Dim tmpControl As Control
        Dim ctrlname As Control

        Try

            Try
                ctrlname = DirectCast(mcolStoryBoardPanelCollection(pstrPanel), Control)
            Catch ex As Exception
            End Try
            If Not ctrlname Is Nothing Then
                If Not mCtrlCurrentPanel Is Nothing Then
                    mCtrlCurrentPanel.Visible = False
                End If
                mCtrlCurrentPanel = DirectCast(ctrlname, Panel)
                mCtrlCurrentPanel.Visible = True
                mCtrlCurrentPanel.BringToFront()
                mCtrlPreviousSelectedTreeNode = tvwInputTree.SelectedNode
                tvwInputTree.SelectedNode = CType(mCtrlCurrentPanel.Tag, TreeNode)
            End If

            Try
                tmpControl = DirectCast(mcolControlCollection(pstrPanel), Control)
            Catch ex As Exception
            End Try
            If Not tmpControl Is Nothing Then
                tmpControl.Focus()
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ShowPanels")
        End Try
    End Function

    ''' <summary>
    ''' Maps a keyword, compared in upper case, to one help page and opens it in the help file set
    ''' during Load; other keywords do nothing.
    ''' </summary>
    Private Sub StoryBoardTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim mstrSelectedKeyword As String
        Try
            Select Case UCase(mstrSelectedKeyword)
                Case "HIGHLIGHT"
                    hlpEditor.SetHelpKeyword(Me, "html/Highlight.htm")
                    Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Highlight.htm")
                Case "PART"
                    hlpEditor.SetHelpKeyword(Me, "html/Part.htm")
                    Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Part.htm")
                Case "PATH"
                    hlpEditor.SetHelpKeyword(Me, "html/Path.htm")
                    Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Path.htm")
                Case "HOTSPOT"
                    hlpEditor.SetHelpKeyword(Me, "html/Hotspot.htm")
                    Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Hotspot.htm")
                Case "COMPONENT"
                    hlpEditor.SetHelpKeyword(Me, "html/Component.htm")
                    Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Component.htm")
            End Select
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.StoryBoardTimer_Tick")
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens the detailed customization help topic.
    ''' </summary>
    Private Sub frmInteractionEditor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim txtWildSvrMediaName As String
        Dim arrWildSvrMediaName As Array
        Try
            If e.KeyValue = Keys.F1 Then
                hlpEditor.SetHelpKeyword(Me, "html/Detailed Customization .htm")
                Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Detailed Customization .htm")
            End If

            If e.KeyValue = Keys.F10 Then
                ' Keeps the first four backslash-separated parts of the builder path, so
                ' "C:\a\b\c\d" becomes "C:\a\b\c". A path with fewer parts throws and is logged.
                ' The executable under its images folder then runs maximized, with the configured
                ' setting as its argument.
                arrWildSvrMediaName = mgstrActivityBuilderPath.Split("\")
                txtWildSvrMediaName = arrWildSvrMediaName(0) + "\" + arrWildSvrMediaName(1) + "\" + arrWildSvrMediaName(2) + "\" + arrWildSvrMediaName(3)
                Shell("""" & txtWildSvrMediaName & "\images\iexplore.exe"" " & System.Configuration.ConfigurationSettings.AppSettings.Get("RaptivityOnTheWeb"), AppWinStyle.MaximizedFocus)
            End If

            ' And evaluates both the Control flag and the key test, so the Control key must be
            ' held down: Ctrl+Z calls Undo and Ctrl+Y calls Redo.
            If e.Control And e.KeyCode = Keys.Z Then
                Undo()
            End If
            If e.Control And e.KeyCode = Keys.Y Then
                Redo()
            End If

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.frmInteractionEditor_KeyDown")
        End Try

    End Sub


    ''' <summary>
    ''' Button and label captions come from the string table by id.
    ''' </summary>
    Private Sub GetCaptions()
        Try
            lblNotes.Text = GetString(105)
            cmdOk.Text = GetString(106)
            CmdCancel.Text = GetString(108)
            cmdHelp.Text = GetString(110)
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.GetCaptions")
        End Try
    End Sub

    ''' <summary>
    ''' Delegates the hotspot add to the interface object. On success it empties both undo and redo
    ''' stacks, disables toolbar items 0 and 1 and the undo and redo buttons, and refreshes the
    ''' compliance controls. It returns False when the add fails and the default False after a
    ''' logged exception.
    ''' </summary>
    Private Function AddFlashHotspot(ByVal pObjParamter As InputParameter, ByVal pintIndex As Integer, Optional ByVal addcontrol As String = "") As Boolean
        Try
            If InteractionInterfaceObject.AddFlashHotspot(pObjParamter, pintIndex, Me, addcontrol) Then
                UndoStack.DeleteStack()
                RedoStack.DeleteStack()
                tlbMain.Items(0).Enabled = False
                tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = False
                RedoToolstripButton.Enabled = False
                InteractionInterfaceObject.ShowComplianceControls(chkIsCompliant.Checked)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.AddFlashHotspot")
        End Try
    End Function

#End Region

End Class
