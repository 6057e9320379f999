Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Xml
''' <summary>
''' Instance to show New Updates Screen
''' </summary>
Public Class NewUpdatesScreen
    Private Const CLASSNAME As String = "NewUpdatesScreen"
    ''' <summary>
    ''' Ratios of the primary screen size to a 1024 by 768 layout, declared without a type so they
    ''' hold Doubles. They are shared, so every instance scales by the same factors; for example, a
    ''' 1920 by 1080 screen gives a width ratio of 1.875 and a height ratio of 1.40625.
    ''' </summary>
    Public Shared ScreenHeight, ScreenWidth
    'Constants
    Private Const OPEN_STATE As String = "open"
    Private Const CLOSE_STATE As String = "close"
    Private Const FIVE_SPACES As String = "     "
    ''' <summary>
    ''' Starting value only: NewUpdatesScreen_Load replaces it from the resource string before
    ''' LoadData runs, and both UpdateLocalXml and CopyAssetsFromServer read the replaced value.
    ''' </summary>
    Dim SERVER_PATH As String = "http://licensing.example/license/NewUpdates/"

    ''' <summary>
    ''' Folder that holds the local copy of the updates XML; every icon attribute in that XML is
    ''' taken as a path relative to this folder.
    ''' </summary>
    Dim LOCAL_PATH As String = AllUsersApplicationDataPath & "\" & ApplicationName & "\NewUpdates\"

    ''' <summary>
    ''' XML listing recently opened interactivities, read by LoadRecentOpened_IM_Names.
    ''' </summary>
    Dim RECENT_INTERACTIVITY_PATH As String = AllUsersApplicationDataPath & "\" & ApplicationName & "\Data\RecentInteractivities.xml"

    ''' <summary>
    ''' The member names are turned into strings and passed to RearrangePanels, which matches on
    ''' those same strings to decide which panels below the toggled one must move.
    ''' </summary>
    Private Enum panelType
        video
        discussion
        blog
    End Enum

    ''' <summary>
    ''' File To Read New Update XML Data
    ''' </summary>
    ''' <remarks></remarks>
    Const XML_FILE_PATH As String = "Raptivity_New_Updates.xml"
    ''' <summary>
    ''' Section nodes set by UpdateLocalXml and read by the Load*Data methods. They stay Nothing if
    ''' the local XML cannot be read, and each loader then fails inside its own Try and logs the
    ''' error.
    ''' </summary>
    Private _videoNode As XmlNode = Nothing
    Private _discusionNode As XmlNode = Nothing
    Private _blogNode As XmlNode = Nothing
    Private _softUpdateNode As XmlNode = Nothing
    Private _evolveNode As XmlNode = Nothing

    ''' <summary>
    ''' Runs once, before the first use of the class, so the ratios are fixed for the life of the
    ''' process even if the display changes later.
    ''' </summary>
    Shared Sub New()
        ScreenHeight = Screen.PrimaryScreen.Bounds.Height / 768
        ScreenWidth = Screen.PrimaryScreen.Bounds.Width / 1024
    End Sub

    ''' <summary>
    ''' Handles New Updates Screen Loading
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NewUpdatesScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SERVER_PATH must be set before LoadData, because LoadData runs the version check and the
        ' asset download that build URLs from it.
        Try
            SERVER_PATH = GetString("SERVER_PATH") & "RaptivityNewUpdates/"
            LoadData()
            ' All four recent-item labels share one handler, which uses the clicked label's Tag
            ' and Text to build the file path.
            AddHandler lblRecentIM1.Click, AddressOf OpenInteractivity
            AddHandler lblRecentIM2.Click, AddressOf OpenInteractivity
            AddHandler lblRecentIM3.Click, AddressOf OpenInteractivity
            AddHandler lblRecentIM4.Click, AddressOf OpenInteractivity
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".NewUpdatesScreen_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Resize Inner Controls 
    ''' </summary>
    ''' <param name="parentControl">Parent Control</param>
    ''' <remarks></remarks>
    Public Sub ResizeInnerControls(parentControl As Control)
        ' Scales only the direct children of parentControl. A leaf child is scaled here, while a
        ' child that has its own controls goes to ResizeControls, which scales it and its
        ' descendants. Each result is a Double assigned to an Integer property and is rounded; for
        ' example, Left 100 at a width ratio of 1.25 becomes 125.
        Dim ctrl As Control = Nothing
        Try
            If parentControl.Controls.Count <> 0 Then
                For Each ctrl In parentControl.Controls
                    If ctrl.Controls.Count <> 0 Then
                        ResizeControls(ctrl)
                    Else
                        ctrl.Left = ctrl.Left * ScreenWidth
                        ctrl.Height = ctrl.Height * ScreenHeight
                        ctrl.Top = ctrl.Top * ScreenHeight
                        ctrl.Width = ctrl.Width * ScreenWidth
                    End If
                Next
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".ResizeInnerControls")
        End Try
    End Sub

    ''' <summary>
    ''' RecursiveFunction to resize each control and its inner controls
    ''' </summary>
    ''' <param name="c">Control</param>
    ''' <remarks></remarks>
    Private Sub ResizeControls(c As Control)
        Dim ctrl As Control
        Dim reducedHeight As Integer = 0
        Try
            If c.Controls.Count <> 0 Then
                For Each ctrl In c.Controls
                    If ctrl.Controls.Count <> 0 Then
                        ResizeControls(ctrl)
                    Else
                        ctrl.Left = ctrl.Left * ScreenWidth
                        ctrl.Height = (ctrl.Height * ScreenHeight) + reducedHeight
                        ctrl.Top = ctrl.Top * ScreenHeight
                        ctrl.Width = (ctrl.Width * ScreenWidth) + reducedHeight
                    End If
                Next
                c.Left = (c.Left * ScreenWidth) + reducedHeight
                ' A container's height gets 3 extra pixels after scaling; for example, a height of
                ' 200 at a ratio of 1.40625 gives 281.25 + 3, which is stored as 284.
                c.Height = (c.Height * ScreenHeight) + 3
                c.Top = (c.Top * ScreenHeight) + reducedHeight
                c.Width = (c.Width * ScreenWidth) + reducedHeight
            Else
                c.Left = c.Left * ScreenWidth
                c.Height = c.Height * ScreenHeight
                c.Top = c.Top * ScreenHeight
                c.Width = c.Width * ScreenWidth
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".ResizeControls")
        End Try
    End Sub

    ''' <summary>
    ''' Cehcks whether ther is new version present on Server & accordingly update local xml
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateLocalXml()
        ' Asks the version service for the server version and compares it with the version
        ' attribute in the local XML. When the server is newer, it saves the server XML and image
        ' assets into the ServerAssets subfolder. It then reads the five section nodes and the
        ' read-more links from the local document, which was loaded before any download, so this
        ' run always shows the local data.
        Dim fileNameWithversion As String = String.Empty
        Dim tempVersionNumberString As String = String.Empty
        Dim tempCounter As Integer = 0
        Dim newUpdatesNode As XmlNode = Nothing
        Dim newUpdatesLocalXMLDocument As XmlDocument = Nothing
        Dim readStream As StreamReader = Nothing
        Dim docQueryParams As String = String.Empty

        Dim requestObject As WebRequest
        Dim responseObject As WebResponse
        Dim newUpdatesServerXMLDocument As XmlDocument
        Dim fileName As String
        Dim receiveStream As Stream
        Try
            docQueryParams = "filename=newupdates"
            Dim getservervisionUrl As String = GetString("CheckVersion_Xml_Path")

            requestObject = WebRequest.Create(getservervisionUrl & "?" & docQueryParams)
            ' Waits at most 2000 ms for the version reply, so an unreachable server delays the
            ' screen only briefly.
            requestObject.Timeout = 2000
            Try
                responseObject = requestObject.GetResponse()
                receiveStream = responseObject.GetResponseStream()
                readStream = New StreamReader(receiveStream)
                ' Only the first 256 characters of the reply are read. The version is taken as the
                ' text before the first "<", so a reply of "2.1<br>" gives "2.1".
                Dim stringData(256) As [Char]
                Dim readStreamLen As Integer = readStream.Read(stringData, 0, 256)
                fileNameWithversion = New [String](stringData, 0, readStreamLen)
                ' If the reply contains no "<", IndexOf returns -1, Substring throws, and the
                ' catch below sets the version to "0".
                fileNameWithversion = fileNameWithversion.Substring(0, fileNameWithversion.IndexOf("<")).Trim()
            Catch ex As Exception
                ' With "0" the server can never be newer than a local version of 0 or more, so a
                ' failed request skips the download instead of aborting the method.
                fileNameWithversion = "0"
            Finally
                If readStream IsNot Nothing Then readStream.Close()
                If responseObject IsNot Nothing Then responseObject.Close()
            End Try
            newUpdatesServerXMLDocument = New XmlDocument()
            ' With no resolver, DTDs and external entities referenced by either document are not
            ' fetched.
            newUpdatesServerXMLDocument.XmlResolver = Nothing
            newUpdatesLocalXMLDocument = New XmlDocument()
            newUpdatesLocalXMLDocument.XmlResolver = Nothing
            ' If the local file is missing or malformed, Load throws and the outer catch logs it.
            ' The section nodes then stay Nothing, and no read-more handlers are attached.
            newUpdatesLocalXMLDocument.Load(LOCAL_PATH & XML_FILE_PATH)
            If newUpdatesLocalXMLDocument IsNot Nothing Then
                tempVersionNumberString = newUpdatesLocalXMLDocument.DocumentElement.SelectSingleNode("//NewUpdates").Attributes("version").Value
                Try
                    ' Both strings are parsed with the invariant culture, so "2.1" means the same
                    ' on any locale. A parse or download failure is swallowed here, so the section
                    ' nodes below are still read.
                    If (Double.Parse(fileNameWithversion, CultureInfo.InvariantCulture) > Double.Parse(tempVersionNumberString, CultureInfo.InvariantCulture)) Then
                        newUpdatesServerXMLDocument.Load(SERVER_PATH & XML_FILE_PATH)
                        newUpdatesServerXMLDocument.Save(LOCAL_PATH & "\ServerAssets\Raptivity_New_Updates.xml")
                        CopyAssetsFromServer()
                    End If
                Catch ex As Exception
                    'nothing
                End Try
                ' An XPath that starts with "//" searches the whole document, not just the node it
                ' is called on, so each section is found wherever it sits.
                newUpdatesNode = newUpdatesLocalXMLDocument.DocumentElement.SelectSingleNode("//NewUpdates")
                _videoNode = newUpdatesNode.SelectSingleNode("//Videos")
                _discusionNode = newUpdatesNode.SelectSingleNode("//CommunityDiscussion")
                _blogNode = newUpdatesNode.SelectSingleNode("//Blogs")
                _softUpdateNode = newUpdatesNode.SelectSingleNode("//SoftwareUpdates")
                _evolveNode = newUpdatesNode.SelectSingleNode("//Evolve")
                ' The Tag holds the URL that ClickHandler opens when the link is clicked. A
                ' section without a readmore attribute throws here, and the handlers below are
                ' then not attached.
                lnlVideoRead.Tag = _videoNode.Attributes("readmore").Value
                lnlComRead.Tag = _discusionNode.Attributes("readmore").Value
                lnlBlogRead.Tag = _blogNode.Attributes("readmore").Value
            End If
            AddHandler lnlVideoRead.Click, AddressOf ClickHandler
            AddHandler lnlComRead.Click, AddressOf ClickHandler
            AddHandler lnlBlogRead.Click, AddressOf ClickHandler
            AddHandler lnlEvolveRead.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, ":UpdateLocalXml()")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the server folder's HTML listing and collects every href value with a regular
    ''' expression. Each name must end in .png, .jpg or .jpeg and must resolve inside ServerAssets,
    ''' and each one that passes is downloaded in the background. The method returns without waiting
    ''' for the downloads.
    ''' </summary>
    Private Sub CopyAssetsFromServer()

        Dim fileName As String = String.Empty
        Dim savedFileName As String = String.Empty
        Dim fileExtn As String = "*.png,*.jpg,*.jpeg"
        Dim savedFileExtn As String = String.Empty

        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create(SERVER_PATH), HttpWebRequest)
            request.Timeout = 5000
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Dim reader As New StreamReader(response.GetResponseStream())
            Dim html As String = reader.ReadToEnd()
            reader.Close()
            response.Close()
            ' A match's Value includes the leading href=" text, so the file name is only left bare
            ' when the Replace below strips the whole prefix.
            Dim regex As New Regex("href=\""([^\""]*)", RegexOptions.IgnoreCase)
            Dim matches As MatchCollection = regex.Matches(html)
            If matches.Count > 0 Then
                For Each match As Match In matches
                    If match.Success Then
                        ' The Replace is case sensitive, so it strips the prefix only when the
                        ' listing writes it in exactly this upper-case form; for example,
                        ' HREF="/raptivityxml/RaptivityNewUpdates/icon1.png becomes icon1.png.
                        fileName = match.Value.Replace("HREF=""/raptivityxml/RaptivityNewUpdates/", String.Empty)
                        Try
                            savedFileExtn = Path.GetExtension(fileName)
                            Dim assetsFolder As String = Path.GetFullPath(LOCAL_PATH & "\ServerAssets\")
                            Dim targetPath As String = Path.GetFullPath(LOCAL_PATH & "\ServerAssets\" & fileName)
                            ' The extension is lowercased and prefixed with "*", so ".PNG" becomes
                            ' "*.png" and matches the list. The StartsWith test rejects names such
                            ' as "..\x.png" whose full path resolves outside ServerAssets.
                            If (Array.IndexOf(fileExtn.Split(","c), "*" & savedFileExtn.ToLower()) >= 0) AndAlso targetPath.StartsWith(assetsFolder, StringComparison.OrdinalIgnoreCase) Then
                                Dim WC As New WebClient
                                ' Each file gets its own WebClient, disposed by this handler when
                                ' that download completes, whether or not it succeeded.
                                AddHandler WC.DownloadFileCompleted, Sub(s, ev) DirectCast(s, IDisposable).Dispose()
                                ' Asynchronous download: errors during the transfer do not reach
                                ' the surrounding Try and are not logged.
                                WC.DownloadFileAsync(New Uri(SERVER_PATH & fileName), targetPath)
                            End If
                        Catch ex As Exception

                        End Try

                    End If
                Next
            End If
        Catch ex As Exception
            LogException(ex, ":CopyAssetsFromServer()")
        End Try
    End Sub

    ''' <summary>
    ''' Loads New Updates Screen Data 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadData()
        ' UpdateLocalXml must run first, because every Load*Data call below reads the section
        ' nodes it sets.
        Try
            UpdateLocalXml()
            ' All three accordion panels start open. Each panel's Tag keeps its current full
            ' height so the toggle handlers can restore it after a collapse.
            picVideoClose.Tag = OPEN_STATE
            picComClose.Tag = OPEN_STATE
            picBlogClose.Tag = OPEN_STATE
            pnlVideos.Tag = pnlVideos.Height
            pnlComDiscussion.Tag = pnlComDiscussion.Height
            pnlBlogs.Tag = pnlBlogs.Height
            lnlVideoRead.Text = GetString("ViewAllVideo")
            lnlComRead.Text = GetString("ViewAllDiscussion")
            lnlBlogRead.Text = GetString("ViewAllBlogs")
            LoadVideoData()
            LoadDiscussionData()
            LoadBlogData()
            LoadSoftwareUpdatesData()
            LoadEvolveData()
            ' Run last; on its own it depends only on the recent-interactivities file, not on the
            ' updates XML.
            LoadRecentOpened_IM_Names()
        Catch ex As Exception
            LogException(ex, ":LoadData")
        End Try
    End Sub

    ''' <summary>
    ''' Loads Videos Panel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadVideoData()
        Dim tempvideoNode As XmlNode = Nothing
        Try
            ' "//Video" matches Video elements anywhere in the document. Ids 1 to 3 fill the three
            ' slots and any other id is ignored; with a duplicate id, the later node overwrites
            ' the earlier one. A missing or non-numeric id throws, which ends the loop and skips
            ' the handler wiring below.
            For Each tempvideoNode In _videoNode.SelectNodes("//Video")
                Select Case Integer.Parse(tempvideoNode.Attributes("id").Value)
                    Case 1
                        picVideoIcon1.Image = LoadImage(LOCAL_PATH & tempvideoNode.Attributes("icon").Value)
                        lblVideoTitle1.Text = tempvideoNode.Attributes("title").Value
                        picVideoIcon1.Tag = tempvideoNode.Attributes("url").Value
                        lblVideoTitle1.Tag = tempvideoNode.Attributes("url").Value
                    Case 2
                        picVideoIcon2.Image = LoadImage(LOCAL_PATH & tempvideoNode.Attributes("icon").Value)
                        lblVideoTitle2.Text = tempvideoNode.Attributes("title").Value
                        picVideoIcon2.Tag = tempvideoNode.Attributes("url").Value
                        lblVideoTitle2.Tag = tempvideoNode.Attributes("url").Value
                    Case 3
                        picVideoIcon3.Image = LoadImage(LOCAL_PATH & tempvideoNode.Attributes("icon").Value)
                        lblVideoTitle3.Text = tempvideoNode.Attributes("title").Value
                        picVideoIcon3.Tag = tempvideoNode.Attributes("url").Value
                        lblVideoTitle3.Tag = tempvideoNode.Attributes("url").Value
                End Select
            Next

            ' Title and icon both carry the video URL in their Tag, so either one opens it through
            ' ClickHandler.
            AddHandler lblVideoTitle1.Click, AddressOf ClickHandler
            AddHandler lblVideoTitle2.Click, AddressOf ClickHandler
            AddHandler lblVideoTitle3.Click, AddressOf ClickHandler
            AddHandler picVideoIcon1.Click, AddressOf ClickHandler
            AddHandler picVideoIcon2.Click, AddressOf ClickHandler
            AddHandler picVideoIcon3.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, ":LoadVideoData")
        End Try
    End Sub

    ''' <summary>
    ''' Loads Community Discussion Panel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDiscussionData()
        Dim tempDiscusionNode As XmlNode = Nothing
        Try
            ' Same rule as the videos: ids 1 to 3 map to the three labels, a later duplicate wins,
            ' and "//Discussion" searches the whole document.
            For Each tempDiscusionNode In _discusionNode.SelectNodes("//Discussion")
                Select Case Integer.Parse(tempDiscusionNode.Attributes("id").Value)
                    Case 1
                        lblDiscussion1.Text = tempDiscusionNode.Attributes("text").Value
                        lblDiscussion1.Tag = tempDiscusionNode.Attributes("url").Value
                    Case 2
                        lblDiscussion2.Text = tempDiscusionNode.Attributes("text").Value
                        lblDiscussion2.Tag = tempDiscusionNode.Attributes("url").Value
                    Case 3
                        lblDiscussion3.Text = tempDiscusionNode.Attributes("text").Value
                        lblDiscussion3.Tag = tempDiscusionNode.Attributes("url").Value
                End Select
            Next

            AddHandler lblDiscussion1.Click, AddressOf ClickHandler
            AddHandler lblDiscussion2.Click, AddressOf ClickHandler
            AddHandler lblDiscussion3.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, ":LoadDiscussionData")
        End Try
    End Sub

    ''' <summary>
    ''' Loads Blogs Panel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadBlogData()
        Dim tempBlogNode As XmlNode = Nothing
        Try
            ' Same id mapping as the other lists: ids 1 to 3 only, a later duplicate wins, and a
            ' bad id stops the loop before the handlers are attached.
            For Each tempBlogNode In _blogNode.SelectNodes("//Blog")
                Select Case Integer.Parse(tempBlogNode.Attributes("id").Value)
                    Case 1
                        lblBlog1.Text = tempBlogNode.Attributes("text").Value
                        lblBlog1.Tag = tempBlogNode.Attributes("url").Value
                    Case 2
                        lblBlog2.Text = tempBlogNode.Attributes("text").Value
                        lblBlog2.Tag = tempBlogNode.Attributes("url").Value
                    Case 3
                        lblBlog3.Text = tempBlogNode.Attributes("text").Value
                        lblBlog3.Tag = tempBlogNode.Attributes("url").Value
                End Select
            Next

            AddHandler lblBlog1.Click, AddressOf ClickHandler
            AddHandler lblBlog2.Click, AddressOf ClickHandler
            AddHandler lblBlog3.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, ":LoadBlogData")
        End Try
    End Sub

    ''' <summary>
    ''' Reads & Update the Software Updates Panel data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSoftwareUpdatesData()
        Dim tempSoftUpdateNode As XmlNode = Nothing
        Try
            ' Only the first Update element in the document is shown. A missing attribute throws,
            ' and the remaining assignments and the handler wiring are skipped.
            tempSoftUpdateNode = _softUpdateNode.SelectSingleNode("//Update")
            picUpdate1.Image = LoadImage(LOCAL_PATH & tempSoftUpdateNode.Attributes("icon").Value)
            lblUpdate1.Text = tempSoftUpdateNode.Attributes("text").Value
            lnlRdMoreUpdate1.Tag = tempSoftUpdateNode.Attributes("readmore").Value
            lnlRdMoreUpdate1.Text = tempSoftUpdateNode.Attributes("linktext").Value
            lblUpdateTitle.Text = tempSoftUpdateNode.Attributes("title").Value
            picSoftUpdateBanner.Image = LoadImage(LOCAL_PATH & tempSoftUpdateNode.Attributes("titleIcon").Value)

            AddHandler lnlRdMoreUpdate1.Click, AddressOf ClickHandler
        Catch ex As Exception
            LogException(ex, ":LoadSoftwareUpdatesData")
        End Try
    End Sub

    ''' <summary>
    ''' Reads & updates the Evolve Panel Data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadEvolveData()
        Try
            ' These values come from attributes on the Evolve element itself. The handler for
            ' lnlEvolveRead is attached in UpdateLocalXml, so the link only works when that method
            ' got that far.
            picEvolveBanner.Image = LoadImage(LOCAL_PATH & _evolveNode.Attributes("titleIcon").Value)
            picEvolveThumbnail.Image = LoadImage(LOCAL_PATH & _evolveNode.Attributes("evolveicon").Value)
            lblEvolveDesc.Text = _evolveNode.Attributes("text").Value
            lblEvolveTitle.Text = _evolveNode.Attributes("title").Value
            lnlEvolveRead.Text = _evolveNode.Attributes("linktext").Value
            lnlEvolveRead.Tag = _evolveNode.Attributes("readmore").Value
        Catch ex As Exception
            LogException(ex, ":LoadEvolveData")
        End Try
    End Sub

    ''' <summary>
    ''' Loads Recently Opened interactivities Human Name in controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadRecentOpened_IM_Names()
        ' Public so callers can refresh the list. It first clears and hides all four slots and
        ' their arrows, so entries from an earlier call never linger.
        Dim recentInteractivityDocument As XmlDocument = Nothing
        Dim recentInteractivityNode As XmlNode = Nothing
        Dim tempNodeList As XmlNodeList = Nothing
        Dim tempCount As Integer = 0
        Try
            lblRecentIM1.Text = String.Empty
            lblRecentIM2.Text = String.Empty
            lblRecentIM3.Text = String.Empty
            lblRecentIM4.Text = String.Empty
            lblRecentIM1.Visible = False
            lblRecentIM2.Visible = False
            lblRecentIM3.Visible = False
            lblRecentIM4.Visible = False
            picNoSavedFile.Visible = False
            picArrowIcon7.Visible = False
            picArrowIcon8.Visible = False
            picArrowIcon9.Visible = False
            picArrowIcon10.Visible = False
            recentInteractivityDocument = New XmlDocument()
            ' If the file is missing or unreadable, Load throws. All slots then stay hidden and
            ' the no-saved-file picture is not shown either.
            recentInteractivityDocument.Load(RECENT_INTERACTIVITY_PATH)
            tempNodeList = recentInteractivityDocument.DocumentElement.SelectSingleNode("//RecentInteractivities").SelectNodes("//Interactivity")
            ' Only the first four entries fill slots; any further entries are ignored. An empty
            ' list shows the placeholder picture on top instead.
            If tempNodeList.Count > 0 Then
                For tempCount = 0 To tempNodeList.Count - 1
                    recentInteractivityNode = tempNodeList(tempCount)
                    If recentInteractivityNode IsNot Nothing Then
                        Select Case tempCount
                            Case 0
                                ' The five leading spaces make room beside the arrow icon.
                                ' OpenInteractivity trims them off again before building the path,
                                ' and the Tag keeps the folder path.
                                lblRecentIM1.Text = FIVE_SPACES & recentInteractivityNode.Attributes("name").Value
                                lblRecentIM1.Tag = recentInteractivityNode.Attributes("path").Value
                                lblRecentIM1.Visible = True
                                picArrowIcon7.Visible = True
                            Case 1
                                lblRecentIM2.Text = FIVE_SPACES & recentInteractivityNode.Attributes("name").Value
                                lblRecentIM2.Tag = recentInteractivityNode.Attributes("path").Value
                                lblRecentIM2.Visible = True
                                picArrowIcon8.Visible = True
                            Case 2
                                lblRecentIM3.Text = FIVE_SPACES & recentInteractivityNode.Attributes("name").Value
                                lblRecentIM3.Tag = recentInteractivityNode.Attributes("path").Value
                                lblRecentIM3.Visible = True
                                picArrowIcon9.Visible = True
                            Case 3
                                lblRecentIM4.Text = FIVE_SPACES & recentInteractivityNode.Attributes("name").Value
                                lblRecentIM4.Tag = recentInteractivityNode.Attributes("path").Value
                                lblRecentIM4.Visible = True
                                picArrowIcon10.Visible = True
                        End Select
                    End If
                Next
            Else
                picNoSavedFile.Visible = True
                picNoSavedFile.BringToFront()
            End If

        Catch ex As Exception
            LogException(ex, ":LoadRecentOpened_IM_Names")
        End Try
    End Sub

    ''' <summary>
    ''' The header picture, border and title all toggle the videos panel. The Tag string holds the
    ''' state: collapsing shrinks the panel to its header border height, expanding restores the
    ''' height saved in pnlVideos.Tag, and the panels below are then restacked.
    ''' </summary>
    Private Sub picVideoClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVideoClose.Click, picBlckBordrVideo.Click, lblVideoTitle.Click
        Try
            If (picVideoClose.Tag = OPEN_STATE) Then
                picVideoClose.Image = My.Resources.update_close_btn_panelbar
                pnlVideos.Height = picBlckBordrVideo.Height
                picVideoClose.Tag = CLOSE_STATE
            Else
                picVideoClose.Image = My.Resources.update_accordian_down_open
                pnlVideos.Height = pnlVideos.Tag
                picVideoClose.Tag = OPEN_STATE
            End If
            RearrangePanels(panelType.video.ToString())
        Catch ex As Exception
            LogException(ex, ":picVideoClose_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle for the discussion panel, whose height is restored from pnlComDiscussion.Tag.
    ''' Only the blogs panel below it needs moving afterwards.
    ''' </summary>
    Private Sub picComClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picComClose.Click, picBlckBordrCom.Click, lblComTitle.Click
        Try
            If (picComClose.Tag = OPEN_STATE) Then
                picComClose.Image = My.Resources.update_close_btn_panelbar
                pnlComDiscussion.Height = picBlckBordrCom.Height
                picComClose.Tag = CLOSE_STATE
            Else
                picComClose.Image = My.Resources.update_accordian_down_open
                pnlComDiscussion.Height = pnlComDiscussion.Tag
                picComClose.Tag = OPEN_STATE
            End If
            RearrangePanels(panelType.discussion.ToString())
        Catch ex As Exception
            LogException(ex, ":picComClose_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle for the blogs panel. It is the last in the stack, so RearrangePanels moves
    ''' nothing after it.
    ''' </summary>
    Private Sub picBlogClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBlogClose.Click, picBlckBordrBlog.Click, lblBlogTitle.Click
        Try
            If (picBlogClose.Tag = OPEN_STATE) Then
                picBlogClose.Image = My.Resources.update_close_btn_panelbar
                pnlBlogs.Height = picBlckBordrBlog.Height
                picBlogClose.Tag = CLOSE_STATE
            Else
                picBlogClose.Image = My.Resources.update_accordian_down_open
                pnlBlogs.Height = pnlBlogs.Tag
                picBlogClose.Tag = OPEN_STATE
            End If
            RearrangePanels(panelType.blog.ToString())
        Catch ex As Exception
            LogException(ex, ":picBlogClose_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Generic Handler for URLs
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shared by every link, title and icon, and reads the late-bound Tag of whichever control
        ' raised the click. A non-empty Tag is started through the shell, so a URL opens in the
        ' default browser; an empty Tag starts nothing, and an exception is logged.
        Try
            If (sender.Tag IsNot Nothing) And (sender.Tag <> String.Empty) Then
                Process.Start(sender.Tag)
            End If
        Catch ex As Exception
            LogException(ex, ":ClickHandler")
        End Try
    End Sub

    ''' <summary>
    ''' Opens interactivity in the main window by opening project in main window
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub OpenInteractivity(sender As Object, e As EventArgs)
        ' Builds the file path from the folder in Tag, the displayed name with its padding
        ' trimmed, and the configured extension. For example, a Tag of "C:\Projects" and a Text of
        ' "     Quiz" give "C:\Projects\Quiz" followed by the extension. If that file no longer
        ' exists, a message box is shown instead.
        Dim itemPath As String
        Try
            itemPath = sender.Tag & "\" & sender.Text.trim & Utils.INIManager.FileExtension
            If System.IO.File.Exists(itemPath) Then
                ' The selected path must be set before OpenFromRecent is called, because that call
                ' opens whatever interactivity is currently selected.
                GlobalVars.MenuToolbarViewInst.SeletedInteractivity = itemPath
                GlobalVars.MenuToolbarViewInst.OpenFromRecent()
            Else
                MsgBox(Utils.GetString("FileNotPresent"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".OpenInteractivity")
        End Try

    End Sub
    ''' <summary>
    ''' Panels are stacked videos, then discussion, then blogs, with 10 pixels between them, and
    ''' only the panels below the changed one are moved. For example, videos at Top 50 collapsed to
    ''' a height of 30 puts discussion at 90, and blogs 10 pixels below the bottom of discussion.
    ''' </summary>
    Sub RearrangePanels(ByVal panelName As String)
        Dim spaceBetweenPanels As Integer = 10
        Try
            Select Case panelName
                Case panelType.video.ToString
                    pnlComDiscussion.Top = pnlVideos.Top + pnlVideos.Height + spaceBetweenPanels
                    pnlBlogs.Top = pnlComDiscussion.Top + pnlComDiscussion.Height + spaceBetweenPanels
                Case panelType.discussion.ToString
                    pnlBlogs.Top = pnlComDiscussion.Top + pnlComDiscussion.Height + spaceBetweenPanels
                Case panelType.blog.ToString
                    '   nothing to do
            End Select
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".RearrangePanels")
        End Try
    End Sub

End Class
