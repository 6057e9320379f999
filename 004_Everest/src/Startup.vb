' Runs the start page shown inside the main MDI window. It applies a skin, centres itself, lists
' up to five recent interactivities as links, and adds link controls created from assemblies named
' in an XML manifest. An advert text and link are first read from a cached XML file in the
' all-users data folder. A BackgroundWorker then fetches a remote copy, writes it into the cache
' when its version number is higher, and passes the result to the UI thread through Invoke.
' RecentInteractivityList must be filled before the form loads, and lObjIniReader is set in Load
' before the worker starts because UpdateAd reads it.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports REnginePermitManager
Imports REnginePathManager.REnginePathManager
Imports REngineSkinsManager
Imports CIM_Builder

Public Class StartUp
#Region "Class Level Variables"

    ''' <summary>
    ''' Prefix for the source passed to LogException, giving names such as "StartUp_Form.UpdateAd".
    ''' </summary>
    Const CLASSNAME As String = "StartUp_Form"

    Dim _RecentList As ArrayList
    Dim _SelectedInteractivity As String

    ''' <summary>
    ''' Set this before the form is shown, because the Load handler calls ShowRecentFiles, which
    ''' reads the list at once; entries are paths without the interactivity extension.
    ''' </summary>
    Public Property RecentInteractivityList() As ArrayList
        Get
            Return _RecentList
        End Get
        Set(ByVal value As ArrayList)
            _RecentList = value
        End Set
    End Property

    Public Property SelectedInteractivity() As String
        Get
            Return _SelectedInteractivity
        End Get
        Set(ByVal value As String)
            _SelectedInteractivity = value
        End Set
    End Property
    ''' <summary>
    ''' URL behind lnkTextFontSettings. It is filled from the saved news file on load and again by
    ''' UpdateAd, which hands it to the UI thread.
    ''' </summary>
    Dim linkpath As String
    ''' <summary>
    ''' Filled in StartUp_Load and read later by UpdateAd on the worker thread, so it must be
    ''' assigned before StartBgWorkerThread runs.
    ''' </summary>
    Dim lObjIniReader As REnginePathManager.REnginePathManager.INIFile
#End Region

#Region "New"
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            ' Add any initialization after the InitializeComponent() call.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
            Me.UpdateStyles()
            Dim oComLicense As REnginePermitManager.REnginePermitManager.License = REnginePermitManager.Utils.LicenseObject
            ' The skin is always taken from the Trial folder under the install path, whatever the
            ' licence's other settings are.
            Dim objSkinMngr As SkinManager = New SkinManager(oComLicense.AppName)
            With oComLicense
                objSkinMngr.SkinFolder = .ApplicationInstalledPath & "\skins\Trial"
                objSkinMngr.SkinXmlPath = .ApplicationInstalledPath & "\skins\Trial\StartUp.xml"

            End With
            objSkinMngr.applySkin(Me)
            ' Set after applySkin, so black replaces any back colour the skin applied.
            Me.BackColor = Color.Black
        Catch ex As Exception
        End Try
        ' Wired outside the Try, so Open Existing works even when skinning fails.
        AddHandler lblOpenExisting.LinkClicked, AddressOf lblOpenExisting_LinkClicked
    End Sub
#End Region

#Region "Load"
    Private Sub StartUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim savedXML As XmlDocument
        Dim savedAd As XmlNode
        Dim updatedDoc As XmlDocument = New XmlDocument
        savedXML = New XmlDocument
        ' Must run before StartBgWorkerThread, since UpdateAd builds the cache path from this
        ' object's ApplicationName.
        lObjIniReader = REnginePermitManager.Utils.GetSingletonINIObject()
        Try
            ' Default text, kept only when the cached advert file has no Updates node.
            lblHarbingerText.Text = REnginePermitManager.Utils.GetString("StartUpText")
            ShowRecentFiles()
            AddHandlers()
            hlpContent.HelpNamespace = ApplicationControllerInst.HelpFile
            Me.MdiParent = EverestMainInst
            ' Centres the form in the client width that lies to the right of splitMain. For
            ' example, client width 1200, splitter right edge 200 and form width 400 give (1000)/2
            ' - 200 = 300.
            Me.Left = CInt((EverestMainInst.ClientSize.Width - (EverestMainInst.splitMain.Left + EverestMainInst.splitMain.Width)) / 2 - Me.Width / 2)
            ' The same centring vertically, using the space below panEditorHeading instead of the
            ' splitter.
            Me.Top = CInt((EverestMainInst.ClientSize.Height - (EverestMainInst.panEditorHeading.Top + EverestMainInst.panEditorHeading.Height)) / 2 - Me.Height / 2)
            lblOpenExisting.Text = REnginePermitManager.Utils.GetString("OpenExistingInteractivity")
            lblNew.Text = REnginePermitManager.Utils.GetString("NewInteractivity1")
            lblNewMyRaptivity.Text = REnginePermitManager.Utils.GetString("MyRaptivityInteractionModel")
            lblGotoMyRaptivity.Text = REnginePermitManager.Utils.GetString("GotomyRaptivity")
            ' If the cached file is missing or malformed, Load throws and control jumps to the
            ' outer Catch. The background update and the customisation links are then skipped too,
            ' while the recent files and handlers set above stay in place.
            savedXML.Load(REnginePermitManager.Utils.AllUsersApplicationDataPath & "\" & lObjIniReader.ApplicationName & "\UpdateAdd.xml")
            If Not savedXML Is Nothing Then
                savedAd = savedXML.DocumentElement.SelectSingleNode("//Updates")
                If Not savedAd Is Nothing Then
                    lblHarbingerText.Text = savedAd.FirstChild.InnerText
                    lnkTextFontSettings.Text = savedAd.FirstChild.Attributes("linktext").Value
                    ' The cached advert is shown at once, and the worker started next may replace
                    ' it once the remote copy arrives.
                    linkpath = savedAd.FirstChild.Attributes("linkurl").Value
                End If
            End If
            ' Has its own Try so that a failure to start the worker still lets the customisation
            ' links load.
            Try
                StartBgWorkerThread()
            Catch ex As Exception
                REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".StartUp_Load")
            End Try
            StartLoadingCustomisationPanelLinks()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".StartUp_Load")
        End Try
    End Sub
#End Region

#Region "UpdateAd Method"

    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so it never touches controls directly; the final
    ''' display goes through Me.Invoke.
    ''' </summary>
    Private Sub UpdateAd()
        Dim updatedDoc As XmlDocument = New XmlDocument
        Dim savedXML As XmlDocument = New XmlDocument
        Try
            If REnginePermitManager.Utils.IsConnectionAvailable Then
                ' With no resolver, the remote document's external DTDs and entities are not
                ' fetched.
                updatedDoc.XmlResolver = Nothing
                ' The remote document's address comes from the string resource UpdateAd_XML.
                updatedDoc.Load(REnginePermitManager.Utils.GetString("UpdateAd_XML"))
                ' The local cache must already exist; if it does not, Load throws, the exception
                ' is logged and nothing is shown.
                savedXML.Load(REnginePermitManager.Utils.AllUsersApplicationDataPath & "\" & lObjIniReader.ApplicationName & "\UpdateAdd.xml")
                If (Not updatedDoc Is Nothing And Not savedXML Is Nothing) Then
                    Dim updatedAd As XmlNode
                    updatedAd = updatedDoc.DocumentElement.SelectSingleNode("//Updates")
                    Dim savedAd As XmlNode
                    savedAd = savedXML.DocumentElement.SelectSingleNode("//Updates")
                    Dim updatedVersion, savedVersion As String
                    updatedVersion = updatedAd.Attributes("version").Value
                    savedVersion = savedAd.Attributes("version").Value

                    ' Both values are read as numbers, so "10" is newer than "9".
                    If Val(updatedVersion) > Val(savedVersion) Then
                        ' The saved version must hold the same attributes and child layout as the
                        ' remote one; a missing attribute throws and the update is abandoned and
                        ' logged.
                        savedAd.Attributes("version").Value = updatedVersion
                        savedAd.FirstChild.Attributes("title").Value = updatedAd.FirstChild.Attributes("title").Value
                        savedAd.FirstChild.Attributes("date").Value = updatedAd.FirstChild.Attributes("date").Value
                        savedAd.FirstChild.Attributes("linktext").Value = updatedAd.FirstChild.Attributes("linktext").Value
                        savedAd.FirstChild.Attributes("linkurl").Value = updatedAd.FirstChild.Attributes("linkurl").Value
                        ' The node is created from the saved document, because a node from
                        ' updatedDoc could not be inserted into savedXML.
                        Dim text = savedAd.FirstChild.OwnerDocument.CreateCDataSection(updatedAd.FirstChild.InnerText)
                        ' Removes the old body text (the first child of the first entry) and
                        ' inserts the new CDATA in its place, so the rest of that entry's children
                        ' keep their order.
                        savedAd.FirstChild.RemoveChild(savedAd.FirstChild.FirstChild)
                        savedAd.FirstChild.InsertBefore(text, savedAd.FirstChild.FirstChild)

                        savedXML.Save(REnginePermitManager.Utils.AllUsersApplicationDataPath & "\" & REnginePermitManager.Utils.LicenseObject.INIManager.ApplicationName & "\UpdateAdd.xml")

                    End If
                    ' Runs whether or not an update was written, so the UI shows the cache's
                    ' current values. Invoke blocks this worker thread until ShowAd has run on the
                    ' UI thread.
                    Me.Invoke(New ShowAdDelegate(AddressOf ShowAd), savedAd.FirstChild.Attributes("linktext").Value, savedAd.FirstChild.Attributes("linkurl").Value, savedAd.FirstChild.InnerText)
                End If
            End If
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".UpdateAd")
        End Try
    End Sub

    Private Delegate Sub ShowAdDelegate(ByVal linkText As String, ByVal linkUrl As String, ByVal adText As String)

    ''' <summary>
    ''' Called only on the UI thread through ShowAdDelegate; it also refreshes linkpath so later
    ''' clicks open the new URL.
    ''' </summary>
    Private Sub ShowAd(ByVal linkText As String, ByVal linkUrl As String, ByVal adText As String)
        lnkTextFontSettings.Text = linkText
        linkpath = linkUrl
        lblHarbingerText.Text = adText
    End Sub

#Region "UpdateAdUsingBG"
    ''' <summary>
    ''' Creates a new worker on each call and returns True once RunWorkerAsync has queued the work;
    ''' only DoWork is handled, and no completion or progress events are used.
    ''' </summary>
    Private Function StartBgWorkerThread() As Boolean
        Try
            bgWorkerThread = New System.ComponentModel.BackgroundWorker()
            bgWorkerThread.WorkerSupportsCancellation = True
            AddHandler bgWorkerThread.DoWork, AddressOf bgWorkerThread_DoWork
            bgWorkerThread.RunWorkerAsync()
            Return True
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".StartBgWorkerThread")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' UpdateAd logs its own failures, so this Catch only sees what escapes it.
    ''' </summary>
    Private Sub bgWorkerThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            UpdateAd()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".bgWorkerThread_DoWork")
        End Try
    End Sub
#End Region

#End Region

#Region "Link Clicked"

#Region "lblNew"
    'Raised when lblNew is pressed.
    'Opens up Interactivity Type dialog to get the interactivity type.
    Private Sub lblNew_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblNew.LinkClicked
        Try
            ' Both shared flags are set before OpenNewInteractivity runs, which may read them.
            REnginePermitManager.Utils.AfterNewIntClose = False
            REnginePermitManager.Utils.NewInterActFlag = True
            StartupViewInst.OpenNewInteractivity()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblNew_LinkClicked")
        End Try
    End Sub

#End Region

#Region "Show Recent Files"

    ''' <summary>
    ''' All five recent links share one handler, which tells them apart by the Tag that
    ''' ShowRecentFiles sets.
    ''' </summary>
    Private Sub AddHandlers()
        Try
            AddHandler lblLink1.LinkClicked, AddressOf OpenInteractivity
            AddHandler lblLink2.LinkClicked, AddressOf OpenInteractivity
            AddHandler lblLink3.LinkClicked, AddressOf OpenInteractivity
            AddHandler lblLink4.LinkClicked, AddressOf OpenInteractivity
            AddHandler lblLink5.LinkClicked, AddressOf OpenInteractivity
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".AddHandlers")
        End Try
    End Sub

    Private Sub MouseHoverFunction(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim style As System.Drawing.FontStyle = FontStyle.Regular
            ' Regular is zero, so adding Bold gives a plain bold style.
            style += FontStyle.Bold
            sender.LinkColor = Color.FromArgb(102, 51, 0)
            ' A new Font is made on each hover and assigned to the link under the pointer.
            Dim hoverFont As Font = New Font("Arial", 10, style)
            sender.Font = hoverFont
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".MouseHoverFunction")
        End Try
    End Sub

    Private Sub MouseLeaveFunction(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim style As System.Drawing.FontStyle = FontStyle.Regular
            sender.LinkColor = Color.HotPink
            ' Restores the regular 10-point Arial face that the hover handler swapped out.
            Dim leaveFont As Font = New Font("Arial", 10, style)
            sender.Font = leaveFont
            sender.LinkColor = Color.FromArgb(102, 51, 0)
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".MouseLeaveFunction")
        End Try
    End Sub

    Public Sub ShowRecentFiles()
        Try

            ' Every link and icon is hidden first, so calling this again after the list shrinks
            ' leaves no stale entries.
            lblLink1.Visible = False
            lblLink2.Visible = False
            lblLink3.Visible = False

            lblLink4.Visible = False
            lblLink5.Visible = False

            imgRecent1.Visible = False
            imgRecent2.Visible = False
            imgRecent3.Visible = False

            imgRecent4.Visible = False
            imgRecent5.Visible = False

            ' Delays are in milliseconds: a tooltip appears after 1 s, stays 5 s, and reappears
            ' 0.5 s after moving to another link.
            ToolTip1.AutoPopDelay = 5000
            ToolTip1.InitialDelay = 1000
            ToolTip1.ReshowDelay = 500
            ToolTip1.ShowAlways = True
            ' Cases are indexed by Count - 1, so one to five entries show that many links. An
            ' empty list (-1) or six or more entries match no case and everything stays hidden; a
            ' Nothing list throws, which is logged.
            Select Case _RecentList.Count - 1
                Case 0
                    ' The link shows the parsed file name, while its Tag and tooltip keep the full
                    ' entry.
                    lblLink1.Text = Utils.ParseFileName(_RecentList(0))
                    lblLink1.Tag = _RecentList(0)
                    lblLink1.Visible = True
                    imgRecent1.Visible = True
                    ToolTip1.SetToolTip(lblLink1, _RecentList(0))
                Case 1
                    lblLink1.Text = Utils.ParseFileName(_RecentList(0))
                    lblLink2.Text = Utils.ParseFileName(_RecentList(1))
                    lblLink1.Tag = _RecentList(0)
                    lblLink2.Tag = _RecentList(1)
                    lblLink1.Visible = True
                    lblLink2.Visible = True
                    imgRecent1.Visible = True
                    imgRecent2.Visible = True
                    ToolTip1.SetToolTip(lblLink1, _RecentList(0))
                    ToolTip1.SetToolTip(lblLink2, _RecentList(1))
                    lblLink1.Refresh()
                    lblLink2.Refresh()
                Case 2
                    lblLink1.Text = Utils.ParseFileName(_RecentList(0))
                    lblLink2.Text = Utils.ParseFileName(_RecentList(1))
                    lblLink3.Text = Utils.ParseFileName(_RecentList(2))
                    lblLink1.Tag = _RecentList(0)
                    lblLink2.Tag = _RecentList(1)
                    lblLink3.Tag = _RecentList(2)
                    lblLink1.Visible = True
                    lblLink2.Visible = True
                    lblLink3.Visible = True
                    imgRecent1.Visible = True
                    imgRecent2.Visible = True
                    imgRecent3.Visible = True
                    ToolTip1.SetToolTip(lblLink1, _RecentList(0))
                    ToolTip1.SetToolTip(lblLink2, _RecentList(1))
                    ToolTip1.SetToolTip(lblLink3, _RecentList(2))
                Case 3
                    lblLink1.Text = Utils.ParseFileName(_RecentList(0))
                    lblLink2.Text = Utils.ParseFileName(_RecentList(1))
                    lblLink3.Text = Utils.ParseFileName(_RecentList(2))
                    lblLink4.Text = Utils.ParseFileName(_RecentList(3))
                    lblLink1.Tag = _RecentList(0)
                    lblLink2.Tag = _RecentList(1)
                    lblLink3.Tag = _RecentList(2)
                    lblLink4.Tag = _RecentList(3)
                    lblLink1.Visible = True
                    lblLink2.Visible = True
                    lblLink3.Visible = True
                    lblLink4.Visible = True
                    imgRecent1.Visible = True
                    imgRecent2.Visible = True
                    imgRecent3.Visible = True
                    imgRecent4.Visible = True
                    ToolTip1.SetToolTip(lblLink1, _RecentList(0))
                    ToolTip1.SetToolTip(lblLink2, _RecentList(1))
                    ToolTip1.SetToolTip(lblLink3, _RecentList(2))
                    ToolTip1.SetToolTip(lblLink4, _RecentList(3))
                    lblLink1.Refresh()
                    lblLink2.Refresh()
                    lblLink3.Refresh()
                    lblLink4.Refresh()
                Case 4
                    lblLink1.Text = Utils.ParseFileName(_RecentList(0))
                    lblLink2.Text = Utils.ParseFileName(_RecentList(1))
                    lblLink3.Text = Utils.ParseFileName(_RecentList(2))
                    lblLink4.Text = Utils.ParseFileName(_RecentList(3))
                    lblLink5.Text = Utils.ParseFileName(_RecentList(4))
                    lblLink1.Tag = _RecentList(0)
                    lblLink2.Tag = _RecentList(1)
                    lblLink3.Tag = _RecentList(2)
                    lblLink4.Tag = _RecentList(3)
                    lblLink5.Tag = _RecentList(4)
                    lblLink1.Visible = True
                    lblLink2.Visible = True
                    lblLink3.Visible = True
                    lblLink4.Visible = True
                    lblLink5.Visible = True
                    imgRecent1.Visible = True
                    imgRecent2.Visible = True
                    imgRecent3.Visible = True
                    imgRecent4.Visible = True
                    imgRecent5.Visible = True
                    ToolTip1.SetToolTip(lblLink1, _RecentList(0))
                    ToolTip1.SetToolTip(lblLink2, _RecentList(1))
                    ToolTip1.SetToolTip(lblLink3, _RecentList(2))
                    ToolTip1.SetToolTip(lblLink4, _RecentList(3))
                    ToolTip1.SetToolTip(lblLink5, _RecentList(4))
            End Select
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".ShowRecentFiles")
        End Try
    End Sub
#End Region

#Region "Open"
    ''' <summary>
    ''' A recent link: its Tag holds the interactivity's path without the extension.
    ''' </summary>
    Private Sub OpenInteractivity(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' The extension is appended here because the stored entries leave it out.
            StartupViewInst.SelectedInteractivity = CStr(CType(sender, LinkLabel).Tag) & Utils.INIManager.FileExtension
            StartupViewInst.OpenInteractivity()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".OpenInteractivity")
        End Try
    End Sub

    ''' <summary>
    ''' Opens an existing interactivity through the file dialog, as the main window's Open does.
    ''' </summary>
    Private Sub lblOpenExisting_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' Reuses the main window's toolbar Open handler, passing on this link's sender and
            ' event args.
            EverestMainInst.tlbOpen_Click(sender, e)
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblOpenExisting_LinkClicked")
        End Try
    End Sub
#End Region

#Region "Help"

    'Raised when help label is pressed.
    'Displays help at the current context of start page.
    Private Sub lblHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHelp.LinkClicked
        Try
            ' The topic is addressed by its file name inside the help file set on hlpContent in
            ' StartUp_Load.
            Me.hlpContent.SetHelpKeyword(Me, "Introducing Raptivity.htm")
            Help.ShowHelp(Me, Me.hlpContent.HelpNamespace, HelpNavigator.Topic, "Introducing Raptivity.htm")
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblHelp_LinkClicked")
        End Try
    End Sub

#End Region

#Region "lblRaptivitySite"

    Private Sub lblRaptivitySite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRaptivitySite.LinkClicked
        Try
            Dim strPathW As String = Environ("PROGRAMFILES")
            ' The executable path is quoted because the Program Files folder name contains a
            ' space; the browser opens maximised with focus on a fixed address.
            Shell(Chr(34) & strPathW & "\Internet Explorer\iexplore.exe" & Chr(34) & " http://www.authoring-tool.example/index.html", AppWinStyle.MaximizedFocus)
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblRaptivitySite_LinkClicked")
        End Try
    End Sub
#End Region

#Region "My Raptivity Clicked"
    Public Sub lblNewMyRaptivity_LinkClicked()
        Try
            StartupViewInst.OpenMyRaptivityExplorer()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblNewMyRaptivity_LinkClicked")
        End Try
    End Sub

    Public Sub lblGotoMyRaptivity_LinkClicked()
        Try
            CIM_Builder.CIMController.Main()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblGotoMyRaptivity_LinkClicked")
        End Try
    End Sub
#End Region

#Region "Text Font Settings"
    ''' <summary>
    ''' Despite its name, this link opens the advert URL held in linkpath in the browser under
    ''' Program Files.
    ''' </summary>
    Private Sub lnkTextFontSettings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTextFontSettings.LinkClicked
        Dim strPathProgramFile As String = String.Empty
        Try
            strPathProgramFile = Environ("PROGRAMFILES")
            Dim linkArgument As String = linkpath
            ' Only an absolute http or https URL is passed on, quoted in its AbsoluteUri form; any
            ' other scheme or a malformed value returns without launching anything.
            If Not String.IsNullOrEmpty(linkpath) Then
                Dim linkUri As Uri = Nothing
                If Not Uri.TryCreate(linkpath, UriKind.Absolute, linkUri) OrElse _
                   (linkUri.Scheme <> Uri.UriSchemeHttp AndAlso linkUri.Scheme <> Uri.UriSchemeHttps) Then
                    Exit Sub
                End If
                linkArgument = Chr(34) & linkUri.AbsoluteUri & Chr(34)
            End If
            ' When linkpath is empty or Nothing, the browser starts with that empty argument and
            ' no page.
            Dim browserStart As ProcessStartInfo = New ProcessStartInfo(strPathProgramFile & "\Internet Explorer\iexplore.exe", linkArgument)
            browserStart.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(browserStart)
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lnkTextFontSettings_LinkClicked")
        End Try
    End Sub
#End Region

#Region "Interactivity Samples"
    Private Sub lblInteractivitySamples_Click(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles lblInteractivitySamples.Click
        Try
            ' The wait cursor covers only the Process.Start call, which hands the address to the
            ' shell's default handler.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            System.Diagnostics.Process.Start("http://www.authoring-tool.example/Demo%20Courses/Interactivity%20Builder%20Sample%20Course/Index.html")
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblInteractivitySamples_Click")
        End Try
    End Sub
#End Region

    Private Sub lblHarbingerText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHarbingerText.Click
    End Sub

#Region "Start Loading Customisation panel links"

    Private Sub StartLoadingCustomisationPanelLinks()
        Dim customiseDoc As XmlNodeList = Nothing
        Dim linkNode As XmlNode = Nothing
        Dim panelLink As Control
        Dim dynamicAssembly As [Assembly] = Nothing
        Dim dllPath As String = Nothing
        Dim instanceName As String = Nothing
        Dim verticalSpacing As Integer = 0
        ' Customisation links stack downward from (20, 0) in panel coordinates.
        Dim initialLocation As System.Drawing.Point = New System.Drawing.Point(20, 0)
        Dim i As Integer = 0
        Try
            customiseDoc = readManifestXML()
            ' The panel is cleared only when the manifest lists at least one link, so an absent or
            ' empty manifest leaves its designer content.
            If Not customiseDoc Is Nothing AndAlso customiseDoc.Count > 0 Then
                pnlCustomiseInteractivityLinks.Controls.Clear()
                For Each linkNode In customiseDoc
                    ' Each Link node needs DLLName and InstanceName attributes; a missing one
                    ' throws, which ends the loop and skips the layout pass below.
                    dllPath = linkNode.Attributes("DLLName").Value
                    instanceName = linkNode.Attributes("InstanceName").Value
                    ' A DLL path that does not exist is skipped without logging.
                    If File.Exists(dllPath) Then
                        dynamicAssembly = [Assembly].LoadFrom(dllPath)
                        ' InstanceName must be the type's full name, and the type must derive from
                        ' Control to pass the DirectCast.
                        Dim Instance = dynamicAssembly.CreateInstance(instanceName)
                        panelLink = DirectCast(Instance, Control)
                        pnlCustomiseInteractivityLinks.Controls.Add(panelLink)
                        panelLink = Nothing
                        Instance = Nothing
                    End If
                Next

                For i = 0 To pnlCustomiseInteractivityLinks.Controls.Count - 1
                    If i = 0 Then
                        'Set the location for the first control
                        With pnlCustomiseInteractivityLinks.Controls.Item(i)
                            .Location = initialLocation
                        End With
                    Else
                        With pnlCustomiseInteractivityLinks
                            ' Each control sits below the one before it at the same X. With
                            ' heights 30 and 25 and zero spacing, the second lands at (20, 30) and
                            ' the third at (20, 55).
                            .Controls.Item(i).Location = New System.Drawing.Point(.Controls.Item(i - 1).Location.X, .Controls.Item(i - 1).Location.Y + .Controls.Item(i - 1).Height + verticalSpacing)
                        End With
                    End If
                Next
            End If
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".StartLoadingCustomisationPanelLinks")
        End Try
    End Sub

    ''' <summary>
    ''' Returns every Link element anywhere in the manifest, or Nothing when the file is absent or
    ''' cannot be read.
    ''' </summary>
    Private Function readManifestXML() As XmlNodeList
        Const CUSTOMISE_PATH As String = "StartupLinks.xml"
        Dim strFromFileString As String = String.Empty
        Dim xmlDoc As XmlDocument
        Dim linkNodelist As XmlNodeList
        Dim strCustomiseXMLFileName As String
        readManifestXML = Nothing
        Try
            ' The manifest lives in the extensions folder named by the INI manager.
            strCustomiseXMLFileName = REnginePermitManager.Utils.INIManager.ExtensionsFolder & "\" & CUSTOMISE_PATH

            If Not String.IsNullOrEmpty(strCustomiseXMLFileName) And File.Exists(strCustomiseXMLFileName) Then
                xmlDoc = New System.Xml.XmlDocument
                xmlDoc.Load(strCustomiseXMLFileName)
                linkNodelist = xmlDoc.DocumentElement.SelectNodes("//Link")
                Return linkNodelist
            End If
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".readManifestXML")
            Return Nothing
        End Try
    End Function

#End Region

    Private Sub lblInteractivitySamples_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Does the same work as the public parameterless lblNewMyRaptivity_LinkClicked, but is the one
    ''' wired to the link's click event.
    ''' </summary>
    Private Sub lblNewMyRaptivity_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblNewMyRaptivity.LinkClicked
        Try
            StartupViewInst.OpenMyRaptivityExplorer()
        Catch ex As Exception
            REnginePermitManager.Utils.LogException(ex, CLASSNAME & ".lblNewMyRaptivity_LinkClicked")
        End Try
    End Sub

    Private Sub panBG_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panBG.Paint

    End Sub
#End Region
End Class
