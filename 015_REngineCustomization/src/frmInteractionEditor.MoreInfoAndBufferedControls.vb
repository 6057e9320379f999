' Fills the "more info" panel at runtime with one of three layouts (picture with title and text, a
' captioned picture placed beside the previous one, or text only), storing each link target in the
' Tag of the clickable control and routing clicks to the shared ClickHandler. UpdateLocalXml
' compares a version marker fetched from the server with the version attribute of the local
' InteractionData file. When the server version is higher, it saves the server XML under
' ServerAssets and calls CountImagesToDownload and then CopyAssetsFromServer, in that order,
' because the download step keeps only names that CountImagesToDownload has put into
' ImageNameArray. The remaining methods toggle the more-info panel, place the splitter and size
' the flash control from the current Utils.DCAlignment. Two small control subclasses turn on
' double-buffered painting.
#Region "Imports Directives"
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Net
Imports System.Resources
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Windows.Forms
#End Region

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

    'Public member variables declaration

    'Private member variables declaration
#End Region

#Region "Controls"
#End Region

#Region "Methods(Private)"

    ''' <summary>
    ''' Set the data in the form like image, title and description
    ''' </summary>
    ''' <param name="path"></param>
    ''' <param name="data"></param>
    ''' <param name="readmore"></param>
    ''' <param name="title"></param>
    ''' <remarks></remarks>
    Private Sub SetDataForTextImage(ByVal path As String, ByVal data As String, ByVal readmore As String, ByVal title As String)
        ' The picture sits at (10,10) and is scaled by the ScreenHeight and ScreenWidth factors,
        ' so with a factor of 1 it is 90 by 90 pixels. The title and body labels start 10 px to
        ' the right of it.
        Try
            Dim picImage As New PictureBox
            picImage.Visible = True
            picImage.Left = 10
            picImage.Height = 90 * ScreenHeight
            picImage.Width = 90 * ScreenWidth
            picImage.Top = 10
            Try
                ' A missing or unreadable image is ignored, so the labels and link still appear
                ' beside an empty picture box.
                picImage.Image = Image.FromFile(IMAGELOCAL_PATH & path)
            Catch ex As Exception
            End Try
            picImage.SizeMode = PictureBoxSizeMode.StretchImage
            picImage.Tag = InteractionObject.InteractionName

            Dim labelTitle As New Label
            ' With a 90 px picture, Left is 110. In a 400 px panel the width becomes 400 - 110 -
            ' 20 = 270, which ends 20 px short of the right edge.
            labelTitle.Left = picImage.Left + picImage.Width + 10
            labelTitle.Top = 10
            labelTitle.AutoSize = False
            labelTitle.Width = pnlMoreInfoDesc.Width - labelTitle.Left - 20
            labelTitle.Font = New Drawing.Font("Arial", 9, FontStyle.Bold)
            Try
                labelTitle.Text = title
            Catch ex As Exception
            End Try

            Dim textlabel As New Label
            textlabel.Visible = True
            textlabel.Left = picImage.Left + picImage.Width + 10
            ' AutoSize is off, so labelTitle.Height is the label's default height and does not
            ' depend on the title text.
            textlabel.Top = labelTitle.Height + 10
            Try
                textlabel.Text = data
            Catch ex As Exception
            End Try
            textlabel.Width = pnlMoreInfoDesc.Width - textlabel.Left - 20
            ' This leaves a 52 px strip at the bottom of the panel, where the read-more link is
            ' placed 20 px above the panel's bottom edge.
            textlabel.Height = pnlMoreInfoDesc.Height - 52
            pnlMoreInfoDesc.Controls.Add(picImage)
            pnlMoreInfoDesc.Controls.Add(labelTitle)
            pnlMoreInfoDesc.Controls.Add(textlabel)

            lnklbReadmore.Visible = True

            ' Text that does not fit the fixed label size is cut off with an ellipsis instead of
            ' spilling over the link area.
            textlabel.AutoEllipsis = True
            ' The link's right edge lines up with the body label's right edge.
            lnklbReadmore.Left = textlabel.Left + textlabel.Width - lnklbReadmore.Width
            lnklbReadmore.Top = pnlMoreInfoDesc.Height - 20
            Try
                lnklbReadmore.Tag = readmore
                ' Bringing the link to the front keeps it drawn above any new label it overlaps.
                lnklbReadmore.BringToFront()
            Catch ex As Exception

            End Try
            ' lnklbReadmore is reused on every call, so the handler is removed before it is added
            ' again. This leaves exactly one subscription. Without the removal, each call would
            ' add another one and ClickHandler would run several times per click.
            RemoveHandler lnklbReadmore.Click, AddressOf ClickHandler
            AddHandler lnklbReadmore.Click, AddressOf ClickHandler


        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.SetDataForTextImage")
        End Try
    End Sub

    ''' <summary>
    ''' Set the data in the form like image, title and description
    ''' </summary>
    ''' <param name="path"></param>
    ''' <param name="title"></param>
    ''' <remarks></remarks>
    Private Sub SetDataForTwoImages(ByVal path As String, ByVal title As String, ByVal picleft As Integer, ByVal linkurl As String)
        ' picleft is the right edge of the picture placed before this one. The new right edge is
        ' written to LeftPicBoxValue, because picleft is passed ByVal and assigning to it does not
        ' reach the caller.
        Try
            Dim picImage As New PictureBox
            picImage.Visible = True
            ' A positive TitleSpaceOffset widens the gap by a quarter of itself. For example, with
            ' offset 40, a factor of 1 and picleft 0, Left becomes 28 + 10 = 38.
            If TitleSpaceOffset <= 0 Then
                picImage.Left = picleft + 28 * ScreenWidth
            Else
                picImage.Left = picleft + 28 * ScreenWidth + TitleSpaceOffset / 4 * ScreenWidth
            End If
            picImage.Height = 91 * ScreenHeight
            picImage.Width = 194 * ScreenWidth
            picImage.Top = 10
            Try
                picImage.Image = Image.FromFile(IMAGELOCAL_PATH & path)
            Catch ex As Exception
            End Try
            picImage.SizeMode = PictureBoxSizeMode.StretchImage

            Dim textlabel As New Label
            textlabel.Visible = True
            textlabel.AutoSize = False
            textlabel.Height = 35 * ScreenHeight
            textlabel.Width = picImage.Width - 5
            textlabel.Left = picImage.Left + 5
            ' The picture's Top is 10, so Height + 15 puts the caption 5 px below it. For example,
            ' a 91 px picture gives Top 106. The caption is shifted 5 px right and narrowed 5 px,
            ' so its right edge matches the picture's.
            textlabel.Top = picImage.Height + 15
            textlabel.TextAlign = ContentAlignment.TopCenter
            Try
                textlabel.Text = title
            Catch ex As Exception
            End Try
            pnlMoreInfoDesc.Controls.Add(picImage)
            pnlMoreInfoDesc.Controls.Add(textlabel)
            ' This updates only the local copy of picleft. The value leaves the method through
            ' LeftPicBoxValue.
            picleft = picImage.Left + picImage.Width
            Try
                ' The picture and its caption both carry the same linkurl and share ClickHandler,
                ' so a click on either one raises the event with the same Tag on the sender.
                picImage.Tag = linkurl
            Catch ex As Exception

            End Try
            Try
                textlabel.Tag = linkurl
            Catch ex As Exception

            End Try
            picImage.Cursor = Cursors.Hand
            textlabel.Cursor = Cursors.Hand
            ' In this layout the pictures and captions are the clickable items, so the shared
            ' read-more link is hidden.
            lnklbReadmore.Visible = False
            Me.LeftPicBoxValue = picleft
            ' These controls are created on each call, so a plain AddHandler attaches exactly once
            ' per control, unlike the shared link above.
            AddHandler picImage.Click, AddressOf ClickHandler
            AddHandler textlabel.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.SetDataForTwoImages")
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same layout as SetDataForTextImage without the picture: the title and body start at
    ''' Left 10 and use the full panel width less 30 px. Here the title text is assigned outside a
    ''' Try.
    ''' </summary>
    Private Sub SetDataforTextOnly(ByVal data As String, ByVal readmore As String, ByVal title As String)
        Try
            Dim labelTitle As New Label
            labelTitle.Left = 10
            labelTitle.Top = 10
            labelTitle.AutoSize = False
            labelTitle.Width = pnlMoreInfoDesc.Width - labelTitle.Left - 20
            labelTitle.Font = New Drawing.Font("Arial", 9, FontStyle.Bold)
            labelTitle.Text = title
            Dim textlabel As New Label
            textlabel.Visible = True
            textlabel.Left = 10
            textlabel.Top = labelTitle.Height + 10
            Try
                textlabel.Text = data
            Catch ex As Exception
            End Try
            textlabel.Width = pnlMoreInfoDesc.Width - textlabel.Left - 20
            textlabel.Height = pnlMoreInfoDesc.Height - 52
            textlabel.AutoEllipsis = True
            pnlMoreInfoDesc.Controls.Add(textlabel)
            pnlMoreInfoDesc.Controls.Add(labelTitle)
            lnklbReadmore.Visible = True
            lnklbReadmore.Left = textlabel.Left + textlabel.Width - lnklbReadmore.Width
            lnklbReadmore.Top = pnlMoreInfoDesc.Height - 20
            Try
                lnklbReadmore.Tag = readmore
                lnklbReadmore.BringToFront()
            Catch ex As Exception

            End Try
            RemoveHandler lnklbReadmore.Click, AddressOf ClickHandler
            AddHandler lnklbReadmore.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.SetDataforTextOnly")
        End Try
    End Sub
#End Region

#Region "Events(Private)"

    Private Sub UpdateLocalXml()
        Dim XmlStream As Stream
        Dim localxmlDoc As XmlDocument
        Dim serverxmlDoc As XmlDocument
        Dim serverVersion As String = String.Empty
        Dim localVersion As String = String.Empty
        Dim count As Integer = 0
        Dim localNode As XmlNode = Nothing
        Dim serverNode As XmlNode = Nothing
        Dim serversr As StreamReader = Nothing
        Dim query As String = String.Empty
        Try
            query = "filename=" & XML_NAME

            Dim request As WebRequest = WebRequest.Create(My.Resources.Resource.CheckVersion_Xml_Path & "?" & query)
            ' If the request fails or times out after 2 seconds, serverVersion becomes "0". Unless
            ' the local version is negative, the comparison below then fails and nothing is
            ' updated.
            request.Timeout = 2000
            Try
                Using response As WebResponse = request.GetResponse()
                    XmlStream = response.GetResponseStream()
                    serversr = New StreamReader(XmlStream)
                    ' Only the first chunk of up to 256 characters is examined, and the version is
                    ' the text before the first "<". For example, "1.5 <...>" gives "1.5". If
                    ' there is no "<", IndexOf returns -1, Substring throws, and serverVersion
                    ' falls back to "0".
                    Dim buffer(256) As Char
                    Dim bytesRead As Integer = serversr.Read(buffer, 0, 256)
                    serversr.Close()

                    serverVersion = New String(buffer, 0, bytesRead)
                    serverVersion = serverVersion.Substring(0, serverVersion.IndexOf("<")).Trim
                End Using
            Catch ex As Exception
                serverVersion = "0"
            End Try
            serverxmlDoc = New XmlDocument
            ' With no resolver, loading the server document does not fetch external DTDs or
            ' entities.
            serverxmlDoc.XmlResolver = Nothing
            localxmlDoc = New XmlDocument
            localxmlDoc.Load(LOCAL_PATH & XML_FILE_PATH)
            If (localxmlDoc IsNot Nothing) Then
                ' If the local file cannot be loaded or has no InteractionData node or version
                ' attribute, the exception is logged by the outer handler and no update happens.
                localVersion = localxmlDoc.DocumentElement.SelectSingleNode("//InteractionData").Attributes("version").Value
                Try
                    ' An unparseable version on either side is logged here, and the update is
                    ' skipped.
                    If (Double.Parse(serverVersion, System.Globalization.CultureInfo.InvariantCulture) > Double.Parse(localVersion, System.Globalization.CultureInfo.InvariantCulture)) Then
                        ' The versions are compared as invariant-culture doubles, not segment by
                        ' segment. "2.1" beats "2.05", but "1.10" (1.1) does not beat "1.9".
                        serverxmlDoc.Load(SERVER_PATH & XML_FILE_PATH)
                        serverxmlDoc.Save(LOCAL_PATH & "\ServerAssets\" & XML_FILE_PATH)
                        ' CountImagesToDownload must run first, because CopyAssetsFromServer
                        ' downloads only names that are already in ImageNameArray.
                        CountImagesToDownload(LOCAL_PATH & XML_FILE_PATH, LOCAL_PATH & "\ServerAssets\" & XML_FILE_PATH)
                        CopyAssetsFromServer()
                    End If
                Catch ex As Exception
                    LogException(ex, "frmInteractionEditor.vb:UpdateLocalXml()")
                End Try
            End If

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:UpdateLocalXml()")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the HTML directory listing at SERVER_PATH/IM_Images/ and pulls out every href value.
    ''' It keeps the names listed in ImageNameArray that have an image extension and a local path
    ''' inside ServerAssets\IM_Images, and starts one asynchronous download for each.
    ''' </summary>
    Private Sub CopyAssetsFromServer()
        Dim fileList As String = String.Empty
        ' The extension check is a substring test on this joined string. For example, ".PNG" is
        ' lowered to ".png" and is found inside "*.png".
        Dim extensionList As String = "*.png,*.jpg,*.jpeg"
        Dim extension As String = String.Empty
        Dim count As Integer = 0
        Try
            Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create(SERVER_PATH & "/IM_Images/"), HttpWebRequest)
            httpRequest.Timeout = 5000
            Dim httpResponseString As String
            Using httpResponse As HttpWebResponse = DirectCast(httpRequest.GetResponse, HttpWebResponse)
                Using httpStreamReader As New StreamReader(httpResponse.GetResponseStream)
                    httpResponseString = httpStreamReader.ReadToEnd
                End Using
            End Using

            ' Match.Value includes the matched href=" prefix, not only the captured group, so the
            ' prefix has to be stripped next. IgnoreCase lets both href and HREF match.
            Dim httpRegex As New Regex("href=\""([^\""]*)", RegexOptions.IgnoreCase)
            Dim httpRegexMatches As MatchCollection = httpRegex.Matches(httpResponseString)
            If httpRegexMatches.Count > 0 Then
                For Each httpRegexMatch As Match In httpRegexMatches
                    If httpRegexMatch.Success Then
                        ' String.Replace is case-sensitive, so a bare file name results only when
                        ' the anchor uses exactly this uppercase HREF prefix and path. Any other
                        ' value keeps its prefix and will not be found in ImageNameArray.
                        fileList = httpRegexMatch.Value.Replace("HREF=""/raptivityxml/RaptivityInteractionData/IM_Images/", String.Empty)
                        If ImageNameArray.Contains(fileList) Then
                            Try
                                extension = Path.GetExtension(fileList)
                                Dim imageFolder As String = LOCAL_PATH & "\ServerAssets\IM_Images\"
                                Dim localFile As String = imageFolder & fileList
                                ' IsInsideFolder rejects names that resolve outside imageFolder,
                                ' such as ones containing ".." segments.
                                If extensionList.Contains(extension.ToLower) AndAlso IsInsideFolder(imageFolder, localFile) Then
                                    Dim client As New WebClient
                                    ' DownloadFileAsync returns at once, so files may still be
                                    ' arriving after this method ends. Download errors do not
                                    ' reach the Catch below.
                                    client.DownloadFileAsync(New Uri(SERVER_PATH & "\IM_Images\" & fileList), localFile)
                                    count += 1
                                End If
                                ' count holds the number of downloads started. For example, with
                                ' three names in ImageNameArray the loop stops after the third one
                                ' starts. An exception skips only the current entry.
                                If ImageNameArray.Count = count Then
                                    Exit For
                                End If
                            Catch ex As Exception
                                Continue For
                            End Try
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:CopyAssetsFromServer()")
        End Try
    End Sub

    ''' <summary>
    ''' Both paths are resolved with GetFullPath, which removes ".." and relative parts. The base
    ''' folder gets a trailing separator so that "...\IM_Images" does not accept "...\IM_Images2\x".
    ''' The length check rejects the base folder itself. For example, "C:\a\IM_Images\..\b.png"
    ''' resolves to "C:\a\b.png" and returns False.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
        Dim baseFull As String = Path.GetFullPath(baseFolder)
        If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            baseFull &= Path.DirectorySeparatorChar
        End If
        Dim targetFull As String = Path.GetFullPath(target)
        Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) AndAlso targetFull.Length > baseFull.Length
    End Function

    ''' <summary>
    ''' Pairs the InteractionData children of the two files by position, not by name. For each pair
    ''' where the server version is higher, it records the server child's name. It then appends the
    ''' path attribute of every child node under those named server entries to ImageNameArray. This
    ''' method only appends to ImageNameArray and never clears it.
    ''' </summary>
    Public Sub CountImagesToDownload(ByVal Xml As String, ByVal serverXml As String)
        Dim nodeNamelist As XmlNodeList
        Dim xmlDoc As New XmlDocument
        Dim xmlDocServer As New XmlDocument
        Dim clientVersion As String = String.Empty
        Dim serverVersion As String = String.Empty
        Dim selectNodeClient As XmlNode = Nothing
        Dim selectNodeServer As XmlNode = Nothing
        Dim j As Integer = 0
        Dim DownloadImagesFiles As New ArrayList
        Dim AttributeName As String = Nothing
        Dim copycount As Integer = 0
        Dim path As String = Nothing
        Dim i As Integer = 0
        Dim item As Object
        Try
            If File.Exists(Xml) Then
                xmlDoc.Load(Xml)
                If xmlDoc IsNot Nothing Then
                    If File.Exists(serverXml) Then
                        xmlDocServer.XmlResolver = Nothing
                        xmlDocServer.Load(serverXml)
                        If xmlDocServer IsNot Nothing Then
                            selectNodeClient = xmlDoc.SelectSingleNode("//InteractionData")
                            selectNodeServer = xmlDocServer.SelectSingleNode("//InteractionData")

                            Try
                                ' If a version fails to parse, the catch ends this whole loop
                                ' silently and keeps the names collected so far.
                                For i = 0 To selectNodeServer.ChildNodes.Count - 1
                                    Dim oldnode As Object = selectNodeClient.ChildNodes.Item(i)

                                    Dim newnode As Object = selectNodeServer.ChildNodes.Item(i)

                                    clientVersion = GetAttributeValue(oldnode, "version")
                                    serverVersion = GetAttributeValue(newnode, "version")
                                    ' An empty client version counts as 0, so any positive server
                                    ' version is treated as newer.
                                    If clientVersion = "" Then
                                        clientVersion = "0"
                                    End If
                                    If Double.Parse(serverVersion, System.Globalization.CultureInfo.InvariantCulture) > Double.Parse(clientVersion, System.Globalization.CultureInfo.InvariantCulture) Then
                                        AttributeName = GetAttributeValue(newnode, "name")
                                        DownloadImagesFiles.Add(AttributeName)
                                    End If
                                Next
                            Catch ex As Exception

                            End Try
                            selectNodeServer = xmlDocServer.SelectSingleNode("//InteractionData")
                            Try
                                For i = 0 To selectNodeServer.ChildNodes.Count - 1
                                    ' Exit For leaves only this inner loop, so the outer scan
                                    ' still goes through every server child. When no names were
                                    ' collected, the inner loop does not run at all.
                                    For j = 0 To DownloadImagesFiles.Count - 1
                                        item = selectNodeServer.ChildNodes.Item(i)
                                        AttributeName = GetAttributeValue(item, "name")
                                        If AttributeName = DownloadImagesFiles.Item(j) Then
                                            copycount += 1
                                            For Each childnode As XmlNode In item.ChildNodes
                                                path = GetAttributeValue(childnode, "path")

                                                ' Duplicate names or paths produce duplicate entries
                                                ' in ImageNameArray.
                                                ImageNameArray.Add(path)
                                            Next
                                        End If
                                        If (copycount = DownloadImagesFiles.Count) Then
                                            Exit For
                                        End If
                                    Next
                                Next
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:CountImagesToDownload()")
        End Try
    End Sub

    Public Sub SetPropertiesToTreeView()
        Try
            tvwInputTree.ShowLines = True 'show lines between nodes
            tvwInputTree.ShowRootLines = True 'show lines between root nodes
            tvwInputTree.ShowPlusMinus = True 'show plus/minus sign to expand nodes
            tvwInputTree.FullRowSelect = False 'full row select
            ' With OwnerDrawText, node text is painted through the tree's DrawNode event instead
            ' of by the default renderer.
            tvwInputTree.DrawMode = TreeViewDrawMode.OwnerDrawText 'font color change
            tvwInputTree.BackColor = ColorTranslator.FromHtml(My.Resources.Resource.CustomizeTreeDefaultTree) 'background color
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:SetPropertiesToTreeView()")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the panel to the side opposite the current Utils.DCAlignment, keeps both radio
    ''' buttons in step and swaps the button image. If DCAlignment is neither "Left" nor "Right",
    ''' LeftRightvalue keeps its earlier value. The splitter distance is saved before btnRight_Click
    ''' or btnLeft_Click rearranges the layout.
    ''' </summary>
    Public Sub picPanelMovement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPanelMovement.Click
        Try
            If Utils.DCAlignment = "Left" Then
                Me.LeftRightvalue = "MoveToRight"
            ElseIf Utils.DCAlignment = "Right" Then
                Me.LeftRightvalue = "MoveToLeft"
            End If
            SplitterDistanceValue = SplitContainer1.SplitterDistance
            If LeftRightvalue = "MoveToRight" Then
                Utils.DCAlignment = "Right"
                Utils.MoveRightRadioButton.Checked = True
                Utils.MoveLeftRadioButton.Checked = False
                btnRight_Click()
                Try
                    picPanelMovement.Size = New System.Drawing.Size(89, 14)
                    picPanelMovement.Image = My.Resources.Resource.movetoleft_btn
                Catch ex As Exception

                End Try
            ElseIf LeftRightvalue = "MoveToLeft" Then
                Utils.DCAlignment = "Left"
                Utils.MoveRightRadioButton.Checked = False
                Utils.MoveLeftRadioButton.Checked = True
                btnLeft_Click()
                Try
                    picPanelMovement.Size = New System.Drawing.Size(101, 14)
                    picPanelMovement.Image = My.Resources.Resource.movetoright_btn
                Catch ex As Exception

                End Try

            End If
            ' The button is re-anchored 10 px from the right edge of picSetParameterValue. This
            ' comes after the size change because the two images differ in width (89 and 101).
            picPanelMovement.Left = Me.picSetParameterValue.Width - Me.picPanelMovement.Width - 10
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:picPanelMovement_Click()")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the description panel. Expanding puts the title back at the stored
    ''' pnlMoreInfoTitleTop. Collapsing moves the title down by the description's height from
    ''' wherever it is now. picMoreInfo1 and picMoreInfo2 are swapped to show which state is active.
    ''' </summary>
    Private Sub pnlMoreInfoTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMoreInfoTitle.Click
        Try
            If pnlMoreInfoDesc.Visible = False Then

                Me.picMoreInfo1.Visible = False
                Me.picMoreInfo2.Visible = True

                Me.pnlMoreInfoDesc.Visible = True
                Me.pnlMoreInfoTitle.Top = Me.pnlMoreInfoTitleTop

            ElseIf pnlMoreInfoDesc.Visible = True Then
                Me.picMoreInfo1.Visible = True
                Me.picMoreInfo2.Visible = False
                Me.pnlMoreInfoDesc.Visible = False
                Me.pnlMoreInfoTitle.Top = pnlMoreInfoTitle.Top + Me.pnlMoreInfoDesc.Height
                pnlMoreInfoTitle.BringToFront()
                pnlMoreInfoDesc.BringToFront()
            End If

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:pnlMoreInfoTitle_Click()")
        End Try

    End Sub

    ''' <summary>
    ''' Performs only the expand branch of the toggle, whatever the current state.
    ''' </summary>
    Private Sub ExpandTitleInfoPanel()
        Me.picMoreInfo1.Visible = False
        Me.picMoreInfo2.Visible = True

        Me.pnlMoreInfoDesc.Visible = True
        Me.pnlMoreInfoTitle.Top = Me.pnlMoreInfoTitleTop
    End Sub

    ''' <summary>
    ''' Change the back color of splitcontainer
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoving(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.SplitterCancelEventArgs) _
            Handles SplitContainer1.SplitterMoving
        ' The splitter color changes while it is being dragged, and nothing in this code restores
        ' it.
        SplitContainer1.BackColor = ColorTranslator.FromHtml("#666666")
    End Sub

    ''' <summary>
    ''' Gets the image width from the height limit less 80 using the settings form's aspect ratio,
    ''' then subtracts 7. For example, with a container width of 1000 and an ImgWidth of 300, "Left"
    ''' gives 1000 - 300 - 20 = 680 and "Right" gives 320. Errors are ignored, and
    ''' TempSplitterDistance is left unchanged for any other alignment.
    ''' </summary>
    Public Sub CalculateMaxHeight()
        Try
            Dim MaxHeight As Integer = 0
            Dim ImgWidth As Integer = 0
            MaxHeight = FlashPanelHeightLimit - 80
            ImgWidth = objfrmIMSettings.GetWidthAspectWRTHeightMax(MaxHeight) - 7
            If Utils.DCAlignment = "Left" Then
                TempSplitterDistance = SplitContainer1.Width - ImgWidth - 20
            ElseIf Utils.DCAlignment = "Right" Then
                TempSplitterDistance = ImgWidth + 20
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as the title panel click, so the label and the panel toggle the same
    ''' state.
    ''' </summary>
    Private Sub lblMoreInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMoreInfo.Click
        Try
            If Me.pnlMoreInfoDesc.Visible = False Then
                Me.picMoreInfo1.Visible = False
                Me.picMoreInfo2.Visible = True
                Me.pnlMoreInfoDesc.Visible = True
                Me.pnlMoreInfoTitle.Top = Me.pnlMoreInfoTitleTop
            ElseIf Me.pnlMoreInfoDesc.Visible = True Then
                Me.picMoreInfo1.Visible = True
                Me.picMoreInfo2.Visible = False
                Me.pnlMoreInfoDesc.Visible = False
                Me.pnlMoreInfoTitle.Top = Me.pnlMoreInfoTitle.Top + Me.pnlMoreInfoDesc.Height
                Me.pnlMoreInfoTitle.BringToFront()
                Me.pnlMoreInfoDesc.BringToFront()
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb:lblMoreInfo_Click()")
        End Try

    End Sub

    ''' <summary>
    ''' The flash control fills the split panel that is not the DCAlignment side, less 50 px. For
    ''' example, a 600 px panel gives a flash width of 550, a FlashPanel width of 578, and a height
    ''' of the settings aspect for 578 minus 7. Nothing is resized when objfrmIMSettings is Nothing,
    ''' and errors are ignored.
    ''' </summary>
    Public Sub CalculateFitViewRestriction()
        Try
            FitFlashToStage(True)
            If objfrmIMSettings IsNot Nothing Then
                If Utils.DCAlignment = "Right" Then
                    axFlshInteraction.Width = SplitContainer1.Panel1.Width - 50
                ElseIf Utils.DCAlignment = "Left" Then
                    axFlshInteraction.Width = SplitContainer1.Panel2.Width - 50
                End If

                FlashPanel.Width = axFlshInteraction.Width + 18 + 10
                axFlshInteraction.Height = objfrmIMSettings.GetWidthAspectWRTHeight(FlashPanel.Width) - 7
                axFlshInteraction.Top = 4
                axFlshInteraction.Left = 9
                FlashPanel.AutoScroll = True
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class

''' <summary>
''' With these styles the panel paints itself, skips the separate background erase, repaints fully
''' on resize and draws through an off-screen buffer, which reduces flicker.
''' </summary>
Public Class BufferedPanel
    Inherits Panel
    'set Buffered property to true as soon as this class isinitialized in run time.
    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.UserPaint _
        Or ControlStyles.ResizeRedraw _
        Or ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.DoubleBuffer, True)
    End Sub
End Class

''' <summary>
''' Applies the same double-buffered painting styles as BufferedPanel to a PictureBox.
''' </summary>
Public Class BufferedPictureBox
    Inherits PictureBox

    'set Buffered property to true as soon as this class isinitialized in run time.
    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.UserPaint _
        Or ControlStyles.ResizeRedraw _
        Or ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.DoubleBuffer, True)

    End Sub

End Class
