' Shows a preview pane for whatever item is selected in a media explorer. ShowView sorts the
' object into one of four kinds (interactivity, category, pack or the all-packs root) and stores
' it in Tag and _RepresentationData. FillViewData then fills either the category panel or the
' interactivity panel. An interactivity preview goes through StartMovie, which shows either a
' still picture or a Flash movie. For items in My Examples, ShowMyExamples first resolves the
' movie and its media folders, and FSCommandHandler later hands those folders to the movie when it
' sends getvar. The buttons act on the object in Tag, rewrite the favorites and examples XML
' files, and call back into the hosting form late-bound.
Imports System.IO
Imports System.Xml
Imports System.Collections
Imports System.Runtime.InteropServices
Imports RaptivityObjects
Imports System.Windows.Forms
Imports AxShockwaveFlashObjects
Imports REngineSkinsManager
Imports REnginePathManager
''' <summary>
''' The view holds one current object at a time. Each ShowView call replaces it and redraws, and the
''' insert, add/remove and info handlers work on whatever object was stored last.
''' </summary>
Public Class PanMediaExplorerView

    ''' <summary>
    ''' Selects which branch of FillViewData runs. ShowView sets it from the runtime type of its
    ''' argument, and anything that is not an Interactivity, Category or Pack becomes AllPacksNode,
    ''' Nothing included.
    ''' </summary>
    Private Enum RepresentationType
        AllPacksNode = 0
        PackNode
        CatagoryNode
        InteractivityNode
    End Enum

#Region "Declarations"

    Const CLASSNAME As String = "PanMediaExplorerView.vb"
    ''' <summary>
    ''' Name passed to LogException. Several methods overwrite it on entry, so after any of them has
    ''' run it no longer names the constructor.
    ''' </summary>
    Private _proc As String = String.Empty

    ''' <summary>
    ''' The same object ShowView puts in Tag. FillViewData casts it according to
    ''' _RepresentationType, so the two must always be set together.
    ''' </summary>
    Private _RepresentationData As Object
    Private _RepresentationType As RepresentationType

    ''' <summary>
    ''' StartMovie reassigns this from ax on each call and hooks FSCommand on it. Until that first
    ''' call it can be Nothing, which StopMovie checks for.
    ''' </summary>
    Public AxShockwaveFlash1 As AxShockwaveFlashObjects.AxShockwaveFlash
    ''' <summary>
    ''' Chooses the StartMovie path. True shows prmsMoviePath as a still image and returns early;
    ''' False loads the path as a Flash movie. FillViewData sets it just before each StartMovie
    ''' call.
    ''' </summary>
    Public isSampleImagePthExst As Boolean ''Boolean flag for validating whether image exists
    ''' <summary>
    ''' Next free slot in ArrIcoLocation while FillViewData places the feature icons. It is reset to
    ''' 0 for each interactivity, so the visible icons pack from the first slot.
    ''' </summary>
    Private IntInfoICOPlacementIndex As Integer = 0
    ''' <summary>
    ''' Shared by all instances and filled once, by the first constructor, with the designer
    ''' positions of the six icons. Point is a structure, so the list holds copies, and later moves
    ''' of the icons in FillViewData do not change the slots.
    ''' </summary>
    Private Shared ArrIcoLocation As ArrayList 'used for placing info icons
    ''' <summary>
    ''' The document AddToMyFavorites loads and AddAttribute creates attributes from, so
    ''' AddAttribute works only after AddToMyFavorites has assigned it. ShowMyExamples declares a
    ''' local of the same name and leaves this field alone.
    ''' </summary>
    Private _xmlDoc As XmlDocument

    Public Sub New()
        MyBase.New()
        Me._proc = "PanMediaExplorerView.vb.New()"
        Me.InitializeComponent()
        Dim prsObjSkinManager As REngineSkinsManager.SkinManager         ''Skin Manager Object
        Dim objINIFile As REnginePathManager.REnginePathManager.INIFile  ''INIFile

        ' '' Initializing INIFile & Skin Manager objects and assigning values for Skin Manager requirements.
        objINIFile = New REnginePathManager.REnginePathManager.INIFile
        Dim strBaseInstPath As String = ""
        Try
            ' The shared INI object supplies the application name for the skin manager and the
            ' install path under which the skins\Select folder and its preview XML are read.
            objINIFile = RaptivityObjects.Common.INIObject
            With objINIFile
                prsObjSkinManager = New REngineSkinsManager.SkinManager(.ApplicationName)
            End With
            strBaseInstPath = objINIFile.ApplicationInstallPath

            ' Provides absolute Path 
            prsObjSkinManager.SkinFolder = objINIFile.ApplicationInstallPath + "\skins\Select"
            ' Xml Path assignment of Pasting view controls
            prsObjSkinManager.SkinXmlPath = objINIFile.ApplicationInstallPath + "\skins\Select\MediaexplorerPreview.xml"
            ' Apply skin
            prsObjSkinManager.applySkin(Me)
            prsObjSkinManager = Nothing

        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
        ' The view opens on the interactivity panel; FillViewData switches panels for each
        ' selection.
        panIntContainer.Visible = True
        panCatContainer.Visible = False

        ' The slots are stored in the order pic508, picSound, picFlexi, picSnap, picXML, picHTML5,
        ' which differs from the order FillViewData fills them. Six slots match six icons, so the
        ' placement index never passes 5.
        If ArrIcoLocation Is Nothing Then
            ArrIcoLocation = New ArrayList
            ArrIcoLocation.Add(pic508.Location)
            ArrIcoLocation.Add(picSound.Location)
            ArrIcoLocation.Add(picFlexi.Location)
            ArrIcoLocation.Add(picSnap.Location)
            ArrIcoLocation.Add(picXML.Location)
            ''Added INT:T4-0839
            ArrIcoLocation.Add(picHTML5.Location)
        End If


    End Sub

    Public Function ShowView(ByRef prmObj As Object) As Boolean

        ' Records the object, picks its representation type and redraws. The add/remove button
        ' text is set here as well as in PanMediaExplorerView_Load, because Load fires once while
        ' ShowView runs for every selection.
        Try

            If TypeOf prmObj Is Interactivity Then
                Me._RepresentationType = RepresentationType.InteractivityNode
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Try
                    Dim tmpIntact As Interactivity
                    tmpIntact = CType(prmObj, Interactivity)
                    ''UTD-3679
                    If tmpIntact.CategoryName.ToLower.Contains("favorites") Then
                        btnAddRemove.Text = RaptivityObjects.Common.GetString("RemovefromMyFavoritesCtxText")
                    ElseIf tmpIntact.CategoryName.ToLower.Contains("examples") Then
                        btnAddRemove.Text = RaptivityObjects.Common.GetString("RemovefromMyExamplesCtxText")
                    Else
                        btnAddRemove.Text = RaptivityObjects.Common.GetString("AddToMyFavoritesText")
                    End If
                Catch ex As Exception
                    RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.ShowView")
                End Try
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ElseIf TypeOf prmObj Is Category Then
                Me._RepresentationType = RepresentationType.CatagoryNode
            ElseIf TypeOf prmObj Is Pack Then
                Me._RepresentationType = RepresentationType.PackNode
            Else
                Me._RepresentationType = RepresentationType.AllPacksNode
            End If

            '' Setting tag property to capture active object
            MyBase.Tag = prmObj

            '' Saving represntation data for refresh
            Me._RepresentationData = prmObj

            '' Filling view with representation data
            FillViewData()
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.ShowView")
        End Try

    End Function
    ''' <summary>
    ''' Flash file path that ShowMyExamples resolves for a My Examples item. FillViewData passes it
    ''' to StartMovie right after that call.
    ''' </summary>
    Dim _Movie As String
    ''' <summary>
    ''' Draws _RepresentationData according to _RepresentationType. It first stops the current movie
    ''' and clears the My Examples flag, so the previous item's player and getvar answers do not
    ''' carry over.
    ''' </summary>
    Private Function FillViewData() As Boolean
        Try

            '' Stopping the movie
            Me.StopMovie()
            mbIsMyExampleThumbnail = False

            '' Storing Interactivity Sample Image Path
            Dim IntSampleImage As String = String.Empty

            Select Case _RepresentationType
                Case RepresentationType.CatagoryNode
                    Me.panCatContainer.Visible = True
                    Me.panIntContainer.Visible = False
                    '' Filling view with category data
                    Me.lblCatagoryTitle.Text = DirectCast(_RepresentationData, Category).Name
                    Me.lblCatagoryDesc.Text = DirectCast(_RepresentationData, Category).Description
                    ' Codebase is used as an image file path. If the file cannot be loaded, the
                    ' exception is logged after the labels are already filled.
                    Me.picCatImage.Image = Image.FromFile(DirectCast(_RepresentationData, Category).Codebase)

                Case RepresentationType.InteractivityNode
                    '' Filling view with interactivity data
                    Dim interactivityFile As Interactivity = CType(_RepresentationData, Interactivity)
                    Me.lblInteractivityName.Text = interactivityFile.Name

                    IntSampleImage = interactivityFile.SampleImagePath
                    Me.lblIntDescription.Text = interactivityFile.Description

                    '' Bug-4077
                    If interactivityFile.CategoryName.ToLower.Equals("my examples") Then
                        isSampleImagePthExst = False
                        Me.ShowMyExamples(interactivityFile)
                        mbIsMyExampleThumbnail = True
                        Me.StartMovie(_Movie)
                    ElseIf Directory.Exists(IntSampleImage) Then
                        isSampleImagePthExst = True
                        Me.StartMovie(IntSampleImage & "\" & Path.GetFileNameWithoutExtension(interactivityFile.SampleFilePath) & ".jpg")
                    Else
                        ' Otherwise the sample file itself is played as a Flash movie.
                        isSampleImagePthExst = False
                        Me.StartMovie(interactivityFile.SampleFilePath)
                    End If

                    'Find Relevant Representation and render
                    Me.panCatContainer.Visible = False
                    Me.panIntContainer.Visible = True

                    ''validating information

                    picSnap.Visible = False
                    pic508.Visible = False
                    picFlexi.Visible = False
                    picSound.Visible = False
                    picXML.Visible = False
                    IntInfoICOPlacementIndex = 0
                    ''onsite-2145
                    picHTML5.Visible = False


                    ' Each enabled feature takes the next slot in check order: 508, flexibility,
                    ' sound, snap, XML, HTML5. For example, with only sound and HTML5 enabled,
                    ' picSound moves to slot 0 (pic508's designer spot) and picHTML5 to slot 1
                    ' (picSound's spot).
                    If (DirectCast(_RepresentationData, Interactivity).Is508Compliant = True) Then
                        pic508.Location = ArrIcoLocation(IntInfoICOPlacementIndex)
                        IntInfoICOPlacementIndex += 1
                        pic508.Visible = True
                    End If

                    If (DirectCast(_RepresentationData, Interactivity).IsFlexibilityEnabled = True) Then
                        picFlexi.Location = ArrIcoLocation(IntInfoICOPlacementIndex)
                        IntInfoICOPlacementIndex += 1
                        picFlexi.Visible = True
                    End If

                    If (DirectCast(_RepresentationData, Interactivity).IsSoundEnabled = True) Then
                        picSound.Location = ArrIcoLocation(IntInfoICOPlacementIndex)
                        IntInfoICOPlacementIndex += 1
                        picSound.Visible = True
                    End If

                    If (DirectCast(_RepresentationData, Interactivity).IsSnapEnabled = True) Then
                        picSnap.Location = ArrIcoLocation(IntInfoICOPlacementIndex)
                        IntInfoICOPlacementIndex += 1
                        picSnap.Visible = True
                    End If

                    'ONSITE-2361
                    If (DirectCast(_RepresentationData, Interactivity).IsXMLImportExportEnabled = True) Then
                        picXML.Location = ArrIcoLocation(IntInfoICOPlacementIndex)
                        IntInfoICOPlacementIndex += 1
                        picXML.Visible = True
                    End If

                    '' Added INT:T4-0839
                    If (DirectCast(_RepresentationData, Interactivity).IsHTML5Enabled = True) Then
                        picHTML5.Location = ArrIcoLocation(IntInfoICOPlacementIndex)
                        IntInfoICOPlacementIndex += 1
                        picHTML5.Visible = True
                    End If

                    ' Tooltips are assigned to every icon, whether or not it is visible.
                    Dim tmpIntInfo As Interactivity = CType(_RepresentationData, Interactivity)

                    Me.ToolTip1.SetToolTip(pic508, tmpIntInfo.Standard508Information)
                    Me.ToolTip1.SetToolTip(picFlexi, tmpIntInfo.FlexibilityInformation)
                    Me.ToolTip1.SetToolTip(picSound, tmpIntInfo.SoundInformation)
                    Me.ToolTip1.SetToolTip(picSnap, tmpIntInfo.SnapInformation)
                    'PPT-ID:2376
                    'ONSITE-2361
                    Me.ToolTip1.SetToolTip(picXML, tmpIntInfo.XMLImportExportInformation)

                    '' Added INT:T4-0839
                    Me.ToolTip1.SetToolTip(picHTML5, tmpIntInfo.HTML5Information)

                Case RepresentationType.PackNode
                    '' Filling view with pack data
                    Me.panCatContainer.Visible = True
                    Me.panIntContainer.Visible = False
                    Me.lblCatagoryTitle.Text = DirectCast(_RepresentationData, Pack).Name
                    Me.lblCatagoryDesc.Text = DirectCast(_RepresentationData, Pack).Description
                    Me.picCatImage.Image = Image.FromFile(DirectCast(_RepresentationData, Pack).Codebase)

                ' The all-packs view uses a fixed title, a resource description with <AppName>
                ' replaced by the licensed application name, and AllPacksImage.png from the core
                ' images folder.
                Case RepresentationType.AllPacksNode

                    Me.panCatContainer.Visible = True
                    Me.panIntContainer.Visible = False

                    '' Filling view with AllPacks data
                    Me.lblCatagoryTitle.Text = "All Packs"
                    Me.lblCatagoryDesc.Text = Common.GetString("AllPacksMainDescription").Replace("<AppName>", Common.LicObject.INIManager.ApplicationName)
                    Dim allPacksImgPath As String = Path.Combine(Common.RaptivityCoreImagesPath, "AllPacksImage.png")
                    Me.picCatImage.Image = Image.FromFile(allPacksImgPath)

            End Select

        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.FillViewData")
        End Try
    End Function

    Private Sub ShowMyExamples(ByVal prmObjThumnail As Interactivity)
        ' Finds the My Examples entry for the interactivity and stores its XML path, media folders
        ' and Flash file in the fields that FSCommandHandler and FillViewData read. Nothing is
        ' stored if no thumbnail comes back, if its category is not My Examples (compared ignoring
        ' case), or if no entry name matches.
        Try
            Dim obj As RaptivityObjects.InteractionThumbnail
            obj = Common.GetThumbnailFromInteractivity(prmObjThumnail)
            If (Not IsNothing(obj) AndAlso _
               StrComp(obj.CategoryName, "My Examples", CompareMethod.Text) = 0) Then
                Dim strxmlPath As String

                Dim _xmlDoc As New XmlDocument
                ' With XmlResolver set to Nothing, Load does not fetch external resources such as
                ' a DTD.
                _xmlDoc.XmlResolver = Nothing
                _xmlDoc.Load(Common.AllUsersMyExamplesXmlPath)
                ''Code replaced for UTD: U4-00818
                Dim category As XmlNode

                ' The entries are the children of the first child of the first Catagories element.
                ' With no Catagories element this line throws and the error is logged; with an
                ' empty one, the check below exits.
                category = _xmlDoc.DocumentElement.SelectSingleNode("//Catagories") _
                    .ChildNodes(0)
                If (IsNothing(category)) Then
                    Exit Sub
                End If

                Dim xn As XmlNode
                Dim xnl As XmlNodeList = category.ChildNodes

                For j As Integer = 0 To xnl.Count - 1 Step 1
                    xn = xnl(j)
                    ' Names are compared exactly, case-sensitive. An entry without a name
                    ' attribute throws here, which ends the search through the catch.
                    If (xn.Attributes.GetNamedItem("name").Value = obj.Name) Then
                        Dim strXMLFile As String = xn.Attributes.GetNamedItem("xmlFile").Value

                        Dim astrXMLFileParts() As String = Split(strXMLFile, "\")
                        ' Keeps everything up to and including the last backslash. For example, an
                        ' xmlFile of Ex1\entry gives Ex1\ and a Pics folder of
                        ' AllUsersIDXPath\Ex1\Pics\. With no backslash, InStrRev returns 0 and the
                        ' folder part is empty.
                        Dim strXMLFolder As String = Mid(strXMLFile, 1, InStrRev(strXMLFile, "\"))

                        strxmlPath = Common.AllUsersIDXPath & "\" & strXMLFile

                        mstrInteractionName = obj.Name
                        mstrXMLPath = strxmlPath
                        mstrPics = Common.AllUsersIDXPath & "\" & strXMLFolder & "Pics\"
                        mstrWaves = Common.AllUsersIDXPath & "\" & strXMLFolder & "Waves\"
                        mstrVideo = Common.AllUsersIDXPath & "\" & strXMLFolder & "Video\"
                        ' The Flash path comes from the thumbnail's FlashLocation and Codebase,
                        ' not from the XML entry.
                        mstrFlashFilePath = obj.FlashLocation & "\" & obj.Codebase

                        _Movie = mstrFlashFilePath

                        _xmlDoc = Nothing

                        ' The search stops at the first entry whose name matches.
                        Exit For
                    End If
                Next j

            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.ShowMyExamples")
        End Try
    End Sub
    Public Function ReCreateFlashControl() As Boolean
        ' Reconfigures the existing AxShockwaveFlash1 rather than creating a new one. It reloads
        ' the saved OcxState from the resources stored for PanMediaExplorerView under the key
        ' ax.OcxState and docks the control to fill. If AxShockwaveFlash1 is Nothing, the With
        ' block throws and the error is logged.
        Try

            Dim ax As System.ComponentModel.ComponentResourceManager =
                       New System.ComponentModel.ComponentResourceManager(GetType(PanMediaExplorerView))
            With Me.AxShockwaveFlash1
                .Enabled = True
                .Location = New System.Drawing.Point(0, 0)
                .Name = "AxShockwaveFlash1"
                .OcxState = CType(ax.GetObject("ax.OcxState"), System.Windows.Forms.AxHost.State)
                .TabIndex = 2
                .Anchor = AnchorStyles.None
                .Dock = DockStyle.Fill
            End With

        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.ReCreateFlashControl")
        End Try

    End Function


    ''' <summary>
    ''' True only while the shown interactivity came from My Examples; FSCommandHandler sends the
    ''' media paths only in that case.
    ''' </summary>
    Dim mbIsMyExampleThumbnail As Boolean = False
    Public Function StartMovie(prmsMoviePath As String) As Boolean
        ' Resets the player, then takes one of two paths. If isSampleImagePthExst is True, it
        ' shows prmsMoviePath as a stretched picture and returns. Otherwise it shows the Flash
        ' control and loads the path as its movie. The caller must set the flag first, because a
        ' movie path handed to Image.FromFile would fail.
        Try
            Me.AxShockwaveFlash1 = Me.ax
            AddHandler Me.AxShockwaveFlash1.FSCommand, New AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEventHandler(AddressOf Me.FSCommandHandler)
            Me.AxShockwaveFlash1.Stop()
            ' Setting Movie to a single space and stopping again clears whatever was loaded before
            ' the new content is chosen.
            Me.AxShockwaveFlash1.Movie = " "
            Me.AxShockwaveFlash1.Stop()
            Me.AxShockwaveFlash1.Visible = False
            picSampleImage.Visible = False

            ' The picture branch exits before Movie is set, so the Flash control stays hidden with
            ' the blank movie.
            If isSampleImagePthExst Then
                picSampleImage.Visible = True
                picSampleImage.Image = Image.FromFile(prmsMoviePath)
                picSampleImage.BringToFront()
                picSampleImage.SizeMode = PictureBoxSizeMode.StretchImage
                Exit Function
            Else
                AxShockwaveFlash1.Visible = True
            End If
            ' Reached only on the Flash path; the new movie is loaded after the control has been
            ' made visible.
            Me.AxShockwaveFlash1.Movie = prmsMoviePath

            Me.AxShockwaveFlash1.BringToFront()
            Me.AxShockwaveFlash1.ScaleMode = 0 ' SHOWALL

            Me.AxShockwaveFlash1.Dock = DockStyle.Fill

        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.StartMovie")
        End Try

    End Function

    Public Function StopMovie() As Boolean
        ' Blanks and stops the player. It does nothing until StartMovie has assigned
        ' AxShockwaveFlash1. It runs at the start of FillViewData and before each removal in
        ' btnAddRemove_Click.
        Try
            If Not Me.AxShockwaveFlash1 Is Nothing Then
                Me.AxShockwaveFlash1.Movie = " "
                Me.AxShockwaveFlash1.Stop()
            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.StopMovie")
        End Try

    End Function
    ''' <summary>
    ''' Paths filled by ShowMyExamples for the selected My Examples item and read by
    ''' FSCommandHandler. They keep their last values until the next match.
    ''' </summary>
    Dim mstrInteractionName As String
    Dim mstrXMLPath As String
    Dim mstrPics As String
    Dim mstrWaves As String
    Dim mstrVideo As String
    Dim mstrFlashFilePath As String

    Public Sub FSCommandHandler(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent)

        ' Handles the movie's getvar command; other commands are ignored. Each getvar sets mode to
        ' true on the sending player. For a My Examples item it also passes the XML, picture and
        ' video paths, plus an empty sound path.
        Try
            Select Case e.command
                Case "getvar"
                    Dim obj As Object = sender
                    obj.SetVariable("mode", "true")
                    If mbIsMyExampleThumbnail Then
                        ' Swaps the extension for .xml and uses that file when it exists; for
                        ' example, ...\Ex1\entry.abc becomes ...\Ex1\entry.xml. The swap is
                        ' written back to mstrXMLPath, so later getvar calls use it directly. A
                        ' path with no dot gives -1, Substring throws, and none of the path
                        ' variables are sent.
                        Dim lngIndexFullStop As Integer = mstrXMLPath.LastIndexOf(".")

                        Dim xmlShortCutPath As String
                        xmlShortCutPath = mstrXMLPath.Substring(0, lngIndexFullStop) & ".xml"
                        If File.Exists(xmlShortCutPath) Then
                            mstrXMLPath = xmlShortCutPath
                        End If

                        AxShockwaveFlash1.SetVariable("xmlPath", mstrXMLPath)
                        AxShockwaveFlash1.SetVariable("picPath", mstrPics)
                        AxShockwaveFlash1.SetVariable("soundPath", "")
                        AxShockwaveFlash1.SetVariable("videoPath", mstrVideo)
                        AxShockwaveFlash1.SetVariable("mode", "true")
                    End If
            End Select
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.FSCommandHandler")
        End Try
    End Sub


    '''' <summary>
    '''' On click of Insert button, update the insert count in licensing server and close the popup
    '''' </summary>
    '''' <param name="sender"></param>
    '''' <param name="e"></param>
    '''' <remarks></remarks>
    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertInt.Click
        Try
            ' Tag is read late-bound, so PackName and IsPreviewOnly are resolved at run time on
            ' whatever ShowView stored. Only the last path segment of the pack name is kept; for
            ' example, C:\Packs\Alpha becomes Alpha.
            Dim strPackName As String = MyBase.Tag.PackName
            If (strPackName.Contains("\")) Then
                strPackName = strPackName.Substring(strPackName.LastIndexOf("\") + 1)
            End If

            '' Resetting the insert prop to nothing before setting select interactivity  
            Common.SelectedInteractivity = Nothing

            ' SelectedInteractivity was cleared above, so the preview-only and non-activated
            ' branches leave it Nothing and keep the form open.
            If MyBase.Tag.IsPreviewOnly Then
                MessageBox.Show((RaptivityObjects.Common.GetString("AvailabilityMessage") & _
                          " ") + Me.Tag.PackName, _
                          Common.INIObject.ApplicationName, MessageBoxButtons.OK, _
                          MessageBoxIcon.Information)

            ElseIf strPackName.ToString().ToLower().Equals(Common.GetString("powerpackname")) Then
                If (Common.LicObject.NonActivatedPacks.Contains(strPackName)) Then
                    Dim message As String = strPackName & _
                                    " " & RaptivityObjects.Common.GetString("powerpackActivate") & _
                                    strPackName & "."
                    MessageBox.Show(message, Common.GetAppName(), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The insert count is sent only when the application name is "belrivo",
                    ' ignoring case. The selection is set before the form closes so the caller can
                    ' read it after close.
                    If (Common.INIObject.ApplicationName.ToLower.Equals("belrivo")) Then
                        '' update the interaction insert count in licensing server
                        Common.LicObject.UpdateInteractivityInsertCount(strPackName)
                    End If

                    '' Setting select interactivity prop from tag
                    Common.SelectedInteractivity = CType(MyBase.Tag, Interactivity)
                    ''Close the popup explorer
                    MyBase.FindForm.Close()
                End If
            Else
                ' Every other pack takes the same insert steps as an activated power pack: an
                ' optional count update, the selection set from Tag, then the form closes.
                If (Common.INIObject.ApplicationName.ToLower.Equals("belrivo")) Then
                    '' update the interaction insert count in licensing server
                    Common.LicObject.UpdateInteractivityInsertCount(strPackName)
                End If

                '' Setting select interactivity prop from tag
                Common.SelectedInteractivity = CType(MyBase.Tag, Interactivity)
                ''Close the popup explorer
                MyBase.FindForm.Close()

            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.btnInsert_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Add or remove the interaction to or from favorites xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAddRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRemove.Click
        Try
            ' Chooses the action from the button text set in ShowView or Load. Text starting with
            ' Add (case-sensitive) adds the item to favorites. Otherwise, text containing
            ' favorites removes it from favorites, and any other text removes it from examples.
            ' Both removals ask for confirmation and stop the movie before changing files.
            If (btnAddRemove.Text.StartsWith("Add")) Then
                ''If user is in add mode than add the interaction to Myfavorites xml
                Me.AddToMyFavorites(CType(MyBase.Tag, Interactivity))
            Else
                ''If user is in remove interaction from my examples or myfavorites
                If (btnAddRemove.Text.ToLower.Contains("favorites")) Then
                    ' Only a Yes answer goes on; No leaves the file and the preview unchanged.
                    If (MessageBox.Show(RaptivityObjects.Common.GetString("DeleteInteractivityFromFavoritesAlert"), Common.LicObject.INIManager.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
                        ''''''''''''''''''''''''''''''''''''''''''''
                        Me.StopMovie()
                        ''''''''''''''''''''''''''''''''''''''''''''
                        '' Remove interaction from Favorites
                        Me.RemoveFromFavorites(CType(MyBase.Tag, Interactivity))
                    End If
                Else
                    If (MessageBox.Show(RaptivityObjects.Common.GetString("DeleteInteractivityAlert"), Common.LicObject.INIManager.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
                        Me.StopMovie()
                        ''''''''''''''''''''''''''''''''''''''''''''
                        '' Remove interaction from examples
                        Me.RemoveFromExamples(CType(MyBase.Tag, Interactivity))
                    End If
                End If
            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, "PanMediaExplorerView.vb.btnAddRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Add interaction to my favorite
    ''' </summary>
    ''' <param name="interactivityItem"></param>
    ''' <remarks></remarks>
    Private Sub AddToMyFavorites(ByVal interactivityItem As Interactivity)
        ' Appends an Interaction element for the item to the first Catagory of the favorites file
        ' and saves it. Preview-only items and items whose swf file name is already listed are
        ' refused with a message. Numbers and flags reach AddAttribute's String parameter as their
        ' string forms, such as True or 640.
        _proc = "PanMediaExplorerView.vb.AddToMyFavorites"
        Dim mstrInteractionPath As String
        Dim mblnNodeFound As Boolean = False
        Dim xNodeFavorites As XmlNode
        Dim xNodeInteraction As XmlNode
        Try
            If interactivityItem.IsPreviewOnly Then
                MessageBox.Show(RaptivityObjects.Common.GetString("AvailabilityMessage") & _
                                " " + interactivityItem.PackName, _
                                Common.GetAppName())
            Else
                '' Loading xml into xml dom
                _xmlDoc = New XmlDocument
                _xmlDoc.XmlResolver = Nothing
                _xmlDoc.Load(Common.AllUsersMyFavoritesXmlPath)

                If Not _xmlDoc Is Nothing Then

                    '' selecting the first node named Catagory (In MyFavorites.xml all Interaction elements will be child nodes of first child node of <Catagories> node
                    xNodeFavorites = _xmlDoc.SelectSingleNode("//Catagories/Catagory")

                    If Not xNodeFavorites Is Nothing Then

                        '' Checking whether the interaction is already present
                        xNodeInteraction = _xmlDoc.SelectSingleNode("//Catagories//Catagory//Interaction[@swf='" & Path.GetFileName(interactivityItem.Codebase) & "']")
                        If (xNodeInteraction Is Nothing) Then

                            '' Creating a new node
                            xNodeInteraction = _xmlDoc.CreateNode(XmlNodeType.Element, "Interaction", "")

                            '' Assigning attibutes for the newly created node
                            AddAttribute(xNodeInteraction, "name", interactivityItem.Name)
                            AddAttribute(xNodeInteraction, "xmlFile", Path.GetFileName(interactivityItem.IDXFilePath))
                            AddAttribute(xNodeInteraction, "swf", Path.GetFileName(interactivityItem.Codebase))

                            ''Add Description
                            AddAttribute(xNodeInteraction, "description", interactivityItem.Description)

                            ''UTD-3040
                            mstrInteractionPath = IIf(interactivityItem.PackName = "IT Pack", "", Path.GetDirectoryName(Path.GetDirectoryName(interactivityItem.Codebase)))
                            AddAttribute(xNodeInteraction, "path", mstrInteractionPath)
                            AddAttribute(xNodeInteraction, "width", interactivityItem.Width)
                            AddAttribute(xNodeInteraction, "height", interactivityItem.Height)

                            ''INT:W-0003
                            AddAttribute(xNodeInteraction, "pack", interactivityItem.PackName)

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            ''T4-0291 - Add a new bit in Favorites xml to store the information
                            AddAttribute(xNodeInteraction, "FlexiIM", interactivityItem.IsFlexibilityEnabled)
                            AddAttribute(xNodeInteraction, "FlexibilityInformation", interactivityItem.FlexibilityInformation)
                            AddAttribute(xNodeInteraction, "SoundEnabled", interactivityItem.IsSoundEnabled)
                            AddAttribute(xNodeInteraction, "SoundInformation", interactivityItem.SoundInformation)
                            AddAttribute(xNodeInteraction, "Is508", interactivityItem.Is508Compliant)
                            AddAttribute(xNodeInteraction, "Is508Information", interactivityItem.Standard508Information)
                            AddAttribute(xNodeInteraction, "IsSnapEnabled", interactivityItem.IsSnapEnabled)
                            AddAttribute(xNodeInteraction, "SnapInformation", interactivityItem.SnapInformation)
                            '' Added INT:T4-0839
                            Try
                                AddAttribute(xNodeInteraction, "IsHTML5Enabled", interactivityItem.IsHTML5Enabled)
                                AddAttribute(xNodeInteraction, "HTML5Information", interactivityItem.HTML5Information)
                            Catch ex As Exception
                                'T4-0934
                            End Try
                            ''ONSITE-2361
                            AddAttribute(xNodeInteraction, "IsXMLImportExportEnabled", interactivityItem.IsXMLImportExportEnabled)
                            AddAttribute(xNodeInteraction, "XMLImportExportInformation", interactivityItem.XMLImportExportInformation)


                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                            ''Appending the Interaction node to Catagory/Catagories node
                            xNodeFavorites.AppendChild(xNodeInteraction)
                            _xmlDoc.Save(Common.AllUsersMyFavoritesXmlPath)
                            _frm = Me.FindForm
                            _frm.UpdateUI(Me, "MyFavorites")
                            MsgBox(RaptivityObjects.Common.GetString("InteractionModelAddedText"), MsgBoxStyle.Information, Common.GetAppName())
                        Else
                            MsgBox(RaptivityObjects.Common.GetString("InteractionModelAlreadyPresentText"), MsgBoxStyle.Information, Common.GetAppName())
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Removes interaction with the given name from examples
    ''' </summary>
    ''' <param name="interactivityItem"></param>
    ''' <remarks></remarks>
    Private Sub RemoveFromExamples(ByVal interactivityItem As Interactivity)
        ' Removes the example entry whose name attribute equals the item's Name (case-sensitive)
        ' and deletes the folder holding its IDX file. The examples file is saved and the host
        ' refreshed only if something was removed.
        _proc = "PanMediaExplorerView.vb.RemoveFromExamples"

        Dim _xmlDocExamples As New XmlDocument
        Dim blnDeleted As Boolean = False
        Dim xNodeCatagory As XmlNode

        Try

            _xmlDocExamples.XmlResolver = Nothing
            _xmlDocExamples.Load(Common.AllUsersMyExamplesXmlPath)
            If Not _xmlDocExamples Is Nothing Then
                xNodeCatagory = _xmlDocExamples.SelectSingleNode("//Catagories/Catagory")

                If Not xNodeCatagory Is Nothing Then

                    For Each xn As XmlNode In xNodeCatagory.ChildNodes()
                        If xn.Attributes.GetNamedItem("name").Value.Equals(interactivityItem.Name) Then

                            'Remove node
                            xNodeCatagory.RemoveChild(xn)
                            blnDeleted = True

                            'Remove the interaction directory
                            Directory.Delete(Path.GetDirectoryName(interactivityItem.IDXFilePath), True)
                        End If
                    Next

                End If
            End If
            ' With no match the file is not saved and the host is not refreshed.
            If blnDeleted Then
                _xmlDocExamples.Save(Common.AllUsersMyExamplesXmlPath)

                '' Updating the UI
                _frm = Me.FindForm
                _frm.UpdateUI(Me, "MyExamples")
            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Removes interaction with the given name from My favorites
    ''' </summary>
    ''' <param name="interactivityItem"></param>
    ''' <remarks></remarks>
    Private Sub RemoveFromFavorites(ByVal interactivityItem As Interactivity)
        ' Removes favorites entries whose swf attribute equals the file name of the item's
        ' Codebase, the key AddToMyFavorites writes. The file is saved and MyFavorites refreshed
        ' only when one was removed. Unlike example removal, nothing on disk besides the XML file
        ' changes.
        _proc = "PanMediaExplorerView.vb.RemoveFromFavorites"

        Dim _xmlDocFavorites As New XmlDocument
        Dim blnDeleted As Boolean = False
        Dim xNodeCatagory As XmlNode

        Try
            _xmlDocFavorites.XmlResolver = Nothing
            _xmlDocFavorites.Load(Common.AllUsersMyFavoritesXmlPath)
            If Not _xmlDocFavorites Is Nothing Then
                xNodeCatagory = _xmlDocFavorites.SelectSingleNode("//Catagories/Catagory")

                If Not xNodeCatagory Is Nothing Then

                    For Each xn As XmlNode In xNodeCatagory.ChildNodes()
                        ' An entry without an swf attribute throws here; the whole removal is then
                        ' logged and nothing is saved.
                        If xn.Attributes.GetNamedItem("swf").Value.Equals(Path.GetFileName(interactivityItem.Codebase)) Then

                            'Remove node
                            xNodeCatagory.RemoveChild(xn)
                            blnDeleted = True
                        End If
                    Next

                End If
            End If
            If blnDeleted Then
                _xmlDocFavorites.Save(Common.AllUsersMyFavoritesXmlPath)

                '' Updating the UI
                _frm = Me.FindForm
                _frm.UpdateUI(Me, "MyFavorites")
            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
    End Sub

#End Region


    Private Sub AddAttribute(ByVal xNode As XmlNode, ByVal attributeName As String, ByVal attributeValue As String)
        ' Creates an attribute with no namespace through the _xmlDoc field and sets it on xNode.
        ' SetNamedItem replaces any existing attribute of the same name. xNode must belong to that
        ' same document, which holds for the calls in AddToMyFavorites. A failure is logged, and
        ' the node is left without that attribute.
        _proc = "PanMediaExplorerView.vb.AddAttribute"
        Try
            ''Create a new node
            Dim xNewAttribute As XmlNode

            '' Assigning the attributes
            xNewAttribute = _xmlDoc.CreateNode(XmlNodeType.Attribute, attributeName, "")

            '' Assigning values for the attributes
            xNewAttribute.Value = attributeValue

            ''Adding the newly created attribute to the new node
            xNode.Attributes.SetNamedItem(xNewAttribute)
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
    End Sub

    Private Sub PanMediaExplorerView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _proc = "PanMediaExplorerView.vb.PanMediaExplorerView_Load"
        ' Sets the add/remove text by the same rule as ShowView when Tag already holds an
        ' Interactivity at load. A Tag of Nothing is skipped; a Tag of another type fails the
        ' cast, and the error is logged.
        Try
            Dim ipInt As Interactivity = CType(Me.Tag, Interactivity)
            If Not ipInt Is Nothing Then
                ''UTD-3679
                If ipInt.CategoryName.ToLower.Contains("favorites") Then
                    btnAddRemove.Text = RaptivityObjects.Common.GetString("RemovefromMyFavoritesCtxText")
                ElseIf ipInt.CategoryName.ToLower.Contains("examples") Then
                    btnAddRemove.Text = RaptivityObjects.Common.GetString("RemovefromMyExamplesCtxText")
                Else
                    btnAddRemove.Text = RaptivityObjects.Common.GetString("AddToMyFavoritesText")
                End If
            End If
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Parent form held as Object so that UpdateUI and ShowAssetInfo are called late-bound. Each
    ''' user fetches it again with FindForm before the call.
    ''' </summary>
    Private _frm As Object
    ''' <summary>
    ''' Passes this view to the hosting form's ShowAssetInfo. If the form has no such method, the
    ''' late-bound call throws and the error is logged.
    ''' </summary>
    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        _proc = "PanMediaExplorerView.vb.btnInfo_Click"
        Try
            _frm = Me.FindForm
            _frm.ShowAssetInfo(Me)
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
    End Sub

End Class
