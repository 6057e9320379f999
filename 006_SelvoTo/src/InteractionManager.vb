' Connects the program to the interactivity explorer and customization libraries and to the
' licence. A model picked in the media explorer has its definition XML read into an
' InteractionInfo. InsertInteractivity and Customize then work on whatever InteractionInfo is held
' in InteractionInfoInst: the first copies the definition and its Flash file into place, the
' second opens the editor on the copied definition. Picture, sound and video folders, the builder
' folder and the background-image switch live in shared Utils fields. Every instance therefore
' reads and writes the same values, and these folders are set by the constructor taking the
' settings file or else by Utils.SetPathVariables. Catalogue lookups map an interactivity name to
' its definition file or codebase, and the licence queries go through LicenseObject. Methods with
' a Try block log any exception through Utils.LogException and fall through to their type's
' default, so a failure shows up as Nothing, False or 0.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml
Imports InteractivityExplorer
Imports InteractivityCustomization = REngineCustomization
Imports REngineCustomization
Imports REnginePermitManager.REnginePermitManager

''' <summary>
''' The customization library's Interaction gets this object as its interactionMgr, and from there
''' it calls back into CustomizeForGlobalSettings, LicenseObject and the path properties.
''' </summary>
Public Class InteractionManager
    Inherits REnginePublisher.Interaction_Manager
    ''' <summary>
    ''' Prefix of every log entry, so a failure in Customize is logged under the source
    ''' "InteractionManager.Customize, " followed by the exception's Source.
    ''' </summary>
    Private Const CLASSNAME As String = "InteractionManager"

    ''' <summary>
    ''' The program's settings, handed to the customization library's Interaction.
    ''' </summary>
    Private _INIManager As REnginePathManager.REnginePathManager.INIFile
    ''' <summary>
    ''' Holds only a licence handed in through the setter. CreateInteraction and the pack check in
    ''' ShowMediaExplorer(Boolean) read this field directly, so they act only when a licence was set
    ''' explicitly.
    ''' </summary>
    Private _LicenseObject As License
    Private _ImportXMLPath As String

    ''' <summary>
    ''' Raised when an export to XLS, which runs in the background, has finished.
    ''' </summary>
    Public Event WorkerCompleted As EventHandler

    ''' <summary>
    ''' The licence whose packs may be used; the customization library reads it from here.
    ''' </summary>
    Public Property LicenseObject() As License
        Get
            ' With no licence set, each call returns License.getInstance(), so the licence queries
            ' at the end of the class still work on a manager that was never given one.
            If _LicenseObject Is Nothing Then
                Return License.getInstance()
            End If
            Return _LicenseObject
        End Get
        Set(ByVal Value As License)
            _LicenseObject = Value
        End Set
    End Property

    ''' <summary>
    ''' The exported interactivity XML whose values Customize imports when asked to.
    ''' </summary>
    Public Property ImportXMLPath() As String
        Get
            Return _ImportXMLPath
        End Get
        Set(ByVal Value As String)
            _ImportXMLPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Whether the global background image is applied to the interactivities customized.
    ''' </summary>
    Public Property SetBackGroundImage() As Boolean
        Get
            ' Kept in the customization library's shared Utils rather than in this object, so a
            ' change here is seen by every manager and every Interaction.
            Return REngineCustomization.Utils.SetBGImage
        End Get
        Set(ByVal Value As Boolean)
            REngineCustomization.Utils.SetBGImage = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before InsertInteractivity, Customize, ExportInteractivity or
    ''' Manager_UpdateCountLiscense runs; each of them dereferences it, and a missing value ends in
    ''' a logged exception.
    ''' </summary>
    Dim _interactionInfoInst As InteractionInfo
    Public Property InteractionInfoInst() As InteractionInfo
        Get
            Return _interactionInfoInst
        End Get
        Set(ByVal Value As InteractionInfo)
            _interactionInfoInst = Value
        End Set
    End Property

    ''' <summary>
    ''' These three paths are stored in shared Utils fields, and Customize passes them on to each
    ''' Interaction it creates.
    ''' </summary>
    Public Property PictureFilesPath() As String
        Get
            PictureFilesPath = Utils.mgstrPicturePath
        End Get
        Set(ByVal Value As String)
            Utils.mgstrPicturePath = Value
        End Set
    End Property

    Public Property SoundFilesPath() As String
        Get
            SoundFilesPath = Utils.mgstrSoundPath
        End Get
        Set(ByVal Value As String)
            Utils.mgstrSoundPath = Value
        End Set
    End Property

    Public Property VideoFilesPath() As String
        Get
            VideoFilesPath = Utils.mgstrVideoPath
        End Get
        Set(ByVal Value As String)
            Utils.mgstrVideoPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Written as a side effect of CheckIfTrialVersion, so IsNFR reflects the licence only after
    ''' that check, or Manager_CheckIfTrialVersion, has run.
    ''' </summary>
    Dim mbNFR As Boolean
    Public Property IsNFR() As Boolean
        Get
            IsNFR = mbNFR
        End Get
        Set(ByVal Value As Boolean)
            mbNFR = Value
        End Set
    End Property

    ''' <summary>
    ''' Fallback view size used by GetXMLInfo when a definition's root has no width or height
    ''' attribute.
    ''' </summary>
    Private Const INTERACTIVITY_WIDTH As Integer = 780
    Private Const INTERACTIVITY_HEIGHT As Integer = 500

    ''' <summary>
    ''' The builder path is passed to both libraries only when Utils.SetPathVariables reports
    ''' success; otherwise they keep whatever path they already held.
    ''' </summary>
    Public Sub New()
        If (Utils.SetPathVariables()) Then
            InteractivityExplorer.Utils.InteractivityBuilderPath = Utils.mgstrActivityBuilderPath
            InteractivityCustomization.Utils.InteractivityBuilderPath = Utils.mgstrActivityBuilderPath

        End If
    End Sub

    Public Sub New(ByVal pblnDeepCopy As Boolean)
        If (Utils.SetPathVariables()) Then
            InteractivityExplorer.Utils.InteractivityBuilderPath = Utils.mgstrActivityBuilderPath
            InteractivityCustomization.Utils.InteractivityBuilderPath = Utils.mgstrActivityBuilderPath
        End If
    End Sub

    ''' <summary>
    ''' The paths come from the program's settings: the builder path is the essential pack's
    ''' folder, &lt;install&gt;\IM_Packs\&lt;essential pack&gt;\, as ApplicationController.SetPathVariables
    ''' builds it. The settings also go to the publisher's helpers that this class inherits.
    ''' </summary>
    Public Sub New(ByVal pobjINIManager As REnginePathManager.REnginePathManager.INIFile)
        _INIManager = pobjINIManager
        REnginePublisher.Utils.INIManager = pobjINIManager
        ' The builder path ends in a backslash, which is why "Flash" and "IDX" are appended
        ' without a separator, giving for example "...\IM_Packs\Core\Flash".
        Utils.mgstrActivityBuilderPath = pobjINIManager.ApplicationInstallPath & "\IM_Packs\" & pobjINIManager.EssentialPackName & "\"
        Utils.mgstrFlashPath = Utils.mgstrActivityBuilderPath + "Flash"
        Utils.mgstrXMLPath = Utils.mgstrActivityBuilderPath + "IDX"
        InteractivityExplorer.Utils.InteractivityBuilderPath = Utils.mgstrActivityBuilderPath
        InteractivityCustomization.Utils.InteractivityBuilderPath = Utils.mgstrActivityBuilderPath
    End Sub

    ''' <summary>
    ''' Returns Nothing when the explorer hands back no thumbnail, and also when any step throws.
    ''' </summary>
    Public Function ShowMediaExplorer() As InteractionInfo
        Dim loInfo As InteractionInfo
        Dim loThumbnail As RaptivityObjects.InteractionThumbnail
        Dim loExplorer As InteractivityExplorer.MediaExplorer
        Try
            loExplorer = New InteractivityExplorer.MediaExplorer()
            If Not IsNothing(loExplorer) Then
                loThumbnail = loExplorer.ShowMediaExplorer()
                If Not IsNothing(loThumbnail) Then
                    loInfo = New InteractionInfo()
                    If Not IsNothing(loInfo) Then
                        loInfo.Name = loThumbnail.Name

                        'PVCS ARR crop: 101566
                        'Source and destination XML are assigned according to the file's location.
                        If (loThumbnail.IDXFilePath <> "") Then
                            loInfo.XMLSource = loThumbnail.IDXFilePath & "\" & loThumbnail.XMLSource
                            ' The pack root is the IDX folder minus its last segment, e.g.
                            ' "C:\Packs\Quiz\IDX" gives "C:\Packs\Quiz"; either separator ends a
                            ' segment. A path with neither makes Substring throw, and the method
                            ' returns Nothing.
                            loInfo.PackPath = loThumbnail.IDXFilePath.Substring(0, loThumbnail.IDXFilePath.LastIndexOfAny(New Char() {"\"c, "/"c}))
                        Else
                            ' Without an IDX folder on the thumbnail the definition comes from the
                            ' essential pack's IDX folder. The empty PackPath later makes
                            ' InsertInteractivity take the Flash file from Utils.mgstrFlashPath.
                            loInfo.XMLSource = Utils.mgstrXMLPath & "\" & loThumbnail.XMLSource
                            loInfo.PackPath = ""
                        End If

                    End If

                    ' Both branches return the same object. When GetXMLInfo fails it still carries
                    ' the name and paths, plus any attributes read before the failure.
                    If (GetXMLInfo(loInfo)) Then
                        Return loInfo
                    End If
                End If
            End If
            Return loInfo
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".ShowMediaExplorer, " & objException.Source, objException.Message)
        Finally
            ' Clearing the locals here does not change a value already returned.
            loInfo = Nothing
            loThumbnail = Nothing
            loExplorer = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the chosen interactivity, or Nothing when none was chosen or the explorer call
    ''' threw.
    ''' </summary>
    Public Function SelectInteractivity() As InteractionInfo
        Dim loInfo As InteractionInfo
        Try
            loInfo = ShowMediaExplorer()
            If Not IsNothing(loInfo) Then
                Return loInfo
            End If
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".SelectInteractivity, " & objException.Source, objException.Message)
        Finally
            loInfo = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The two copies are independent. The result is True when either the definition was copied or
    ''' a Flash file was newly placed; it is False when an exception stops the method.
    ''' </summary>
    Public Function InsertInteractivity() As Boolean
        Dim blnResult As Boolean
        Dim strInteractivityDestinationFileName As String
        Dim doc As XmlDocument
        Try
            blnResult = False
            ' The destination folder is everything before the last backslash, so
            ' "C:\Out\IDX\quiz.dll" gives "C:\Out\IDX". A destination with no backslash makes
            ' Substring throw, and the method returns False.
            Dim strPath As String = InteractionInfoInst.XMLDestination.Substring(0, InteractionInfoInst.XMLDestination.LastIndexOf("\"))
            ' Copy the IDX
            If (Not IsNothing(strPath) AndAlso Directory.Exists(strPath)) Then
                ' The definition always overwrites an older copy, so a re-insert restores the
                ' model's original values.
                File.Copy(InteractionInfoInst.XMLSource, InteractionInfoInst.XMLDestination, True)
                blnResult = True
            End If

            'Copy the Flash file
            If Directory.Exists(InteractionInfoInst.InteractivityDestinationPath) Then
                ' The Flash file name is the codebase read from the definition by GetXMLInfo.
                strInteractivityDestinationFileName = InteractionInfoInst.InteractivityDestinationPath & "\" & InteractionInfoInst.Codebase

                ' Copy the flash file. Only if the file is not already present.
                If (Not File.Exists(strInteractivityDestinationFileName)) Then


                    'PVCS ARR crop: 101566
                    'The source .swf file is copied from the pack's Flash folder when a pack path is set.
                    If (InteractionInfoInst.PackPath <> "") Then
                        ' With a pack path of "C:\Packs\Quiz" and codebase "quiz.swf" the source
                        ' is "C:\Packs\Quiz\Flash\quiz.swf". A Flash file already present is kept,
                        ' so several interactivities can share one copy.
                        File.Copy(InteractionInfoInst.PackPath & "\Flash\" & InteractionInfoInst.Codebase, strInteractivityDestinationFileName)
                    Else
                        File.Copy(Utils.mgstrFlashPath & "\" & InteractionInfoInst.Codebase, strInteractivityDestinationFileName)
                    End If
                    blnResult = True
                End If
            End If
            Return blnResult
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".InsertInteractivity, " & objException.Source, objException.Message)
        Finally
            doc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The object is changed in place, so the caller sees every field set here even when a later
    ''' attribute makes the method fail.
    ''' </summary>
    Private Function GetXMLInfo(ByRef pobjInteractionInfo As InteractionInfo) As Boolean
        Dim blnResult As Boolean
        Dim doc As XmlDocument
        Try
            blnResult = False
            doc = New XmlDocument()

            If Not IsNothing(doc) Then
                ' The file is read through LoadInteractionXML, so encrypted and plain definitions
                ' are both accepted.
                doc = LoadInteractionXML(pobjInteractionInfo.XMLSource)
                If Not IsNothing(doc) Then

                    ' Reading the basic info about the interactivity and storing within the internal structure within the object.
                    If (Not IsNothing(doc.DocumentElement.Attributes("codebase"))) Then
                        pobjInteractionInfo.Codebase = doc.DocumentElement.Attributes("codebase").Value
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("category"))) Then
                        pobjInteractionInfo.CategoryName = doc.DocumentElement.Attributes("category").Value
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("help"))) Then
                        pobjInteractionInfo.Help = doc.DocumentElement.Attributes("help").Value
                    End If

                    ' "IT Pack" is also the name that ShowMediaExplorer(Boolean) never refuses, so
                    ' a definition without a pack attribute always passes the licence check.
                    If (Not IsNothing(doc.DocumentElement.Attributes("pack"))) Then
                        pobjInteractionInfo.Pack = doc.DocumentElement.Attributes("pack").Value
                    Else
                        pobjInteractionInfo.Pack = "IT Pack"
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("version"))) Then
                        pobjInteractionInfo.Version = doc.DocumentElement.Attributes("version").Value
                    Else
                        pobjInteractionInfo.Version = "1.0"
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("mandatory"))) Then
                        pobjInteractionInfo.ShowWizard = doc.DocumentElement.Attributes("mandatory").Value
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("width"))) Then
                        ' A width or height that is not a whole number makes CType throw; the
                        ' exception is logged and the method returns False with the earlier fields
                        ' already filled.
                        pobjInteractionInfo.Width = CType(doc.DocumentElement.Attributes("width").Value, Integer)
                    Else
                        pobjInteractionInfo.Width = INTERACTIVITY_WIDTH
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("height"))) Then
                        pobjInteractionInfo.Height = CType(doc.DocumentElement.Attributes("height").Value, Integer)
                    Else
                        pobjInteractionInfo.Height = INTERACTIVITY_HEIGHT
                    End If

                    If (Not IsNothing(doc.DocumentElement.Attributes("outputtype"))) Then
                        pobjInteractionInfo.OutputType = doc.DocumentElement.Attributes("outputtype").Value
                    Else
                        pobjInteractionInfo.OutputType = "xml"
                    End If

                    ' True means the root element was read; none of the attributes is required.
                    blnResult = True
                End If
            End If

            Return blnResult

        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetXMLInfo, " & objException.Source, objException.Message)
        Finally
            doc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the file once to be sure it loads, then again through GetXMLInfo. Source and
    ''' destination are both the file itself, so a later InsertInteractivity copies it onto itself.
    ''' </summary>
    Public Function CreateInstanceByFile(ByVal destinationFileName As String) As InteractionInfo
        Dim doc As XmlDocument
        Dim objInteractionInfo As InteractionInfo
        Try
            doc = New XmlDocument()
            If (Not IsNothing(doc)) Then
                doc = LoadInteractionXML(destinationFileName)

                If (Not IsNothing(doc)) Then
                    objInteractionInfo = New InteractionInfo()

                    If (Not IsNothing(objInteractionInfo)) Then
                        objInteractionInfo.XMLSource = destinationFileName
                        objInteractionInfo.XMLDestination = destinationFileName
                        ' On a failed read, Exit Function returns the unset result, which is
                        ' Nothing.
                        If (Not GetXMLInfo(objInteractionInfo)) Then
                            doc = Nothing
                            objInteractionInfo = Nothing
                            Exit Function
                        End If
                    End If
                End If
            End If

            Return objInteractionInfo

        Catch objException As System.Exception

            Utils.LogException(CLASSNAME & ".CreateInstanceByFile, " & objException.Source, objException.Message)

        Finally
            doc = Nothing
            objInteractionInfo = Nothing
        End Try
    End Function

#Region "Members of the interaction manager that the program calls"

    ''' <summary>
    ''' Activity and definition files are kept encrypted (FusionCryptography's IDX option); a
    ''' plain file is read as it is. Nothing when the file cannot be read.
    ''' </summary>
    Private Function LoadInteractionXML(ByVal pstrXmlFileName As String) As XmlDocument
        Dim doc As XmlDocument
        ' Encrypted files go through the publisher's loader. A plain file is loaded here, and the
        ' exception from a missing or malformed file reaches the caller.
        If REnginePublisher.Utils.CheckIfEncrypted(pstrXmlFileName) Then
            Return REnginePublisher.Utils.LoadXML(pstrXmlFileName)
        End If
        doc = New XmlDocument()
        ' With no resolver, external DTDs and entities named in the file are not fetched.
        doc.XmlResolver = Nothing
        doc.Load(pstrXmlFileName)
        Return doc
    End Function

    ''' <summary>
    ''' A customization library Interaction for the given definition, with this manager's settings
    ''' and licence.
    ''' </summary>
    Private Function CreateInteraction(ByVal pstrXmlFileName As String) As InteractivityCustomization.Interaction
        ' The settings come from this manager when it was built with them, and otherwise from
        ' those the customization library already holds.
        Dim loInteraction As New InteractivityCustomization.Interaction(If(_INIManager, InteractivityCustomization.Utils.INIManager))
        loInteraction.interactionMgr = Me
        ' Interaction.LicenseObject is set through the type, so it is shared by every Interaction.
        ' When no licence was set here, the library keeps the one it had.
        If Not _LicenseObject Is Nothing Then
            InteractivityCustomization.Interaction.LicenseObject = _LicenseObject
        End If
        loInteraction.InteractionXMLSource = pstrXmlFileName
        ' Saving goes back to the same file the Interaction was read from.
        loInteraction.InteractionXMLSaveLocation = pstrXmlFileName
        Return loInteraction
    End Function

    ''' <summary>
    ''' The media explorer for a new interactivity: as ShowMediaExplorer(), and unless the caller
    ''' has already checked the pack (pblnIsPackChecked), a model whose pack the licence has not
    ''' activated is refused with a message and Nothing comes back.
    ''' </summary>
    Public Function ShowMediaExplorer(ByVal pblnIsPackChecked As Boolean) As InteractionInfo
        Dim loInfo As InteractionInfo
        Dim lblnExtendedDays As Boolean
        Try
            loInfo = ShowMediaExplorer()
            ' The pack is checked only when a licence was set explicitly on this manager and the
            ' caller has not already checked it.
            If Not pblnIsPackChecked AndAlso Not IsNothing(loInfo) AndAlso Not IsNothing(_LicenseObject) Then
                ' The pack name is compared without regard to case, so "it pack" is also never
                ' refused. lblnExtendedDays is filled by the licence call but not read afterwards.
                If StrComp(loInfo.Pack, "IT Pack", CompareMethod.Text) <> 0 AndAlso Not _LicenseObject.isPackActivated(loInfo.Pack, lblnExtendedDays) Then
                    MsgBox(String.Format(Utils.GetString("PackNotActivated"), loInfo.Pack), MsgBoxStyle.Information, _LicenseObject.AppName)
                    Return Nothing
                End If
            End If
            Return loInfo
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".ShowMediaExplorer, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' True when the pack of the interactivity's activity file is installed and licensed; the
    ''' customization library tells the user otherwise.
    ''' </summary>
    Public Function CheckIfPackInstalled(ByVal pstrDatFilePath As String) As Boolean
        Try
            ' The activity file serves both as the Interaction's source and as the file whose pack
            ' is checked. An exception gives False.
            Return CreateInteraction(pstrDatFilePath).CheckIfPackInstalled(pstrDatFilePath)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".CheckIfPackInstalled, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Brings an interactivity made with an older version up to its pack's current definition.
    ''' </summary>
    Public Sub UpgradeOpenedOldinteractivity(ByVal pstrFolderPath As String, ByVal pstrDLLName As String, ByVal pstrVersion As String)
        Try
            ' The Interaction's source is the activity inside the project, so a folder "C:\Proj"
            ' and the name "quiz.dll" give "C:\Proj\Activities\quiz.dll".
            CreateInteraction(pstrFolderPath & "\Activities\" & pstrDLLName).UpdateOpenedOldInteractivity(pstrFolderPath, pstrDLLName, pstrVersion)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".UpgradeOpenedOldinteractivity, " & objException.Source, objException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the values of InteractionInfoInst's interactivity to an XML or XLS file. An XLS
    ''' export finishes in the background and then raises WorkerCompleted.
    ''' </summary>
    Public Sub ExportInteractivity(ByVal pFileType As REngineCustomization.Utils.ExportFileType)
        Dim loInteraction As InteractivityCustomization.Interaction
        Try
            ' Each call makes a fresh Interaction, so a handler stays tied only to the export it
            ' was added for.
            loInteraction = CreateInteraction(InteractionInfoInst.XMLSource)
            ' The handler is attached before the export starts, so a background XLS export cannot
            ' finish before anyone is listening.
            AddHandler loInteraction.WorkerCompleted, AddressOf Interaction_WorkerCompleted
            ' The definition's values are loaded before export, since ExportInteractivity writes
            ' what the Interaction holds.
            loInteraction.PopulateFromIDXML(True)
            loInteraction.ExportInteractivity(pFileType)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".ExportInteractivity, " & objException.Source, objException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the library's event on with its original sender, which is the Interaction that did
    ''' the export.
    ''' </summary>
    Private Sub Interaction_WorkerCompleted(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent WorkerCompleted(sender, e)
    End Sub

    ''' <summary>
    ''' The customization library calls this when the global settings (or their undo) have been
    ''' applied and the editor has closed: the interactivity is customized again with them.
    ''' </summary>
    Public Function CustomizeForGlobalSettings() As Boolean
        Try
            ' Always opens the detailed editor and never imports, whatever mode the first
            ' customization used.
            Return Customize(CustomizationOptions.DetailedCustomization)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".CustomizeForGlobalSettings, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Decrypts data that was encrypted with the program's CAPICOM secret.
    ''' </summary>
    Public Function Manager_Decrypt(ByVal pstrData As String) As String
        Try
            ' Nothing is returned when decryption throws.
            Return Utils.DecryptXML(pstrData)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".Manager_Decrypt, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' The help attribute of an activity or definition file; "" when it has none.
    ''' </summary>
    Public Function GetInteractionHelp(ByVal pstrXmlFileName As String) As String
        Return GetRootAttribute(pstrXmlFileName, "help", "")
    End Function

    ''' <summary>
    ''' The version attribute of an activity file: the version of the pack it was made with.
    ''' </summary>
    Public Function GetPackVersion(ByVal pstrXmlFileName As String) As String
        Return GetRootAttribute(pstrXmlFileName, "version", "")
    End Function

    ''' <summary>
    ''' True when the activity file is marked HTML5 enabled (ishtml5enabled).
    ''' </summary>
    Public Function GetHTML5Flag(ByVal pstrXmlFileName As String) As Boolean
        ' The comparison ignores case, so "True" and "TRUE" both count. A missing attribute or an
        ' unreadable file falls back to "false".
        Return StrComp(GetRootAttribute(pstrXmlFileName, "ishtml5enabled", "false"), "true", CompareMethod.Text) = 0
    End Function

    ''' <summary>
    ''' Any failure, whether a missing file, XML that does not load or an absent attribute, returns
    ''' pstrDefault; only exceptions are logged.
    ''' </summary>
    Private Function GetRootAttribute(ByVal pstrXmlFileName As String, ByVal pstrAttribute As String, ByVal pstrDefault As String) As String
        Dim doc As XmlDocument
        Try
            doc = LoadInteractionXML(pstrXmlFileName)
            If Not IsNothing(doc) AndAlso Not IsNothing(doc.DocumentElement.Attributes(pstrAttribute)) Then
                Return doc.DocumentElement.Attributes(pstrAttribute).Value
            End If
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetRootAttribute, " & objException.Source, objException.Message)
        End Try
        Return pstrDefault
    End Function

#End Region

    ''' <summary>
    ''' The last two names are aliases of the first two, so Wizard equals
    ''' enumWizardBasedCustomization (0) and DetailedCustomization equals enumDetailedCustomization
    ''' (1).
    ''' </summary>
    Public Enum CustomizationOptions
        enumWizardBasedCustomization
        enumDetailedCustomization
        Wizard = enumWizardBasedCustomization
        DetailedCustomization = enumDetailedCustomization
    End Enum

    ''' <summary>
    ''' Customization saves over the activity XML it reads, since source and save location are both
    ''' XMLSource. A mode outside the two enum values returns False without opening any editor.
    ''' The interaction takes the view size, fonts and pack folder of InteractionInfoInst, and
    ''' gives back the view size it ends with. With pblnIsImport the working copy takes the values
    ''' of ImportXMLPath before the editor opens.
    ''' </summary>
    Public Function Customize(ByVal mode As CustomizationOptions, Optional ByVal pblnIsImport As Boolean = False) As Boolean
        Dim lblnResult As Boolean
        Dim loInteraction As InteractivityCustomization.Interaction
        Dim lpdts As ParameterDataTypes


        Try
            lblnResult = False
            ' Builds the Interaction itself instead of calling CreateInteraction, so no licence is
            ' passed to the library here.
            loInteraction = New InteractivityCustomization.Interaction(If(_INIManager, InteractivityCustomization.Utils.INIManager))
            If Not IsNothing(loInteraction) Then
                loInteraction.interactionMgr = Me
                Dim strIDXPath As String
                ' The builder path already ends in a backslash, so for builder
                ' "C:\App\IM_Packs\Core\" this reads
                ' "C:\App\IM_Packs\Core\IDX\ParameterDataTypes.dll".
                strIDXPath = Utils.mgstrActivityBuilderPath & "IDX\ParameterDataTypes.dll"
                lpdts = New ParameterDataTypes()
                lpdts.PopulateFromXML(strIDXPath)
                loInteraction.ParameterDataTypes = lpdts
                loInteraction.InteractionXMLSource = InteractionInfoInst.XMLSource
                loInteraction.InteractionXMLSaveLocation = InteractionInfoInst.XMLSource
                loInteraction.PictureFilesPath = PictureFilesPath
                loInteraction.SoundFilesPath = SoundFilesPath
                loInteraction.VideoFilesPath = VideoFilesPath
                ' The pack folder is empty for models from the essential pack, matching the choice
                ' made in ShowMediaExplorer.
                loInteraction.Path = InteractionInfoInst.PackPath
                loInteraction.TextFontName = InteractionInfoInst.TextFontName
                loInteraction.TextFontSize = InteractionInfoInst.TextFontSize
                loInteraction.swfHeight = InteractionInfoInst.SwfHeight
                loInteraction.swfWidth = InteractionInfoInst.SwfWidth
                loInteraction.Height = CStr(InteractionInfoInst.Height)
                loInteraction.Width = CStr(InteractionInfoInst.Width)
                loInteraction.IsDefaultView = InteractionInfoInst.IsDefaultView
                ' The definition's values are loaded first, so an import below overrides them
                ' rather than being overwritten by them.
                loInteraction.PopulateFromIDXML(True)
                If pblnIsImport AndAlso File.Exists(_ImportXMLPath) Then
                    ' The editor keeps an existing working copy, so the imported values stay.
                    Directory.CreateDirectory(InteractivityCustomization.Utils.mstrTempFolderPath)
                    ' The working copy "trial.dll" in the library's temp folder is replaced each
                    ' time, so values from an earlier session do not leak into this one.
                    File.Copy(InteractionInfoInst.XMLSource, InteractivityCustomization.Utils.mstrTempFolderPath & "\trial.dll", True)
                    ' The import file's own folder is passed along with it; only a successful
                    ' update marks the import and reloads the values from the working copy.
                    If loInteraction.UpdateDatFile(_ImportXMLPath, Path.GetDirectoryName(_ImportXMLPath)) Then
                        InteractivityCustomization.Utils.IsXmlImport = True
                        loInteraction.PopulateFromIDXML(True, InteractivityCustomization.Utils.mstrTempFolderPath & "\trial.dll")
                    End If
                End If
                If mode = InteractionManager.CustomizationOptions.enumDetailedCustomization Then
                    lblnResult = loInteraction.Customize
                ElseIf mode = InteractionManager.CustomizationOptions.enumWizardBasedCustomization Then
                    lblnResult = loInteraction.CustomizeWizard
                End If
                ' The import flag is cleared once the editor returns, so the next customization
                ' does not treat its file as imported.
                InteractivityCustomization.Utils.IsXmlImport = False
                ' The editor keeps the size as text. It is copied back only when both parts are
                ' numeric, so "640" and "480" become 640 and 480, while an empty width leaves the
                ' old size untouched.
                If IsNumeric(loInteraction.Height) And IsNumeric(loInteraction.Width) Then
                    InteractionInfoInst.Height = CInt(loInteraction.Height)
                    InteractionInfoInst.Width = CInt(loInteraction.Width)
                End If
                InteractionInfoInst.IsDefaultView = loInteraction.IsDefaultView
            End If
            Return lblnResult
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".Customize, " & objException.Source, objException.Message)
        Finally
            loInteraction = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The list holds images, then sounds, then videos, and within each type the Parameter matches
    ''' come before the Attribute matches. Nothing comes back when the file cannot be read.
    ''' </summary>
    Public Function GetResourcesForInteractivity(ByVal pstrXmlFileName As String) As ArrayList
        Dim doc As XmlDocument
        Dim objResourceList As ArrayList
        Dim objResourceNodes As XmlNodeList
        Try
            doc = New XmlDocument()
            If Not IsNothing(doc) Then
                doc = LoadInteractionXML(pstrXmlFileName)

                ' Matches any element named Parameter or Attribute whose type attribute is exactly
                ' "Image", "Sound" or "Video", at any depth.
                objResourceNodes = doc.SelectNodes("//Parameter[@type='" & "Image" & "']")
                If IsNothing(objResourceList) Then
                    objResourceList = New ArrayList()
                End If
                GetResources("Image", objResourceNodes, objResourceList)
                objResourceNodes = Nothing
                objResourceNodes = doc.SelectNodes("//Attribute[@type='" & "Image" & "']")
                If IsNothing(objResourceList) Then
                    objResourceList = New ArrayList()
                End If
                GetResources("Image", objResourceNodes, objResourceList)
                objResourceNodes = Nothing

                objResourceNodes = doc.SelectNodes("//Parameter[@type='" & "Sound" & "']")
                If IsNothing(objResourceList) Then
                    objResourceList = New ArrayList()
                End If
                GetResources("Sound", objResourceNodes, objResourceList)
                objResourceNodes = Nothing
                objResourceNodes = doc.SelectNodes("//Attribute[@type='" & "Sound" & "']")
                If IsNothing(objResourceList) Then
                    objResourceList = New ArrayList()
                End If
                GetResources("Sound", objResourceNodes, objResourceList)
                objResourceNodes = Nothing

                objResourceNodes = doc.SelectNodes("//Parameter[@type='" & "Video" & "']")
                If IsNothing(objResourceList) Then
                    objResourceList = New ArrayList()
                End If
                GetResources("Video", objResourceNodes, objResourceList)
                objResourceNodes = Nothing
                objResourceNodes = doc.SelectNodes("//Attribute[@type='" & "Video" & "']")
                If IsNothing(objResourceList) Then
                    objResourceList = New ArrayList()
                End If
                GetResources("Video", objResourceNodes, objResourceList)
                objResourceNodes = Nothing

            End If
            Return objResourceList
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetResourcesForInteractivity, " & objException.Source, objException.Message)
        Finally
            If Not IsNothing(objResourceNodes) Then
                objResourceNodes = Nothing
            End If
            ' The list reference was already returned, so clearing the local does not empty what
            ' the caller received.
            objResourceList = Nothing
            doc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends to the caller's list in place. Nodes with no value attribute or with an empty value
    ''' are skipped, and the result is True when at least one entry was added.
    ''' </summary>
    Private Function GetResources(ByVal pstrResourceType As String, _
                                  ByRef pxmlResourceList As XmlNodeList, _
                                  ByRef pobjResourceList As ArrayList) As Boolean
        Dim mycnode As XmlNode
        Dim objResourceInfo As ResourceInfo
        Try
            Dim mblnResult As Boolean = False
            For Each mycnode In pxmlResourceList
                If (Not IsNothing(mycnode.Attributes.GetNamedItem("value"))) Then
                    objResourceInfo = New ResourceInfo()

                    If Not IsNothing(objResourceInfo) Then
                        Dim allNames As String = mycnode.Attributes.GetNamedItem("value").Value
                        If (StrComp(allNames, "", CompareMethod.Text) <> 0) Then
                            If (StrComp(pstrResourceType, "Image", CompareMethod.Text) = 0) Then
                                ' Image values are cut at the first asterisk, so "bg.jpg*300*200"
                                ' is stored as "bg.jpg"; sound and video values are kept whole.
                                If (allNames.IndexOf("*") <> -1) Then
                                    allNames = allNames.Substring(0, allNames.IndexOf("*"))
                                End If


                            End If
                            objResourceInfo.Type = pstrResourceType
                            objResourceInfo.Value = allNames
                            pobjResourceList.Add(objResourceInfo)
                            mblnResult = True
                        End If
                        objResourceInfo = Nothing
                    End If
                End If
            Next
            Return mblnResult

        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetResources, " & objException.Source, objException.Message)
        Finally
            If Not IsNothing(mycnode) Then
                mycnode = Nothing
            End If
            If Not IsNothing(objResourceInfo) Then
                objResourceInfo = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' The count is handed to the explorer, and its return value, an IDX file path, comes back
    ''' unchanged; Nothing is returned when an exception occurs.
    ''' </summary>
    Public Function ShowMediaExplorer(ByVal pintInteractivityCount As Integer) As String
        Dim strIDXFilePath As String
        Dim igCount As Integer
        Dim loExplorer As InteractivityExplorer.MediaExplorer
        Try
            igCount = pintInteractivityCount
            strIDXFilePath = ""
            loExplorer = New InteractivityExplorer.MediaExplorer()

            If Not IsNothing(loExplorer) Then
                strIDXFilePath = loExplorer.ShowMediaExplorer(igCount)
            End If
            Return strIDXFilePath
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".ShowMediaExplorer, " & objException.Source, objException.Message)
        Finally
            loExplorer = Nothing
        End Try
    End Function

    Public Function GetInteractionFileName(ByVal pstrInteractionName As String) As String
        Try
            Dim strXMLFileName As String
            Dim strReturnCBName As String


            ' The shipped catalogue is searched first, then MyExamples.dll, both in the IDX
            ' folder.
            strXMLFileName = Utils.mgstrXMLPath & "\ActivitiesCatagories.dll"
            strReturnCBName = GetInteractionCodebaseFileName(pstrInteractionName, strXMLFileName)
            ' A name missing from the first catalogue throws inside the lookup and comes back as
            ' Nothing. StrComp treats Nothing as "", so the second catalogue is tried.
            If StrComp(strReturnCBName, "", CompareMethod.Text) = 0 Then
                strXMLFileName = Utils.mgstrXMLPath & "\MyExamples.dll"
                strReturnCBName = GetInteractionCodebaseFileName(pstrInteractionName, strXMLFileName)
            End If
            Return strReturnCBName
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionFileName, " & objException.Source, objException.Message)
        End Try
    End Function

    'PVCS Bug id 102796
    'When an SWF file is edited and a new interactivity is created,
    'these changes should be reflected in the SWF file too.
    Private Function GetInteractionCodebaseFileName(ByVal pstrInteractionName As String, _
                                                    ByVal pstrXmlFileName As String) As String
        ' Catalogue entry to codebase: the Interaction element with the given name supplies
        ' xmlFile, and that definition, read from the IDX folder with a plain XmlDocument.Load,
        ' supplies its root codebase attribute.
        Dim doc As XmlDocument
        Dim myNode As XmlNode
        Dim strIDXFileName As String
        Dim strXMLCodeBase As String
        Try
            doc = New XmlDocument()
            If Not IsNothing(doc) Then
                If StrComp(Utils.ParseFileName(pstrXmlFileName), "ActivitiesCatagories.dll", CompareMethod.Text) = 0 Then
                    doc.Load(pstrXmlFileName)
                Else
                    doc.Load(pstrXmlFileName)
                End If
                myNode = doc.SelectSingleNode("//Interaction[@name=" & ToXPathLiteral(pstrInteractionName) & "]")
                ' With no matching entry, myNode is Nothing and this line throws; the exception is
                ' logged and Nothing is returned.
                strIDXFileName = myNode.Attributes("xmlFile").Value
                doc = Nothing

                doc = New XmlDocument()
                If Not IsNothing(doc) Then
                    strIDXFileName = Utils.mgstrXMLPath & "\" & strIDXFileName
                    doc.Load(strIDXFileName)
                    If (Not IsNothing(doc.DocumentElement.Attributes("codebase"))) Then
                        strXMLCodeBase = doc.DocumentElement.Attributes("codebase").Value
                    End If
                End If
            End If


            ' Nothing is returned when the definition has no codebase attribute.
            Return strXMLCodeBase

        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionCodebaseFileName, " & objException.Source, objException.Message)
        Finally
            myNode = Nothing
            doc = Nothing


        End Try
    End Function

    ''' <summary>
    ''' Same two-catalogue search as GetInteractionFileName, but it returns the definition's file
    ''' name as written in the catalogue, without the IDX folder in front.
    ''' </summary>
    Public Function GetInteractionIDXSource(ByVal pstrInteractionName As String) As String
        Try
            Dim strXMLFileName As String
            Dim strReturnXMLFileName As String


            strXMLFileName = Utils.mgstrXMLPath & "\ActivitiesCatagories.dll"
            strReturnXMLFileName = GetInteractionXmlFileName(pstrInteractionName, strXMLFileName)
            If StrComp(strReturnXMLFileName, "", CompareMethod.Text) = 0 Then
                strXMLFileName = Utils.mgstrXMLPath & "\MyExamples.dll"
                strReturnXMLFileName = GetInteractionXmlFileName(pstrInteractionName, strXMLFileName)
            End If
            Return strReturnXMLFileName
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionIDXSource, " & objException.Source, objException.Message)
        End Try
    End Function

    Private Function GetInteractionXmlFileName(ByVal pstrInteractionName As String, _
                                               ByVal pstrXmlFileName As String) As String
        Dim doc As XmlDocument
        Dim myNode As XmlNode
        Dim strIDXFileName As String
        Try
            doc = New XmlDocument()
            If Not IsNothing(doc) Then
                If StrComp(Utils.ParseFileName(pstrXmlFileName), "ActivitiesCatagories.dll", CompareMethod.Text) = 0 Then
                    doc.Load(pstrXmlFileName)
                Else
                    doc.Load(pstrXmlFileName)
                End If
                ' The name is turned into an XPath literal, so a name holding a quote still
                ' matches instead of breaking the query.
                myNode = doc.SelectSingleNode("//Interaction[@name=" & ToXPathLiteral(pstrInteractionName) & "]")
                If Not IsNothing(myNode) Then
                    strIDXFileName = myNode.Attributes("xmlFile").Value
                End If
            End If

            ' A name not in this catalogue leaves the result Nothing without throwing, which the
            ' caller treats as "" and answers by trying the next catalogue.
            Return strIDXFileName

        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionXmlFileName, " & objException.Source, objException.Message)
        Finally
            myNode = Nothing
            doc = Nothing
        End Try
    End Function

    ' Builds an XPath string literal that is safe for values holding quotes.
    Private Function ToXPathLiteral(ByVal pstrValue As String) As String
        If IsNothing(pstrValue) Then Return "''"
        ' A value without apostrophes goes in single quotes; one with apostrophes but no double
        ' quotes goes in double quotes, so O'Neil becomes "O'Neil".
        If pstrValue.IndexOf("'") = -1 Then Return "'" & pstrValue & "'"
        If pstrValue.IndexOf("""") = -1 Then Return """" & pstrValue & """"
        ' XPath has no escape sequences, so a value holding both kinds of quote is split at each
        ' apostrophe: a'b"c becomes concat('a',"'",'b"c').
        Return "concat('" & pstrValue.Replace("'", "',""'"",'") & "')"
    End Function

    Public Function CheckFormStatus() As Boolean
        Try
            ' True when the licence has no pending action. An ActionPending of Nothing also counts
            ' as empty in a VB string comparison.
            CheckFormStatus = (LicenseObject.ActionPending = "")
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".CheckFormStatus, " & objException.Source, objException.Message)
        End Try
    End Function

    Public Function CheckLicensePresent() As Boolean
        Try
            Dim blnLicenseExists As Boolean = False
            ' False when the licence has no file on disk, and also when the path is empty or
            ' Nothing, because File.Exists then returns False.
            blnLicenseExists = File.Exists(LicenseObject.LicenseFilePath)
            Return blnLicenseExists
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".CheckLicensePresent, " & objException.Source, objException.Message)
        End Try
    End Function


#If False Then
    ' The licence part counts the interactivities made from each pack but holds no count that
    ' may remain, so this and GetInteractionFromLicense and MainInvoke(TrialOptions) have nothing
    ' to point at and stay out of the build.
    ''' <summary>
    ''' Returns 0 when an exception is caught, the same value as a used-up count.
    ''' </summary>
    Public Function GetInteractionCountFromLicense() As Long
        Try
            GetInteractionCountFromLicense = IBLicensing.Validate.RemainingCountOfLicense
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionCountFromLicense, " & objException.Source, objException.Message)
        End Try
    End Function

#End If

    Public Function GetInteractionDaysFromLicense() As Long
        Try
            ' Reads the extended days of the essential pack; any exception, such as the pack not
            ' being found, gives 0.
            GetInteractionDaysFromLicense = LicenseObject.PackList(LicenseObject.GetEssentialPackIndex).ExtendedDays
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionDaysFromLicense, " & objException.Source, objException.Message)
        End Try
    End Function

#If False Then
    Public Function GetInteractionFromLicense() As Long
        Try
            GetInteractionFromLicense = IBLicensing.Validate.GetInteractionFromLicense
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetInteractionFromLicense, " & objException.Source, objException.Message)
        End Try
    End Function

#End If

    Public Function GetTrialLicense() As Boolean
        Try
            ' The same test as CheckIfTrialVersion, but without updating IsNFR.
            GetTrialLicense = LicenseObject.Mode.ToLower.Equals("trial")
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".GetTrialLicense, " & objException.Source, objException.Message)
        End Try
    End Function

    Public Sub MainInvoke()
        Try
            ' Activation is left entirely to the licence object; a failure is only logged.
            LicenseObject.ActivateProduct()
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".MainInvoke, " & objException.Source, objException.Message)
        End Try
    End Sub

#If False Then
    Public Sub MainInvoke(ByVal invokeType As IBLicensing.Utils.TrialOptions)
        Try
            IBLicensing.Validate.MainInvoke(invokeType)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".MainInvoke, " & objException.Source, objException.Message)
        End Try
    End Sub
#End If

    Public Function Manager_CheckIfTrialVersion() As Boolean
        Try
            ' Goes through CheckIfTrialVersion, so IsNFR is updated as well.
            Manager_CheckIfTrialVersion = Me.CheckIfTrialVersion
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".Manager_CheckIfTrialVersion, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Counts one more insert against the pack of InteractionInfoInst. The result is never
    ''' assigned, so callers get False either way.
    ''' </summary>
    Public Function Manager_UpdateCountLiscense() As Boolean
        Try
            LicenseObject.UpdateInteractivityInsertCount(InteractionInfoInst.Pack)
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".Manager_UpdateCountLiscense, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Both mode tests ignore case. A licence with no mode throws, which leaves the result False
    ''' and IsNFR unchanged.
    ''' </summary>
    Public Function CheckIfTrialVersion() As Boolean
        Try
            CheckIfTrialVersion = LicenseObject.Mode.ToLower.Equals("trial")
            'PVCS Bug id 100796
            'When an NFR key is copied from another system,
            'the installation should open in NFR mode.
            IsNFR = LicenseObject.Mode.ToLower.Equals("nfr")
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".CheckIfTrialVersion, " & objException.Source, objException.Message)
        End Try
    End Function

    Public Function IsValidateLicense() As Boolean
        Try
            ' The licence is valid when it reads and its Essential Pack is activated.
            IsValidateLicense = LicenseObject.ReloadLicenceData() AndAlso LicenseObject.GetEssentialPackIndex >= 0 AndAlso LicenseObject.PackList(LicenseObject.GetEssentialPackIndex).Activated
        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".IsValidateLicense, " & objException.Source, objException.Message)
        End Try
    End Function

    ''' <summary>
    ''' True once the document has been handed to the system to open; False when the licence or the
    ''' file name cannot be resolved or the start throws.
    ''' </summary>
    Public Function ShowTPIDocument() As Boolean
        Try
            ' The third-party integration document, in the install folder
            Process.Start(LicenseObject.ApplicationInstalledPath & "\" & Utils.GetString("TPI_DOCUMENT"))
            ShowTPIDocument = True

        Catch objException As System.Exception
            Utils.LogException(CLASSNAME & ".ShowTPIDocument, " & objException.Source, objException.Message)
        End Try
    End Function

End Class
