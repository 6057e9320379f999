' Displays one interactivity as a clickable tile with a name label, a row of feature icons and a
' Flash control that shows a sample movie or image only while the tile is active. The constructor
' copies the item's flags, tooltips and sample paths, and each flag set to True places its icon in
' the next free slot of a position list shared by all tiles. StartMovie builds the Flash control
' on demand through ReCreateFlashControl and picks a sample path from the current parent, page and
' category. For My Examples entries it first reads their file locations through ShowMyExamples,
' and FSCommandHandler hands those locations to the movie when it asks for variables. StopMovie
' tears the control down so the next StartMovie builds a fresh one, and mouse and focus events are
' forwarded as the base class's click, right-click and hover notifications.
Imports RaptivityObjects
Imports RaptivityObjects.Common
Imports AxShockwaveFlashObjects
Imports ThumbnailInterface

Public Class IntThumbNail : Inherits ThumbnailBase

    ''' <summary>
    ''' Sample file path from the interactivity; ShowMyExamples replaces it with the Flash file path
    ''' for My Examples entries, and StartMovie derives the jpg base name from it.
    ''' </summary>
    Private _Movie As String
    Private _currentCategoryName As String
    Dim strLearningTheoryName As String
    Public AxShockwaveFlash1 As AxShockwaveFlashObjects.AxShockwaveFlash
    Private _Name As String = ""
    Const CLASSNAME As String = "IntThumbNail"
    ''' <summary>
    ''' Name of the running procedure, passed to LogException by the methods that set it.
    ''' </summary>
    Private _proc As String = String.Empty

    ''' <summary>
    ''' The mstr fields are filled only by ShowMyExamples and read by FSCommandHandler when the
    ''' movie asks for its variables.
    ''' </summary>
    Private mstrInteractionName As String
    Private mstrXMLPath As String
    Private mstrPics As String
    Private mstrWaves As String
    Private mstrVideo As String
    Private mstrFlashFilePath As String
    ''' <summary>
    ''' Set by StartMovie when the tile's category is My Examples; FSCommandHandler passes the
    ''' stored paths only while it is True.
    ''' </summary>
    Private mbIsMyExampleThumbnail As Boolean = False
    ''' <summary>
    ''' Index of the next free slot in ArrIcoLocation for this tile; each icon property set to True
    ''' takes one slot and advances it.
    ''' </summary>
    Private IntInfoICOPlacementIndex As Integer = 0

    ''' <summary>
    ''' Shared by all tiles: the six design-time icon positions, captured once by the first tile
    ''' built from an interactivity, in the order 508, sound, flexibility, snap, XML, HTML5.
    ''' </summary>
    Private Shared ArrIcoLocation As ArrayList
    ' Flag to check for appropriate Sample (New/Old) Images, when KIS Icon is selected.
    Dim SampleImagePath As String = String.Empty

    Public Property Movie() As String
        Get
            Return _Movie
        End Get
        Set(ByVal Value As String)
            _Movie = Value
        End Set
    End Property

    Public Property CurrentCategory() As String
        Get
            Return _currentCategoryName
        End Get
        Set(ByVal Value As String)
            _currentCategoryName = Value
        End Set
    End Property

    Public Property NameOfInteractivity() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
            ' Overwrites the label text set by the constructor, including any preview-only suffix.
            Me.lblIntName.Text = Value
        End Set
    End Property

    Public Property Supports508() As Boolean
        Get
            ' Visible reads back False whenever the tile or one of its parents is hidden, so the
            ' getter reflects on-screen state and not just the last value set.
            Return pic508.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Enabled icons are packed into the shared slots in the order their properties are
            ' set. For example, with 508 off and flexibility and audio on, the flexibility icon
            ' moves to slot 0 (the 508 icon's design position) and the audio icon to slot 1.
            ' Setting True twice takes two slots, so at most six True assignments fit on one tile.
            If Value = True Then
                Me.pic508.Location = ArrIcoLocation.Item(IntInfoICOPlacementIndex)
                IntInfoICOPlacementIndex += 1
            End If
            Me.pic508.Visible = Value
        End Set
    End Property

    Public Property SupportsFlexibility() As Boolean
        Get
            Return picFlexi.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Same slot rule as Supports508; the constructor sets this second, so it follows the
            ' 508 icon when both are on.
            If Value = True Then
                Me.picFlexi.Location = ArrIcoLocation.Item(IntInfoICOPlacementIndex)
                IntInfoICOPlacementIndex += 1
            End If
            Me.picFlexi.Visible = Value
        End Set
    End Property

    Public Property SupportsAudio() As Boolean
        Get
            Return picSound.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' The constructor sets this third, after 508 and flexibility, even though its design
            ' position is the second slot.
            If Value = True Then
                Me.picSound.Location = ArrIcoLocation.Item(IntInfoICOPlacementIndex)
                IntInfoICOPlacementIndex += 1
            End If
            Me.picSound.Visible = Value
        End Set
    End Property
    Public Property IsSnapEnabled() As Boolean
        Get
            Return picSnapEnabled.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Same slot rule; False only hides the icon and leaves its position and the slot index
            ' unchanged.
            If Value = True Then
                Me.picSnapEnabled.Location = ArrIcoLocation.Item(IntInfoICOPlacementIndex)
                IntInfoICOPlacementIndex += 1
            End If
            Me.picSnapEnabled.Visible = Value
        End Set
    End Property
    Public Property IsXMLImportExportEnabled() As Boolean
        Get
            Return picXML.Visible
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Me.picXML.Location = ArrIcoLocation.Item(IntInfoICOPlacementIndex)
                IntInfoICOPlacementIndex += 1
            End If
            Me.picXML.Visible = Value
        End Set
    End Property
    Public Property IsHTML5EEnabled() As Boolean
        Get
            Return picHTML5.Visible
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Me.picHTML5.Location = ArrIcoLocation.Item(IntInfoICOPlacementIndex)
                IntInfoICOPlacementIndex += 1
            End If
            Me.picHTML5.Visible = Value
        End Set
    End Property

    'child controls are not raising mouse hover event
    Public Overloads Sub MouseHovered(ByVal sender As Object, ByVal e As EventArgs)
        ' Child controls route their hover here so the whole tile raises a single hover event.
        Me.OnMouseHover(e)
    End Sub
    'contextmenu attached to thumbnail and its child controlls
    Public Sub AttatchContextMenu(ByVal ctxMenu As ContextMenu)
        ' AxShockwaveFlash1 exists only between StartMovie and StopMovie. Called outside that
        ' window, only the label and the tile get the menu.
        _proc = "IntThumbNail.AttatchContextMenu"
        Try
            If AxShockwaveFlash1 IsNot Nothing Then
                AxShockwaveFlash1.ContextMenu = ctxMenu
            End If
            lblIntName.ContextMenu = ctxMenu
            MyBase.ContextMenu = ctxMenu
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Sub

    Public Function StartMovie() As Boolean
        _proc = "IntThumbNail.StartMovie"
        Try
            ' The control is built on demand and StopMovie disposes it, so each start after a stop
            ' creates a new control from the stored state.
            If AxShockwaveFlash1 Is Nothing Then
                AxShockwaveFlash1 = New AxShockwaveFlashObjects.AxShockwaveFlash
                ' Properties and OcxState are applied before the control joins panFlash, so the
                ' ActiveX control is created with that state.
                ReCreateFlashControl()
                Me.panFlash.Controls.Add(AxShockwaveFlash1)
            End If

            ' FSCommand lets the movie request its variables through FSCommandHandler.
            AddHandler Me.AxShockwaveFlash1.FSCommand, AddressOf FSCommandHandler
            ' Parent.Parent is the tile holding panFlash; its Tag is read late-bound and compared
            ' case-insensitively, and a match loads the My Examples paths before the movie is
            ' chosen.
            If StrComp(Me.AxShockwaveFlash1.Parent.Parent.Tag.CategoryName, "My Examples", Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
                Me.ShowMyExamples(Me.AxShockwaveFlash1.Parent.Parent.Tag)
                mbIsMyExampleThumbnail = True
            End If
            ' sample image was not properly load for LT
            If CurrentParent.Equals("Bloom's Taxonomy") OrElse CurrentParent.Equals("Gagne's Nine Events") OrElse CurrentParent.Equals("Keller's ARCS Model") OrElse CurrentParent.Equals("Experiential Learning") Then
                If CurrentParent.Equals("Bloom's Taxonomy") Then
                    strLearningTheoryName = "BloomsTaxonomy"
                ElseIf CurrentParent.Equals("Gagne's Nine Events") Then
                    strLearningTheoryName = "GagnesNineEvents"
                ElseIf CurrentParent.Equals("Keller's ARCS Model") Then
                    strLearningTheoryName = "KellersARCSModel"
                ElseIf CurrentParent.Equals("Experiential Learning") Then
                    strLearningTheoryName = "ExperimentalLearning"
                End If
                ' On the theory's own page the category picks the subfolder; otherwise the current
                ' page does. For example, parent and page both BloomsTaxonomy, category Remember
                ' and sample C:\s\quiz.swf give ...\Theories
                ' Images\BloomsTaxonomy\Remember\quiz.jpg under Program Files.
                If CurrentParent.ToString().Equals(CurrentPage.ToString()) Then
                    Me.AxShockwaveFlash1.Movie = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & _
                    "\Belrivo\Select\MenuExtensions\Theories\Theories Images\" & _
                    strLearningTheoryName & "\" & CurrentCategory & "\" & _
                    System.IO.Path.GetFileNameWithoutExtension(Me._Movie) & ".jpg"
                Else
                    Me.AxShockwaveFlash1.Movie = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & _
                    "\Belrivo\Select\MenuExtensions\Theories\Theories Images\" & _
                    strLearningTheoryName & "\" & CurrentPage & "\" & _
                    System.IO.Path.GetFileNameWithoutExtension(Me._Movie) & ".jpg"
                End If

            ElseIf CurrentParent.Equals("BloomsTaxonomy") OrElse CurrentParent.Equals("GagnesNineEvents") OrElse CurrentParent.Equals("KellersARCSModel") OrElse CurrentParent.Equals("ExperimentalLearning") Then
                strLearningTheoryName = CurrentParent
                If CurrentParent.ToString().Equals(CurrentPage.ToString()) Then
                    Me.AxShockwaveFlash1.Movie = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & _
                     "\Belrivo\Select\MenuExtensions\Theories\Theories Images\" & _
                     strLearningTheoryName & "\" & CurrentCategory & "\" & _
                     System.IO.Path.GetFileNameWithoutExtension(Me._Movie) & ".jpg"
                Else
                    Me.AxShockwaveFlash1.Movie = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & _
                    "\Belrivo\Select\MenuExtensions\Theories\Theories Images\" & _
                    strLearningTheoryName & "\" & CurrentPage & "\" & _
                    System.IO.Path.GetFileNameWithoutExtension(Me._Movie) & ".jpg"
                End If

            Else
                Try
                    Try
                        'QC #9862: IT Pack thumbnail sample jpg group[06 Jun 2012]
                        If CStr(Me.AxShockwaveFlash1.Parent.Parent.Tag.packname.ToString().ToLower()) = "it pack" Then
                            SampleImagePath = RaptivityCorePackPath & "\SampleImages"
                        End If
                    Catch ex As Exception

                    End Try
                    ' If SampleImage directory does not exist then fall back to the method of getting movie from its Interactivity.Path attribute.
                    If CurrentParent.Equals("MyExamples") Then
                        Me.AxShockwaveFlash1.Movie = Me._Movie
                    ElseIf System.IO.Directory.Exists(SampleImagePath) Then
                        'QC #9862: IT Pack thumbnail image group[06 Jun 2012]
                        ' Here, assign SampleImagePath for all Packs.
                        Me.AxShockwaveFlash1.Movie = SampleImagePath & "\" & System.IO.Path.GetFileNameWithoutExtension(Me._Movie) & ".jpg"
                    Else
                        Me.AxShockwaveFlash1.Movie = Me._Movie
                    End If
                Catch ex As Exception
                    LogException(ex, _proc)
                End Try
            End If

            ' The control fills the panel. Disabling panFlash keeps the movie from taking mouse
            ' and keyboard input, and DoEvents lets the new movie paint before the method returns.
            Me.AxShockwaveFlash1.BringToFront()
            Me.AxShockwaveFlash1.ScaleMode = 0
            Me.AxShockwaveFlash1.Dock = Windows.Forms.DockStyle.Fill
            Me.panFlash.Enabled = False
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Function
    Private Sub ShowMyExamples(ByVal prmObjThumnail As Interactivity)
        Dim itemPath As String()
        Dim i As Integer
        Dim objThumbnail As InteractionThumbnail
        Try
            objThumbnail = RaptivityObjects.Common.GetThumbnailFromInteractivity(prmObjThumnail)
            ' Only the first child of the Catagories node is searched, and the first entry whose
            ' name attribute matches ends the search.
            If (Not IsNothing(objThumbnail)) AndAlso StrComp(objThumbnail.CategoryName, "My Examples", Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
                Dim idfDoc As New Xml.XmlDocument
                idfDoc.Load(AllUsersMyExamplesXmlPath)
                Dim categoryNode As Xml.XmlNode = idfDoc.DocumentElement.SelectSingleNode("//Catagories").ChildNodes(0)
                If (IsNothing(categoryNode)) Then Exit Sub
                Dim childNodeList As Xml.XmlNodeList = categoryNode.ChildNodes
                Dim child As Xml.XmlNode
                For i = 0 To childNodeList.Count - 1
                    child = childNodeList.Item(i)
                    If (child.Attributes.GetNamedItem("name").Value = objThumbnail.Name) Then
                        Dim strXMLFileName As String = child.Attributes.GetNamedItem("xmlFile").Value
                        itemPath = Split(strXMLFileName, "\", 100)
                        Dim strFolderName As String
                        ' strFolderName keeps the relative folder up to and including its last
                        ' backslash. For xmlFile Ex1\quiz.idx it is Ex1\, which gives
                        ' AllUsersIDXPath\Ex1\quiz.idx as the XML path and
                        ' AllUsersIDXPath\Ex1\Pics\ as the picture folder.
                        strFolderName = Mid(strXMLFileName, 1, InStrRev(strXMLFileName, "\"))
                        Dim strXMLPath As String = AllUsersIDXPath & "\" & strXMLFileName
                        mstrInteractionName = objThumbnail.Name
                        mstrXMLPath = strXMLPath
                        mstrPics = AllUsersIDXPath & "\" & strFolderName & "Pics\"
                        mstrWaves = AllUsersIDXPath & "\" & strFolderName & "Waves\"
                        mstrVideo = AllUsersIDXPath & "\" & strFolderName & "Video\"
                        ' The Flash file replaces _Movie, which StartMovie then plays when the
                        ' parent is MyExamples.
                        mstrFlashFilePath = objThumbnail.FlashLocation & "\" & objThumbnail.Codebase
                        _Movie = mstrFlashFilePath
                        idfDoc = Nothing
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            LogException(ex, "IntThumbNail.ShowMyExamples")
        End Try
    End Sub
    Private Sub FSCommandHandler(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent)
        Dim idx As Integer
        Dim str As String
        Try
            ' Only getvar is handled: mode is set on the sender for every tile, and the paths are
            ' sent only for My Examples tiles.
            Select Case e.command
                Case "getvar"

                    sender.SetVariable("mode", "true")
                    If (mbIsMyExampleThumbnail) Then
                        ' A sibling .xml file is preferred: quiz.idx becomes quiz.xml when that
                        ' file exists, and the stored path keeps the .xml name for later requests.
                        ' A path without a dot makes Substring throw, and the catch logs it.
                        idx = mstrXMLPath.LastIndexOf(".")
                        str = mstrXMLPath.Substring(0, idx) & ".xml"
                        If System.IO.File.Exists(str) Then
                            mstrXMLPath = str
                        End If
                        Me.AxShockwaveFlash1.SetVariable("xmlPath", mstrXMLPath)
                        Me.AxShockwaveFlash1.SetVariable("picPath", mstrPics)
                        Me.AxShockwaveFlash1.SetVariable("soundPath", "")
                        Me.AxShockwaveFlash1.SetVariable("videoPath", mstrVideo)
                        Me.AxShockwaveFlash1.SetVariable("mode", "true")
                    End If
            End Select
        Catch ex As Exception
            LogException(ex, "IntThumbNail.FSCommandHandler")
        End Try
    End Sub
    Public Overrides Sub StopMovie()
        Try
            ' A blank movie is loaded and played before stopping, so the old content is released
            ' while the control still exists. A failure here is logged, and disposal still runs.
            If (Not AxShockwaveFlash1 Is Nothing) Then
                Try
                    AxShockwaveFlash1.Stop()
                    AxShockwaveFlash1.Movie = " "
                    AxShockwaveFlash1.Play()
                    AxShockwaveFlash1.Playing = False
                Catch ex As Exception
                    LogException(ex, "IntThumbNail.StopMovie")
                End Try
            End If
            If (Not AxShockwaveFlash1 Is Nothing) Then
                ' Clearing the field makes the next StartMovie build a new control; errors in this
                ' part are swallowed without logging.
                AxShockwaveFlash1.Dispose()
                AxShockwaveFlash1 = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Function ReCreateFlashControl() As Boolean
        Dim resources As System.ComponentModel.ComponentResourceManager
        Try
            resources = New System.ComponentModel.ComponentResourceManager(GetType(IntThumbNail))
            ' Design values for the control; Dock stays None until StartMovie sets Fill.
            Me.AxShockwaveFlash1.Location = New System.Drawing.Point(0, 0)
            Me.AxShockwaveFlash1.Name = "AxShockwaveFlash1"
            ' Restores the ActiveX state stored in this class's resources under the
            ' AxShockwaveFlash1.OcxState key.
            Me.AxShockwaveFlash1.OcxState = CType(resources.GetObject("AxShockwaveFlash1.OcxState"), System.Windows.Forms.AxHost.State)
            Me.AxShockwaveFlash1.Size = New System.Drawing.Size(180, 126)
            Me.AxShockwaveFlash1.TabIndex = 2
            Me.AxShockwaveFlash1.Anchor = System.Windows.Forms.AnchorStyles.None
            Me.AxShockwaveFlash1.Dock = System.Windows.Forms.DockStyle.None
        Catch ex As Exception
            LogException(ex, "IntThumbNail.ReCreateFlashControl")
        End Try
    End Function
    '   Mouse hover event is applid to all control not only thumbnail
    Private Overloads Sub lbThumbnail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, panFlash.Click
        _proc = "IntThumbNaillnkName_Click"
        Try
            ' Right clicks are ignored here because the MouseDown handlers raise the right-click
            ' event. Keyboard-driven clicks carry plain EventArgs and pass through.
            If TypeOf (e) Is System.Windows.Forms.MouseEventArgs Then
                Dim arg As System.Windows.Forms.MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)
                If arg.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            End If
            OnInteractivityClicked(Me, e)
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Sub

    Private Sub lblIntName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblIntName.MouseDown
        ' The label is tagged with this tile before the events are raised. The right-click event
        ' gets the label as sender, while the left-click event gets the tile.
        sender.Tag = Me
        If e.Button = Windows.Forms.MouseButtons.Left Then
            OnInteractivityClicked(Me, e)
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            OnIntercativityRightClicked(sender, e)
        End If
    End Sub

    Private Sub IntThumbNail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Keyboard focus raises the same hover notification as the mouse does.
        OnMouseHover(e)
    End Sub
    Private Sub IntThumbNail_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub lbThumbnail_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, panFlash.MouseDown
        Dim obj = sender
        ' Left clicks on the tile or panel are raised by the Click handler instead.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            OnIntercativityRightClicked(Me, e)
        End If
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal interactivityItem As RaptivityObjects.Interactivity)
        InitializeComponent()
        Try
            ' Only the first tile captures the positions; later tiles reuse the shared list, so
            ' every tile packs its icons onto the same slots.
            If ArrIcoLocation Is Nothing Then
                ArrIcoLocation = New ArrayList()
                ArrIcoLocation.Add(Me.pic508.Location)
                ArrIcoLocation.Add(Me.picSound.Location)
                ArrIcoLocation.Add(Me.picFlexi.Location)
                ArrIcoLocation.Add(Me.picSnapEnabled.Location)
                ArrIcoLocation.Add(Me.picXML.Location)
                ArrIcoLocation.Add(Me.picHTML5.Location)
            End If

            ' The order of these assignments sets the packing order: 508, flexibility, audio,
            ' snap, XML, HTML5.
            Me.Supports508 = interactivityItem.Is508Compliant
            Me.SupportsFlexibility = interactivityItem.IsFlexibilityEnabled
            Me.SupportsAudio = interactivityItem.IsSoundEnabled
            Me.ToolTip1.SetToolTip(Me.pic508, interactivityItem.Standard508Information)
            Me.ToolTip1.SetToolTip(Me.picSound, interactivityItem.SoundInformation)
            Me.ToolTip1.SetToolTip(Me.picFlexi, interactivityItem.FlexibilityInformation)
            Me.IsSnapEnabled = interactivityItem.IsSnapEnabled
            Me.ToolTip1.SetToolTip(Me.picSnapEnabled, interactivityItem.SnapInformation)
            Me.IsXMLImportExportEnabled = interactivityItem.IsXMLImportExportEnabled
            Me.ToolTip1.SetToolTip(Me.picXML, interactivityItem.XMLImportExportInformation)
            Me.IsHTML5EEnabled = interactivityItem.IsHTML5Enabled
            Me.ToolTip1.SetToolTip(Me.picHTML5, interactivityItem.HTML5Information)
            _Movie = interactivityItem.SampleFilePath

            ' The category is copied from the shared current category at creation time, so a later
            ' change there does not reach this tile.
            _currentCategoryName = RaptivityObjects.Common.CurrentCategory
            ' Preview-only items get a suffix in the label.
            Me.lblIntName.Text = interactivityItem.Name + IIf(interactivityItem.IsPreviewOnly, " (Preview Only) ", "")

            ' SampleImagePath may be different for Newer Interactives (The later versiosn which use other than ./SampleImages folder),
            ' Therefore this addtional format of getting the SampleImage - On Thumbnail Creation / At Runtime when KIS Icon is clicked.
            SampleImagePath = interactivityItem.SampleImagePath

        Catch ex As Exception
            ' A failure is logged, and every assignment after the failing one is skipped.
            LogException(ex, "IntThumbNail.New()")
        End Try
    End Sub

    Private Sub lblIntName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIntName.MouseHover
        ' Hover over the name label counts as hover over the tile.
        OnMouseHover(e)
    End Sub

    Private Sub picFlexi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFlexi.Click
    End Sub

End Class
