' Builds the Windows Forms controls for the interaction editor form (labels, help icons, group
' boxes, parameter panels and the interaction tree) and writes the storyboard text out as an HTML
' file. Labels and help icons share the same registration step: compliance controls go into
' mcolComplianceControls, and controls tied to references go into per-key collections inside
' mcolReferenceControls. The other builders attach controls to mfrmInteractionXMLEditor and use
' mobjControlFont as the default font. Most methods catch exceptions and log them through
' Utils.LogException. A function that fails before its Return yields Nothing, so callers must
' allow for that.
Imports System.Text.RegularExpressions

Partial Public Class InteractionInterface

    ''' <summary>
    ''' Lowers the number in a matched font tag by 5, using the regex group named "fontsize". For
    ''' example, a match of &lt;font size="12"&gt; becomes &lt;font size="7"&gt;. If the group is
    ''' missing or not an integer, the matched text comes back unchanged. The replacement works on
    ''' the quoted size="N" text, so every identical size attribute inside the match is changed.
    ''' </summary>
    Private Function GetCorrectedFontTag(ByVal paramMatch As Match) As String
        Dim intFontSize As Integer
        Dim FontText As String = paramMatch.Value
        Dim strSize As String = paramMatch.Groups("fontsize").Value

        If Integer.TryParse(strSize, intFontSize) Then
            intFontSize = intFontSize - 5
            FontText = FontText.Replace("size=""" + strSize + """", "size=""" + intFontSize.ToString + """")
        End If

        Return FontText
    End Function

    ''' <summary>
    ''' Creates a 16x16 tooltip icon that sits beside a label and registers it the same way
    ''' AddNewLabel registers labels. The Name is the control index, then " hlp_", then the name
    ''' with spaces turned into underscores, so index "3" and name "Max Value" give "3
    ''' hlp_Max_Value". If an exception occurs after the icon is created, the error is logged and
    ''' the partly set up icon is still returned.
    ''' </summary>
    Private Function AddHelpIcon(ByVal labelControl As Control, ByVal pintLeft As Integer, ByVal pintTop As Integer,
                            ByVal pstrName As String, ByVal pstrTag As String,
                            ByVal pblnIsComplianceParameter As Boolean, ByVal pstrReferenceID As String, ByVal pstrCollectionIdentifier As String,
                            ByVal pstrControlIndex As String, ByVal pstrCountRelationIndex As String,
                            Optional ByVal isAccessibilityIcon As Boolean = False) As Control
        Dim PicHelp As New PictureBox
        Dim strReferences() As String
        Dim strControlKey As String
        Dim objReferenceControls As Collection
        Dim i As Integer
        Dim intUBound As Integer
        Try

            ' No icon is made for the library-opening label or the object-type selector label, and
            ' callers receive Nothing in that case.
            If labelControl.Name.Contains("Open Library") Or labelControl.Text = "Select Object Type" Then Return Nothing
            PicHelp.Image = My.Resources.Resource.tooltip_icon
            PicHelp.SizeMode = PictureBoxSizeMode.StretchImage
            PicHelp.Tag = pstrTag
            PicHelp.Name = pstrControlIndex + " hlp_" + pstrName.Replace(" ", "_")

            PicHelp.Width = 16
            PicHelp.Height = 16

            ' The horizontal position comes from the label's width, not from pintLeft, so a label
            ' 120 wide puts the icon at Left 145 in the shared parent's coordinates.
            PicHelp.Left = labelControl.Width + 25
            PicHelp.Top = pintTop

            AddHandler PicHelp.MouseHover, AddressOf HandleToolTipMouseOver
            AddHandler PicHelp.MouseLeave, AddressOf HandleToolTipMouseLeave

            ' Accessibility icons are returned before registration, so they never appear in the
            ' compliance or reference collections.
            If isAccessibilityIcon Then
                Return PicHelp
            End If
            If pblnIsComplianceParameter Then
                mcolComplianceControls.Add(PicHelp)
            End If
            If pstrReferenceID <> String.Empty Then
                ' The reference ID is a comma-separated list. Each non-empty entry becomes its own
                ' key, so "A,,B" registers the icon under two keys and skips the blank entry.
                strReferences = pstrReferenceID.Split(",")
                If Utils.IsVarArrayFilled(strReferences) Then
                    intUBound = UBound(strReferences)
                    For i = 0 To intUBound
                        If strReferences(i) <> "" Then
                            ' The key is the reference plus the collection identifier, and the
                            ' count relation index is added only when mblnMultipleReferences is
                            ' set. For example, "A" with identifier "_c" and index "2" gives
                            ' "A_c2", or "A_c" otherwise.
                            strControlKey = IIf(mblnMultipleReferences, strReferences(i) + pstrCollectionIdentifier + pstrCountRelationIndex, strReferences(i) + pstrCollectionIdentifier)

                            Try
                                ' Collection.Item throws for an unknown key. The Catch block uses
                                ' that to create the first group for the key and store it under
                                ' the same key.
                                objReferenceControls = mcolReferenceControls.Item(strControlKey)
                                objReferenceControls.Add(PicHelp)

                            Catch ex As Exception
                                objReferenceControls = New Collection()
                                objReferenceControls.Add(PicHelp)

                                mcolReferenceControls.Add(objReferenceControls, strControlKey)
                            End Try
                        End If
                    Next i

                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AddHelpIcon")
        End Try

        Return PicHelp

    End Function
    Private Sub HandleToolTipMouseOver(sender As Object, e As EventArgs)
        Utils.ShowToolTip(sender)
    End Sub
    Private Sub HandleToolTipMouseLeave(sender As Object, e As EventArgs)
        Utils.CloseToolTip()
    End Sub
    ''' <summary>
    ''' Creates a white, auto-sized label from the given text and registers it in the compliance and
    ''' reference collections under the same key rules as AddHelpIcon.
    ''' </summary>
    Private Function AddNewLabel(ByVal pintLeft As Integer, ByVal pintTop As Integer, ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String, ByVal pblnIsComplianceParameter As Boolean, ByVal pstrReferenceID As String, ByVal pstrCollectionIdentifier As String, ByVal pstrControlIndex As String, ByVal pstrCountRelationIndex As String) As Control
        Dim Label As New Label ' Creating new Label
        Dim strReferences() As String
        Dim strControlKey As String
        Dim objReferenceControls As Collection
        Dim i As Integer
        Dim intUBound As Integer

        Try
            Label.Font = mobjControlFont

            Label.Left = pintLeft
            Label.Top = pintTop
            Label.Text = pstrText
            Using objGraphics As Graphics = Label.CreateGraphics
                ' Width is the measured text width plus 20 pixels of padding. Height is then
                ' measured with that width as the wrap limit, plus 10, so text that wraps gets a
                ' taller label.
                Label.Width = CInt(objGraphics.MeasureString(Label.Text, Label.Font).Width + 20)
                Label.BackColor = Color.White
                Label.Height = CInt(objGraphics.MeasureString(Label.Text, Label.Font, Label.Width).Height + 10)
            End Using
            Label.Name = pstrControlIndex + " " + pstrName
            Label.Tag = pstrTag
            Label.Visible = True

            ' The function's return value is set here, before registration, so a failure while
            ' registering still returns the label.
            AddNewLabel = Label

            If pblnIsComplianceParameter Then
                mcolComplianceControls.Add(Label)
            End If
            If pstrReferenceID <> "" Then
                strReferences = pstrReferenceID.Split(",")
                If Utils.IsVarArrayFilled(strReferences) Then
                    intUBound = UBound(strReferences)
                    For i = 0 To intUBound
                        If strReferences(i) <> "" Then
                            strControlKey = IIf(mblnMultipleReferences, strReferences(i) + pstrCollectionIdentifier + pstrCountRelationIndex, strReferences(i) + pstrCollectionIdentifier)

                            Try
                                objReferenceControls = mcolReferenceControls.Item(strControlKey)
                                objReferenceControls.Add(Label)

                            Catch ex As Exception
                                objReferenceControls = New Collection()
                                objReferenceControls.Add(Label)

                                mcolReferenceControls.Add(objReferenceControls, strControlKey)
                            End Try
                        End If
                    Next i

                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AddNewLabel")
        End Try

    End Function

    ''' <summary>
    ''' Adds the group box straight to the editor form's Controls before it is styled.
    ''' AssignControlValues later gives it its indexed name.
    ''' </summary>
    Private Function AddNewGroupBox() As Control
        Try
            Dim Grpbox As New GroupBox ' Creating new group box
            mfrmInteractionXMLEditor.Controls.Add(Grpbox)
            Grpbox.Font = mobjControlFont

            Grpbox.Visible = True
            AddNewGroupBox = Grpbox

        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AddNewGrouBox")
        End Try

    End Function

    Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.ShowHelp")
        End Try

    End Sub

    Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.ShowHelp")
        End Try

    End Sub

    ''' <summary>
    ''' Empties the shared help label. It is a handler with an event-handler signature.
    ''' </summary>
    Private Sub ClearHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            mctrlHelpLabel.Text = ""
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.ClearHelp")
        End Try

    End Sub
    ''' <summary>
    ''' Applies only the arguments that differ from Nothing. For an Integer, Nothing equals 0, so a
    ''' top, left or width of 0 is never applied. For a String, Nothing compares equal to "", so
    ''' empty text, name or tag values are skipped as well.
    ''' </summary>
    Private Sub AssignControlValues(ByVal pctrlControl As Control, ByVal pintLeft As Integer, ByVal pintTop As Integer,
                                ByVal pstrName As String, ByVal pstrText As String,
                                ByVal pstrTag As String, ByVal pintWidth As Integer, _
                                 Optional ByVal pObjContainer As Control = Nothing)
        Try
            pctrlControl.Font = mobjControlFont


            If pintTop <> Nothing Then
                pctrlControl.Top = pintTop
                If pObjContainer IsNot Nothing Then
                    pctrlControl.Top = pintTop
                Else
                    pctrlControl.Top = pintTop
                End If

            End If
            If pintLeft <> Nothing Then
                If pObjContainer IsNot Nothing Then
                    pctrlControl.Left = pintLeft
                Else
                    pctrlControl.Left = pintLeft
                End If

            End If

            ' A group box name is prefixed with the running controlIndx counter, which is then
            ' advanced, so two group boxes given the same name still get different Names ("4
            ' Limits", "5 Limits").
            If pstrName <> Nothing Then
                If TypeOf pctrlControl Is GroupBox Then
                    pctrlControl.Name = controlIndx.ToString + " " + pstrName
                    controlIndx = controlIndx + 1
                Else
                    pctrlControl.Name = pstrName
                End If
            End If

            If pstrText <> Nothing Then
                pctrlControl.Text = pstrText
            End If

            If pstrTag <> Nothing Then
                pctrlControl.Tag = pstrTag
            End If

            ' The width argument is added to the control's current width rather than replacing it.
            If pintWidth <> Nothing Then
                pctrlControl.Width = pctrlControl.Width + pintWidth
            End If

        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AssignControlValues")
        End Try

    End Sub

    ''' <summary>
    ''' Styles and positions a control. When its Tag holds a companion control, that companion is
    ''' moved along with it. Positioning must happen before the Tag is overwritten near the end,
    ''' because after that the companion can no longer be reached.
    ''' </summary>
    Private Sub AssignControlProperties(ByVal pctrlControl As Control, ByVal pintTop As Integer, ByVal pintLeft As Integer,
                                        ByVal pstrName As String, ByVal pstrText As String, ByVal pstrTag As String)
        Try

            If TypeOf pctrlControl Is TextBox Then
                ' A text box uses the interaction's own font only when both the font name and the
                ' font size are set. Otherwise it falls back to the shared control font.
                If InteractionObject.TextFontName IsNot Nothing And InteractionObject.TextFontSize IsNot Nothing Then
                    pctrlControl.Font = Utils.ReturnFont(InteractionObject.TextFontName,
                                                        InteractionObject.TextFontSize, False, False, False)
                Else
                    pctrlControl.Font = mobjControlFont
                End If
            Else
                pctrlControl.Font = mobjControlFont
            End If

            If pintTop <> Nothing Then
                pctrlControl.Top = pintTop
                If TypeOf pctrlControl.Tag Is Control Then
                    pctrlControl.Tag.Top = pintTop
                End If

            End If

            If pintLeft <> Nothing Then
                ' When the companion is a text box, it takes pintLeft and this control moves 165
                ' pixels to the right of it. Any other companion control gets an offset of 105.
                ' For example, pintLeft 10 places the control at 175 or 115.
                If TypeOf pctrlControl.Tag Is TextBox Then
                    pctrlControl.Tag.Font = mobjControlFont
                    pctrlControl.Tag.Left = pintLeft
                    pctrlControl.Left = pintLeft + 165

                ElseIf TypeOf pctrlControl.Tag Is Control Then
                    pctrlControl.Tag.Left = pintLeft

                    pctrlControl.Left = pintLeft + 105
                Else
                    pctrlControl.Left = pintLeft
                End If

            End If

            If pstrName <> Nothing Then
                pctrlControl.Name = pstrName
            End If


            If pstrText <> Nothing Then
                pctrlControl.Text = pstrText
            End If

            ' Replacing Tag here breaks the link to the companion control, so any later call can
            ' no longer move that companion.
            If pstrTag <> Nothing Then
                pctrlControl.Tag = pstrTag
            End If

            ' Buttons get a tooltip. The "..." button uses localized string 134, and every other
            ' button repeats its own caption.
            If TypeOf pctrlControl Is Button Then
                If pctrlControl.Text = "..." Then
                    mfrmInteractionXMLEditor.ToolTip1.SetToolTip(pctrlControl, Utils.GetString(134))
                Else
                    'added to show text in tooltip
                    mfrmInteractionXMLEditor.ToolTip1.SetToolTip(pctrlControl, pctrlControl.Text)
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AssignControlProperties")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a hidden, scrollable white panel for one parameter. It is hosted in the splitter's
    ''' second pane when either the right or bottom layout flag is set, and in the first pane
    ''' otherwise. Its bounds are copied from InputParameterPanel. The panel's Tag keeps the
    ''' parameter so that Panel_GotFocus can find it later.
    ''' </summary>
    Private Function AddNewPanel(Optional ByVal paramParameter As InputParameter = Nothing,
                                        Optional ByVal Left As Integer = 280,
                                        Optional ByVal Top As Integer = 564,
                                        Optional ByVal Width As Integer = 504,
                                        Optional ByVal Height As Integer = 164) As Panel
        Dim pnlTemp As New Panel
        Try
            If frmInteractionEditor.RightFlag = True Or frmInteractionEditor.BottomFlag = True Then
                mfrmInteractionXMLEditor.SplitContainer1.Panel2.Controls.Add(pnlTemp)
            Else
                mfrmInteractionXMLEditor.SplitContainer1.Panel1.Controls.Add(pnlTemp)
            End If

            pnlTemp.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Top

            pnlTemp.Visible = False
            pnlTemp.Left = mfrmInteractionXMLEditor.InputParameterPanel.Left
            pnlTemp.Top = mfrmInteractionXMLEditor.InputParameterPanel.Top

            pnlTemp.Width = mfrmInteractionXMLEditor.InputParameterPanel.Width
            pnlTemp.Height = mfrmInteractionXMLEditor.InputParameterPanel.Height
            pnlTemp.AutoScroll = True
            pnlTemp.BorderStyle = BorderStyle.None
            pnlTemp.BackColor = Color.White
            pnlTemp.TabStop = True
            pnlTemp.TabIndex = 2
            pnlTemp.Tag = paramParameter


            AddHandler pnlTemp.GotFocus, AddressOf Panel_GotFocus

            Return pnlTemp

        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AddNewPanel")
        End Try

    End Function

    ''' <summary>
    ''' When a parameter panel gains focus and its InputParameter reports that its collection size
    ''' has changed, the panel's controls are laid out again. Tag and IsCollectionSizeChanged are
    ''' reached through late binding on sender.
    ''' </summary>
    Private Sub Panel_GotFocus(sender As Object, e As EventArgs)
        If TypeOf (sender.Tag) Is InputParameter AndAlso sender.Tag.IsCollectionSizeChanged Then
            Attribute.RearrangePanelControls(sender)
        End If
    End Sub

    ''' <summary>
    ''' Adds a fixed 184x516 bordered tree view at (0, 8) on the editor form. It holds a root node
    ''' named after the interaction and an input-parameters child node. The view is returned, not
    ''' the child node that is assigned last.
    ''' </summary>
    Private Function AddInteractionTree() As TreeView
        Try
            Dim objInteractionTreeView As New TreeView
            Dim objInteractionTreeNode As TreeNode

            mfrmInteractionXMLEditor.Controls.Add(objInteractionTreeView)
            objInteractionTreeView.Visible = True
            objInteractionTreeView.Left = 0
            objInteractionTreeView.Top = 8
            objInteractionTreeView.Width = 184
            objInteractionTreeView.Height = 516
            objInteractionTreeView.BorderStyle = BorderStyle.FixedSingle

            objInteractionTreeNode = New TreeNode(musrInteraction.InteractionName)
            objInteractionTreeView.Nodes.Add(objInteractionTreeNode)

            objInteractionTreeNode = objInteractionTreeNode.Nodes.Add(Utils.INPUT_PARAMETERS)

            Return objInteractionTreeView
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.AddInteractionTree")
        End Try

    End Function

    ''' <summary>
    ''' Adds a top-level node to mInteractionTree. For the input, output and input/output parameter
    ''' nodes, the match on the name ignores case, and the node and the matching panel point to each
    ''' other through their Tags, so either one can be found from the other. Any other name gets a
    ''' node with no Tag. If an exception occurs, Nothing is returned and nothing is logged.
    ''' </summary>
    Private Function CreateInteractionTree(ByVal pTreeNodeName As String, Optional ByVal pIsInteractionNodeCreated As Boolean = False) As TreeNode
        Dim objTreeNode As TreeNode
        Try

            objTreeNode = mInteractionTree.Nodes.Add(pTreeNodeName)

            If UCase(pTreeNodeName) = Utils.INPUT_PARAMETERS.ToUpper Then
                objTreeNode.Tag = mfrmInteractionXMLEditor.InputParameterPanel
                mfrmInteractionXMLEditor.InputParameterPanel.Tag = objTreeNode

            ElseIf UCase(pTreeNodeName) = Utils.OUTPUT_PARAMETERS.ToUpper Then
                objTreeNode.Tag = mfrmInteractionXMLEditor.OutputParameterPanel
                mfrmInteractionXMLEditor.OutputParameterPanel.Tag = objTreeNode

            ElseIf UCase(pTreeNodeName) = "INPUTOUTPUT PARAMETERS" Then
                objTreeNode.Tag = mfrmInteractionXMLEditor.InputOutputParameterPanel
                mfrmInteractionXMLEditor.InputOutputParameterPanel.Tag = objTreeNode

            End If

            Return objTreeNode
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Wraps the text in a new TreeNode, which is not attached to any tree.
    ''' </summary>
    Private Function CreateTreeNode(ByVal pstrNodeText As String) As TreeNode
        Dim objTreeNode As TreeNode
        Try

            objTreeNode = New TreeNode(pstrNodeText)

            Return objTreeNode
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.CreateTreeNode")
        End Try


    End Function

    ''' <summary>
    ''' Writes the storyboard as a Unicode HTML file in the temp folder, overwriting any existing
    ''' file of that name. It returns True once the file is closed, and False after logging any
    ''' failure.
    ''' </summary>
    Private Function CreateStoryBoardHTMLFile(ByVal pstrStoryBoardText As String, ByVal strHtmlFilename As String) As Boolean
        Dim objFSO As Object
        Dim strSBHTMLFile As String
        Dim objSBFile As Object
        Dim strLine As String

        Try

            strSBHTMLFile = Utils.mstrTempFolderPath + "\" + strHtmlFilename

            ' Uses the late-bound Scripting.FileSystemObject COM component. The True, True
            ' arguments to CreateTextFile mean overwrite and Unicode.
            objFSO = CreateObject("Scripting.FileSystemObject")
            objSBFile = objFSO.CreateTextFile(strSBHTMLFile, True, True)

            objSBFile.WriteLine("<HTML>")
            objSBFile.WriteLine("<HEAD>")

            objSBFile.WriteLine("<script language=""Javascript"">")
            ' The page's ShowParameter script only sets document.title, so the hosting browser
            ' control can read a clicked value from the document title.
            objSBFile.WriteLine("function ShowParameter(str)")
            objSBFile.WriteLine("{")
            objSBFile.WriteLine("document.title=str;")
            objSBFile.WriteLine("}")
            objSBFile.WriteLine("</script>")
            objSBFile.WriteLine("</HEAD>")
            objSBFile.WriteLine("<BODY onContextMenu=""return false"" style=""border:none"">")
            ' Each href becomes an onclick handler inside a blue underline. For example, <a
            ' href="ShowParameter('X')">X</a> turns into <u style="COLOR: mediumblue"><a
            ' style="CURSOR: hand" onclick="ShowParameter('X')">X</a></u>. Only the exact
            ' lowercase and uppercase forms are matched, so a mixed-case tag such as <a HREF is
            ' left unchanged.
            strLine = pstrStoryBoardText.Replace("<a href", "<u style=""COLOR: mediumblue""><a style=""CURSOR: hand"" onclick")
            strLine = strLine.Replace("</a>", "</a></u>")
            strLine = strLine.Replace("<A href", "<u style=""COLOR: mediumblue""><a style=""CURSOR: hand"" onclick")
            strLine = strLine.Replace("</A>", "</a></u>")
            ' The whole converted text goes into one Arial 10pt paragraph, written as a single
            ' line.
            strLine = "<P style=""FONT-FAMILY: Arial; font-size:10pt; "">" + strLine + "</P>"
            objSBFile.WriteLine(strLine)
            objSBFile.WriteLine("</BODY>")
            objSBFile.WriteLine("</HTML>")

            objSBFile.Close()
            objSBFile = Nothing
            objFSO = Nothing

            Return True
        Catch ex As Exception
            Utils.LogException(ex, "InteractionInterface.CreateStoryBoardHTMLFile")
            Return False
        End Try
    End Function

End Class 'InteractionInterface
