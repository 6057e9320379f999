' Runs the interaction editor's layout and information panels. It swaps the contents of
' SplitContainer1's two panels through two holding panels when the layout switches to the right,
' builds and shows a modal HTML5 preview dialog, and fills the more-info panel from a per-pack XML
' file. The right-layout switch shares the RightFlag, LeftFlag and BottomFlag state and the
' holding panels pnlSplitterTemp and pnlSplitterTempr, which are emptied at the end of each call.
' ShowInteractionData hands each XML child element to a layout routine that adds controls to
' pnlMoreInfoDesc, with LeftPicBoxValue carrying the next left position between calls. Most
' methods log exceptions through LogException instead of rethrowing them.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports REnginePermitManager.Permit
Imports REnginePublisher
Imports REngineInteractionManager

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hands back the same control it was given. If anything throws, the exception is logged and
    ''' the function falls through, so the caller receives Nothing.
    ''' </summary>
    Private Function InnerControls(ByVal c As Control) As Control

        Try
            If c.Controls.Count <> 0 Then
                Dim ctr As Control
                For Each ctr In c.Controls
                    c.Controls.Add(ctr)
                Next
            End If
            Return c
        Catch ex As Exception
            LogException(ex, "InnerControls()")
        End Try
    End Function

    ''' <summary>
    ''' Moves a container control into SplitContainer1.Panel2. Both branches end by adding c to
    ''' Panel2. In WinForms, adding a control to a new parent detaches it from its old one, so c
    ''' leaves pnlSplitterTemp when btnRight_Click calls this.
    ''' </summary>
    Private Sub AddpanelControls1(ByVal c As Control)
        Try
            If c.Controls.Count <> 0 Then

                Dim ctr As Control
                Dim innerControl As Control
                For Each ctr In c.Controls
                    If ctr.Controls.Count <> 0 Then
                        innerControl = InnerControls(ctr)
                        c.Controls.Add(ctr)
                    Else
                        c.Controls.Add(ctr)
                    End If
                Next
                SplitContainer1.Panel2.Controls.Add(c)
            Else
                SplitContainer1.Panel2.Controls.Add(c)
            End If
        Catch ex As Exception
            LogException(ex, "AddpanelControls1()")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when RightFlag is false. It makes the splitter vertical and leaves RightFlag as
    ''' the only flag set. Coming from the bottom layout, only the orientation changes. Otherwise
    ''' the two panels' contents are exchanged: Panel1 goes to pnlSplitterTemp, Panel2 goes to
    ''' pnlSplitterTempr, then pnlSplitterTempr fills Panel1 and pnlSplitterTemp fills Panel2. Sizes
    ''' and the splitter position are recomputed afterwards.
    ''' </summary>
    Public Sub btnRight_Click()

        Try

            If Not RightFlag Then
                OrientationFlag = False

                If (BottomFlag) Then
                    SplitContainer1.Orientation = Orientation.Vertical
                    LeftFlag = False
                    BottomFlag = False
                    RightFlag = True


                Else


                    SplitContainer1.Orientation = Orientation.Vertical
                    LeftFlag = False
                    BottomFlag = False
                    RightFlag = True

                    Dim i As Integer

                    ' The loop bound is read once, and each pass takes Controls(0). A childless
                    ' control moved to a holding panel leaves Panel1, so index 0 then names the
                    ' next one. With 3 controls, the loop runs 3 times, each time on the current
                    ' first control.
                    For i = 0 To SplitContainer1.Panel1.Controls.Count - 1
                        If SplitContainer1.Panel1.Controls(0).Controls.Count <> 0 Then
                            AddControls(SplitContainer1.Panel1.Controls(0))
                        Else
                            pnlSplitterTemp.Controls.Add((SplitContainer1.Panel1.Controls(0)))
                        End If
                    Next

                    For i = 0 To SplitContainer1.Panel2.Controls.Count - 1
                        If SplitContainer1.Panel2.Controls(0).Controls.Count <> 0 Then
                            AddControls1(SplitContainer1.Panel2.Controls(0))
                        Else
                            pnlSplitterTempr.Controls.Add(SplitContainer1.Panel2.Controls(0))
                        End If
                    Next

                    ' Panel1 is emptied before it is refilled, so it ends up holding only what
                    ' came from Panel2 by way of pnlSplitterTempr.
                    SplitContainer1.Panel1.Controls.Clear()
                    For i = 0 To pnlSplitterTempr.Controls.Count - 1
                        If pnlSplitterTempr.Controls(0).Controls.Count <> 0 Then
                            AddpanelControls(pnlSplitterTempr.Controls(0))
                        Else
                            SplitContainer1.Panel1.Controls.Add(pnlSplitterTempr.Controls(0))
                        End If

                    Next

                    SplitContainer1.Panel2.Controls.Clear()
                    For i = 0 To pnlSplitterTemp.Controls.Count - 1
                        If pnlSplitterTemp.Controls(0).Controls.Count <> 0 Then
                            AddpanelControls1(pnlSplitterTemp.Controls(0))
                        Else
                            SplitContainer1.Panel2.Controls.Add(pnlSplitterTemp.Controls(0))
                        End If

                    Next


                End If
                adjustheightwidth()
                CalculateMaxHeight()
                ' A stored distance is measured from the right edge. For example, a width of 800
                ' and a value of 300 give a splitter distance of 500. With no stored value it is
                ' half the width, 400.
                If SplitterDistanceValue <> 0 Then


                    SplitContainer1.SplitterDistance = (SplitContainer1.Width - SplitterDistanceValue)
                Else
                    SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2)
                End If

                ' In the default view the alignment overrides the distance set above. With
                ' FlashPanel 500 wide and the container 800 wide, "Right" gives 525 and "Left"
                ' gives 800 - 500 - 35 = 265. Any other alignment keeps the earlier value.
                If DefaultViewRadioButton.Checked Then
                    If (DCAlignment = "Right") Then
                        SplitContainer1.SplitterDistance = FlashPanel.Width + 25
                    ElseIf (DCAlignment = "Left") Then
                        SplitContainer1.SplitterDistance = SplitContainer1.Width - FlashPanel.Width - 35
                    End If
                End If

                ' Keeps the more-info panels above the controls that were just moved into the
                ' panels.
                pnlMoreInfoTitle.BringToFront()
                pnlMoreInfoDesc.BringToFront()

            End If

            ' Both holding panels are cleared on every call, including when the layout was already
            ' on the right.
            pnlSplitterTemp.Controls.Clear()
            pnlSplitterTempr.Controls.Clear()

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.btnRight_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the browser's major version from a throwaway WebBrowser, shows the disabled images on
    ''' all three tabs, and builds the preview through InteractionModel. It then shows
    ''' frmInteractivityPreview modally, with either a sized browser or its message panel. Finally
    ''' re-enables the tabs and disposes the dialog on every path.
    ''' </summary>
    Public Sub tabHTML5_Preview_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim DialogObject As frmInteractivityPreview
        Try
            Dim objInteractivityModel As New InteractionModel
            Dim strFullpath As String = String.Empty
            Dim Installedversion() As String
            Dim Version As Object
            Dim boolRefreshFlag As Boolean = False
            Dim vsplit As Object = mgstrPicturePath.Split("\")
            Dim strPath As String = String.Empty
            Dim objBrowser As New WebBrowser
            Version = objBrowser.Version.ToString()
            objBrowser.Dispose()
            ' A version such as "11.0.9600.1" splits on dots, and only the first part, "11", is
            ' kept for the check below.
            Installedversion = Version.split(".")
            Version = Installedversion(0)

            tabEditor.Visible = False
            tabEditor_dis.Visible = True
            tabQuickview.Visible = False
            tabQuickview_dis.Visible = True

            tabHTML5_Preview_dis.Visible = True
            tabHTML5_Preview.Visible = False

            ' Derives the interaction file path from the picture folder. For
            ' "C:\W\Course\Pictures\", the split gives 5 parts, so "\Pictures" is replaced by
            ' "\Course.int" everywhere it occurs. The final character is then removed, giving
            ' "C:\W\Course\Course.int". Fewer than three parts make the index throw, which the
            ' Catch handles.
            strPath = mgstrPicturePath.Replace("\" + vsplit(vsplit.Length - 2), "\" + vsplit(vsplit.Length - 3) + ".int")
            strPath = strPath.Remove(strPath.Length - 1, 1)
            objInteractivityModel.InteractivityPath = strPath

            ' The presence of trial.xml in the temp folder becomes the refresh flag passed to
            ' HTMLPublishPreview.
            If (System.IO.File.Exists(mstrTempFolderPath & "\trial.xml")) Then
                boolRefreshFlag = True
            Else
                boolRefreshFlag = False
            End If

            objInteractivityModel.TempFolderPath = mstrTempFolderPath
            objInteractivityModel.SetINIManager(INIManager)
            objInteractivityModel.GetDetails()
            DialogObject = New frmInteractivityPreview
            ' The customised size is copied from the width and height only after GetDetails has
            ' run on the model.
            objInteractivityModel.CustomizedWidth = CStr(objInteractivityModel.InteractivityWidth)
            objInteractivityModel.CustomizedHeight = CStr(objInteractivityModel.InteractivityHeight)

            If Convert.ToInt32(Version) < 9 Or Is_IE_Compatible = False Then  ' For IE Version Less than 9 and for compatbility mode Display Error Message Overriding Blank Webbrowser
                DialogObject.lblTitle.Text = "HTML5 Preview"
                DialogObject.web_HTML5Preview.Visible = False
                DialogObject.pnlWebBrowserContainer.Visible = False
                DialogObject.pnlIEmsg.Visible = True
                DialogObject.lblIEmsg.Visible = True
            Else
                objInteractivityModel.HTMLPublishPreview(boolRefreshFlag)

                ' If the dialog has no browser control, one is created with fixed bounds (62, 210,
                ' 400 x 280) and script error prompts suppressed.
                If DialogObject.web_HTML5Preview Is Nothing Then
                    DialogObject.web_HTML5Preview = New System.Windows.Forms.WebBrowser
                    DialogObject.web_HTML5Preview.Parent = MainPanel
                    DialogObject.web_HTML5Preview.Top = 210
                    DialogObject.web_HTML5Preview.Left = 62
                    DialogObject.web_HTML5Preview.Height = 280
                    DialogObject.web_HTML5Preview.Width = 400
                    DialogObject.web_HTML5Preview.ScriptErrorsSuppressed = True
                    DialogObject.web_HTML5Preview.BringToFront()
                End If

                ' Content smaller than the container is centred, with 15 pixels of slack. A
                ' container 600 wide with content 400 wide gives Left = 300 - 200 = 100 and Width
                ' = 415. Content at least as large as the container keeps the existing position
                ' and size on that axis.
                If objInteractivityModel.SwfWidth < DialogObject.pnlWebBrowserContainer.Width Then
                    DialogObject.web_HTML5Preview.Left = CInt(DialogObject.pnlWebBrowserContainer.Width / 2 - objInteractivityModel.SwfWidth / 2)
                    DialogObject.web_HTML5Preview.Width = objInteractivityModel.SwfWidth + 15
                End If
                If objInteractivityModel.SwfHeight < DialogObject.pnlWebBrowserContainer.Height Then
                    DialogObject.web_HTML5Preview.Top = CInt(DialogObject.pnlWebBrowserContainer.Height / 2 - objInteractivityModel.SwfHeight / 2)
                    DialogObject.web_HTML5Preview.Height = objInteractivityModel.SwfHeight + 15
                End If

                ' When the content exactly fills the container, the browser takes the exact
                ' content size with no slack.
                If objInteractivityModel.SwfWidth = DialogObject.pnlWebBrowserContainer.Width AndAlso _
                   objInteractivityModel.SwfHeight = DialogObject.pnlWebBrowserContainer.Height Then
                    DialogObject.web_HTML5Preview.Height = objInteractivityModel.SwfHeight
                    DialogObject.web_HTML5Preview.Width = objInteractivityModel.SwfWidth
                End If

                DialogObject.lblTitle.Text = "HTML5 Preview" + " - " + CStr(objInteractivityModel.SwfWidth) + " X " + CStr(objInteractivityModel.SwfHeight)
                DialogObject.web_HTML5Preview.Visible = True
                DialogObject.web_HTML5Preview.ScrollBarsEnabled = False
                ' The page is expected at
                ' InteractivityFolderPath\Preview\HTML5_Publish\<InteractivityName>.html, the
                ' folder HTMLPublishPreview was asked to build.
                strFullpath = objInteractivityModel.InteractivityFolderPath & "\Preview\" & "HTML5_Publish" & "\" & _
                           objInteractivityModel.InteractivityName & ".html"

                DialogObject.web_HTML5Preview.Navigate(strFullpath)
                DialogObject.web_HTML5Preview.Visible = True
                DialogObject.pnlWebBrowserContainer.Visible = True
                DialogObject.pnlIEmsg.Visible = False
                DialogObject.lblIEmsg.Visible = False
            End If

            ' Blocks until the user closes the dialog. Only after that does the Finally block
            ' restore the tabs and dispose the dialog.
            DialogObject.ShowDialog()

        Catch ex As Exception
            ' On failure this switches the dialog to its message panel and shows it. Finally
            ' restores the tab images on both paths.
            If Not DialogObject Is Nothing Then
                DialogObject.lblTitle.Text = "HTML5 Preview"
                DialogObject.web_HTML5Preview.Visible = False
                DialogObject.pnlWebBrowserContainer.Visible = False
                DialogObject.pnlIEmsg.Visible = True
                DialogObject.lblIEmsg.Visible = True
            End If
            LogException(ex, "frmInteractionEditor.vb.tabHTML5_Preview_Click")
            Try
                ' The second attempt to show the dialog runs only if it is not already on screen.
                ' It has its own Try, so a failure there is logged and cannot escape the handler.
                If Not DialogObject Is Nothing AndAlso Not DialogObject.Visible Then
                    DialogObject.ShowDialog()
                End If
            Catch ex2 As Exception
                LogException(ex2, "frmInteractionEditor.vb.tabHTML5_Preview_Click")
            End Try
        Finally
            ' Only one of the editor and quick-view tabs is re-enabled, chosen by
            ' mblnInteractivityPreviewMode. The other keeps the disabled image set at the start.
            tabHTML5_Preview_dis.Visible = False
            tabHTML5_Preview.Visible = True
            If (mblnInteractivityPreviewMode = True) Then
                tabQuickview.Visible = True
                tabQuickview_dis.Visible = False
            Else
                tabEditor.Visible = True
                tabEditor_dis.Visible = False
            End If
            If Not DialogObject Is Nothing Then
                DialogObject.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Does anything only when a document is loaded: it blanks the page, then disposes the control
    ''' and sets the field to Nothing, so the browser must be recreated before it is used again.
    ''' With no document loaded, the control is left untouched.
    ''' </summary>
    Public Sub ResetWebBrowser()
        Try
            If web_HTML5Preview.Document IsNot Nothing Then
                web_HTML5Preview.Document.Body.InnerHtml = String.Empty
                web_HTML5Preview.DocumentText = String.Empty
                web_HTML5Preview.Refresh()
                web_HTML5Preview.Dispose()
                web_HTML5Preview = Nothing
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ResetWebBrowser")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the HTML5 preview tab back from its disabled image to its enabled one.
    ''' </summary>
    Public Sub tabHTML5_Preview_dis1()
        tabHTML5_Preview_dis.Visible = False
        tabHTML5_Preview.Visible = True
    End Sub

    ''' <summary>
    ''' Expands the more-info area: the two arrow pictures swap so only the collapse one shows, the
    ''' description appears, and the title returns to its stored top position.
    ''' </summary>
    Private Sub picMoreInfo1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picMoreInfo1.Click

        picMoreInfo1.Visible = False
        picMoreInfo2.Visible = True
        pnlMoreInfoDesc.Visible = True
        pnlMoreInfoTitle.Top = pnlMoreInfoTitleTop

    End Sub

    ''' <summary>
    ''' Collapses the more-info area by hiding the description and moving the title down by the
    ''' description's height, the reverse of picMoreInfo1_Click.
    ''' </summary>
    Private Sub picMoreInfo2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picMoreInfo2.Click

        picMoreInfo1.Visible = True
        picMoreInfo2.Visible = False
        pnlMoreInfoDesc.Visible = False
        pnlMoreInfoTitle.Top = pnlMoreInfoTitle.Top + pnlMoreInfoDesc.Height
        pnlMoreInfoTitle.BringToFront()
        pnlMoreInfoDesc.BringToFront()
    End Sub

    ''' <summary>
    ''' Picks the pack's XML file, refreshes local data, then fills the more-info panel from the
    ''' element whose name matches the current interaction. If no element matches, the element named
    ''' "commontoall" is used instead. The element's type attribute decides which layout routine
    ''' each child is passed to.
    ''' </summary>
    Public Sub ShowInteractionData()
        Dim infoText As String
        Dim interactionXMLPath As String
        Dim Title As String
        Dim linkurl As String
        Dim InteractionpackageName As String
        Dim picPath As String
        Dim picLeft As Integer = 0
        Dim ReadMoreUrl As String
        Dim Interactiontitle As String
        Dim Panelheading As String
        Dim XMLDoc As XmlDocument = New XmlDocument()
        Dim InteractionNode As XmlNode
        Dim interNode As XmlNode
        Dim subInteractionNode As XmlNode
        Dim subInteractionNode1 As XmlNode
        Dim DataFlag As Boolean = False
        Dim attributeString As String
        Dim attributeString1 As String
        Dim Interactionname As String

        linkurl = String.Empty
        Panelheading = String.Empty

        Try
            InteractionpackageName = InteractionObject.InteractionPack

            ' One pack name, compared without regard to case, is swapped for another. Spaces are
            ' then stripped, so a pack "My Pack" looks for LOCAL_PATH + "MyPack.xml".
            If InteractionpackageName.ToLower.Equals("it pack") Then
                InteractionpackageName = "Belrivo Essential Pack"
            End If

            InteractionpackageName = InteractionpackageName.Replace(" ", "")
            ' If neither branch matches, interactionXMLPath stays Nothing. File.Exists then
            ' returns False below, and the panel is left unfilled.
            If File.Exists(LOCAL_PATH + InteractionpackageName + ".xml") Then
                interactionXMLPath = LOCAL_PATH + InteractionpackageName + ".xml"
            ElseIf InteractionpackageName = "BelrivoHTML5Pack" Then
                interactionXMLPath = LOCAL_PATH + "BelrivoHTML5TurboPack.xml"
                InteractionpackageName = "BelrivoHTML5TurboPack"
            End If

            ' These shared names are set before UpdateLocalXml and MoveInteractionDataAssets run.
            XML_FILE_PATH = InteractionpackageName + ".xml"
            XML_NAME = InteractionpackageName

            UpdateLocalXml()
            MoveInteractionDataAssets()

            ' Resets the running left position so the first image starts at the panel's left edge.
            ' SetDataForThreeImages advances it after each image.
            LeftPicBoxValue = picLeft
            If File.Exists(interactionXMLPath) Then
                ' With no resolver, the load fetches no external DTDs or entities.
                XMLDoc.XmlResolver = Nothing
                XMLDoc.Load(interactionXMLPath)

                If Not XMLDoc Is Nothing Then
                    ' A file without an InteractionData element leaves the node as Nothing.
                    ' Reading its children then throws, and the exception is logged.
                    InteractionNode = XMLDoc.SelectSingleNode("//InteractionData")
                    For Each interNode In InteractionNode.ChildNodes
                        Interactionname = GetAttributeValue(interNode, "name")

                        ' Names are compared exactly, including case. Every matching element is
                        ' processed, and any match stops the "commontoall" fallback from running.
                        If Interactionname = InteractionObject.InteractionName Then
                            Interactiontitle = GetAttributeValue(interNode, "type")
                            Panelheading = GetAttributeValue(interNode, "panelheading")
                            lblMoreInfo.Text = Panelheading
                            DataFlag = True
                            For Each subInteractionNode In interNode.ChildNodes
                                picPath = GetAttributeValue(subInteractionNode, "path")
                                If Interactiontitle = "OnlyImage" Then
                                    Title = GetAttributeValue(subInteractionNode, "title")
                                    linkurl = GetAttributeValue(subInteractionNode, "linkurl")

                                    ' The image layout depends on how many children the element
                                    ' has: exactly 3 uses the three-image routine and exactly 2
                                    ' the two-image one. Any other count adds nothing.
                                    If interNode.ChildNodes.Count = 3 Then
                                        SetDataForThreeImages(picPath, Title, LeftPicBoxValue, linkurl)
                                    ElseIf interNode.ChildNodes.Count = 2 Then
                                        SetDataForTwoImages(picPath, Title, LeftPicBoxValue, linkurl)
                                    End If

                                ElseIf Interactiontitle = "TextandImage" Then
                                    infoText = GetAttributeValue(subInteractionNode, "text")
                                    attributeString = GetAttributeValue(subInteractionNode, "title")
                                    attributeString1 = GetAttributeValue(subInteractionNode, "readmore")
                                    SetDataForTextImage(picPath, infoText, attributeString1, attributeString)

                                ElseIf Interactiontitle = "OnlyText" Then
                                    infoText = GetAttributeValue(subInteractionNode, "text")
                                    attributeString = GetAttributeValue(subInteractionNode, "title")
                                    attributeString1 = GetAttributeValue(subInteractionNode, "readmore")
                                    SetDataforTextOnly(infoText, attributeString1, attributeString)

                                End If
                            Next subInteractionNode
                        End If
                    Next interNode

                    ' The fallback matches "commontoall" without regard to case. If that element
                    ' has no children, the title panel is hidden instead.
                    If Not DataFlag Then
                        For Each interNode In InteractionNode.ChildNodes
                            Interactionname = GetAttributeValue(interNode, "name")
                            If Interactionname.ToLower = "commontoall" Then
                                If interNode.ChildNodes.Count = 0 Then
                                    pnlMoreInfoTitle.Visible = False
                                Else
                                    For Each subInteractionNode1 In interNode.ChildNodes

                                        Interactiontitle = GetAttributeValue(interNode, "type")
                                        Panelheading = GetAttributeValue(interNode, "panelheading")
                                        lblMoreInfo.Text = Panelheading
                                        picPath = GetAttributeValue(subInteractionNode1, "path")
                                        If Interactiontitle = "OnlyImage" Then
                                            Title = GetAttributeValue(subInteractionNode1, "title")
                                            linkurl = GetAttributeValue(subInteractionNode1, "linkurl")

                                            If interNode.ChildNodes.Count = 3 Then
                                                SetDataForThreeImages(picPath, Title, LeftPicBoxValue, linkurl)
                                            ElseIf interNode.ChildNodes.Count = 2 Then
                                                SetDataForTwoImages(picPath, Title, LeftPicBoxValue, linkurl)
                                            End If

                                        ElseIf Interactiontitle = "TextandImage" Then
                                            infoText = GetAttributeValue(subInteractionNode1, "text")
                                            attributeString = GetAttributeValue(subInteractionNode1, "title")
                                            attributeString1 = GetAttributeValue(subInteractionNode1, "readmore")
                                            SetDataForTextImage(picPath, infoText, attributeString1, attributeString)

                                        ElseIf Interactiontitle = "OnlyText" Then
                                            infoText = GetAttributeValue(subInteractionNode1, "text")
                                            attributeString = GetAttributeValue(subInteractionNode1, "title")
                                            attributeString1 = GetAttributeValue(subInteractionNode1, "readmore")
                                            SetDataforTextOnly(infoText, attributeString1, attributeString)

                                        End If
                                    Next subInteractionNode1
                                End If
                            End If
                        Next interNode
                    End If
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ShowInteractionData")

        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when the attribute is absent. A node that is not an element, such as
    ''' a comment, makes the cast throw; that is logged and also yields an empty string.
    ''' </summary>
    Private Function GetAttributeValue(ByVal xNode As XmlNode, ByVal AttributeToFind As String) As String
        Dim sValue As String = String.Empty
        Try
            '' Get the passing attribute's value
            If CType(xNode, XmlElement).HasAttribute(AttributeToFind) Then
                sValue = xNode.Attributes(AttributeToFind).Value
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.GetAttributeValue")
        End Try
        Return sValue
    End Function

    ''' <summary>
    ''' Turns the sender's Tag into a lowercase hyphenated page name and opens it on the samples
    ''' site. The order matters: ", " and " - " are replaced before single spaces, so "Tabs,
    ''' Vertical - Style" becomes "tabs-vertical-style" rather than gaining runs of hyphens. One
    ''' name is mapped to a different page name.
    ''' </summary>
    Private Sub OpenLink(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim fileName As String = sender.tag
            If fileName.Contains(", ") = True Then
                fileName = fileName.Replace(", ", "-")
            End If
            If fileName.Contains(" - ") = True Then
                fileName = fileName.Replace(" - ", "-")
            End If
            If fileName.Contains(",") = True Then
                fileName = fileName.Replace(",", "-")
            End If
            If fileName.Contains(" ") = True Then
                fileName = fileName.Replace(" ", "-")
            End If
            If fileName.Equals("Info-Peel-Banner") Then
                fileName = "memory-aid-peeler"
            End If
            Process.Start("http://www.samples.example/elearning-interactivity-samples/" & fileName.ToLower)

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb .SampleViewOnBelrivoSite")
        End Try

    End Sub

    ''' <summary>
    ''' Passes a non-empty Tag to Process.Start, which opens it with the system's default handler.
    ''' The sender is late-bound, so any control with a Tag can use this handler.
    ''' </summary>
    Private Sub ClickHandler(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not (sender.Tag Is Nothing) And (sender.Tag <> String.Empty) Then
                System.Diagnostics.Process.Start(sender.Tag)
            End If
        Catch ex As Exception
            LogException(ex, ":ClickHandler")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one clickable picture with a caption below it to pnlMoreInfoDesc, scaled by ScreenWidth
    ''' and ScreenHeight. At scale 1 with picLeft 0 and no offset, the box sits at left 28, 120 x
    ''' 91, with a 115-wide label at left 33, top 106. LeftPicBoxValue becomes 148, so the next
    ''' image starts at 176.
    ''' </summary>
    Private Sub SetDataForThreeImages(ByVal imagePath As String, ByVal title As String, ByVal picLeft As Integer, _
                                            ByVal linkurl As String)
        Try
            Dim picBox As PictureBox = New PictureBox
            Dim lbl As Label
            picBox.Visible = True
            If (TitleSpaceOffset <= 0) Then
                picBox.Left = picLeft + (28 * ScreenWidth)
            Else
                picBox.Left = picLeft + (28 * ScreenWidth) + (TitleSpaceOffset / 4)
            End If
            picBox.Height = 91 * ScreenHeight
            picBox.Width = 120 * ScreenWidth
            picBox.Top = 10
            Try
                ' If the image fails to load, the error is swallowed and the box is still added,
                ' empty.
                picBox.Image = Image.FromFile(IMAGELOCAL_PATH + imagePath)
            Catch ex As Exception

            End Try

            picBox.SizeMode = PictureBoxSizeMode.StretchImage

            lbl = New Label
            lbl.Visible = True
            lbl.AutoSize = False
            lbl.Height = 35 * ScreenHeight
            lbl.Width = (picBox.Width) - 5
            lbl.Left = (picBox.Left + 5)
            lbl.Top = (picBox.Height) + 15
            lbl.TextAlign = ContentAlignment.TopCenter
            Try
                lbl.Text = title
            Catch ex As Exception

            End Try

            pnlMoreInfoDesc.Controls.Add(picBox)
            pnlMoreInfoDesc.Controls.Add(lbl)
            picLeft = (picBox.Left + picBox.Width)
            Try
                picBox.Tag = linkurl
            Catch ex As Exception

            End Try
            Try
                lbl.Tag = linkurl
            Catch ex As Exception

            End Try
            lbl.Cursor = Cursors.Hand
            picBox.Cursor = Cursors.Hand
            ' The read-more link is hidden in the image layout.
            lnklbReadmore.Visible = False
            LeftPicBoxValue = picLeft

            ' Both the picture and its caption open the same link through ClickHandler.
            AddHandler picBox.Click, AddressOf ClickHandler
            AddHandler lbl.Click, AddressOf ClickHandler

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.SetDataForThreeImages")
        End Try
    End Sub

End Class
