' Holds one interaction's definition, read from an interaction definition XML file, and starts its
' customization editors. PopulateFromIDXML loads and validates the file. It then copies the root
' element's attributes into fields, filling in defaults, and checks that the pack's Flash file can
' be found. On a complete load it also fills the parameter arrays and the storyboard text.
' Customize and CustomizeWizard pass this instance to an InteractionInterface, which runs the
' editing steps. Much of the state is shared through Utils: each constructor call resets the
' shared INI manager and path variables, and the media path properties read and write Utils fields
' directly.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports System.Diagnostics

Partial Public Class Interaction
    Implements System.ICloneable

#Region "Declaration Section"

    Private Const CLASSNAME As String = "Interaction"
    ''' <summary>
    ''' Filled only by a complete PopulateFromIDXML load from the first InputParameters element.
    ''' GetInputParameterList returns this same array reference, so callers who change elements
    ''' change this instance.
    ''' </summary>
    Private musrInputParameters() As InputParameter
    Private mstrName As String
    Private mstrHelp As String
    Private mstrType As String
    Private mstrCategory As String
    Private mstrCodebase As String
    Private mstrXmlSource As String
    Private mstrXmldestination As String
    ''' <summary>
    ''' Shared, so one value serves every Interaction in the process.
    ''' </summary>
    Friend Shared mblnFlag As Boolean
    Private mfrmInteractionXMLEditor As Form
    Private musrPatatypes As ParameterDataTypes
    Private mstrShowWizard As String
    Public mfrmInteractionEditor As frmInteractionEditor
    Private mstrStoryBoardString As String
    Private mstrFlexStoryBoardString As String
    Private mstrFlockpodStoryBoardString As String
    Private mstrMobileStoryBoardString As String
    ''' <summary>
    ''' The public file-name constants can be read without an instance.
    ''' </summary>
    Public Const mstrInterHtml As String = "InteractionStory.html"
    Public Const mstrFlexihtml As String = "Flexinfo.html"
    Public Const mstrMobilehtml As String = "Mobileinfo.html"
    Public Const mstrPodhtml As String = "Pod.html"
    Private mstrVersion As String
    Private mstrPack As String
    Public mstrMode As String
    Private mstrOutputType As String
    ''' <summary>
    ''' Both are kept as strings. PopulateFromIDXML sets "460" and "320" when the attributes are
    ''' absent.
    ''' </summary>
    Private mstrWidth, mstrHeight As String
    Public mstrPath As String
    Private mblnIsCompliant As Boolean
    Private mblnIsCompliantRequired As Boolean
    Private msTextFontName As String
    Private msTextFontSize As String
    ''' <summary>
    ''' Integer form of the Flash size. PopulateFromIDXML defaults it to 460 by 320, converting from
    ''' the attribute text.
    ''' </summary>
    Private msswfHeight As Integer
    Private msswfWidth As Integer
    Private msheight As Integer
    Private mswidth As Integer
    Private _IsDefaultView As Boolean
    Dim mbRtoLflag As Boolean
    ''' <summary>
    ''' Filled only by a complete load, from the first OutPutParameters element.
    ''' </summary>
    Private musrOutputParameters() As InputParameter
    ''' <summary>
    ''' Returned by GetInputOutputParameterList. None of the methods here assign it.
    ''' </summary>
    Private musrInputOutputParametrs() As InputParameter
    Private mstrControlName As String
    Public mbShowProperty As Boolean
#If DEBUG Then
    Public _packVersion As String = ""
#Else
    Public _packVersion As String = ""
#End If
    Public _characterCollectionSize1 As String = "1"
    ''' <summary>
    ''' Late-bound; CustomizeWizard calls CustomizeForGlobalSettings on it when global settings
    ''' apply, so it must be set before that path runs.
    ''' </summary>
    Public interactionMgr As Object
    Public mode As String
    Private _dragdropEnabled As Boolean
    Public OnlyFilename As String
    ''' <summary>
    ''' Shared, so all instances see the license last assigned through LicenseObject.
    ''' </summary>
    Private Shared lObjLicense As REnginePermitManager.REnginePermitManager.License
    ''' <summary>
    ''' Holds the interface only while Customize runs; both result branches set it back to Nothing.
    ''' CustomizeWizard uses its own local of the same name instead.
    ''' </summary>
    Private lusrInteractionInterface As InteractionInterface
    ''' <summary>
    ''' PopulateFromIDXML declares a local lobjXMLDoc that hides this field, so loading never stores
    ''' the document here.
    ''' </summary>
    Private lobjXMLDoc, smallXMLDoc As XmlDocument
    Private _frmExport As frmExport = Nothing
    Private worker As System.ComponentModel.BackgroundWorker = Nothing
    Private _xlsExportResult As Boolean = False
    Private _xlsExportFileName As String = Nothing

#End Region

#Region "Interaction Base Property methods"

    Public Property InteractionName() As String
        Get
            InteractionName = mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property

    Public Property InteractionHelp() As String
        Get
            InteractionHelp = mstrHelp
        End Get
        Set(ByVal Value As String)
            mstrHelp = Value
        End Set
    End Property

    Public Property InteractionType() As String
        Get
            InteractionType = mstrType
        End Get
        Set(ByVal Value As String)
            mstrType = Value
        End Set
    End Property

    Public Property InteractionCategory() As String
        Get
            InteractionCategory = mstrCategory
        End Get
        Set(ByVal Value As String)
            mstrCategory = Value
        End Set
    End Property


    Public Property InteractionCodebase() As String
        Get
            InteractionCodebase = mstrCodebase
        End Get
        Set(ByVal Value As String)
            mstrCodebase = Value
        End Set
    End Property

    Public Property InteractionXMLSource() As String
        Get
            InteractionXMLSource = mstrXmlSource
        End Get
        Set(ByVal Value As String)
            mstrXmlSource = Value
        End Set
    End Property

    Public Property InteractionXMLSaveLocation() As String
        Get
            InteractionXMLSaveLocation = mstrXmldestination
        End Get
        Set(ByVal Value As String)
            mstrXmldestination = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the root element's "mandatory" attribute, not by a wizard setting.
    ''' </summary>
    Public Property InteractionMessage() As String
        Get
            InteractionMessage = mstrShowWizard
        End Get

        Set(ByVal Value As String)
            mstrShowWizard = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object, but the setter casts to ParameterDataTypes, so a value of any other type
    ''' throws InvalidCastException.
    ''' </summary>
    Public Property ParameterDataTypes() As Object
        Get
            ParameterDataTypes = musrPatatypes
        End Get

        Set(ByVal Value As Object)
            musrPatatypes = CType(Value, ParameterDataTypes)
        End Set
    End Property

    Public Property InteractionStoryBoard() As String
        Get
            InteractionStoryBoard = mstrStoryBoardString
        End Get
        Set(ByVal Value As String)
            mstrStoryBoardString = Value
        End Set
    End Property

    Public Property FlexInteractionStoryBoard() As String
        Get
            FlexInteractionStoryBoard = mstrFlexStoryBoardString
        End Get
        Set(ByVal Value As String)
            mstrFlexStoryBoardString = Value
        End Set
    End Property

    Public Property MobileInteractionStoryBoard() As String
        Get
            MobileInteractionStoryBoard = mstrMobileStoryBoardString
        End Get
        Set(ByVal Value As String)
            mstrMobileStoryBoardString = Value
        End Set
    End Property

    Public Property FlockpodStoryBoard() As String
        Get
            FlockpodStoryBoard = mstrFlockpodStoryBoardString
        End Get
        Set(ByVal Value As String)
            mstrFlockpodStoryBoardString = Value
        End Set
    End Property

    Public Property InteractionVersion() As String
        Get
            InteractionVersion = mstrVersion
        End Get
        Set(ByVal Value As String)
            mstrVersion = Value
        End Set
    End Property

    Public Property InteractionPack() As String
        Get
            InteractionPack = mstrPack
        End Get
        Set(ByVal Value As String)
            mstrPack = Value
        End Set
    End Property

    Public Property OutputType() As String
        Get
            OutputType = mstrOutputType
        End Get
        Set(ByVal Value As String)
            mstrOutputType = Value
        End Set
    End Property

    Public Property Width() As String
        Get
            Width = mstrWidth
        End Get
        Set(ByVal Value As String)
            mstrWidth = Value
        End Set
    End Property

    Public Property Height() As String
        Get
            Height = mstrHeight
        End Get
        Set(ByVal Value As String)
            mstrHeight = Value
        End Set
    End Property

    Public Property IsCompliant() As Boolean
        Get
            IsCompliant = mblnIsCompliant
        End Get
        Set(ByVal Value As Boolean)
            mblnIsCompliant = Value
        End Set
    End Property

    Public Property IsCompliantRequired() As Boolean
        Get
            IsCompliantRequired = mblnIsCompliantRequired
        End Get
        Set(ByVal Value As Boolean)
            mblnIsCompliantRequired = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the shared Utils path, so setting it on one instance changes it for every
    ''' instance. The same holds for the sound and video paths below.
    ''' </summary>
    Public Property PictureFilesPath() As String
        Get
            Dim mstrPicturePath As String
            mstrPicturePath = Utils.mgstrPicturePath
            Return mstrPicturePath
        End Get
        Set(ByVal Value As String)
            Utils.mgstrPicturePath = Value
        End Set
    End Property

    Public Property SoundFilesPath() As String
        Get
            Dim mstrSoundPath As String
            mstrSoundPath = Utils.mgstrSoundPath
            Return mstrSoundPath
        End Get
        Set(ByVal Value As String)
            Utils.mgstrSoundPath = Value
        End Set
    End Property
    Public Property VideoFilesPath() As String
        Get
            Dim mstrVideoPath As String
            mstrVideoPath = Utils.mgstrVideoPath
            Return mstrVideoPath
        End Get
        Set(ByVal Value As String)
            Utils.mgstrVideoPath = Value
        End Set
    End Property

    Public Property Path() As String
        Get
            Dim mstrPath_Renamed As String
            mstrPath_Renamed = mstrPath
            Return mstrPath_Renamed
        End Get
        Set(ByVal Value As String)
            mstrPath = Value
        End Set
    End Property

    Public Property TextFontName() As String
        Get
            Dim msTextFontName_Renamed As String
            msTextFontName_Renamed = msTextFontName
            TextFontName = msTextFontName_Renamed
        End Get
        Set(ByVal Value As String)
            msTextFontName = Value
        End Set
    End Property

    Public Property TextFontSize() As String
        Get
            TextFontSize = msTextFontSize
        End Get
        Set(ByVal Value As String)
            msTextFontSize = Value
        End Set
    End Property

    Public Property swfHeight() As Integer
        Get
            Dim msswfHeight_Renamed As Integer
            msswfHeight_Renamed = msswfHeight
            Return msswfHeight_Renamed
        End Get
        Set(ByVal Value As Integer)
            msswfHeight = Value
        End Set
    End Property

    Public Property swfWidth() As Integer
        Get
            Dim msswfWidth_Renamed As Integer
            msswfWidth_Renamed = msswfWidth
            Return msswfWidth_Renamed
        End Get
        Set(ByVal Value As Integer)
            msswfWidth = Value
        End Set
    End Property

    Public Property RtoLflag() As Boolean
        Get
            Dim mbRtoLflag_Renamed As Boolean
            mbRtoLflag_Renamed = mbRtoLflag
            Return mbRtoLflag_Renamed
        End Get
        Set(ByVal Value As Boolean)
            mbRtoLflag = Value
        End Set
    End Property


    Public Property IsDefaultView() As Boolean

        Get
            Return _IsDefaultView

        End Get
        Set(ByVal Value As Boolean)
            _IsDefaultView = Value

        End Set
    End Property
    Public Property ShowPropFlagInt() As Boolean

        Get
            Dim mbShowProperty_Renamed As Boolean
            mbShowProperty_Renamed = mbShowProperty

            Return mbShowProperty_Renamed

        End Get
        Set(ByVal Value As Boolean)
            mbShowProperty = Value

        End Set
    End Property

    'Sets the DragDrop enabled flag
    Public Property DragdropEnabled() As String

        Get
            Return _dragdropEnabled

        End Get
        Set(ByVal Value As String)
            _dragdropEnabled = Value

        End Set
    End Property

    Public Property PackVersion() As String

        Get
            Return _packVersion
        End Get
        Set(ByVal value As String)
            _packVersion = value

        End Set
    End Property


    ''' <summary>
    ''' Returns the stored array itself, not a copy. It is Nothing until a complete load has run.
    ''' </summary>
    Friend Function GetInputParameterList() As InputParameter()
        GetInputParameterList = musrInputParameters
    End Function

    Friend Function GetOutputParameterList() As InputParameter()
        GetOutputParameterList = musrOutputParameters
    End Function

    Friend Function GetInputOutputParameterList() As InputParameter()
        GetInputOutputParameterList = musrInputOutputParametrs
    End Function

    Public Shared Property LicenseObject() As REnginePermitManager.REnginePermitManager.License
        Get
            Return lObjLicense
        End Get
        Set(ByVal Value As REnginePermitManager.REnginePermitManager.License)
            lObjLicense = Value
        End Set
    End Property
#End Region

#Region "Interaction PopulateFromIDXML method"
    ''' <summary>
    ''' Returns False for excluded file names, invalid definitions, a missing Flash file or any
    ''' exception. In the exception case, fields set before the failure keep their new values.
    ''' </summary>
    Public Function PopulateFromIDXML(ByVal pblnComplete As Boolean, Optional ByVal datFilePath As String = "") As Boolean
        Dim lstrFile As String
        Dim lobjXMLDoc As XmlDocument
        Dim lobjNode As XmlNode
        Dim XMLFilePath As String = String.Empty
        ' A non-empty datFilePath overrides the stored source for this load only. It is kept in
        ' mstrXmlSource only when global settings are on.
        If Not String.IsNullOrEmpty(datFilePath) Then
            XMLFilePath = datFilePath
        Else
            XMLFilePath = mstrXmlSource
        End If
        If Utils.ApplyGlobalSettings Then
            mstrXmlSource = XMLFilePath
        End If
        Try
            ' Takes the text after "IDX\". For "C:\A\IDX\Test.dll", Len is 17 and InStr gives 6,
            ' so Right keeps 17-6-3=8 characters, "Test.dll". Without "IDX\", InStr gives 0 and
            ' only the first three characters are dropped. A path shorter than three characters
            ' gives a negative length and throws, which the Catch turns into False.
            lstrFile = VB.Right(XMLFilePath, Len(XMLFilePath) - InStr(XMLFilePath, "IDX\") - 3)
            ' These six file names are rejected before any XML is loaded.
            If lstrFile = "ActivitiesCatagories.dll" Or lstrFile = "ParameterDataTypes.dll" Or lstrFile = "ElicitusParameters.dll" Or lstrFile = "Test.dll" Or lstrFile = "MyFavorites.dll" Or lstrFile = "MyExamples.dll" Then
                PopulateFromIDXML = False
                Exit Function
            End If
            lobjXMLDoc = LoadXML(XMLFilePath)
            ' The global font and color-theme flags are cleared after a successful load but before
            ' validation, so an invalid definition still clears them.
            Utils.gstrPreviousGlobalFont = Nothing
            Utils.gblnIsFontChanged = False
            Utils.gstrCurrentColorTheme = Nothing
            Utils.gblnIsGlobalFontApplied = False
            Utils.gblnIsColorThemeApplied = False
            ' Validation uses mstrXmlSource as its path. That matches the loaded file only when no
            ' datFilePath was given or global settings stored it.
            If IsValidInteractionDefinitionXML(lobjXMLDoc) Then
                ' name, category, type and codebase are read without a null check. If one is
                ' missing, a NullReferenceException goes to the Catch and the result is False.
                mstrName = lobjXMLDoc.DocumentElement.Attributes("name").Value
                mstrCategory = lobjXMLDoc.DocumentElement.Attributes("category").Value
                mstrType = lobjXMLDoc.DocumentElement.Attributes("type").Value
                mstrCodebase = lobjXMLDoc.DocumentElement.Attributes("codebase").Value
                If Not lobjXMLDoc.DocumentElement.Attributes("help") Is Nothing Then
                    mstrHelp = lobjXMLDoc.DocumentElement.Attributes("help").Value
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("version") Is Nothing Then
                    mstrVersion = lobjXMLDoc.DocumentElement.Attributes("version").Value
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("pack") Is Nothing Then
                    mstrPack = lobjXMLDoc.DocumentElement.Attributes("pack").Value
                Else
                    ' A missing pack attribute becomes "IT Pack". The Flash check below then skips
                    ' this pack when no pack path is found.
                    mstrPack = "IT Pack"
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("mandatory") Is Nothing Then
                    mstrShowWizard = lobjXMLDoc.DocumentElement.Attributes("mandatory").Value
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("outputtype") Is Nothing Then
                    mstrOutputType = lobjXMLDoc.DocumentElement.Attributes("outputtype").Value
                Else
                    mstrOutputType = ""
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("swfWidth") Is Nothing Then
                    ' The text is converted to Integer. Non-numeric text throws and ends the load
                    ' with False.
                    msswfWidth = CType(lobjXMLDoc.DocumentElement.Attributes("swfWidth").Value, Integer)
                Else
                    msswfWidth = CType("460", Integer)
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("swfHeight") Is Nothing Then
                    msswfHeight = CType(lobjXMLDoc.DocumentElement.Attributes("swfHeight").Value, Integer)
                Else
                    msswfHeight = CType("320", Integer)
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("width") Is Nothing Then
                    ' When Utils.NoFlag is set, a present width attribute is ignored and the
                    ' previous width is kept. An absent attribute still resets the width to "460".
                    If Not Utils.NoFlag Then
                        mstrWidth = lobjXMLDoc.DocumentElement.Attributes("width").Value
                    End If
                Else
                    mstrWidth = "460"
                End If

                If Not lobjXMLDoc.DocumentElement.Attributes("height") Is Nothing Then
                    If Not Utils.NoFlag Then
                        mstrHeight = lobjXMLDoc.DocumentElement.Attributes("height").Value
                    End If
                Else
                    mstrHeight = "320"
                End If

                If Not lobjXMLDoc.DocumentElement.Attributes("iscompliant") Is Nothing Then
                    ' The attribute text is converted to Boolean, so "True", "False" or numeric
                    ' text work and anything else throws to the Catch. The same applies to the
                    ' three Boolean flags that follow.
                    mblnIsCompliant = lobjXMLDoc.DocumentElement.Attributes("iscompliant").Value
                Else
                    mblnIsCompliant = False
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("iscompliancerequired") Is Nothing Then
                    mblnIsCompliantRequired = lobjXMLDoc.DocumentElement.Attributes("iscompliancerequired").Value
                Else
                    mblnIsCompliantRequired = False
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("RtoLflag") Is Nothing Then
                    mbRtoLflag = lobjXMLDoc.DocumentElement.Attributes("RtoLflag").Value
                Else
                    mbRtoLflag = False
                End If
                If Not lobjXMLDoc.DocumentElement.Attributes("ShowPropFlag") Is Nothing Then
                    mbShowProperty = lobjXMLDoc.DocumentElement.Attributes("ShowPropFlag").Value
                Else
                    mbShowProperty = False
                End If

                'Reads the Drag Drop flag from the idx file
                If Not lobjXMLDoc.DocumentElement.Attributes("dragdropenabled") Is Nothing Then
                    DragdropEnabled = lobjXMLDoc.DocumentElement.Attributes("dragdropenabled").Value
                Else
                    ' True goes through the String property and is stored back as Boolean True.
                    DragdropEnabled = True
                End If


                ' The name is upper-cased before a binary compare, so any casing of "cim" skips
                ' the Flash file check.
                If StrComp(mstrPack.ToUpper(), "CIM") <> 0 Then
                    mstrPath = Utils.GetPackPath(mstrPack)
                    ' The folder comes from InteractionXMLSource, the stored source, not from
                    ' datFilePath unless global settings copied it there.
                    Dim f1 As System.IO.FileInfo = New System.IO.FileInfo(InteractionXMLSource)
                    Dim swfFilePath As String = f1.DirectoryName + "\" + mstrCodebase
                    Dim swfInbuiltFilePath As String = f1.DirectoryName + "\" + mstrCodebase

                    If (mstrPath <> "") Then
                        ' The interaction fails only when the Flash file is missing from both
                        ' the pack's Flash folder and the definition file's own folder.
                        If (File.Exists(mstrPath & "\Flash\" & mstrCodebase) = False) Then
                            'if the swf file is not available
                            If (File.Exists(swfInbuiltFilePath) = False) Then
                                If (File.Exists(swfFilePath) = False) Then
                                    VB.MsgBox(Utils.GetString(188) & mstrPack & ".", MsgBoxStyle.Critical, Utils.GetString(101))
                                    PopulateFromIDXML = False
                                    Exit Function
                                End If
                            End If
                        End If
                    Else
                        ' With no pack path, the check runs against the shared Utils Flash folder.
                        ' It does not run for "IT Pack" or an empty pack name, compared
                        ' case-insensitively.
                        If Not StrComp(mstrPack, "IT Pack", CompareMethod.Text) = 0 And Not StrComp(mstrPack, "", CompareMethod.Text) = 0 Then
                            If (File.Exists(Utils.mstrFlashPath & "\" & mstrCodebase) = False) Then
                                'if the swf file is not available
                                If (File.Exists(swfInbuiltFilePath) = False) Then
                                    If (File.Exists(swfFilePath) = False) Then
                                        VB.MsgBox(Utils.GetString(188) & mstrPack & ".", MsgBoxStyle.Critical, Utils.GetString(101))
                                        PopulateFromIDXML = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                ' Without pblnComplete, only the root attributes are read. The parameter arrays
                ' and storyboard fields keep whatever an earlier load left.
                If pblnComplete Then
                    Dim fso As Object
                    fso = VB.CreateObject("Scripting.FileSystemObject")
                    ' Creates the shared temp folder through the late-bound
                    ' Scripting.FileSystemObject COM object. CustomizeWizard deletes this folder
                    ' when the wizard is cancelled.
                    If Not fso.FolderExists(Utils.mstrTempFolderPath) Then
                        fso.CreateFolder(Utils.mstrTempFolderPath)
                    End If

                    ' The "//" path searches the whole document and takes the first
                    ' InputParameters element found at any depth.
                    lobjNode = lobjXMLDoc.DocumentElement.SelectSingleNode("//InputParameters")
                    musrInputParameters = FillParameterList(lobjNode, Nothing, 0, Nothing, Nothing)

                    lobjNode = lobjXMLDoc.DocumentElement.SelectSingleNode("//OutPutParameters")
                    musrOutputParameters = FillParameterList(lobjNode, Nothing, 0, Nothing, Nothing)

                    lobjNode = lobjXMLDoc.DocumentElement.SelectSingleNode("//Description")
                    If Not lobjNode Is Nothing Then
                        ' Each storyboard field is overwritten only when its node exists. The
                        ' description text gets a trailing "<br>".
                        mstrStoryBoardString = lobjNode.InnerText & "<br>"
                    End If
                    lobjNode = lobjXMLDoc.DocumentElement.SelectSingleNode("//FlexiInfo")
                    If Not lobjNode Is Nothing Then
                        mstrFlexStoryBoardString = lobjNode.InnerText
                    End If
                    lobjNode = lobjXMLDoc.DocumentElement.SelectSingleNode("//MobileInfo")
                    If Not lobjNode Is Nothing Then
                        mstrMobileStoryBoardString = lobjNode.InnerText
                    End If

                    ' The pod storyboard does not come from the file. It is built from eight
                    ' resource strings joined in order.
                    mstrFlockpodStoryBoardString = My.Resources.Resource.str253 + My.Resources.Resource.str254 + My.Resources.Resource.str255 + My.Resources.Resource.str256 + My.Resources.Resource.str257 + My.Resources.Resource.str258 + My.Resources.Resource.str259 + My.Resources.Resource.str260

                    fso = Nothing
                End If

                lobjXMLDoc = Nothing
                PopulateFromIDXML = True
            Else
                PopulateFromIDXML = False
            End If

        Catch excep As Exception
            Utils.LogException(excep, CLASSNAME & ".PopulateFromIDXML")
        End Try

    End Function

#End Region

#Region "Interaction New/ Clone methods"

    ''' <summary>
    ''' Each construction replaces the shared Utils.INIManager and recomputes the path variables,
    ''' which affects every other instance. An argument that is not an INIFile makes the cast throw.
    ''' </summary>
    Public Sub New(ByRef prmObjINIMgr As Object)
        Utils.INIManager = CType(prmObjINIMgr, REnginePathManager.REnginePathManager.INIFile)
        Utils.SetPathVariables()
    End Sub

    ''' <summary>
    ''' Passes the current shared INI manager back in, so the paths are re-derived from the same
    ''' manager. If construction fails, the exception is logged and Nothing is returned.
    ''' </summary>
    Friend Shared Function CreateInstance() As Interaction
        Try
            Dim objInstance As New Interaction(Utils.INIManager)
            CreateInstance = objInstance
        Catch excep As Exception
            Utils.LogException(excep, CLASSNAME & ".CreateInstance")
        End Try
    End Function


    ''' <summary>
    ''' Returns a shallow copy, so changes to its own fields do not change the original.
    ''' </summary>
    Friend Function Clone() As Object
        Try
            ' MemberwiseClone copies references, so the copy shares the parameter arrays, the
            ' editor form and the manager object with the original.
            Clone = Me.MemberwiseClone()
        Catch excep As Exception
            Utils.LogException(excep, CLASSNAME & ".Clone")
        End Try
    End Function

    ''' <summary>
    ''' Routes the interface call to the Friend shallow Clone.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        '  reference the method that is defined as the clone method
        Return Clone()
    End Function

    Friend Function Clone(ByVal Deep As Boolean) As Object
        Try
            ' True selects CreateDeepCopy; False gives the same shallow copy as Clone().
            If Deep Then
                Return CreateDeepCopy()
            Else
                Return Clone()
            End If
        Catch excep As Exception
            Utils.LogException(excep, CLASSNAME & ".Clone")
        End Try
    End Function
    ''' <summary>
    ''' Returns False when ValidateIDX rejects the document. If validation throws, the exception is
    ''' logged and the default False is returned.
    ''' </summary>
    Public Function IsValidInteractionDefinitionXML(ByVal xmlDocument As XmlDocument) As Boolean

        Dim objValidateIDX As New ValidateIDX
        Try
            If objValidateIDX.ValidateInteractionDefinationXML(xmlDocument, mstrXmlSource) Then
                objValidateIDX = Nothing
                IsValidInteractionDefinitionXML = True
            Else
                objValidateIDX = Nothing
                IsValidInteractionDefinitionXML = False
            End If
        Catch excep As Exception
            Utils.LogException(excep, CLASSNAME & ".IsValidInteractionDefinationXML")
        End Try
    End Function

#End Region

#Region "Interaction.Customize"

    ''' <summary>
    ''' The field is set before the Try, so the interface gets a reference to this instance before
    ''' its Customize runs.
    ''' </summary>
    Public Function Customize() As Boolean

        lusrInteractionInterface = New InteractionInterface

        Try
            With lusrInteractionInterface
                .InteractionObject = Me
                ' The result comes straight from the interface's Customize. If it throws, False is
                ' returned and the field stays set.
                If .Customize Then
                    lusrInteractionInterface = Nothing 'CR 18817 
                    Customize = True
                Else
                    lusrInteractionInterface = Nothing 'CR 18817 
                    Customize = False

                End If

            End With

        Catch excep As Exception
            Utils.LogException(excep, CLASSNAME & ".Customize")
            Customize = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the wizard completes; a cancelled wizard or an exception gives False.
    ''' </summary>
    Public Function CustomizeWizard() As Boolean
        '****************************************
        'Name           :   CustomizeWizard
        'Type           :   Public Method
        'Parameters     :   None
        'Returns        :   Boolean
        'Description    :   This Method Customizes the Created Interaction With the Wizard
        'Modification History : for Incident 11652 on 14th Dec 06
        '5.5 handling global settings in customize
        '*******************************************

        Dim lusrInteractionInterface As New InteractionInterface
        Try

            With lusrInteractionInterface
                .InteractionObject = Me
                ' With global settings, the late-bound manager call is made and the result is
                ' True. A Nothing manager throws, which gives False.
                If .CreateWizard Then
                    If Utils.ApplyGlobalSettings Then
                        interactionMgr.CustomizeForGlobalSettings()
                        CustomizeWizard = True
                    Else
                        ' The wizard form is released before Customize opens the editor.
                        ' Customize's own result is ignored, so this branch always returns True.
                        .mfrmInteractionWizard = Nothing
                        Me.Customize()
                        lusrInteractionInterface = Nothing
                        CustomizeWizard = True
                    End If
                Else
                    'delete frfx dir after customize as when reselected first time no file present
                    'delete the Temp Folder
                    Dim fso
                    ' Cancelling removes the temp folder created by a complete PopulateFromIDXML
                    ' load, so the next selection starts without leftover files.
                    fso = VB.CreateObject("Scripting.FileSystemObject")
                    'Delete the Temp Folder 
                    If fso.FolderExists(Utils.mstrTempFolderPath) Then
                        fso.DeleteFolder(Utils.mstrTempFolderPath)
                    End If
                    lusrInteractionInterface = Nothing
                    CustomizeWizard = False  'case 13144: Action Customize wizard when the interaction selected and get cancel it will cause (Run-time error '91' Object variable or With block variable not set.) in Manifestgen Application.
                End If
            End With
        Catch excep As Exception
            ' The exception is logged and False returned; the temp folder is left as it was.
            Utils.LogException(excep, CLASSNAME & ".CustomizeWizard")
            CustomizeWizard = False
        End Try
    End Function

#End Region
End Class
