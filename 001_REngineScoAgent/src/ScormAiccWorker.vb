' Publishes one interaction as a SCORM 1.2, SCORM 2004, AICC or Tin Can package from a Windows
' Forms control. cmdPublish_Click turns the chosen option and the checked radio button into
' private format flags, checks the license and pack versions, and works out the target folder. It
' then takes one of three paths (SFO, HTML5 or MFO): an InteractionModel writes the core output,
' and this class adds template files, generated JavaScript and HTML, and a manifest. Every
' generator here reads those private flags instead of taking arguments, so the flags must be set
' before any generator runs. GetDetails loads the interaction XML named by InteractivityPath into
' the name, size and DLL fields that GetHTMLCode and GetJSFileCode use.
Imports AiccDLL
Imports REngineManifestMaker
Imports REnginePublisher
Imports System.IO
Imports System.Xml
Imports REnginePermitManager
Imports REnginePermitManager.REnginePermitManager
Imports System.Text.RegularExpressions
Public Class ScormAiccWorker
#Region "member variable"
    Private Const CLASSNAME As String = "ScormAiccWorker"
    ''' <summary>
    ''' Holds the publish option string. The click handler recognises only "SFO", "MFO", "Mobile"
    ''' and "HTML5"; any other value, including Nothing, leaves the SFO, HTML5 and mobile flags as
    ''' they were before the click.
    ''' </summary>
    Private _selected As String
    ''' <summary>
    ''' Root under which the "\Publish\" folder is made. While it is empty, the click handler falls
    ''' back to the interaction's own folder and leaves the model's PublishedOutput alone.
    ''' </summary>
    Private _publishPath As String = String.Empty
    ''' <summary>
    ''' The model that loads the interaction and writes the core SFO, HTML5 or MFO output. It is
    ''' created once with the control, so settings it receives during one publish are still on it
    ''' for the next.
    ''' </summary>
    Private _InteractivityInst As InteractionModel = New InteractionModel
    ''' <summary>
    ''' Several methods create this when it is still Nothing, and the click handler replaces it with
    ''' a fresh instance. Its IsNFR flag decides whether generated pages get the resale title and
    ''' the NFRMessage call.
    ''' </summary>
    Private _InteractionManager As Interaction_Manager
    'License object used for NFR license validation
    Private lObjLicense As REnginePermitManager.REnginePermitManager.License
    ''' <summary>
    ''' Raised by the four radio-button handlers with the base folder name of the format just
    ''' checked, before any AS2, AS3 or HTML5 suffix is added.
    ''' </summary>
    Public Event evtOptionSelected(ByVal sender As Object, ByVal publishFolderName As String)


    ''' <summary>
    ''' Attribute and element names in the interaction XML. GetDetails reads name and date from the
    ''' Interactivity element, and the swf, DLL, size and position attributes from that element's
    ''' first child.
    ''' </summary>
    Public Const CONST_INTERACTIVITY_ROOT As String = "Interactivity"
    Public Const CONST_INTERACTIVITY_NODENAME As String = "Settings"
    Public Const CONST_INTERACTIVITY_ATTR_VERSION As String = "version"
    Public Const CONST_INTERACTIVITY_ATTR_SWFNAME As String = "swfName"
    Public Const CONST_INTERACTIVITY_ATTR_DLLNAME As String = "dllName"
    Public Const CONST_INTERACTIVITY_ATTR_HEIGHT As String = "height"
    Public Const CONST_INTERACTIVITY_ATTR_WIDTH As String = "width"
    Public Const CONST_INTERACTIVITY_ATTR_LEFT As String = "left"
    Public Const CONST_INTERACTIVITY_ATTR_TOP As String = "top"
    Public Const CONST_INTERACTIVITY_ATTR_SWFWIDTH As String = "swfWidth"
    Public Const CONST_INTERACTIVITY_ATTR_SWFHEIGHT As String = "swfHeight"
    Public Const CONST_INTERACTIVITY_ATTR_OUTPUTTYPE As String = "outPutType"
    Public Const CONST_ATTR_NAME As String = "name"
    Public Const CONST_ATTR_PATH As String = "path"
    Public Const CONST_ATRR_DATE As String = "date"
    ''' <summary>
    ''' Scratch buffer for the flash-variable string. GetJSFileCode clears it before building, so no
    ''' value carries over from one generated script into the next.
    ''' </summary>
    Private flashVarString As String = String.Empty


    ''' <summary>
    ''' These mirror the interaction XML and are filled by this class's own GetDetails, which the
    ''' MFO path calls. The SFO and HTML5 paths read the same data from the model instead.
    ''' </summary>
    Private _InteractivityName As String
    Private _InteractionName As String
    Private _Date As String
    Private _Path As String
    Private _FolderPath As String
    Private _DLLName As String
    Private _SWFName As String
    Private _OutPutType As String
    ''' <summary>
    ''' A missing or empty height, width, left or top attribute leaves the field at 0. A value that
    ''' is not a whole number makes CType throw, and GetDetails stops there.
    ''' </summary>
    Private _Height As Integer
    Private _Width As Integer
    Private _Top As Integer
    Private _Left As Integer
    Private _Version As String
    Private _PublishedOutput As String
    Private _PreviewOutput As String
    ''' <summary>
    ''' Unlike the other sizes, a missing swfHeight or swfWidth attribute gives 500 or 780, while an
    ''' attribute that is present but empty gives 0.
    ''' </summary>
    Private _swfHeight As Integer
    Private _swfWidth As Integer

    Private _SendToPath As String
    Private _IsMediaAssetsInPublishFolder As Boolean
    Private _ObjectStatus As Integer
    Private _pathToInteractivity As String = String.Empty

    ''' <summary>
    ''' Filled by GetSFOSCOCompliantOptions from two flags that the interaction manager reads out of
    ''' the activity DLL.
    ''' </summary>
    Private _isSCOCompliant As Boolean
    Private _isSFOCompliant As Boolean

    ''' <summary>
    ''' Format and output flags. The click handler assigns them from the option and the radio
    ''' buttons; GetPublishFolderName, the copy helpers and the code generators then branch on them.
    ''' _IsToPublishWithHtml5 has no property, so only the click handler changes it.
    ''' </summary>
    Private _IsToPublishWithSFO As Boolean
    Private _IsToPublishWithHtml5 As Boolean
    Private _IsToPublishWithSCORM1_2 As Boolean
    Private _IsToPublishWithSCORM2004 As Boolean
    Private _IsToPublishWithAICC As Boolean
    ''' <summary>
    ''' These two choose the OutPutType passed to the movie. JavaScript tracking wins when both are
    ''' set, and under SCORM the HTML tracking type is sent whatever these hold.
    ''' </summary>
    Private _IsTrackInJavaScript As Boolean
    Private _IsTrackInSharedObject As Boolean
    Private _IsDefaultView As Boolean
    Private _PublishFolderName As String
    Private _SharedObjectName As String
    ''' <summary>
    ''' When both _IsPreview and _IsToUseViewSize are False, the HTML generators size the movie by
    ''' the stored swf width and height. In every other case they use the interactivity width and
    ''' height.
    ''' </summary>
    Private _IsToUseViewSize As Boolean
    Private _IsPreview As Boolean
    Private _AssetsFolderName As String
    Private _IsToPublishWithMobile As Boolean
    ''' <summary>
    ''' Their values match the 500 and 780 fallbacks that GetDetails uses when the swfHeight or
    ''' swfWidth attribute is missing.
    ''' </summary>
    Private CONST_HEIGHT = 500
    Private CONST_WIDTH = 780
    Private CONST_LEFT = 0
    Private CONST_TOP = 0
    ''' <summary>
    ''' Only GetHTMLCode reads these, to centre the movie. While they stay 0, any positive
    ''' interactivity size gives a margin of 0.
    ''' </summary>
    Private _PreviewWindowHeight As Integer
    Private _PreviewWindowWidth As Integer
    ''' <summary>
    ''' The click handler sets this to the interaction XML file name without extension, so
    ''' "C:\Work\Quiz One.xml" gives "Quiz One". CopyAICCFilesToPublish puts it into the AICC page
    ''' titles, so it must be set before that method runs.
    ''' </summary>
    Dim interactionFileName As String
    ''' <summary>
    ''' Picks the AS2 or AS3 suffix in GetPublishFolderName, and the click handler copies it onto
    ''' the model before any publish call.
    ''' </summary>
    Private _isPublishAsAS3 As Boolean = False
    ''' <summary>
    ''' Suffixes that GetPublishFolderName appends to the format's base folder name. HTML5 outranks
    ''' AS3, and AS3 outranks AS2.
    ''' </summary>
    Private Const AS3AppendString As String = "_AS3"
    Private Const AS2AppendString As String = "_AS2"
    Private Const Html5AppendString As String = "_Html5"
    ''' <summary>
    ''' No property exposes this. Only the click handler sets it, when the Tin Can radio button is
    ''' checked.
    ''' </summary>
    Private _isPublishWithTincan As Boolean = False
#End Region

#Region "member property"
    Public Property IsTrackInJavaScript() As Boolean
        Get
            Return _IsTrackInJavaScript
        End Get
        Set(ByVal value As Boolean)
            _IsTrackInJavaScript = value
        End Set
    End Property

    Public Property IsTrackInSharedObject() As Boolean
        Get
            Return _IsTrackInSharedObject
        End Get
        Set(ByVal value As Boolean)
            _IsTrackInSharedObject = value
        End Set
    End Property

    Public Property IsToPublishWithSCORM1_2() As Boolean
        Get
            Return _IsToPublishWithSCORM1_2
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithSCORM1_2 = value
        End Set
    End Property

    Public Property IsToPublishWithSCORM2004() As Boolean
        Get
            Return _IsToPublishWithSCORM2004
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithSCORM2004 = value
        End Set
    End Property

    Public Property IsToPublishWithAICC() As Boolean
        Get
            Return _IsToPublishWithAICC
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithAICC = value
        End Set
    End Property

    Public Property PublishFolderName() As String
        Get
            Return _PublishFolderName
        End Get
        Set(ByVal value As String)
            _PublishFolderName = value
        End Set
    End Property

    Public Property IsToPublishWithSFO() As Boolean
        Get
            Return _IsToPublishWithSFO
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithSFO = value
        End Set
    End Property

    Public Property IsToPublishWithMobile() As Boolean
        Get
            Return _IsToPublishWithMobile
        End Get
        Set(ByVal value As Boolean)
            _IsToPublishWithMobile = value
        End Set
    End Property

    Public Property InteractionName() As String
        Get
            Return _InteractionName
        End Get
        Set(ByVal value As String)
            _InteractionName = value
        End Set
    End Property

    Public Property OutPutType() As String
        Get
            Return _OutPutType
        End Get
        Set(ByVal value As String)
            _OutPutType = value
        End Set
    End Property

    ''' <summary>
    ''' GetDetails overwrites the backing field with the height from the XML. GetHTMLCode compares
    ''' it with PreviewWindowHeight to centre the movie.
    ''' </summary>
    Public Property InteractivityHeight() As Integer
        Get
            Return _Height
        End Get
        Set(ByVal value As Integer)
            _Height = value
        End Set
    End Property

    Public Property InteractivityWidth() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal value As Integer)
            _Width = value
        End Set
    End Property

    Public Property PreviewWindowWidth() As Integer
        Get
            Return _PreviewWindowWidth
        End Get
        Set(ByVal value As Integer)
            _PreviewWindowWidth = value
        End Set
    End Property

    Public Property PreviewWindowHeight() As Integer
        Get
            Return _PreviewWindowHeight
        End Get
        Set(ByVal value As Integer)
            _PreviewWindowHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Both set and get lower-case the path, so "C:\Work\Quiz" reads back as "c:\work\quiz".
    ''' GetDetails writes _FolderPath directly, and the getter still lower-cases that value. Reading
    ''' the property while _FolderPath is Nothing throws NullReferenceException.
    ''' </summary>
    Public Property InteractivityFolderPath() As String
        Get
            Return _FolderPath.ToLower()
        End Get
        Set(ByVal value As String)
            _FolderPath = value.ToLower()
        End Set
    End Property

    ''' <summary>
    ''' Full path of the interaction XML. The click handler passes it to the model and GetDetails
    ''' loads it, so it must be set before a publish.
    ''' </summary>
    Public Property InteractivityPath() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value
        End Set
    End Property

    ''' <summary>
    ''' GetDetails overwrites this with the DLL name resolved from the XML, so a value set here
    ''' lasts only until the next GetDetails call.
    ''' </summary>
    Public Property InteractivityDLL() As String
        Get
            Return _DLLName
        End Get
        Set(ByVal value As String)
            _DLLName = value
        End Set
    End Property

    Public Property SharedObjectName() As String
        Get
            Return _SharedObjectName
        End Get
        Set(ByVal value As String)
            _SharedObjectName = value
        End Set
    End Property

    Public Property IsMediaAssetsInPublishFolder() As Boolean
        Get
            Return _IsMediaAssetsInPublishFolder
        End Get
        Set(ByVal value As Boolean)
            _IsMediaAssetsInPublishFolder = value
        End Set
    End Property

    Public Property AssetsFolderName() As String
        Get
            Return _AssetsFolderName
        End Get
        Set(ByVal value As String)
            _AssetsFolderName = value
        End Set
    End Property

    ''' <summary>
    ''' The string that the click handler maps to the SFO, HTML5 and mobile flags; _selected lists
    ''' the values it accepts.
    ''' </summary>
    Public Property OptionSelected() As String
        Get
            Return _selected
        End Get
        Set(ByVal value As String)
            _selected = value
        End Set
    End Property

    ''' <summary>
    ''' The initial empty string means the default location under the interaction folder.
    ''' </summary>
    Public Property PublishPath() As String
        Get
            Return _publishPath
        End Get
        Set(ByVal value As String)
            _publishPath = value
        End Set
    End Property

    ''' <summary>
    ''' GetPublishFolderName reads this for the AS2 or AS3 suffix, and the click handler copies it
    ''' onto the model.
    ''' </summary>
    Public Property IsPublishAsAS3() As Boolean
        Get
            Return _isPublishAsAS3
        End Get
        Set(ByVal value As Boolean)
            _isPublishAsAS3 = value
        End Set
    End Property
#End Region

#Region "member methods"

    ''' <summary>
    ''' Loads the radio-button captions and the note text from resources and hides the note. Any
    ''' failure, such as a missing resource, is swallowed so the control still loads.
    ''' </summary>
    Private Sub ScormAiccWorker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            rbtScorm12.Text = Utils.GetString("Scorm_Compliance")
            rbtScorm2004.Text = Utils.GetString("Scorm_2004_Compliance")
            rbtAicc.Text = Utils.GetString("Aicc_Compliance")
            lblSCORMAICCNote.Text = Utils.GetString("SCORM_AICC_Tracking_Notes")
            lblSCORMAICCNote.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The function will handle clicking event for publish button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub cmdPublish_Click( _
  ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles cmdPublish.Click
        ' isSFOPublish and isHTML5Publish record the outcome of each publish path.
        ' pbComplianceFlag is never assigned, so it stays False wherever it is passed.
        Dim isSFOPublish As Boolean
        Dim isHTML5Publish As Boolean
        Dim pbComplianceFlag As Boolean
        Dim str As String
        Dim folderPath As String = String.Empty
        Dim assetsFolderInfo As System.IO.DirectoryInfo
        Dim packInstalledVersion As String = String.Empty
        Dim selectedVersionType As String
        Try

            ' Maps the option to output flags. "SFO" sets SFO only; "MFO" clears all three;
            ' "Mobile" sets both mobile and SFO, so it shares the SFO path; "HTML5" sets HTML5
            ' only.
            If (_selected = "SFO") Then
                _IsToPublishWithSFO = True
                _IsToPublishWithHtml5 = False
                _IsToPublishWithMobile = False
            ElseIf (_selected = "MFO") Then
                _IsToPublishWithSFO = False
                _IsToPublishWithHtml5 = False
                _IsToPublishWithMobile = False
            ElseIf (_selected = "Mobile") Then
                _IsToPublishWithMobile = True
                _IsToPublishWithSFO = True
                _IsToPublishWithHtml5 = False
            ElseIf (_selected = "HTML5") Then
                _IsToPublishWithHtml5 = True
                _IsToPublishWithSFO = False
                _IsToPublishWithMobile = False
            End If
            ' The radio buttons decide the format, and each branch clears the other SCORM, AICC
            ' and Tin Can flags. Tin Can is the designer's default choice.
            If (rbtScorm12.Checked = True) Then
                IsToPublishWithSCORM1_2 = True
                IsToPublishWithSCORM2004 = False
                IsToPublishWithAICC = False
                _isPublishWithTincan = False
            ElseIf (rbtScorm2004.Checked = True) Then
                IsToPublishWithSCORM2004 = True
                IsToPublishWithSCORM1_2 = False
                IsToPublishWithAICC = False
                _isPublishWithTincan = False
            ElseIf (rbtAicc.Checked = True) Then
                IsToPublishWithAICC = True
                IsToPublishWithSCORM2004 = False
                IsToPublishWithSCORM1_2 = False
                _isPublishWithTincan = False
            ElseIf (rbtTincan.Checked = True) Then
                IsToPublishWithAICC = False
                IsToPublishWithSCORM2004 = False
                IsToPublishWithSCORM1_2 = False
                _isPublishWithTincan = True
            End If

            ' The singleton license decides NFR mode. The model's IsNFR later makes each publish
            ' path ask for confirmation before writing.
            lObjLicense = Utils.GetSingletonLicenseObject()
            'Set Licensing Mode
            If (lObjLicense.Mode = "NFR") Then
                _InteractivityInst.IsNFR = True
            Else
                _InteractivityInst.IsNFR = False
            End If

            'Checking for required Packs,if not prompt for version update.
            Try
                If (rbtTincan.Checked = True) Then
                    selectedVersionType = String.Empty
                    For Each l As Pack In lObjLicense.PackList
                        If l.PackName.Equals("Raptivity Essential Pack") Or l.PackName.Equals("Raptivity HTML5 Starter Pack") Or l.PackName.Equals("Raptivity Zest Software") Then
                            selectedVersionType = l.PackVersion
                            'This is added as for a Tincan related interaction there is no particular pack name it can be of any pack.

                            Exit For
                        End If
                    Next

                    ' Parsing uses the invariant culture, so "7.3" means 7.3 in any locale. That
                    ' is below 7.4, so the user is told and the method returns before any file is
                    ' touched; "7.4" passes.
                    If (Convert.ToDouble(selectedVersionType, System.Globalization.CultureInfo.InvariantCulture) < 7.4) Then
                        MsgBox(Utils.GetString("TincanPublishVersionChk1") + Utils.GetString("Everest") + Utils.GetString("TincanPublishVersionChk2"), MsgBoxStyle.Critical, Utils.GetString("Everest"))
                        Return
                    End If

                End If
            Catch ex As Exception

            End Try


            ' The model needs its path before its GetDetails can load the XML. The AS3 flag is
            ' copied afterwards, which still puts it in place before the publish calls below.
            _InteractivityInst.InteractivityPath = _Path
            interactionFileName = Path.GetFileNameWithoutExtension(_InteractivityInst.InteractivityPath)
            _InteractivityInst.GetDetails()
            _InteractivityInst.IsPublishAsAS3 = IsPublishAsAS3

            ' Reads the pack name out of the activity DLL that the model's GetDetails has just
            ' resolved. FindPackVersion then looks that name up in the license, which depends on
            ' lObjLicense being assigned above.
            _InteractionManager = New Interaction_Manager()
            'get packname from the dll
            str = _InteractionManager.GetPackName(_InteractivityInst.InteractivityFolderPath + "\Activities\" + _InteractivityInst.InteractivityDLL)

            'fetch pack version
            _InteractivityInst.PackVersion = Me.FindPackVersion(str)

            ' "it pack" is compared case-insensitively and counts as not activated when any of the
            ' three named packs is non-activated. Any other pack is looked up under its own name,
            ' so a name absent from the non-activated list counts as activated.
            If str.ToString.ToLower = "it pack" Then
                If (lObjLicense.NonActivatedPacks.Contains("Raptivity Essential Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity HTML5 Starter Pack") Or lObjLicense.NonActivatedPacks.Contains("Raptivity Zest Software")) Then
                    _InteractivityInst.isPackActivated = False

                Else
                    _InteractivityInst.isPackActivated = True

                End If
            Else
                'check for activation of corresponding pack
                If lObjLicense.NonActivatedPacks.Contains(str) Then
                    _InteractivityInst.isPackActivated = False
                Else
                    _InteractivityInst.isPackActivated = True
                End If
            End If

            ' GetPublishFolderName reads the format, HTML5 and AS3 flags, so it must run after
            ' they are set. The leading backslash lets the publish append the name directly
            ' after "\Publish".
            _InteractivityInst.ChangeTypeInSmallXml()
            ' Example: SCORM 1.2, not HTML5, AS3 gives a backslash, then the SCORM1_2_Publish
            ' resource, then "_AS3". ChangeTypeInSmallXml runs on the model before the name is
            ' computed.
            Me.PublishFolderName = "\" + GetPublishFolderName()
            _InteractivityInst.PublishFolderName = Me.PublishFolderName

            ' str is reused here as the output type written into the small XML: the HTML resource
            ' string for SCORM or AICC, "TINCAN" for Tin Can, and empty otherwise.
            If (Me.IsToPublishWithSCORM1_2 Or Me.IsToPublishWithSCORM2004 Or Me.IsToPublishWithAICC) Then
                Dim scorm12String As String = Utils.GetString("HTML")
                str = scorm12String
            ElseIf (_isPublishWithTincan) Then
                str = "TINCAN"
            Else
                str = ""
            End If
            ' PublishFolderName already starts with a backslash, so the path holds two in a row;
            ' for example "D:\Out" and "\Name_AS3" give "D:\Out\Publish\\Name_AS3". Only the
            ' custom-root branch writes the folder to the model's PublishedOutput.
            If (_publishPath = "") Then
                folderPath = _InteractivityInst.InteractivityFolderPath + "\Publish\" + _InteractivityInst.PublishFolderName
            Else
                folderPath = _publishPath + "\Publish\" + _InteractivityInst.PublishFolderName
                _InteractivityInst.PublishedOutput = folderPath

            End If

            Dim AssetsFolderPath As String
            ' VB string comparison treats Nothing and "" as equal, so both take the Else branch
            ' and keep media in the publish folder. A named folder gets a trailing "/" for use in
            ' generated URLs. The reserved device names CON, PRN and AUX are refused, and the name
            ' is cleared so the next attempt starts without it.
            If (_AssetsFolderName <> vbNullString) Then
                _InteractivityInst.IsMediaAssetsInPublishFolder = False
                AssetsFolderPath = _AssetsFolderName + "/"
                If StrComp(_AssetsFolderName.ToUpper, "CON", CompareMethod.Text) = 0 Then
                    Dim myTitle As String = Utils.GetString("FileName_ErrorMessage")
                    Dim myStyle As Integer = MsgBoxStyle.Critical
                    MsgBox(myTitle, myStyle, Utils.GetString("Everest"))
                    _AssetsFolderName = ""
                    Return
                End If
                If StrComp(_AssetsFolderName.ToUpper, "PRN", CompareMethod.Text) = 0 Then
                    Dim myTitle As String = Utils.GetString("FileName_ErrorMessage")
                    Dim myStyle As Integer = MsgBoxStyle.Critical
                    MsgBox(myTitle, myStyle, Utils.GetString("Everest"))
                    _AssetsFolderName = ""
                    Return
                End If
                If StrComp(_AssetsFolderName.ToUpper, "AUX", CompareMethod.Text) = 0 Then
                    Dim myTitle As String = Utils.GetString("FileName_ErrorMessage")
                    Dim myStyle As Integer = MsgBoxStyle.Critical
                    MsgBox(myTitle, myStyle, Utils.GetString("Everest"))
                    _AssetsFolderName = ""
                    Return
                End If

            Else
                _InteractivityInst.IsMediaAssetsInPublishFolder = True
                AssetsFolderPath = ""
            End If

            If _InteractivityInst.IsMediaAssetsInPublishFolder = False And _AssetsFolderName = "" Then

                Dim myTitle As String = Utils.GetString("BlankFolder_ErrorMessage")
                Dim myStyle As Integer = MsgBoxStyle.Information
                MsgBox(myTitle, myStyle, Utils.GetString("Everest"))
                Return
            End If

            If _InteractionManager Is Nothing Then
                _InteractionManager = New Interaction_Manager()
            End If

            'Setting NFR Flag
            If lObjLicense.Mode = "NFR" Then
                _InteractionManager.IsNFR = True
            Else
                _InteractionManager.IsNFR = False
            End If
            ' The small XML sits in Activities under the model's interaction name.
            ' UpdateSmallXMLFile writes the output type chosen above and the shared object name
            ' into it, and the HTML5 path later reads the interaction name back from the same
            ' file.
            Dim odlFilename As String = _InteractivityInst.InteractivityFolderPath + "\Activities\" + _InteractivityInst.InteractivityName + ".xml"
            _InteractionManager.UpdateSmallXMLFile(odlFilename, str, _InteractivityInst.SharedObjectName)
            Dim strFolderName As String
            ' The folder name is shown without its leading backslash. Answering No clears the
            ' model's PublishedOutput and closes the hosting form, so nothing is written.
            If (Directory.Exists(folderPath)) Then
                strFolderName = _InteractivityInst.PublishFolderName.Replace("\", "")
                If System.Windows.Forms.MessageBox.Show(Utils.GetString("OverWrite_Message_PartI") + strFolderName + Utils.GetString("OverWrite_Message_PartII"), Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                    _InteractivityInst.PublishedOutput = ""
                    Me.FindForm.Close()
                    Exit Sub
                End If
            End If

            ' And binds tighter than Or, so this reads as SFO together with any of the four
            ' formats. With the flags set above, that means the "SFO" or "Mobile" option with any
            ' checked radio button.
            If (_IsToPublishWithSFO And IsToPublishWithSCORM1_2 Or _IsToPublishWithSFO And IsToPublishWithSCORM2004 Or _IsToPublishWithSFO And IsToPublishWithAICC Or _IsToPublishWithSFO And _isPublishWithTincan) Then

                ' In NFR mode the user must confirm. Declining returns before the SFO publish, and
                ' nothing more is written.
                If _InteractivityInst.IsNFR Then
                    If System.Windows.Forms.MessageBox.Show(Utils.GetString("NFR_Publish"), Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        Dim tempLic As REnginePermitManager.REnginePermitManager.License
                        tempLic = lObjLicense
                        ' The license application name is passed to the model's SFO publish.
                        ' tempLic is only another reference to the same license object.
                        isSFOPublish = _InteractivityInst.SFOPublish(tempLic.AppName)
                    Else
                        Return
                    End If
                Else
                    Dim tempLic As REnginePermitManager.REnginePermitManager.License
                    tempLic = lObjLicense
                    isSFOPublish = _InteractivityInst.SFOPublish(tempLic.AppName)
                End If

                ' Extra files are added only when the model reports success and the target folder
                ' exists. A success with no folder goes straight on to the final message.
                If (isSFOPublish = True) Then
                    If Directory.Exists(folderPath) Then

                        ' With an assets folder, the XSD files stay at the root beside the
                        ' manifest and the wrapper scripts go into the subfolder. That matches the
                        ' assets prefix GetHTMLCodeForSFOAndSCORM puts on their script tags.
                        If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                            If (_AssetsFolderName <> vbNullString) Then
                                assetsFolderInfo = Directory.CreateDirectory(folderPath + "\" + _AssetsFolderName)
                                AssetsFolderPath = _AssetsFolderName + "/"
                                Me.CopyScoFilesToPublish(folderPath)
                                Me.CopyScoAiccJSFilesToPublish(folderPath + "\" + _AssetsFolderName)
                            Else
                                AssetsFolderPath = ""
                                Me.CopyScoFilesToPublish(folderPath)
                                Me.CopyScoAiccJSFilesToPublish(folderPath)
                            End If
                        ElseIf IsToPublishWithAICC Then
                            Me.CopyAICCFilesToPublish(folderPath)
                            Me.CopyScoAiccJSFilesToPublish(folderPath)
                            If Not CreateAICCFiles(folderPath) Then
                                'Interaction object status set
                                isSFOPublish = False
                            End If
                        ElseIf (_isPublishWithTincan) Then
                            ' Copies the Tin Can library from the template folder under the
                            ' application directory to the publish root, when the template
                            ' contains it.
                            Dim strTincanMinSource As String = String.Empty
                            strTincanMinSource = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template\tincan-min.js"
                            If File.Exists(strTincanMinSource) Then
                                File.Copy(strTincanMinSource, folderPath & "\tincan-min.js")
                            End If

                        End If
                        ' FileSystemObject is late-bound. CreateTextFile with True, True
                        ' overwrites an existing file and writes the text as Unicode.
                        Dim objWriteCommonJavascriptFile As Object = CreateObject("Scripting.FileSystemObject")
                        If Not objWriteCommonJavascriptFile Is Nothing Then
                            Dim strWriteCommonJavascriptFile As Object
                            If (_isPublishWithTincan) Then
                                ' Tin Can always uses the fixed name TincanFunctions.js, the same
                                ' name GetHTMLCodeForSFOAndSCORM links; the other formats write
                                ' <interaction name>.js.
                                strWriteCommonJavascriptFile = objWriteCommonJavascriptFile.CreateTextFile(folderPath + "\" + AssetsFolderPath + "TincanFunctions.js", True, True)
                            Else
                                strWriteCommonJavascriptFile = objWriteCommonJavascriptFile.CreateTextFile(folderPath + "\" + AssetsFolderPath + _InteractivityInst.InteractivityName + ".js", True, True)
                            End If

                            If Not strWriteCommonJavascriptFile Is Nothing Then
                                If _isPublishWithTincan Then
                                    ' With the SFO flag set, GetJSFileCode emits no PassVar
                                    ' function and its dispatcher skips the getvar branch, so only
                                    ' tracking code goes into the file.
                                    str = GetJSFileCodeForTincan(AssetsFolderPath)
                                Else
                                    str = GetJSFileCode(AssetsFolderPath)
                                End If

                                strWriteCommonJavascriptFile.WriteLine(str)
                                strWriteCommonJavascriptFile.Close()

                                ' VB does not escape backslashes, so "\\" puts two separators in
                                ' the page path. The page is written as UTF-8 at the publish root,
                                ' not in the assets folder, and the script tags inside it carry
                                ' the assets prefix.
                                strWriteCommonJavascriptFile = New StreamWriter(folderPath + "\\" + _InteractivityInst.InteractivityName + ".html", False, System.Text.Encoding.UTF8)
                                str = GetHTMLCodeForSFOAndSCORM(AssetsFolderPath)
                                strWriteCommonJavascriptFile.WriteLine(str)
                                strWriteCommonJavascriptFile.Close()
                                ' Records the page path in this class's own field; the model's
                                ' PublishedOutput is a separate value.
                                _PublishedOutput = folderPath + "\" + _InteractivityInst.InteractivityName + ".html"
                                isSFOPublish = True
                            Else
                                isSFOPublish = False
                                Exit Sub
                            End If


                        Else
                            isSFOPublish = False

                            Exit Sub
                        End If

                        ' CreateManifestXML signals success with 1, and its last argument selects
                        ' the 2004 manifest over 1.2. For Tin Can, CreateTincanXML returns a
                        ' Boolean, and False leaves isSFOPublish unchanged.
                        If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                            Dim objCreateScormManifestXml As New CManifestMaker
                            Dim Result As Long = objCreateScormManifestXml.CreateManifestXML(folderPath, _InteractivityInst.InteractivityName, IsToPublishWithSCORM2004)

                            If Result <> 1 Then
                                isSFOPublish = False
                            End If
                        ElseIf _isPublishWithTincan Then
                            Dim objCreateTincanXml As New CManifestMaker
                            Dim bReturn As Boolean = (objCreateTincanXml.CreateTincanXML(folderPath, _InteractivityInst.InteractivityName))
                            If bReturn Then
                                isSFOPublish = True
                            End If
                        End If
                    End If
                Else
                    isSFOPublish = False
                    Exit Sub
                End If

            ElseIf (_IsToPublishWithSFO <> True And _IsToPublishWithHtml5 = True) Then

                Try
                    Dim tempPack As Pack = Nothing
                    ' A fresh manager replaces the one whose IsNFR was set above. It reads the
                    ' pack name from the activity DLL again to decide whether the pack is
                    ' installed.
                    _InteractionManager = New Interaction_Manager()
                    str = _InteractionManager.GetPackName(_InteractivityInst.InteractivityFolderPath + "\Activities\" + _InteractivityInst.InteractivityDLL)
                    ' "it pack" always counts as installed. Any other name must match a license
                    ' pack exactly, because Equals is case-sensitive.
                    _InteractivityInst.isPackInstalled = False
                    'check for pack installation
                    If str.ToString.ToLower = "it pack" Then
                        _InteractivityInst.isPackInstalled = True
                    Else
                        For Each tempPack In lObjLicense.PackList
                            If tempPack.PackName.Equals(str) Then
                                _InteractivityInst.isPackInstalled = True
                                Exit For
                            End If
                        Next
                    End If
                    Dim sInteractionName As String = _InteractionManager.GetInteractionName(odlFilename)

                    ' Minimum versions are 7 for "it pack" and one other named pack, and 7.3 for
                    ' every other pack except the one named by the powerpackname resource, which
                    ' is not checked. An installed pack is judged by its license version, and an
                    ' uninstalled one by the interaction's own version from the manager. For
                    ' example, an installed pack at "7.2" fails the 7.3 minimum, and the publish
                    ' stops with an error.
                    If str.ToLower.Equals("it pack") Or str.ToLower.Equals("raptivity standard pack 4") Then
                        If _InteractivityInst.isPackInstalled = True And Convert.ToDouble(tempPack.PackVersion) < 7 Then
                            MessageBox.Show(Utils.GetString("PackVersionCheck") & str & Utils.GetString("PackVersionCheck1"), Utils.GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                        If _InteractivityInst.isPackInstalled = False And _InteractionManager.lsInteractionVersion < 7 Then 'Pack is not installed,interaction will be copied from activities folder
                            MessageBox.Show(Utils.GetString("PackVersionCheck") & str & Utils.GetString("PackVersionCheck1"), Utils.GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    Else
                        If (str.ToLower.Equals(Utils.GetString("powerpackname")) = False) Then
                            If _InteractivityInst.isPackInstalled = True And Convert.ToDouble(tempPack.PackVersion) < 7.3 Then
                                MessageBox.Show(Utils.GetString("PackVersionCheck") & str & Utils.GetString("PackVersionCheck1"), Utils.GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End If
                            If _InteractivityInst.isPackInstalled = False And _InteractionManager.lsInteractionVersion < 7.3 Then 'Pack is not installed,interaction will be copied from activities folder
                                MessageBox.Show(Utils.GetString("PackVersionCheck") & str & Utils.GetString("PackVersionCheck1"), Utils.GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End If
                        End If
                    End If

                    ' When the pack is not installed, the interaction folder must provide an Html5
                    ' subfolder; otherwise the publish stops with an error.
                    If _InteractivityInst.isPackInstalled = False Then
                        If (Directory.Exists(_InteractivityInst.InteractivityFolderPath + "\Html5")) = False Then
                            MessageBox.Show(Utils.GetString("Html5PublishError"), Utils.GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' In NFR mode the user confirms before HTMLPublish runs. Declining leaves the
                ' method without this path writing anything.
                If _InteractivityInst.IsNFR = True Then
                    If System.Windows.Forms.MessageBox.Show(Utils.GetString("NFR_Publish"), Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        isHTML5Publish = _InteractivityInst.HTMLPublish() 'Interaction object status set
                    Else
                        Exit Sub
                    End If
                Else
                    isHTML5Publish = _InteractivityInst.HTMLPublish() 'Interaction object status set
                End If


                ' After HTMLPublish, supporting files are added only if the target folder exists.
                ' In both SCORM cases the XSDs and wrapper scripts go to the root, and a named
                ' assets subfolder is still created.
                If Directory.Exists(folderPath) Then

                    If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                        If (_AssetsFolderName <> vbNullString) Then
                            assetsFolderInfo = Directory.CreateDirectory(folderPath + "\" + _AssetsFolderName)
                            AssetsFolderPath = _AssetsFolderName + "/"
                            Me.CopyScoFilesToPublish(folderPath)
                            ' UpdateHtmlFile links the wrappers from the page's own folder.
                            Me.CopyScoAiccJSFilesToPublish(folderPath)
                        Else
                            AssetsFolderPath = ""
                            Me.CopyScoFilesToPublish(folderPath)
                            Me.CopyScoAiccJSFilesToPublish(folderPath)
                        End If
                    ElseIf (_isPublishWithTincan) Then
                        ' The HTML5 Tin Can page gets the library and TincanFunctions.js in its
                        ' own folder, beside the page.
                        Dim strTincanMinSource As String = String.Empty
                        strTincanMinSource = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template\tincan-min.js"
                        If File.Exists(strTincanMinSource) Then
                            File.Copy(strTincanMinSource, folderPath & "\tincan-min.js")
                        End If
                        ' CreateTextFile overwrites any existing file and writes Unicode, as in
                        ' the SFO path.
                        Dim objWriteCommonJavascriptFile As Object = CreateObject("Scripting.FileSystemObject")
                        Dim strWriteCommonJavascriptFile As Object
                        ' In HTML5 Tin Can the code goes into TincanFunctions.js beside the page,
                        ' which gets its script tags for this file and tincan-min.js from
                        ' UpdateHtmlFile.
                        strWriteCommonJavascriptFile = objWriteCommonJavascriptFile.CreateTextFile(folderPath + "\TincanFunctions.js", True, True)

                        If Not strWriteCommonJavascriptFile Is Nothing Then
                            If _isPublishWithTincan Then
                                str = GetJSFileCodeForTincan(AssetsFolderPath)
                            Else
                                str = GetJSFileCode(AssetsFolderPath)
                            End If

                            strWriteCommonJavascriptFile.WriteLine(str)
                            strWriteCommonJavascriptFile.Close()
                        End If
                    ElseIf IsToPublishWithAICC Then
                        Me.CopyAICCFilesToPublish(folderPath)
                        Me.CopyScoAiccJSFilesToPublish(folderPath)

                        If Not CreateAICCFiles(folderPath) Then
                            'Interaction object status set
                            isHTML5Publish = False
                        End If

                    End If
                End If
                ' Runs for every HTML5 publish and edits the page the model wrote, so it must come
                ' after HTMLPublish. It injects the script tags and onload handlers that the
                ' copied files need.
                UpdateHtmlFile()
                If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                    Dim objCreateScormManifestXml As New CManifestMaker
                    Dim Result As Long = objCreateScormManifestXml.CreateManifestXML(folderPath, _InteractivityInst.InteractivityName, IsToPublishWithSCORM2004)

                    If Result <> 1 Then
                        isHTML5Publish = False
                    End If
                ElseIf _isPublishWithTincan Then
                    Dim objCreateTincanXml As New CManifestMaker
                    Dim bReturn As Boolean = (objCreateTincanXml.CreateTincanXML(folderPath, _InteractivityInst.InteractivityName))
                    If bReturn Then
                        isHTML5Publish = True
                    End If

                End If
            ElseIf (_IsToPublishWithSFO <> True And IsToPublishWithSCORM1_2 = True Or _IsToPublishWithSFO <> True And IsToPublishWithSCORM2004 = True Or _IsToPublishWithSFO <> True And IsToPublishWithAICC = True Or _IsToPublishWithSFO <> True And _isPublishWithTincan = True) Then
                ' The model needs the assets folder name before MFOPublish lays out the media.
                _InteractivityInst.AssetsFolderName = _AssetsFolderName
                If _InteractivityInst.IsNFR = True Then
                    If System.Windows.Forms.MessageBox.Show(Utils.GetString("NFR_Publish"), Utils.GetString("Everest"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        isSFOPublish = _InteractivityInst.MFOPublish()
                    Else
                        Exit Sub
                    End If
                Else
                    isSFOPublish = _InteractivityInst.MFOPublish()
                End If


                If (isSFOPublish = True) Then
                    ' Removes any earlier <name>.js from the location the new script is about to
                    ' be written to.
                    Dim strOldJSFilePath As String = folderPath + "\" + AssetsFolderPath + _InteractivityInst.InteractivityName + ".js"
                    If File.Exists(strOldJSFilePath) Then
                        File.Delete(folderPath + "\" + AssetsFolderPath + _InteractivityInst.InteractivityName + ".js")
                    End If
                    ' This class's GetDetails fills _SWFName, _DLLName, the sizes and
                    ' _InteractivityName from _Path. GetJSFileCode and GetHTMLCode read those
                    ' fields, so it must run before them.
                    GetDetails()
                    If _isPublishWithTincan Then
                        Dim strTincanMinSource As String = String.Empty
                        strTincanMinSource = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template\tincan-min.js"
                        If File.Exists(strTincanMinSource) Then
                            ' GetHTMLCode links it from the assets folder, as it does <name>.js.
                            File.Copy(strTincanMinSource, folderPath & "\" & AssetsFolderPath & "tincan-min.js")
                        End If
                        ' The Tin Can manifest is written straight after the library is copied,
                        ' before the script and page exist.
                        Dim objCreateTincanXml As New CManifestMaker
                        Dim bReturn As Boolean = (objCreateTincanXml.CreateTincanXML(folderPath, _InteractivityInst.InteractivityName))
                        If bReturn Then
                            isSFOPublish = True
                        End If
                    End If

                    Dim objWriteCommonJavascriptFile As Object = CreateObject("Scripting.FileSystemObject")
                    If Not objWriteCommonJavascriptFile Is Nothing Then
                        Dim strWriteCommonJavascriptFile As Object
                        ' The script goes into the assets folder when one is named, which matches
                        ' the src that GetHTMLCode builds from the same prefix.
                        strWriteCommonJavascriptFile = objWriteCommonJavascriptFile.CreateTextFile(folderPath + "\" + AssetsFolderPath + _InteractivityInst.InteractivityName + ".js", True, True)


                        If Not strWriteCommonJavascriptFile Is Nothing Then
                            If (_AssetsFolderName <> vbNullString) Then
                                AssetsFolderPath = _AssetsFolderName + "/"
                            End If
                            ' The output type read from the DLL is passed as lstroutputtype. "xml"
                            ' makes the generated script point xmlPath at <name>.xml; any other
                            ' value points it at the DLL name.
                            Dim currentPack As String = _InteractionManager.GetOutputType(_InteractivityInst.InteractivityFolderPath + "\Activities\" + _DLLName)
                            If _isPublishWithTincan Then
                                str = GetJSFileCodeForTincan(AssetsFolderPath, "", currentPack)
                            Else
                                str = GetJSFileCode(AssetsFolderPath, "", currentPack)
                            End If

                            strWriteCommonJavascriptFile.WriteLine(str)
                            strWriteCommonJavascriptFile.Close()
                            ' Any existing page at the publish root is deleted before the new one
                            ' is written.
                            If System.IO.File.Exists(folderPath + "\" + _InteractivityInst.InteractivityName + ".html") Then
                                System.IO.File.Delete(folderPath + "\" + _InteractivityInst.InteractivityName + ".html")

                            End If
                            strWriteCommonJavascriptFile = New StreamWriter(folderPath + "\\" + _InteractivityInst.InteractivityName + ".html", False, System.Text.Encoding.UTF8)
                            ' pbComplianceFlag is False, so the page gets the wmode=transparent
                            ' setting on both OBJECT and EMBED.
                            str = GetHTMLCode(AssetsFolderPath, "", pbComplianceFlag)
                            strWriteCommonJavascriptFile.WriteLine(str)
                            strWriteCommonJavascriptFile.Close()
                            isSFOPublish = True
                        Else
                            isSFOPublish = False
                            Exit Sub
                        End If
                    Else
                        isSFOPublish = False
                        Exit Sub
                    End If

                    ' CreateDirectory returns the existing folder without error, so this call only
                    ' supplies its full path to the copy and manifest calls.
                    Dim publishFolderInfo As DirectoryInfo = Directory.CreateDirectory(folderPath)

                    ' With an assets folder, the XSDs go to the root and the wrapper scripts into
                    ' the subfolder. AICC creates its course files before copying the frame pages,
                    ' the reverse of the order in the SFO path.
                    If Not _IsMediaAssetsInPublishFolder Then
                        If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Or IsToPublishWithAICC Then
                            Me.CopyScoFilesToPublish(publishFolderInfo.FullName)
                            Me.CopyScoAiccJSFilesToPublish(folderPath + "\" + _AssetsFolderName)
                            If IsToPublishWithAICC Then
                                If Not CreateAICCFiles(folderPath) Then
                                    'Interaction object status set
                                    isSFOPublish = False
                                End If
                            End If
                            If IsToPublishWithAICC Then
                                Me.CopyAICCFilesToPublish(folderPath)
                            End If
                        End If
                    ElseIf IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Or IsToPublishWithAICC Then
                        Me.CopyScoFilesToPublish(publishFolderInfo.FullName)
                        Me.CopyScoAiccJSFilesToPublish(publishFolderInfo.FullName)
                        If IsToPublishWithAICC Then
                            If Not CreateAICCFiles(folderPath) Then
                                'Interaction object status set
                                isSFOPublish = False
                            End If
                        End If
                        If IsToPublishWithAICC Then
                            Me.CopyAICCFilesToPublish(folderPath)
                        End If
                    End If

                    ' The manifest is built in the publish root beside the XSDs.
                    If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                        Dim objCreateScormManifestXml As New CManifestMaker
                        Dim Result As Long = objCreateScormManifestXml.CreateManifestXML(publishFolderInfo.FullName, _InteractivityInst.InteractivityName, IsToPublishWithSCORM2004)
                        If Result <> 1 Then
                            isSFOPublish = False
                        End If
                    End If
                End If
            End If

            ' The confirmation text follows the format flags in the same order the radio buttons
            ' are tested; the hosting form then closes.
            If IsToPublishWithSCORM1_2 Then
                Dim msgStyle As Integer = MsgBoxStyle.Information
                Dim msgBoxTitle As String = Utils.GetString("SCORM1_2Publish")

                MsgBox(msgBoxTitle, msgStyle, Utils.GetString("Everest"))
            ElseIf IsToPublishWithSCORM2004 Then
                Dim msgStyle As Integer = MsgBoxStyle.Information
                Dim msgBoxTitle As String = Utils.GetString("SCORM2004Publish")

                MsgBox(msgBoxTitle, msgStyle, Utils.GetString("Everest"))
            ElseIf IsToPublishWithAICC Then
                Dim msgStyle As Integer = MsgBoxStyle.Information
                Dim msgBoxTitle As String = Utils.GetString("AICCPublish")

                MsgBox(msgBoxTitle, msgStyle, Utils.GetString("Everest"))
            ElseIf _isPublishWithTincan Then
                Dim msgStyle As Integer = MsgBoxStyle.Information
                Dim msgBoxTitle As String = Utils.GetString("TincanPublish")

                MsgBox(msgBoxTitle, msgStyle, Utils.GetString("Everest"))
            End If
            Me.FindForm.Close()


        Catch ex As Exception
            ' Any exception is logged and the hosting form stays open, because the close above is
            ' skipped.
            Utils.LogException(ex, "ScormAiccWorker.cmdPublish_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The function will update the body-tag to resolve the reload problem in IE.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateHtmlFile()
        ' Reads the page at the model's PublishedOutput and inserts the format's script tags just
        ' before the first </head>. It then rewrites the body tag so the page calls the tracking
        ' functions on load and unload. Nothing happens if the model is Nothing or the file does
        ' not exist.
        Dim htmlFilePath As String = String.Empty
        Dim streamReader As StreamReader = Nothing
        Dim streamWriter As StreamWriter = Nothing
        Dim strHtmlFileContent As String = String.Empty
        Dim indexOfHead As Integer = -1
        Dim strLengthOfRemainingHTML As Integer = -1
        Dim newHTMLFileContent As String = String.Empty
        Dim modifiedInteractivityName As String = String.Empty
        ' The first body tag calls loadPage and CalculateLMSData on load, and CalculateLMSData and
        ' unloadPage on unload. The second also adds reloadOnceOnly to the load sequence.
        Const bodyStringToBeReplaced1 As String = "<body onload=""javascript:IMProgressStatus='not attempted';loadPage();CalculateLMSData();"" onunload=""javascript:CalculateLMSData();unloadPage();"">"
        Const bodyStringToBeReplaced2 As String = "<body onload=""javascript:IMProgressStatus='not attempted';loadPage();CalculateLMSData();reloadOnceOnly();"" onunload=""javascript:CalculateLMSData();unloadPage();"">"

        Try
            If Not _InteractivityInst Is Nothing Then
                ' The page HTMLPublish wrote, at the default or the browsed location.
                htmlFilePath = _InteractivityInst.PublishedOutput

                ' If file exists then create newHTMLFileContent
                If (File.Exists(htmlFilePath)) Then
                    ' Read html file content.
                    streamReader = New StreamReader(htmlFilePath)
                    strHtmlFileContent = streamReader.ReadToEnd()
                    streamReader.Close()

                    ' A copy kept for the case-insensitive search. The index found in its
                    ' lower-case form is applied to the original text, which works because ToLower
                    ' maps each character to exactly one character.
                    modifiedInteractivityName = strHtmlFileContent


                    ' Get the index of "</head>" tag.
                    indexOfHead = modifiedInteractivityName.ToLower.IndexOf("</head>")

                    ' If index of head tag is valid then
                    If (indexOfHead <> -1) Then

                        ' Example: with </head> at index 120 in a 900-character page, the result
                        ' is the first 120 characters, then the new tags, then the 780 characters
                        ' from </head> onward. With no </head>, the index stays -1, the tail
                        ' Substring throws, and the Catch logs it, leaving the file unchanged. The
                        ' script paths start with "./", so the files must sit beside the page.
                        If (_isPublishWithTincan) Then
                            newHTMLFileContent = strHtmlFileContent.Substring(0, indexOfHead)
                            newHTMLFileContent = newHTMLFileContent & "<script src=""./tincan-min.js"" type=""text/javascript""></script>"
                            newHTMLFileContent = newHTMLFileContent & "<script src=""./TincanFunctions.js"" type=""text/javascript""></script>"
                        Else
                            ' Add the LMSTracking.js script include html script in the html file.
                            newHTMLFileContent = strHtmlFileContent.Substring(0, indexOfHead)
                            newHTMLFileContent = newHTMLFileContent & "<script src=""./LMSTracking.js"" type=""text/javascript""></script>"

                            If Me.IsToPublishWithSCORM1_2 Then
                                ' Add the SCOFunctions.js script include html script in the html file.
                                newHTMLFileContent = newHTMLFileContent & " <script src=""./SCOFunctions.js"" type=""text/javascript""></script>"
                                ' Add the APIWrapper.js script include html script in the html file.
                                newHTMLFileContent = newHTMLFileContent & "<script src=""./APIWrapper.js"" type=""text/javascript""></script>"
                            ElseIf Me.IsToPublishWithSCORM2004 Then
                                ' Add the SCOFunctions2004.js script include html script in the html file.
                                newHTMLFileContent = newHTMLFileContent & " <script src=""./SCOFunctions2004.js"" type=""text/javascript""></script>"
                                ' Add the APIWrapper2004.js script include html script in the html file.
                                newHTMLFileContent = newHTMLFileContent & "<script src=""./APIWrapper2004.js"" type=""text/javascript""></script>"
                            ElseIf Me.IsToPublishWithAICC Then
                                ' Add the aicc.js script include html script in the html file.
                                newHTMLFileContent = newHTMLFileContent & " <script src=""./Aicc.js"" type=""text/javascript""></script>"
                            End If

                        End If
                    End If
                    ' Get the length of the remaining html string 

                    strLengthOfRemainingHTML = modifiedInteractivityName.Length - indexOfHead
                    ' Concatenate the remaining html string 
                    newHTMLFileContent = newHTMLFileContent & strHtmlFileContent.Substring(indexOfHead, strLengthOfRemainingHTML)

                    ' For non-Tin Can pages, a bare "<body>" is replaced with the tracking body
                    ' tag. The one interaction named here instead has a reloadOnceOnly body: SCORM
                    ' 1.2 swaps it for the tag that keeps reloadOnceOnly, SCORM 2004 for the one
                    ' without it, and AICC leaves it. For Tin Can, that interaction's body is
                    ' reduced to a plain "<body>".
                    If (Not _isPublishWithTincan) Then
                        If _InteractivityInst.InteractionName = "Jigsaw Puzzle - Advanced" Then
                            If Me.IsToPublishWithSCORM1_2 Then
                                newHTMLFileContent = newHTMLFileContent.Replace("<body onLoad=""reloadOnceOnly()"">", bodyStringToBeReplaced2)
                            ElseIf Me.IsToPublishWithSCORM2004 Then
                                newHTMLFileContent = newHTMLFileContent.Replace("<body onLoad=""reloadOnceOnly()"">", bodyStringToBeReplaced1)
                            End If
                        Else
                            ' IgnorePatternWhitespace has no effect here because the pattern
                            ' contains no whitespace. The match is case-sensitive, so "<BODY>" is
                            ' left alone.
                            newHTMLFileContent = Regex.Replace(newHTMLFileContent, "<body>", bodyStringToBeReplaced1, RegexOptions.IgnorePatternWhitespace)
                        End If
                    ElseIf _InteractivityInst.InteractionName = "Jigsaw Puzzle - Advanced" Then
                        newHTMLFileContent = newHTMLFileContent.Replace("<body onLoad=""reloadOnceOnly()"">", "<body>")
                    End If
                    ' This StreamWriter constructor truncates the file and writes UTF-8.
                    streamWriter = New StreamWriter(htmlFilePath)
                    streamWriter.Write(newHTMLFileContent)
                    streamWriter.Close()
                End If
            End If

        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.UpdateHtmlFile")
        Finally
            ' Only references are dropped here; on the normal path the streams were already closed
            ' inside the Try.
            streamReader = Nothing
            streamWriter = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copy the XSD files for SCORM 1.2/SCORM2004 files.
    ''' </summary>
    ''' <param name="PublishPath">CoursePath = PublishPath</param>
    ''' <remarks></remarks>
    Public Sub CopyScoFilesToPublish(ByVal PublishPath As String)
        Dim FolderPath As String
        Dim objFile As Object
        Try
            ' Copies the schema files that a SCORM manifest refers to from the template folder
            ' under the application directory, each only if it exists there. File.Copy does not
            ' overwrite, so an existing target raises IOException, which is logged and stops the
            ' remaining copies.
            FolderPath = (AppDomain.CurrentDomain.BaseDirectory + "Publish\Template")
            objFile = CreateObject("Scripting.FileSystemObject")
            ' SCORM 1.2 and 2004 each copy four XSDs and share ims_xml.xsd and
            ' imsmd_rootv1p2p1.xsd. AICC copies none.
            If IsToPublishWithSCORM1_2 Then
                If (File.Exists(FolderPath + "\adlcp_rootv1p2.xsd")) Then
                    File.Copy(FolderPath + "\adlcp_rootv1p2.xsd", PublishPath + "\adlcp_rootv1p2.xsd")
                End If
                If (File.Exists(FolderPath + "\ims_xml.xsd")) Then
                    File.Copy(FolderPath + "\ims_xml.xsd", PublishPath + "\ims_xml.xsd")
                End If
                If (File.Exists(FolderPath + "\imscp_rootv1p1p2.xsd")) Then
                    File.Copy(FolderPath + "\imscp_rootv1p1p2.xsd", PublishPath + "\imscp_rootv1p1p2.xsd")
                End If
                If (File.Exists(FolderPath + "\imsmd_rootv1p2p1.xsd")) Then
                    File.Copy(FolderPath + "\imsmd_rootv1p2p1.xsd", PublishPath + "\imsmd_rootv1p2p1.xsd")
                End If
            ElseIf IsToPublishWithSCORM2004 Then

                If (File.Exists(FolderPath + "\adlcp_v1p3.xsd")) Then
                    File.Copy(FolderPath + "\adlcp_v1p3.xsd", PublishPath + "\adlcp_v1p3.xsd")
                End If
                If (File.Exists(FolderPath + "\ims_xml.xsd")) Then
                    File.Copy(FolderPath + "\ims_xml.xsd", PublishPath + "\ims_xml.xsd")
                End If
                If (File.Exists(FolderPath + "\imscp_v1p1.xsd")) Then
                    File.Copy(FolderPath + "\imscp_v1p1.xsd", PublishPath + "\imscp_v1p1.xsd")
                End If
                If (File.Exists(FolderPath + "\imsmd_rootv1p2p1.xsd")) Then
                    File.Copy(FolderPath + "\imsmd_rootv1p2p1.xsd", PublishPath + "\imsmd_rootv1p2p1.xsd")
                End If
            ElseIf IsToPublishWithAICC Then
                Exit Sub
            End If

        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.CopyScoFilesToPublish")

        End Try
    End Sub

    ''' <summary>
    ''' Copy the JS files for SCORM/AICC.
    ''' </summary>
    ''' <param name="PublishPath"></param>
    ''' <remarks></remarks>
    Public Sub CopyScoAiccJSFilesToPublish(ByVal PublishPath As String)
        Dim FolderPath As String
        Dim objFile As Object
        Try
            ' Chooses the wrapper scripts by format: APIWrapper.js and SCOFunctions.js for 1.2,
            ' their 2004 counterparts, or Aicc.js. The same names appear in the script tags
            ' written by the HTML generators and UpdateHtmlFile, so renaming one means changing
            ' both.
            FolderPath = (AppDomain.CurrentDomain.BaseDirectory + "Publish\Template")
            objFile = CreateObject("Scripting.FileSystemObject")


            ' Only the first true flag is used, in the order SCORM 1.2, 2004, AICC. With none set,
            ' nothing is copied. An existing target file raises IOException, which is logged.
            If IsToPublishWithSCORM1_2 Then
                If (File.Exists(FolderPath + "\APIWrapper.js")) Then
                    File.Copy(FolderPath + "\APIWrapper.js", PublishPath + "\APIWrapper.js")
                End If
                If (File.Exists(FolderPath + "\SCOFunctions.js")) Then
                    File.Copy(FolderPath + "\SCOFunctions.js", PublishPath + "\SCOFunctions.js")
                End If
            ElseIf IsToPublishWithSCORM2004 Then

                If (File.Exists(FolderPath + "\APIWrapper2004.js")) Then
                    File.Copy(FolderPath + "\APIWrapper2004.js", PublishPath + "\APIWrapper2004.js")
                End If
                If (File.Exists(FolderPath + "\SCOFunctions2004.js")) Then
                    File.Copy(FolderPath + "\SCOFunctions2004.js", PublishPath + "\SCOFunctions2004.js")
                End If
            ElseIf IsToPublishWithAICC Then
                If (File.Exists(FolderPath + "\Aicc.js")) Then
                    File.Copy(FolderPath + "\Aicc.js", PublishPath + "\Aicc.js")
                End If
            End If

        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.CopyScoAiccJSFilesToPublish")

        End Try
    End Sub

    ''' <summary>
    ''' Copy the AICC files to publish path.
    ''' </summary>
    ''' <param name="PublishPath"></param>
    ''' <remarks></remarks>
    Public Sub CopyAICCFilesToPublish(ByVal PublishPath As String)
        Dim FolderPath As String
        Dim objFile As Object
        Try
            ' Does nothing unless the AICC flag is set. Otherwise it copies the AICC frame pages
            ' from the template folder and puts interactionFileName into the titles of the two
            ' index pages.
            FolderPath = (AppDomain.CurrentDomain.BaseDirectory + "Publish\Template")
            objFile = CreateObject("Scripting.FileSystemObject")
            If IsToPublishWithAICC Then
                If (File.Exists(FolderPath + "\Track.htm")) Then
                    File.Copy(FolderPath + "\Track.htm", PublishPath + "\Track.htm")
                End If
                If (File.Exists(FolderPath + "\AiccIndex.html")) Then
                    ' The template is copied first, then read line by line into a _dup file. Any
                    ' line containing the exact title tag is replaced, so "<Title>Lesson and
                    ' Assessment</Title>" becomes "<Title>Quiz One</Title>". The _dup file then
                    ' overwrites the copy and is deleted.
                    File.Copy(FolderPath + "\AiccIndex.html", PublishPath + "\AiccIndex.html")
                    'replace the title with the interaction name
                    Dim objWriter As StreamWriter = New StreamWriter(PublishPath + "\AiccIndex_dup.html")
                    Dim objReader As StreamReader = New StreamReader(PublishPath + "\AiccIndex.html")
                    Dim s As String = objReader.ReadLine()
                    While Not (s Is Nothing)
                        ' The match is case-sensitive and the whole line is replaced, so anything
                        ' else on that line is dropped.
                        If s.Contains("<Title>Lesson and Assessment</Title>") Then
                            s = "<Title>" + interactionFileName + "</Title>"
                        End If
                        objWriter.WriteLine(s)
                        s = objReader.ReadLine()
                    End While
                    objReader.Close()
                    objWriter.Close()
                    File.Copy(PublishPath + "\AiccIndex_dup.html", PublishPath + "\AiccIndex.html", True)
                    File.Delete(PublishPath + "\AiccIndex_dup.html")
                End If
                If (File.Exists(FolderPath + "\Index.html")) Then
                    File.Copy(FolderPath + "\Index.html", PublishPath + "\Index.html")
                    'replace the title with the interaction name
                    Dim objWriter As StreamWriter = New StreamWriter(PublishPath + "\Index_dup.html")
                    Dim objReader As StreamReader = New StreamReader(PublishPath + "\Index.html")
                    Dim s As String = objReader.ReadLine()
                    While Not (s Is Nothing)
                        ' Index.html is matched on a lower-case title tag but written back with
                        ' "<Title>", which HTML treats the same.
                        If s.Contains("<title>Test</title>") Then
                            s = "<Title>" + interactionFileName + "</Title>"
                        End If
                        objWriter.WriteLine(s)
                        s = objReader.ReadLine()
                    End While
                    objReader.Close()
                    objWriter.Close()
                    File.Copy(PublishPath + "\Index_dup.html", PublishPath + "\Index.html", True)
                    File.Delete(PublishPath + "\Index_dup.html")
                End If

                ' Top.html and Loading.html are copied unchanged.
                If (File.Exists(FolderPath + "\Top.html")) Then
                    File.Copy(FolderPath + "\Top.html", PublishPath + "\Top.html")
                End If
                If (File.Exists(FolderPath + "\Loading.html")) Then
                    File.Copy(FolderPath + "\Loading.html", PublishPath + "\Loading.html")
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.CopyAICCFilesToPublish")
        Finally
            objFile = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Create AICC files.
    ''' </summary>
    ''' <param name="PublishPath">Publish path</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateAICCFiles(ByVal PublishPath As String)
        ' Builds the AICC course files with the AICC library. The files are named after the
        ' model's interaction name, and the maximum score is read from the activity DLL. Failures
        ' are logged.
        Dim iMaxScore As Integer
        Dim AICC As AiccDLL.cCreateAICCFiles
        Try
            If _InteractionManager Is Nothing Then
                _InteractionManager = New Interaction_Manager()
            End If
            iMaxScore = (_InteractionManager.GetMaxScore(_InteractivityInst.InteractivityFolderPath + "\Activities\" + _InteractivityInst.InteractivityDLL))
            AICC = New AiccDLL.cCreateAICCFiles()

            AICC.FileName = _InteractivityInst.InteractivityName
            AICC.CoursePath = PublishPath
            ' The library takes the score as a string, so 10 becomes "10".
            AICC.MaxScore = CType(iMaxScore, String)
            AICC.AuthorName = "Everest"
            AICC.VendorName = "Everest"
            AICC.CreateAiccFiles()
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.CreateAICCFiles")
        Finally
            AICC = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the interaction's JavaScript: a header, tracking variables, a PassVar function that
    ''' hands paths and the output type to the movie, an &lt;id&gt;_DoFSCommand dispatcher, an
    ''' optional NFRMessage and Call_For_External_Interface. viewMode "Preview" switches to fixed
    ''' relative paths, and lstroutputtype "xml" points the movie at the small XML instead of the
    ''' DLL.
    ''' </summary>
    Private Function GetJSFileCode(ByVal lassetsPath As String, Optional ByVal viewMode As String = "", Optional ByVal lstroutputtype As String = "") As String
        Dim JSfileCode As String
        Dim strFlashDocumentId As String
        Try

            ' The movie id drops dots, hyphens and spaces, so "My Quiz-1.v2" becomes
            ' "Id_My_Quiz_1_v2". The HTML generators derive the OBJECT ID and EMBED NAME the same
            ' way, and the functions here are found through that id, so the derivations must stay
            ' identical.
            strFlashDocumentId = _InteractivityInst.InteractivityName

            strFlashDocumentId = strFlashDocumentId.Replace(".", "_")
            strFlashDocumentId = strFlashDocumentId.Replace("-", "_")
            strFlashDocumentId = "Id_" + strFlashDocumentId.Replace(" ", "_")
            JSfileCode = "//********************************************************" + vbCrLf
            JSfileCode = JSfileCode + "//Copyright © 2005-2010 Daldania Knowledge Products" + vbCrLf
            JSfileCode = JSfileCode + "//all rights reserved" + vbCrLf
            JSfileCode = JSfileCode + "//********************************************************" + vbCrLf
            JSfileCode = JSfileCode + "   " + vbCrLf
            flashVarString = String.Empty

            ' Preview uses fixed paths one level up: the xml or DLL under ../Activities/, then
            ' ../Pics/, ../Waves/ and ../Video/. Writing S for Utils.AS3StringSeparator, the
            ' string becomes "../Activities/name.xml" S S "../Pics/" S "../Waves/" S "../Video/" S
            ' S S. That splits into eight fields, the last three empty.
            If viewMode = "Preview" Then
                JSfileCode = JSfileCode + "function PassVar" + strFlashDocumentId + "()" + vbCrLf
                JSfileCode = JSfileCode + "{" + vbCrLf
                JSfileCode = JSfileCode + "var flashVarString = '';" + vbCrLf
                JSfileCode = JSfileCode + "try{" + vbCrLf
                ' The caller's assets path is replaced here, so in preview the argument has no
                ' effect.
                lassetsPath = "../Activities/"
                If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""xmlPath"",""" + lassetsPath + _InteractivityInst.InteractivityName + ".xml" + """);" + vbCrLf
                    flashVarString = flashVarString + lassetsPath + _InteractivityInst.InteractivityName + ".xml"
                Else
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""xmlPath"",""" + lassetsPath + _DLLName + """);" + vbCrLf
                    flashVarString = flashVarString + lassetsPath + _DLLName
                End If
                flashVarString = flashVarString + Utils.AS3StringSeparator
                lassetsPath = "../Pics/"
                JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""picPath"",""" + lassetsPath + """);" + vbCrLf
                flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                lassetsPath = "../Waves/"
                JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""soundPath"",""" + lassetsPath + """);" + vbCrLf
                flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                lassetsPath = "../Video/"
                JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""videoPath"",""" + lassetsPath + """);" + vbCrLf
                flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                flashVarString = flashVarString + Utils.AS3StringSeparator
                flashVarString = flashVarString + Utils.AS3StringSeparator
                flashVarString = flashVarString + Utils.AS3StringSeparator
                JSfileCode = JSfileCode + "flashVarString = '" & flashVarString & "';" + vbCrLf
                JSfileCode = JSfileCode + "window.document." + strFlashDocumentId + ".getVariablesForAS3(flashVarString);" + vbCrLf
                JSfileCode = JSfileCode + "}catch(ex){}" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf


            Else
                flashVarString = String.Empty
                ' The tracking variables are declared for any LMS format or for JavaScript
                ' tracking, because both dispatcher branches below write them. tincanSep is
                ' declared too, so the forwarding code can recognise Tin Can-formatted values.
                If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Or IsToPublishWithAICC Or _IsTrackInJavaScript Then
                    JSfileCode = JSfileCode + "// These variables store the values for output parameters of the interactivity" + " " + vbCrLf
                    JSfileCode = JSfileCode + "var raptivity_score=0;               //Stores the interactivity score" + vbCrLf
                    JSfileCode = JSfileCode + "var raptivity_completionStatus=""""; //Stores the completion status of the interactivity" + vbCrLf
                    JSfileCode = JSfileCode + "var raptivity_result="""";           //Stores the result of the interactivity" + vbCrLf
                    JSfileCode = JSfileCode + "var raptivity_maxscore=0;            //Stores the max score of the interactivity" + vbCrLf
                    JSfileCode = JSfileCode + "var tincanSep = ""&&_&&"";                         //Tincan separator for Tincan-Flash" + vbCrLf
                End If
                ' PassVar is emitted only outside SFO, and the dispatcher calls it only under the
                ' same condition or in preview.
                If IsToPublishWithSFO = False Then
                    JSfileCode = JSfileCode + "function PassVar" + strFlashDocumentId + "()" + vbCrLf
                    JSfileCode = JSfileCode + "{" + vbCrLf
                    JSfileCode = JSfileCode + "var flashVarString = '';" + vbCrLf
                    JSfileCode = JSfileCode + "try{" + vbCrLf
                    ' Published mode uses the caller's assets prefix for every path. For example,
                    ' "media/" gives "media/Quiz.xml", "media/" for pictures and sound, and
                    ' "../media/" for video.
                    If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                        JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""xmlPath"",""" + lassetsPath + _InteractivityInst.InteractivityName + ".xml" + """);" + vbCrLf
                        flashVarString = flashVarString + lassetsPath + _InteractivityInst.InteractivityName + ".xml"
                    Else
                        JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""xmlPath"",""" + lassetsPath + _DLLName + """);" + vbCrLf
                        flashVarString = flashVarString + lassetsPath + _DLLName
                    End If
                    flashVarString = flashVarString + Utils.AS3StringSeparator
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""picPath"",""" + lassetsPath + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""soundPath"",""" + lassetsPath + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                    ' An empty prefix stays empty for video instead of becoming "../".
                    If StrComp(lassetsPath, "", CompareMethod.Text) = 0 Then
                        JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""videoPath"",""" + lassetsPath + """);" + vbCrLf
                        flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                    Else
                        JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""videoPath"",""../" + lassetsPath + """);" + vbCrLf
                        flashVarString = flashVarString + Utils.AS3StringSeparator + "../" + lassetsPath
                    End If
                    ' Two empty slots come before the output type. With S as the separator, the
                    ' published string is xml S S pic S sound S video S S S type, eight fields in
                    ' all. AICC without JavaScript tracking appends no type, leaving seven fields.
                    flashVarString = flashVarString + Utils.AS3StringSeparator
                    flashVarString = flashVarString + Utils.AS3StringSeparator
                    ' JavaScript tracking or SCORM sends the HTML tracking type; otherwise
                    ' shared-object tracking sends its own type.
                    If (IsTrackInJavaScript Or IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004) Then
                        JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""OutPutType"",""" + Utils.GetString("Tracking_HTML") + """);" + vbCrLf
                        flashVarString = flashVarString + Utils.AS3StringSeparator + Utils.GetString("Tracking_HTML")
                    ElseIf (IsTrackInSharedObject) Then
                        JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""OutPutType"",""" + Utils.GetString("Tracking_Shared_Object") + """);" + vbCrLf
                        flashVarString = flashVarString + Utils.AS3StringSeparator + Utils.GetString("Tracking_Shared_Object")
                    End If

                    'Passing initial variables to interaction.
                    JSfileCode = JSfileCode + "flashVarString = '" & flashVarString & "';" + vbCrLf
                    JSfileCode = JSfileCode + "window.document." + strFlashDocumentId + ".getVariablesForAS3(flashVarString);" + vbCrLf
                    JSfileCode = JSfileCode + "}catch(ex){}" + vbCrLf
                    JSfileCode = JSfileCode + "}" + vbCrLf
                End If

            End If

            ' The handler is named <id>_DoFSCommand so that the VBScript shim in the page and
            ' Call_For_External_Interface can both forward to it.
            JSfileCode = JSfileCode + "function " + strFlashDocumentId + "_DoFSCommand(command, args) " + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            ' getvar is answered in preview even under SFO, because the preview branch above
            ' always defines PassVar.
            If IsToPublishWithSFO = False Or StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) = 0 Then
                JSfileCode = JSfileCode + "if(command==""getvar"")" + vbCrLf
                JSfileCode = JSfileCode + "{" + vbCrLf
                JSfileCode = JSfileCode + "   PassVar" + strFlashDocumentId + "();" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf
            End If
            If StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) <> 0 Then

                ' When PassVar exists, the tracking switch becomes the else of the getvar test.
                ' Under SFO it runs for every command.
                If _IsTrackInJavaScript Then
                    If IsToPublishWithSFO = False Then
                        JSfileCode = JSfileCode + "else" + vbCrLf
                        JSfileCode = JSfileCode + "{" + vbCrLf
                    End If
                    JSfileCode = JSfileCode + "// This function sets the values of the variables" + vbCrLf + " " + vbCrLf
                    JSfileCode = JSfileCode + "    switch(command)" + vbCrLf
                    JSfileCode = JSfileCode + "    {" + vbCrLf
                    JSfileCode = JSfileCode + "        case ""CompletionStatus"":" + vbCrLf
                    JSfileCode = JSfileCode + "                 raptivity_completionStatus = args;" + vbCrLf
                    JSfileCode = JSfileCode + "                 break;" + vbCrLf
                    JSfileCode = JSfileCode + "        case ""Score"":" + vbCrLf
                    JSfileCode = JSfileCode + "                 raptivity_score = args;" + vbCrLf
                    JSfileCode = JSfileCode + "                 break;" + vbCrLf
                    JSfileCode = JSfileCode + "        case ""Result"":" + vbCrLf
                    JSfileCode = JSfileCode + "                 raptivity_result = args;" + vbCrLf
                    JSfileCode = JSfileCode + "                 break;" + vbCrLf
                    JSfileCode = JSfileCode + "        case ""MaxScore"":" + vbCrLf
                    JSfileCode = JSfileCode + "                 raptivity_maxscore = args;" + vbCrLf
                    JSfileCode = JSfileCode + "                 break;" + vbCrLf
                    JSfileCode = JSfileCode + "    }" + vbCrLf
                    If IsToPublishWithSFO = False Then
                        JSfileCode = JSfileCode + "}" + vbCrLf
                    End If
                End If

                ' A "scormData" command carries all values at once, separated by "$" in the order
                ' score, minimum, maximum, status, time and result. For example,
                ' "8$0$10$completed$12$ok" passes Score 8, MinScore 0 and MaxScore 10 to
                ' PassVarToLMS. AICC instead copies the stored status and score into hidden fields
                ' of the topFrame form.
                If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Or IsToPublishWithAICC Then
                    JSfileCode = JSfileCode + "if(command==""scormData"")" & vbCrLf
                    JSfileCode = JSfileCode + "{" & vbCrLf
                    JSfileCode = JSfileCode + "str = String(args).split(""$"")" & vbCrLf
                    JSfileCode = JSfileCode + "Score=str[0];" + vbCrLf
                    JSfileCode = JSfileCode + "MinScore=str[1];" + vbCrLf
                    JSfileCode = JSfileCode + "MaxScore=str[2];" + vbCrLf
                    JSfileCode = JSfileCode + "Status=str[3];" + vbCrLf
                    JSfileCode = JSfileCode + "TimeValue=str[4];" + vbCrLf
                    JSfileCode = JSfileCode + "IMResult=str[5];" + vbCrLf
                    'AICC Variables

                    If (IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004) Then
                        JSfileCode = JSfileCode + "PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue, IMResult);" + vbCrLf
                    ElseIf IsToPublishWithAICC Then
                        JSfileCode = JSfileCode + "window.parent.frames[""topFrame""].frmAiccData.hidAiccStatus.value = raptivity_completionStatus;" + vbCrLf
                        JSfileCode = JSfileCode + "window.parent.frames[""topFrame""].frmAiccData.hidAiccScore.value=raptivity_score;" + vbCrLf
                    End If

                    ' Any other command stores one value by name, then rebuilds the full set from
                    ' the stored variables, with MinScore and TimeValue fixed at 0. It returns
                    ' early if any value contains the Tin Can separator, and sends only once a
                    ' status is known. For example, "Score" with "7" alone sends nothing; a later
                    ' "CompletionStatus" of "completed" sends 7 with that status.
                    JSfileCode = JSfileCode + "}" + vbCrLf
                    JSfileCode = JSfileCode + "else" & vbCrLf
                    JSfileCode = JSfileCode + "{" & vbCrLf
                    JSfileCode = JSfileCode + "switch(command)" & vbCrLf
                    JSfileCode = JSfileCode + "{" & vbCrLf
                    JSfileCode = JSfileCode + "case ""CompletionStatus"":" & vbCrLf
                    JSfileCode = JSfileCode + "raptivity_completionStatus = args;" & vbCrLf
                    JSfileCode = JSfileCode + "break;" & vbCrLf
                    JSfileCode = JSfileCode + "case ""Score"":" & vbCrLf
                    JSfileCode = JSfileCode + "raptivity_score = args;" & vbCrLf
                    JSfileCode = JSfileCode + "break;" & vbCrLf
                    JSfileCode = JSfileCode + "case ""Result"":" & vbCrLf
                    JSfileCode = JSfileCode + "raptivity_result = args;" & vbCrLf
                    JSfileCode = JSfileCode + "break;" & vbCrLf
                    JSfileCode = JSfileCode + "case ""MaxScore"":" & vbCrLf
                    JSfileCode = JSfileCode + "raptivity_maxscore = args;" & vbCrLf
                    JSfileCode = JSfileCode + "break;" & vbCrLf
                    JSfileCode = JSfileCode + "}" & vbCrLf
                    JSfileCode = JSfileCode + "Score=raptivity_score;" + vbCrLf
                    JSfileCode = JSfileCode + "MinScore=0;" & vbCrLf
                    JSfileCode = JSfileCode + "Status=raptivity_completionStatus;" & vbCrLf
                    JSfileCode = JSfileCode + "MaxScore=raptivity_maxscore;" & vbCrLf
                    JSfileCode = JSfileCode + "TimeValue=0;" & vbCrLf
                    JSfileCode = JSfileCode + "IMResult=raptivity_result;" & vbCrLf
                    JSfileCode = JSfileCode + "if (Score.toString().indexOf(tincanSep) >= 0) " & vbCrLf
                    JSfileCode = JSfileCode + "   return;" & vbCrLf
                    JSfileCode = JSfileCode + "if (Status.toString().indexOf(tincanSep) >= 0) " & vbCrLf
                    JSfileCode = JSfileCode + "   return;" & vbCrLf
                    JSfileCode = JSfileCode + "if (MaxScore.toString().indexOf(tincanSep) >= 0) " & vbCrLf
                    JSfileCode = JSfileCode + "   return;" & vbCrLf
                    JSfileCode = JSfileCode + "if (IMResult.toString().indexOf(tincanSep) >= 0) " & vbCrLf
                    JSfileCode = JSfileCode + "   return;" & vbCrLf
                    JSfileCode = JSfileCode + "if (Status != """") " + vbCrLf + "{"
                    If (IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004) Then
                        JSfileCode = JSfileCode + "PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue, IMResult);" + vbCrLf
                    ElseIf IsToPublishWithAICC Then
                        JSfileCode = JSfileCode + "window.parent.frames[""topFrame""].frmAiccData.hidAiccStatus.value = raptivity_completionStatus;" + vbCrLf
                        JSfileCode = JSfileCode + "window.parent.frames[""topFrame""].frmAiccData.hidAiccScore.value=raptivity_score;" + vbCrLf
                    End If
                    JSfileCode = JSfileCode + "}"

                    JSfileCode = JSfileCode + "}" + vbCrLf
                End If
            End If

            JSfileCode = JSfileCode + "}" + vbCrLf

            ' NFRMessage is added only outside preview and in NFR mode; the published page's
            ' onLoad calls it.
            If viewMode = "" Then
                If _InteractionManager.IsNFR Then
                    JSfileCode = JSfileCode + "function NFRMessage()" + vbCrLf
                    JSfileCode = JSfileCode + "{" + vbCrLf
                    JSfileCode = JSfileCode + "alert(""" + Utils.GetString("NFR_Publish_Onload") + """);" + vbCrLf
                    JSfileCode = JSfileCode + "}" + vbCrLf
                End If
            End If
            JSfileCode = JSfileCode + vbCrLf
            ' A fixed-name entry point that forwards any command to the id-specific dispatcher.
            JSfileCode = JSfileCode + "function Call_For_External_Interface(command, args) {" + vbCrLf
            JSfileCode = JSfileCode + strFlashDocumentId + "_DoFSCommand(command, args); " + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf

        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.GetJSFileCode")
            ' On any failure the method returns an empty string, which the caller still writes to
            ' the .js file.
            JSfileCode = ""
        End Try
        Return JSfileCode
    End Function

    'Creates a separate JS format for Tincan.
    Private Function GetJSFileCodeForTincan(ByVal lassetsPath As String, Optional ByVal viewMode As String = "", Optional ByVal lstroutputtype As String = "") As String
        Dim JSfileCode As String
        Dim strFlashDocumentId As String
        Try

            ' Uses the same id derivation as GetJSFileCode, so the page's OBJECT and EMBED reach
            ' these functions.
            strFlashDocumentId = _InteractivityInst.InteractivityName

            strFlashDocumentId = strFlashDocumentId.Replace(".", "_")
            strFlashDocumentId = strFlashDocumentId.Replace("-", "_")
            strFlashDocumentId = "Id_" + strFlashDocumentId.Replace(" ", "_")
            JSfileCode = "//********************************************************" + vbCrLf
            JSfileCode = JSfileCode + "//Copyright © 2005-2012 Daldania Knowledge Products" + vbCrLf
            JSfileCode = JSfileCode + "//all rights reserved" + vbCrLf
            JSfileCode = JSfileCode + "//********************************************************" + vbCrLf
            JSfileCode = JSfileCode + "   " + vbCrLf
            JSfileCode = JSfileCode + "// These variables store the values for output parameters of the interactivity" + " " + vbCrLf
            ' A score of -1 means "no score yet"; SendTincanStatement then leaves the score out of
            ' the result.
            JSfileCode = JSfileCode + "var raptivity_score=-1;               //Stores the interactivity score" + vbCrLf
            JSfileCode = JSfileCode + "var raptivity_completionStatus=""""; //Stores the completion status of the interactivity" + vbCrLf
            JSfileCode = JSfileCode + "var raptivity_result="""";           //Stores the result of the interactivity" + vbCrLf
            JSfileCode = JSfileCode + "var raptivity_maxscore=0;            //Stores the max score of the interactivity" + vbCrLf
            ' globalCnter grows by one for each statement and is appended to the activity id, so
            ' each statement in a page session gets its own activity.
            JSfileCode = JSfileCode + "var globalCnter = 0;                     //Global counter for unique id for tincan course activity id" + vbCrLf
            JSfileCode = JSfileCode + "var tincanSep = ""&&_&&"";                         //Tincan separator for Tincan-Flash" + vbCrLf
            JSfileCode = JSfileCode + "var tincanArgs = new Array();" + vbCrLf
            JSfileCode = JSfileCode + "var success = true;" + vbCrLf
            JSfileCode = JSfileCode + "ObjTincan = { };" + vbCrLf
            JSfileCode = JSfileCode + "var tincan;" + vbCrLf

            ' PassVar matches the published branch of GetJSFileCode, except that "TINCAN" is sent
            ' as the output type when neither JavaScript tracking, shared-object tracking nor
            ' SCORM applies.
            If IsToPublishWithSFO = False Then
                JSfileCode = JSfileCode + "function PassVar" + strFlashDocumentId + "()" + vbCrLf
                JSfileCode = JSfileCode + "{" + vbCrLf
                JSfileCode = JSfileCode + "try{" + vbCrLf
                JSfileCode = JSfileCode + "var flashVarString = '';" + vbCrLf
                If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""xmlPath"",""" + lassetsPath + _InteractivityInst.InteractivityName + ".xml" + """);" + vbCrLf
                    flashVarString = flashVarString + lassetsPath + _InteractivityInst.InteractivityName + ".xml"
                Else
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""xmlPath"",""" + lassetsPath + _DLLName + """);" + vbCrLf
                    flashVarString = flashVarString + lassetsPath + _DLLName
                End If
                flashVarString = flashVarString + Utils.AS3StringSeparator
                JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""picPath"",""" + lassetsPath + """);" + vbCrLf
                flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""soundPath"",""" + lassetsPath + """);" + vbCrLf
                flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                If StrComp(lassetsPath, "", CompareMethod.Text) = 0 Then
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""videoPath"",""" + lassetsPath + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + lassetsPath
                Else
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""videoPath"",""../" + lassetsPath + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + "../" + lassetsPath
                End If
                flashVarString = flashVarString + Utils.AS3StringSeparator
                flashVarString = flashVarString + Utils.AS3StringSeparator
                If (IsTrackInJavaScript Or IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004) Then
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""OutPutType"",""" + Utils.GetString("Tracking_HTML") + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + Utils.GetString("Tracking_HTML")
                ElseIf (IsTrackInSharedObject) Then
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""OutPutType"",""" + Utils.GetString("Tracking_Shared_Object") + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + Utils.GetString("Tracking_Shared_Object")
                ElseIf (_isPublishWithTincan) Then
                    JSfileCode = JSfileCode + "   window.document." + strFlashDocumentId + ".SetVariable(""OutPutType"",""" + "TINCAN" + """);" + vbCrLf
                    flashVarString = flashVarString + Utils.AS3StringSeparator + "TINCAN"
                End If
                'Passing initial variables to interaction.
                JSfileCode = JSfileCode + "flashVarString = '" & flashVarString & "';" + vbCrLf
                JSfileCode = JSfileCode + "window.document." + strFlashDocumentId + ".getVariablesForAS3(flashVarString);" + vbCrLf
                JSfileCode = JSfileCode + "}catch(ex){}" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf

            End If

            JSfileCode = JSfileCode + "function " + strFlashDocumentId + "_DoFSCommand(command, args) " + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            ' Unlike GetJSFileCode, getvar is not answered in preview under SFO.
            If IsToPublishWithSFO = False Then
                JSfileCode = JSfileCode + "if(command==""getvar"")" + vbCrLf
                JSfileCode = JSfileCode + "{" + vbCrLf
                JSfileCode = JSfileCode + "   PassVar" + strFlashDocumentId + "();" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf
            End If
            ' Outside preview, a "tincan" command (in any case) splits its args on "&&_&&". Four
            ' parts are status, name, description and an in-progress flag, and a fifth part adds
            ' the score. For example, "passed&&_&&Quiz&&_&&Desc&&_&&false&&_&&8" sets status
            ' "passed" and score 8, then calls SendTincanStatement("Quiz","Desc","false"). Any
            ' other part count is ignored.
            If StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) <> 0 Then
                JSfileCode = JSfileCode + "try{" + vbCrLf
                JSfileCode = JSfileCode + "if (command.toString().toLowerCase() == ""tincan"")" + vbCrLf
                JSfileCode = JSfileCode + "{" + vbCrLf
                JSfileCode = JSfileCode + "tincanArgs = args.toString().split(tincanSep);" + vbCrLf
                JSfileCode = JSfileCode + "if (tincanArgs.length == 4){" + vbCrLf
                JSfileCode = JSfileCode + "raptivity_completionStatus = tincanArgs[0];" + vbCrLf
                JSfileCode = JSfileCode + "SendTincanStatement(tincanArgs[1],tincanArgs[2],tincanArgs[3]);" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf
                JSfileCode = JSfileCode + "else if(tincanArgs.length == 5){" + vbCrLf
                JSfileCode = JSfileCode + "raptivity_completionStatus = tincanArgs[0];" + vbCrLf
                JSfileCode = JSfileCode + "raptivity_score = tincanArgs[4]; " + vbCrLf
                JSfileCode = JSfileCode + "SendTincanStatement(tincanArgs[1],tincanArgs[2],tincanArgs[3]);" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf
                JSfileCode = JSfileCode + "}" + vbCrLf
                JSfileCode = JSfileCode + "}catch(ex){} " + vbCrLf
            End If

            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + vbCrLf
            If (viewMode = "") Then
                If (_InteractionManager.IsNFR) Then
                    JSfileCode = JSfileCode + "function NFRMessage()" + vbCrLf
                    JSfileCode = JSfileCode + "{" + vbCrLf
                    JSfileCode = JSfileCode + "alert(""" + Utils.GetString("NFR_Publish_Onload") + """);" + vbCrLf
                    JSfileCode = JSfileCode + "}" + vbCrLf
                End If
            End If
            JSfileCode = JSfileCode + "//Defines name and properties of interactivity " + vbCrLf
            ' The activity id is a fixed URL prefix, then the interaction name with spaces turned
            ' into underscores, then the counter; "My Quiz" on its second statement ends in
            ' "My_Quiz2". Name and description go under the en-US key.
            JSfileCode = JSfileCode + "function GenerateTincanCourseActivity(nameValue,descValue)" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "try{" + vbCrLf
            JSfileCode = JSfileCode + "globalCnter++;" + vbCrLf
            JSfileCode += "ObjTincan.CourseActivity = " & vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + """id"":""http://www.scorm.com/" + Regex.Replace(_InteractivityInst.InteractivityName, " ", "_") + """ + globalCnter, " + vbCrLf
            JSfileCode = JSfileCode + """definition"":{" + vbCrLf
            JSfileCode = JSfileCode + """type"":""Interaction""," + vbCrLf
            JSfileCode = JSfileCode + """name"":{""en-US"": nameValue}," + vbCrLf
            JSfileCode = JSfileCode + """description"":{""en-US"": descValue}" + vbCrLf
            JSfileCode = JSfileCode + "  }" + vbCrLf
            JSfileCode = JSfileCode + "};" + vbCrLf
            JSfileCode = JSfileCode + "}catch(ex){}" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "" + vbCrLf
            ' Every statement is grouped under the current course activity. A parent is added only
            ' when an id is passed in.
            JSfileCode = JSfileCode + "ObjTincan.getContext = function(parentActivityId){" + vbCrLf
            JSfileCode = JSfileCode + "var ctx = {" + vbCrLf
            JSfileCode = JSfileCode + """contextActivities"":{" + vbCrLf
            JSfileCode = JSfileCode + """grouping"":{""id"":ObjTincan.CourseActivity.id}" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "};" + vbCrLf
            JSfileCode = JSfileCode + "if(parentActivityId !== undefined && parentActivityId !== null){" + vbCrLf
            JSfileCode = JSfileCode + "ctx.contextActivities['parent'] = {'id':parentActivityId};" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "return ctx;" + vbCrLf
            JSfileCode = JSfileCode + "};" + vbCrLf
            JSfileCode = JSfileCode + "" + vbCrLf
            JSfileCode = JSfileCode + "//produces statement: (user) attempted (name of activity)" + vbCrLf
            ' Each call rebuilds the activity and creates a new TinCan object. Success is false
            ' only for the status "failed", in any case. In-progress statements carry just the
            ' verb. Finished ones add success and completion, plus the raw score unless it is
            ' still -1; "passed" with 8 gives result {score:{raw:8}, success:true,
            ' completion:true}.
            JSfileCode = JSfileCode + "function SendTincanStatement(nameValue,descValue,inprogress){" + vbCrLf
            JSfileCode = JSfileCode + "try{" + vbCrLf
            JSfileCode = JSfileCode + "GenerateTincanCourseActivity(nameValue,descValue); " + vbCrLf
            JSfileCode = JSfileCode + "initializeTincanObject(nameValue,descValue); " + vbCrLf
            JSfileCode = JSfileCode + "if(raptivity_completionStatus.toString().toLowerCase() == 'failed')" + vbCrLf
            JSfileCode = JSfileCode + "success = false;" + vbCrLf
            JSfileCode = JSfileCode + "else" + vbCrLf
            JSfileCode = JSfileCode + "success = true;" + vbCrLf
            JSfileCode = JSfileCode + "if(inprogress.toString().toLowerCase() == 'true')" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "tincan.sendStatement(" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "verb: raptivity_completionStatus.toString().toLowerCase()," + vbCrLf
            JSfileCode = JSfileCode + "context: ObjTincan.getContext(" + vbCrLf
            JSfileCode = JSfileCode + "ObjTincan.CourseActivity.id" + vbCrLf
            JSfileCode = JSfileCode + ")" + vbCrLf
            JSfileCode = JSfileCode + "}," + vbCrLf
            JSfileCode = JSfileCode + "function () {}" + vbCrLf
            JSfileCode = JSfileCode + ");" + vbCrLf
            JSfileCode = JSfileCode + "}else{" + vbCrLf
            JSfileCode = JSfileCode + "if(raptivity_score == -1)" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "tincan.sendStatement(" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "verb: raptivity_completionStatus.toString().toLowerCase()," + vbCrLf
            JSfileCode = JSfileCode + """result"": {" + vbCrLf
            JSfileCode = JSfileCode + """success"": success," + vbCrLf
            JSfileCode = JSfileCode + """completion"": true" + vbCrLf
            JSfileCode = JSfileCode + "}," + vbCrLf
            JSfileCode = JSfileCode + "context: ObjTincan.getContext(" + vbCrLf
            JSfileCode = JSfileCode + "ObjTincan.CourseActivity.id" + vbCrLf
            JSfileCode = JSfileCode + ")" + vbCrLf
            JSfileCode = JSfileCode + "}," + vbCrLf
            JSfileCode = JSfileCode + "function () {}" + vbCrLf
            JSfileCode = JSfileCode + ");" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "else{ //verb with score" + vbCrLf
            JSfileCode = JSfileCode + "tincan.sendStatement(" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "verb: raptivity_completionStatus.toString().toLowerCase()," + vbCrLf
            JSfileCode = JSfileCode + """result"": {" + vbCrLf
            JSfileCode = JSfileCode + """score"": {" + vbCrLf
            JSfileCode = JSfileCode + """raw"": raptivity_score}," + vbCrLf
            JSfileCode = JSfileCode + """success"": success," + vbCrLf
            JSfileCode = JSfileCode + """completion"": true" + vbCrLf
            JSfileCode = JSfileCode + "}," + vbCrLf
            JSfileCode = JSfileCode + "context: ObjTincan.getContext(" + vbCrLf
            JSfileCode = JSfileCode + "ObjTincan.CourseActivity.id" + vbCrLf
            JSfileCode = JSfileCode + ")" + vbCrLf
            JSfileCode = JSfileCode + "}," + vbCrLf
            JSfileCode = JSfileCode + "function () {}" + vbCrLf
            JSfileCode = JSfileCode + ");" + vbCrLf
            JSfileCode = JSfileCode + "}//else" + vbCrLf
            JSfileCode = JSfileCode + "}//else" + vbCrLf
            JSfileCode = JSfileCode + "}catch(ex){}" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            ' Creates the TinCan library object with the page URL and the current activity's id,
            ' name and description.
            JSfileCode = JSfileCode + "function initializeTincanObject(nameValue,descValue){" + vbCrLf
            JSfileCode = JSfileCode + "tincan = new TinCan (" + vbCrLf
            JSfileCode = JSfileCode + "{" + vbCrLf
            JSfileCode = JSfileCode + "url: window.location.href," + vbCrLf
            JSfileCode = JSfileCode + "activity: {" + vbCrLf
            JSfileCode = JSfileCode + "id: ObjTincan.CourseActivity.id," + vbCrLf
            JSfileCode = JSfileCode + "definition: {" + vbCrLf
            JSfileCode = JSfileCode + "name: {" + vbCrLf
            JSfileCode = JSfileCode + """en-US"": nameValue" + vbCrLf
            JSfileCode = JSfileCode + "}," + vbCrLf
            JSfileCode = JSfileCode + "description: {" + vbCrLf
            JSfileCode = JSfileCode + """en-US"": descValue" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + ");" + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf
            JSfileCode = JSfileCode + "" + vbCrLf
            JSfileCode = JSfileCode + "function Call_For_External_Interface(command, args) {" + vbCrLf
            JSfileCode = JSfileCode + strFlashDocumentId + "_DoFSCommand(command, args); " + vbCrLf
            JSfileCode = JSfileCode + "}" + vbCrLf

        Catch ex As Exception

            Utils.LogException(ex, "ScormAiccWorker.GetJSFileCodeForTincan")
            ' On error it returns an empty string, which the caller writes out as an empty script
            ' file.
            JSfileCode = String.Empty
        End Try
        Return JSfileCode
    End Function

    ''' <summary>
    ''' Creates the HTML code to load the interactivity swf file.
    ''' </summary>
    ''' <param name="lassetsPath"></param>
    ''' <param name="viewMode"></param>
    ''' <returns>String</returns>
    ''' <remarks>This function also writes the corresponding script to call common javascript functions that are in a seperate file.</remarks>
    Private Function GetHTMLCodeForSFOAndSCORM(ByVal lassetsPath As String, Optional ByVal viewMode As String = "", Optional ByVal pbComplianceFlag As Boolean = False) As String
        ' Builds the SFO page from the model's name, size and position; GetHTMLCode does the same
        ' for MFO from this class's own fields.
        Dim sHTMLCode As String
        Dim intSWFWidth As Integer
        Dim intSWFHeight As Integer
        Dim strFlashDocumentId As String
        Try
            ' Outside preview, the stored swf size is used unless the view size is requested.
            ' Preview always uses the interactivity size.
            If _IsPreview = False Then
                If Not _IsToUseViewSize Then
                    intSWFWidth = _InteractivityInst.SwfWidth
                    intSWFHeight = _InteractivityInst.SwfHeight
                Else
                    intSWFWidth = _InteractivityInst.Width
                    intSWFHeight = _InteractivityInst.Height
                End If
            Else
                intSWFWidth = _InteractivityInst.Width
                intSWFHeight = _InteractivityInst.Height
            End If

            strFlashDocumentId = _InteractivityInst.InteractivityName
            strFlashDocumentId = strFlashDocumentId.Replace(".", "_")
            strFlashDocumentId = strFlashDocumentId.Replace("-", "_")
            strFlashDocumentId = "Id_" + strFlashDocumentId.Replace(" ", "_")

            sHTMLCode = ""
            sHTMLCode = sHTMLCode + "<HTML><HEAD>"
            ' The tracking script is linked with the assets prefix, so "media/" gives
            ' src="media/<name>.js". Tin Can links TincanFunctions.js instead.
            If _isPublishWithTincan Then
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "TincanFunctions.js" + """></script>" + vbCrLf
            Else
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + _InteractivityInst.InteractivityName + ".js" + """></script>" + vbCrLf
            End If

            ' Mobile publishing adds a viewport meta tag so the page fits the device screen.
            If (IsToPublishWithMobile) Then
                'Set view size of device as per canvas max-size
                sHTMLCode = sHTMLCode + "<META name=""viewport"" content=""width=device-width; height=device-height; initial-scale=1.0; maximum-scale=1.0; user-scalable=1;"">" + vbCrLf
            End If

            ' In NFR mode the title carries the resale notice.
            sHTMLCode = sHTMLCode + "<TITLE>" + Me.AppendMsgIfResaleVerExists() + "</TITLE>"
            ' Only one wrapper set is linked, chosen in the order SCORM 1.2, 2004, AICC, Tin Can.
            ' The first three names match the files the copy helpers place.
            If IsToPublishWithSCORM1_2 Then
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "APIWrapper.js" + """></script>" + vbCrLf
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "SCOFunctions.js" + """></script>" + vbCrLf
            ElseIf IsToPublishWithSCORM2004 Then
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "APIWrapper2004.js" + """></script>" + vbCrLf
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "SCOFunctions2004.js" + """></script>" + vbCrLf
            ElseIf IsToPublishWithAICC Then
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "Aicc.js" + """></script>" + vbCrLf
            ElseIf _isPublishWithTincan Then
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "tincan-min.js" + """></script>" + vbCrLf
            End If
            ' SCORM pages call loadPage and unloadPage, with NFRMessage first in NFR mode. Other
            ' non-Tin Can pages get a plain body or one that calls NFRMessage. Tin Can emits no
            ' BODY tag in either mode, so the page goes straight from the head to the script
            ' below.
            If _InteractionManager.IsNFR Then
                If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                    sHTMLCode = sHTMLCode + "</HEAD><BODY onLoad=""javascript:NFRMessage();loadPage();"" onunload=""javascript:unloadPage();"">"
                ElseIf (_isPublishWithTincan) Then

                Else
                    sHTMLCode = sHTMLCode + "</HEAD><BODY onLoad=NFRMessage()>"
                End If

            Else
                If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                    sHTMLCode = sHTMLCode + "</HEAD><BODY onload=""javascript:loadPage();"" onunload=""javascript:unloadPage();"">"

                ElseIf (_isPublishWithTincan = False) Then
                    sHTMLCode = sHTMLCode + "</HEAD><BODY>"
                End If
            End If
            sHTMLCode = sHTMLCode + vbCrLf
            ' For browsers whose appName contains "Microsoft" on Windows, this writes a VBScript
            ' Sub <id>_FSCommand that forwards to the JavaScript <id>_DoFSCommand. That gives
            ' FSCommand calls from the player a route into the generated script.
            sHTMLCode = sHTMLCode + "<SCRIPT LANGUAGE=JavaScript>" + vbCrLf
            sHTMLCode = sHTMLCode + "<!--" + vbCrLf
            sHTMLCode = sHTMLCode + "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" + vbCrLf
            sHTMLCode = sHTMLCode + "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" + vbCrLf
            sHTMLCode = sHTMLCode + "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" + vbCrLf
            sHTMLCode = sHTMLCode + "document.write('on error resume next \n');" + vbCrLf
            sHTMLCode = sHTMLCode + "document.write('Sub " + strFlashDocumentId + "_FSCommand(ByVal command, ByVal args)\n');" + vbCrLf
            sHTMLCode = sHTMLCode + "document.write('  call " + strFlashDocumentId + "_DoFSCommand(command, args)\n');" + vbCrLf
            sHTMLCode = sHTMLCode + "document.write('end sub\n');" + vbCrLf
            sHTMLCode = sHTMLCode + "document.write('</SCRIPT\> \n');" + vbCrLf
            sHTMLCode = sHTMLCode + "}" + vbCrLf
            sHTMLCode = sHTMLCode + "//-->" + vbCrLf
            sHTMLCode = sHTMLCode + "</SCRIPT>" + vbCrLf
            ' OBJECT serves the ActiveX player and EMBED serves the other browsers. Both carry the
            ' same id, strFlashDocumentId, that the JavaScript looks up.
            sHTMLCode = sHTMLCode + "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" + vbCrLf
            sHTMLCode = sHTMLCode + "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" + vbCrLf
            ' The position comes from the model's Top and Left, so 10 and 20 give
            ' "top:10;left:20". Width and height come from the size chosen above.
            sHTMLCode = sHTMLCode + "ID=" + strFlashDocumentId + " style=""position:absolute;top:" & _InteractivityInst.Top & ";left:" & _InteractivityInst.Left & ";Z-Index:1;"" WIDTH=" & intSWFWidth & " HEIGHT=" & intSWFHeight & " >" + vbCrLf

            ' The flag is False, because the only caller leaves the default, so the movie gets
            ' wmode=transparent. The movie file is <name>.swf at the page root, without the assets
            ' prefix.
            If (pbComplianceFlag = True) Then
                sHTMLCode = sHTMLCode + "<PARAM NAME=movie VALUE=""" + _InteractivityInst.InteractivityName + ".swf"">" + " <PARAM NAME=quality VALUE=high>" + vbCrLf
            Else
                sHTMLCode = sHTMLCode + "<PARAM NAME=movie VALUE=""" + _InteractivityInst.InteractivityName + ".swf"">" + " <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" + vbCrLf
            End If

            'Added param tag for allowScriptAccess
            sHTMLCode = sHTMLCode + "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

            If (pbComplianceFlag = True) Then
                sHTMLCode = sHTMLCode + "<EMBED src=""" + _InteractivityInst.InteractivityName + ".swf"" swLiveConnect=true NAME=" + strFlashDocumentId + " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & intSWFHeight & " width=" & intSWFWidth & " ></EMBED>" + vbCrLf
            Else
                sHTMLCode = sHTMLCode + "<EMBED src=""" + _InteractivityInst.InteractivityName + ".swf"" swLiveConnect=true NAME=" + strFlashDocumentId + " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & intSWFHeight & " width=" & intSWFWidth & " wmode=transparent ></EMBED>" + vbCrLf
            End If

            sHTMLCode = sHTMLCode + "</OBJECT></BODY></HTML>" + vbCrLf

            Return sHTMLCode
        Catch ex As Exception

            ' After an exception the function returns Nothing, which WriteLine writes as an empty
            ' line.
            Utils.LogException(ex, "ScormAiccWorker.GetHTMLCodeForSFOAndSCORM")
        End Try
    End Function

    ''' <summary>
    ''' function will provide value to title tag of interaction according to flag _IsNFR of License object.
    ''' </summary>
    ''' <returns>interaction name</returns>
    ''' <remarks></remarks>
    Public Function AppendMsgIfResaleVerExists() As String
        ' Appends the resale notice in NFR mode. Any exception, such as the manager being Nothing,
        ' is swallowed; the function then returns Nothing, which leaves the title empty.
        Try
            If _InteractionManager.IsNFR Then
                Return _InteractivityInst.InteractivityName + " - Partner copy; not for resale"
            Else
                Return _InteractivityInst.InteractivityName
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Function will provide folder name for current publishing zip.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This function provides name of folder in which files of interaction will be published according to user selection</remarks>
    Public Function GetPublishFolderName() As String
        ' The format is tested in the order SCORM 1.2, 2004, AICC, and everything else, including
        ' no format at all, is named as Tin Can. The suffix is _Html5 when HTML5 is set, otherwise
        ' _AS3 or _AS2. For example, AICC without HTML5 or AS3 gives the AICC_Publish resource
        ' followed by "_AS2".
        Dim folderName As String = String.Empty
        Try
            If (Me.IsToPublishWithSCORM1_2) Then
                If (_IsToPublishWithHtml5 = True) Then
                    folderName = Utils.GetString("SCORM1_2_Publish") & Html5AppendString
                Else
                    If (_isPublishAsAS3 = True) Then
                        folderName = Utils.GetString("SCORM1_2_Publish") & AS3AppendString
                    Else
                        folderName = Utils.GetString("SCORM1_2_Publish") & AS2AppendString

                    End If
                End If
            ElseIf (Me.IsToPublishWithSCORM2004) Then
                If (_IsToPublishWithHtml5 = True) Then
                    folderName = Utils.GetString("SCORM2004_Publish") & Html5AppendString
                Else
                    If (_isPublishAsAS3 = True) Then
                        folderName = Utils.GetString("SCORM2004_Publish") & AS3AppendString
                    Else
                        folderName = Utils.GetString("SCORM2004_Publish") & AS2AppendString

                    End If
                End If
            ElseIf (Me.IsToPublishWithAICC) Then
                If (_IsToPublishWithHtml5 = True) Then
                    folderName = Utils.GetString("AICC_Publish") & Html5AppendString
                Else
                    If (_isPublishAsAS3 = True) Then
                        folderName = Utils.GetString("AICC_Publish") & AS3AppendString
                    Else
                        folderName = Utils.GetString("AICC_Publish") & AS2AppendString

                    End If
                End If
            Else
                If (_IsToPublishWithHtml5 = True) Then
                    folderName = Utils.GetString("Tincan_Publish") & Html5AppendString
                Else
                    If (_isPublishAsAS3 = True) Then
                        folderName = Utils.GetString("Tincan_Publish") & AS3AppendString
                    Else
                        folderName = Utils.GetString("Tincan_Publish") & AS2AppendString

                    End If
                End If
            End If
            Return folderName
        Catch ex As Exception
            ' On error an empty name is returned, which the click handler turns into a lone
            ' backslash.
            Utils.LogException(ex, "ScormAiccWorker.GetPublishFolderName")
            Return ""
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Get details of interactivities from child node of intervity XML and store value to member variables.
    ''' </summary>
    ''' <returns>Function will return true when Publishing get details of interactivities.</returns>
    ''' <remarks>This function picks the details of interacting which being passed in interaction information for publishing.</remarks>
    Public Function GetDetails() As Boolean
        ' Loads _Path and copies the first Interactivity element and its first child into the
        ' member fields, then fetches the compliance flags. It returns True only when both the
        ' element and a child were found and every value converted.
        Dim success As Boolean
        Dim smallXMLpath As String
        Dim xmlDoc As XmlDocument
        Dim xmlNode As XmlNode
        Try
            If _InteractionManager Is Nothing Then
                _InteractionManager = New Interaction_Manager()
            End If
            Dim arrFolderPath As String()
            Dim folderPath As String
            Dim tempDllPath As String
            xmlDoc = New XmlDocument()
            ' With no resolver set, the loader fetches no external DTD or entity that the file
            ' references.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(_Path)
            ' "//Interactivity" matches the first such element anywhere in the document. If it is
            ' missing, or has no child node, the fields keep their earlier values and False is
            ' returned.
            xmlNode = xmlDoc.DocumentElement.SelectSingleNode("//Interactivity")
            If (Not xmlNode Is Nothing) Then
                If (Not xmlNode.ChildNodes(0) Is Nothing) Then
                    If Not IsNothing(xmlNode.Attributes(CONST_ATTR_NAME)) Then
                        _InteractivityName = xmlNode.Attributes(CONST_ATTR_NAME).Value

                    Else
                        _InteractivityName = ""
                    End If
                    ' The folder is the path with the file name removed and the trailing separator
                    ' dropped, so "C:\Work\Quiz\Quiz.xml" gives "C:\Work\Quiz". Replace removes
                    ' every occurrence of the name, not only the last segment.
                    arrFolderPath = InteractivityPath.Split("\")
                    folderPath = InteractivityPath.Replace(arrFolderPath(arrFolderPath.Length - 1), "")
                    folderPath = folderPath.Remove(folderPath.Length - 1, 1)
                    _FolderPath = folderPath
                    If Not IsNothing(xmlNode.Attributes(CONST_ATRR_DATE)) Then
                        _Date = xmlNode.Attributes(CONST_ATRR_DATE).Value
                    Else
                        _Date = ""
                    End If
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFNAME))) Then
                        _SWFName = xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFNAME).Value
                    Else
                        _SWFName = ""
                    End If
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_DLLNAME))) Then
                        _DLLName = xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_DLLNAME).Value
                        ' The name is not kept as read: it is resolved together with the XML's
                        ' folder and path before it is stored.
                        tempDllPath = _Path.Substring(0, _Path.LastIndexOf("\"))
                        _DLLName = Utils.GetIDXWithCompatibleExtension(tempDllPath, _DLLName, _Path)
                    Else
                        _DLLName = ""
                    End If
                    ' Each numeric attribute follows the same rule: missing or empty gives 0, a
                    ' number is converted, and anything else throws, which ends the method through
                    ' the Catch with False.
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_HEIGHT))) Then
                        If StrComp(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_HEIGHT).Value, "", CompareMethod.Text) <> 0 Then
                            _Height = CType(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_HEIGHT).Value, Integer)
                        Else
                            _Height = 0
                        End If
                    Else
                        _Height = 0
                    End If
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_WIDTH))) Then
                        If StrComp(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_WIDTH).Value, "", CompareMethod.Text) <> 0 Then
                            _Width = CType(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_WIDTH).Value, Integer)
                        Else
                            _Width = 0
                        End If
                    Else
                        _Width = 0
                    End If
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_LEFT))) Then
                        If StrComp(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_LEFT).Value, "", CompareMethod.Text) <> 0 Then
                            _Left = CType(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_LEFT).Value, Integer)
                        Else
                            _Left = 0
                        End If
                    Else
                        _Left = 0
                    End If
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_TOP))) Then
                        If StrComp(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_TOP).Value, "", CompareMethod.Text) <> 0 Then
                            _Top = CType(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_TOP).Value, Integer)
                        Else
                            _Top = 0
                        End If
                    Else
                        _Top = 0
                    End If
                    ' The swf sizes are handled differently: a missing attribute gives 500 or 780,
                    ' an empty one gives 0.
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFHEIGHT))) Then
                        If StrComp(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFHEIGHT).Value, "", CompareMethod.Text) <> 0 Then
                            _swfHeight = CType(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFHEIGHT).Value, Integer)
                        Else
                            _swfHeight = 0
                        End If
                    Else
                        _swfHeight = 500
                    End If
                    If Not IsNothing((xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFWIDTH))) Then
                        If StrComp(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFWIDTH).Value, "", CompareMethod.Text) <> 0 Then
                            _swfWidth = CType(xmlNode.ChildNodes(0).Attributes(CONST_INTERACTIVITY_ATTR_SWFWIDTH).Value, Integer)
                        Else
                            _swfWidth = 0
                        End If

                    Else
                        _swfWidth = 780
                    End If
                    'Getting OutputType from the interaction manager to avoid crash when empty OutputType tag is stored in interaction information
                    _OutPutType = _InteractionManager.GetOutputType(InteractivityFolderPath + "\Activities\" + InteractivityDLL)
                    ' The output-type lookup goes through the lower-casing InteractivityFolderPath
                    ' getter, while the small XML path uses _FolderPath as derived above.
                    smallXMLpath = _FolderPath + "\Activities\" + _InteractivityName + ".xml"
                    SharedObjectName = _InteractionManager.GetSharedObjectName(smallXMLpath)
                    success = True
                Else
                    success = False
                End If
            Else
                success = False
            End If
            ' Runs whether or not the XML was read, using whatever _FolderPath and _DLLName
            ' currently hold.
            GetSFOSCOCompliantOptions()
            Return success
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.GetDetails")
            ' success is still False when the exception comes before it is assigned, so any
            ' failure while reading reports False.
            Return success
        Finally
            xmlDoc = Nothing
            xmlNode = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Get the SFO and SCO compliant options from interactivity DLL.
    ''' </summary>
    ''' <remarks>This function returns whether an interaction is SFO or SCO compliant by reading a flag in DGL file .</remarks>
    Public Sub GetSFOSCOCompliantOptions()
        Try
            If _InteractionManager Is Nothing Then
                _InteractionManager = New Interaction_Manager()
            End If

            ' Both flags are read from the activity DLL under _FolderPath\Activities, so
            ' GetDetails must have set the folder and DLL name first.
            _isSFOCompliant = _InteractionManager.GetSFOFlag(_FolderPath + "\Activities\" + _DLLName)
            _isSCOCompliant = _InteractionManager.GetSCOFlag(_FolderPath + "\Activities\" + _DLLName)

        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.GetSFOSCOCompliantOptions")
        End Try
    End Sub

    ''' <summary>
    ''' Function will handle Radio button scrom 1.2 selection action.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Set the Publish with SCORM 1.2 Compliance to true and false rest of the radio button.</remarks>
    Public Sub rbtScorm12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtScorm12.CheckedChanged
        Try
            ' CheckedChanged also fires for the button that loses its check. The test raises the
            ' event only for the button being checked, passing the base name without suffix or
            ' leading backslash.
            If (rbtScorm12.Checked = True) Then
                _PublishFolderName = Utils.GetString("SCORM1_2_Publish")
                RaiseEvent evtOptionSelected(Me, _PublishFolderName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.rbtScorm12_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Function will handle radio button scrom2004 selection action.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Set the Publish with SCORM 2004 Compliance to true and false rest of the radio button.</remarks>
    Public Sub rbtScorm2004_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtScorm2004.CheckedChanged
        Try
            ' Same guard as the SCORM 1.2 handler, raising the event with the 2004 base name.
            If (rbtScorm2004.Checked = True) Then
                _PublishFolderName = Utils.GetString("SCORM2004_Publish")
                RaiseEvent evtOptionSelected(Me, _PublishFolderName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.rbtScorm2004_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Function will handle Radio button AICC selection action.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Set the Publish with AICC Compliance to true and false rest of the radio button.</remarks>
    Public Sub rbtAicc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtAicc.CheckedChanged
        Try
            ' Same guard again, raising the event with the AICC base name.
            If (rbtAicc.Checked = True) Then
                _PublishFolderName = Utils.GetString("AICC_Publish")
                RaiseEvent evtOptionSelected(Me, _PublishFolderName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.rbtAicc_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the MFO page from this class's own fields filled by GetDetails: the swf file name
    ''' from the XML, a movie centred in the preview window, and script tags with the assets prefix.
    ''' "Preview" mode instead emits a body-only page that loads the movie from ../Activities/.
    ''' </summary>
    Private Function GetHTMLCode(ByVal lassetsPath As String, Optional ByVal viewMode As String = "", Optional ByVal pbComplianceFlag As Boolean = False) As String
        Dim sHTMLCode As String
        Dim _intSWFWidth As Integer
        Dim _intSWFHeight As Integer
        Dim strFlashDocumentId As String
        Dim sFileName As String
        Dim _Margin_Left As Integer
        Dim _Margin_Top As Integer
        Try
            sFileName = _SWFName
            'Calculate margin value
            If (InteractivityWidth <= PreviewWindowWidth) Then
                _Margin_Left = CType((PreviewWindowWidth / 2 - InteractivityWidth / 2), Integer)
            Else
                _Margin_Left = 0
            End If

            If (InteractivityHeight <= PreviewWindowHeight) Then
                _Margin_Top = CType((PreviewWindowHeight / 2 - InteractivityHeight / 2), Integer)
            Else
                _Margin_Top = 0
            End If
            If _IsPreview = False Then
                If Not _IsToUseViewSize Then
                    _intSWFWidth = _swfWidth
                    _intSWFHeight = _swfHeight
                Else
                    _intSWFWidth = _Width
                    _intSWFHeight = _Height
                End If
            Else
                _intSWFWidth = _Width
                _intSWFHeight = _Height
            End If

            strFlashDocumentId = _InteractivityInst.InteractivityName
            strFlashDocumentId = strFlashDocumentId.Replace(".", "_")
            strFlashDocumentId = strFlashDocumentId.Replace("-", "_")
            strFlashDocumentId = "Id_" + strFlashDocumentId.Replace(" ", "_")
            ' The preview page has no HTML or HEAD start tag and no tracking scripts, though it
            ' still ends with </HTML>.
            If (viewMode = "Preview") Then
                sHTMLCode = ""
                sHTMLCode = sHTMLCode + "<BODY style=""background-color:#c0c0c0"">"
                sHTMLCode = sHTMLCode + vbCrLf
                sHTMLCode = sHTMLCode + "<SCRIPT LANGUAGE=JavaScript>" + vbCrLf
                sHTMLCode = sHTMLCode + "<!--" + vbCrLf
                sHTMLCode = sHTMLCode + "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" + vbCrLf
                sHTMLCode = sHTMLCode + "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('on error resume next \n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('Sub " + strFlashDocumentId + "_FSCommand(ByVal command, ByVal args)\n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('  call " + strFlashDocumentId + "_DoFSCommand(command, args)\n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('end sub\n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('</SCRIPT\> \n');" + vbCrLf
                sHTMLCode = sHTMLCode + "}" + vbCrLf
                sHTMLCode = sHTMLCode + "//-->" + vbCrLf
                sHTMLCode = sHTMLCode + "</SCRIPT>" + vbCrLf

                lassetsPath = "../Activities/"
                sHTMLCode = sHTMLCode + "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" + vbCrLf
                sHTMLCode = sHTMLCode + "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" + vbCrLf
                sHTMLCode = sHTMLCode + "ID=" + strFlashDocumentId + " style=""position:absolute;top:" & _Margin_Top & ";left:" & _Margin_Left & ";Z-Index:1;"" WIDTH=" & _intSWFWidth & " HEIGHT=" & _intSWFHeight & " >" + vbCrLf
                If (pbComplianceFlag = True) Then
                    sHTMLCode = sHTMLCode + "<PARAM NAME=movie VALUE=""" + lassetsPath + sFileName + """> <PARAM NAME=quality VALUE=high>" + vbCrLf
                Else
                    sHTMLCode = sHTMLCode + "<PARAM NAME=movie VALUE=""" + lassetsPath + sFileName + """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" + vbCrLf
                End If

                'Added param tag for allowScriptAccess
                sHTMLCode = sHTMLCode + "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

                If (pbComplianceFlag = True) Then
                    sHTMLCode = sHTMLCode + "<EMBED src=""" + lassetsPath + sFileName + """ swLiveConnect=true NAME=" + strFlashDocumentId + " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & _intSWFHeight & " width=" & _intSWFWidth & " ></EMBED>" + vbCrLf
                Else
                    sHTMLCode = sHTMLCode + "<EMBED src=""" + lassetsPath + sFileName + """ swLiveConnect=true NAME=" + strFlashDocumentId + " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & _intSWFHeight & " width=" & _intSWFWidth & " wmode=transparent ></EMBED>" + vbCrLf
                End If

                sHTMLCode = sHTMLCode + "</OBJECT></BODY></HTML>" + vbCrLf
            Else
                sHTMLCode = ""
                sHTMLCode = sHTMLCode + "<HTML><HEAD>"
                ' The script src uses _InteractivityName from GetDetails, while the click handler
                ' names the file after the model's InteractivityName.
                sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + _InteractivityName + ".js" + """></script>" + vbCrLf
                If (IsToPublishWithMobile) Then
                    'Set view size of device as per canvas max-size
                    sHTMLCode = sHTMLCode + "<META name=""viewport"" content=""width=device-width; height=device-height; initial-scale=1.0; maximum-scale=1.0; user-scalable=1;"">" + vbCrLf
                End If
                sHTMLCode = sHTMLCode + "<TITLE>" + Me.AppendMsgIfResaleVerExists() + "</TITLE>"
                If IsToPublishWithSCORM1_2 Then
                    sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "APIWrapper.js" + """></script>" + vbCrLf
                    sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "SCOFunctions.js" + """></script>" + vbCrLf
                ElseIf IsToPublishWithSCORM2004 Then
                    sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "APIWrapper2004.js" + """></script>" + vbCrLf
                    sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "SCOFunctions2004.js" + """></script>" + vbCrLf
                ElseIf IsToPublishWithAICC Then
                    sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "Aicc.js" + """></script>" + vbCrLf
                ElseIf _isPublishWithTincan Then
                    sHTMLCode = sHTMLCode + "<script Language=""Javascript"" src=""" + lassetsPath + "tincan-min.js" + """></script>" + vbCrLf
                End If
                ' SCORM pages hook loadPage and unloadPage. Other pages get a grey background, and
                ' in NFR mode they call NFRMessage on load.
                If _InteractionManager.IsNFR Then
                    If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                        sHTMLCode = sHTMLCode + "</HEAD><BODY onLoad=""javascript:NFRMessage();loadPage();"" onunload=""javascript:unloadPage();"">"
                    Else
                        sHTMLCode = sHTMLCode + "</HEAD><BODY onLoad=NFRMessage() style=""background-color:#c0c0c0"">"
                    End If

                Else
                    If IsToPublishWithSCORM1_2 Or IsToPublishWithSCORM2004 Then
                        sHTMLCode = sHTMLCode + "</HEAD><BODY onload=""javascript:loadPage();"" onunload=""javascript:unloadPage();"">"
                    Else
                        sHTMLCode = sHTMLCode + "</HEAD><BODY style=""background-color:#c0c0c0"">"
                    End If

                End If
                sHTMLCode = sHTMLCode + vbCrLf
                sHTMLCode = sHTMLCode + "<SCRIPT LANGUAGE=JavaScript>" + vbCrLf
                sHTMLCode = sHTMLCode + "<!--" + vbCrLf
                sHTMLCode = sHTMLCode + "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" + vbCrLf
                sHTMLCode = sHTMLCode + "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('on error resume next \n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('Sub " + strFlashDocumentId + "_FSCommand(ByVal command, ByVal args)\n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('  call " + strFlashDocumentId + "_DoFSCommand(command, args)\n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('end sub\n');" + vbCrLf
                sHTMLCode = sHTMLCode + "document.write('</SCRIPT\> \n');" + vbCrLf
                sHTMLCode = sHTMLCode + "}" + vbCrLf
                sHTMLCode = sHTMLCode + "//-->" + vbCrLf
                sHTMLCode = sHTMLCode + "</SCRIPT>" + vbCrLf
                sHTMLCode = sHTMLCode + "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" + vbCrLf
                sHTMLCode = sHTMLCode + "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" + vbCrLf
                ' Unlike the SFO page, the position comes from the centring margins, not from the
                ' stored top and left.
                sHTMLCode = sHTMLCode + "ID=" + strFlashDocumentId + " style=""position:absolute;top:" & _Margin_Top & ";left:" & _Margin_Left & ";Z-Index:1;"" WIDTH=" & _intSWFWidth & " HEIGHT=" & _intSWFHeight & " >" + vbCrLf

                If (pbComplianceFlag = True) Then
                    sHTMLCode = sHTMLCode + "<PARAM NAME=movie VALUE=""" + lassetsPath + sFileName + """> <PARAM NAME=quality VALUE=high>" + vbCrLf

                Else
                    sHTMLCode = sHTMLCode + "<PARAM NAME=movie VALUE=""" + lassetsPath + sFileName + """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" + vbCrLf

                End If

                'Added param tag for allowScriptAccess
                sHTMLCode = sHTMLCode + "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

                If (pbComplianceFlag = True) Then
                    ' The EMBED here also carries allowScriptAccess as an attribute; the SFO page
                    ' sets it only as a PARAM.
                    sHTMLCode = sHTMLCode + "<EMBED src=""" + lassetsPath + sFileName + """ swLiveConnect=true NAME=" + strFlashDocumentId + " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & _intSWFHeight & " width=" & _intSWFWidth & " allowScriptAccess=""always"" ></EMBED>" + vbCrLf
                Else
                    sHTMLCode = sHTMLCode + "<EMBED src=""" + lassetsPath + sFileName + """ swLiveConnect=true NAME=" + strFlashDocumentId + " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & _intSWFHeight & " width=" & _intSWFWidth & " wmode=transparent allowScriptAccess=""always""></EMBED>" + vbCrLf
                End If

                sHTMLCode = sHTMLCode + "</OBJECT></BODY></HTML>" + vbCrLf
            End If

            Return sHTMLCode
        Catch ex As Exception
            ' On error it returns Nothing, which the caller writes as an empty line.
            Utils.LogException(ex, "ScormAiccWorker.GetHTMLCode")
        End Try
    End Function

    ''' <summary>
    ''' Function will return the version of the corresponding installed Pack.
    ''' </summary>
    ''' <param name="packName">Name of pack from XML.</param>
    ''' <returns>Version of the corresponding Pack.</returns>
    ''' <remarks></remarks>
    Public Function FindPackVersion(ByVal packName As String) As String
        ' For "it pack" (in any case) this returns the version of the first of three named packs
        ' in the license. Any other name must equal a license pack name exactly. With no match the
        ' result is Nothing. It depends on the click handler having assigned lObjLicense first.
        Dim strPackName As String = String.Empty
        Dim packVersion As String
        Try

            If packName.ToString.ToLower = "it pack" Then
                For Each p As Pack In lObjLicense.PackList
                    If (p.PackName.Equals("Raptivity Essential Pack") Or p.PackName.Equals("Raptivity HTML5 Starter Pack") Or p.PackName.Equals("Raptivity Zest Software")) Then
                        packVersion = p.PackVersion
                        Exit For

                    End If
                Next
            Else
                For Each p As Pack In lObjLicense.PackList
                    If p.PackName.Equals(packName) Then

                        packVersion = p.PackVersion
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.FindPackVersion")
        End Try
        Return packVersion
    End Function

    ''' <summary>
    ''' Same guard as the other radio handlers, raising the event with the Tin Can base name.
    ''' </summary>
    Public Sub rbtTincan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtTincan.CheckedChanged
        Try
            If (rbtTincan.Checked = True) Then
                _PublishFolderName = Utils.GetString("Tincan_Publish")
                RaiseEvent evtOptionSelected(Me, _PublishFolderName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "ScormAiccWorker.rbtTincan_CheckedChanged")
        End Try
    End Sub

    Public Event ShowPublishPreview()
#End Region

End Class
