Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class rescString

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Everest.rescString", GetType(rescString).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property AboutToExpire() As String
            Get
                Return ResourceManager.GetString("AboutToExpire", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AboutToExpire1() As String
            Get
                Return ResourceManager.GetString("AboutToExpire1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ACTN_NOPERM() As String
            Get
                Return ResourceManager.GetString("ACTN_NOPERM", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Aicc_Compliance() As String
            Get
                Return ResourceManager.GetString("Aicc_Compliance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AICC_Publish() As String
            Get
                Return ResourceManager.GetString("AICC_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AICCPublish() As String
            Get
                Return ResourceManager.GetString("AICCPublish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllreadyOpen_Message() As String
            Get
                Return ResourceManager.GetString("AllreadyOpen_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AssetFolder_label() As String
            Get
                Return ResourceManager.GetString("AssetFolder_label", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AssetOption1_label() As String
            Get
                Return ResourceManager.GetString("AssetOption1_label", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AssetsOption2_label() As String
            Get
                Return ResourceManager.GetString("AssetsOption2_label", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackUpFolder() As String
            Get
                Return ResourceManager.GetString("BackUpFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BBLMS_TabName() As String
            Get
                Return ResourceManager.GetString("BBLMS_TabName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BlankFolder_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("BlankFolder_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BlankSharedObject_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("BlankSharedObject_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelButtonText() As String
            Get
                Return ResourceManager.GetString("CancelButtonText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckVersion_Xml_Path() As String
            Get
                Return ResourceManager.GetString("CheckVersion_Xml_Path", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CIMBUILDER_REGKEY() As String
            Get
                Return ResourceManager.GetString("CIMBUILDER_REGKEY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CIMBUILDERAPPPATH() As String
            Get
                Return ResourceManager.GetString("CIMBUILDERAPPPATH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CIMNotPresent() As String
            Get
                Return ResourceManager.GetString("CIMNotPresent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CloseError_Message() As String
            Get
                Return ResourceManager.GetString("CloseError_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConnectionError() As String
            Get
                Return ResourceManager.GetString("ConnectionError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Contact_link() As String
            Get
                Return ResourceManager.GetString("Contact_link", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Conversion_mesage() As String
            Get
                Return ResourceManager.GetString("Conversion_mesage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyRight_Text() As String
            Get
                Return ResourceManager.GetString("CopyRight_Text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DEACTN_NOPERM() As String
            Get
                Return ResourceManager.GetString("DEACTN_NOPERM", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultAssetFolder() As String
            Get
                Return ResourceManager.GetString("DefaultAssetFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteError_Message() As String
            Get
                Return ResourceManager.GetString("DeleteError_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteInteractivity_Message() As String
            Get
                Return ResourceManager.GetString("DeleteInteractivity_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmailAddressLengthCheck() As String
            Get
                Return ResourceManager.GetString("EmailAddressLengthCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmptyCIMFilePath() As String
            Get
                Return ResourceManager.GetString("EmptyCIMFilePath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnterEmailAddress() As String
            Get
                Return ResourceManager.GetString("EnterEmailAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnterIPAddressText() As String
            Get
                Return ResourceManager.GetString("EnterIPAddressText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EnterUserName() As String
            Get
                Return ResourceManager.GetString("EnterUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorFileOpen_Message() As String
            Get
                Return ResourceManager.GetString("ErrorFileOpen_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorStartApplication_Message() As String
            Get
                Return ResourceManager.GetString("ErrorStartApplication_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EvalVersion() As String
            Get
                Return ResourceManager.GetString("EvalVersion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Everest() As String
            Get
                Return ResourceManager.GetString("Everest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Everest_RunningAlready() As String
            Get
                Return ResourceManager.GetString("Everest_RunningAlready", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExpiryNotificationExpired() As String
            Get
                Return ResourceManager.GetString("ExpiryNotificationExpired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExpiryRenew() As String
            Get
                Return ResourceManager.GetString("ExpiryRenew", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EXTENDED_DAYS() As String
            Get
                Return ResourceManager.GetString("EXTENDED_DAYS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FILE_LOADING_ERROR() As String
            Get
                Return ResourceManager.GetString("FILE_LOADING_ERROR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileName_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("FileName_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileNotPresent() As String
            Get
                Return ResourceManager.GetString("FileNotPresent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Final_Button_gradient() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Final_Button_gradient", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Flash_Shared_Object_Tracking() As String
            Get
                Return ResourceManager.GetString("Flash_Shared_Object_Tracking", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FlashPlayerCheck() As String
            Get
                Return ResourceManager.GetString("FlashPlayerCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FolderName_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("FolderName_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Font_Size() As String
            Get
                Return ResourceManager.GetString("Font_Size", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FormBackColor() As String
            Get
                Return ResourceManager.GetString("FormBackColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FormButtonColor() As String
            Get
                Return ResourceManager.GetString("FormButtonColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FormButtonMouseOverColor() As String
            Get
                Return ResourceManager.GetString("FormButtonMouseOverColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FormDisabledGreyColor() As String
            Get
                Return ResourceManager.GetString("FormDisabledGreyColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FormGreyButtonColor() As String
            Get
                Return ResourceManager.GetString("FormGreyButtonColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FormTitleColor() As String
            Get
                Return ResourceManager.GetString("FormTitleColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GotomyRaptivity() As String
            Get
                Return ResourceManager.GetString("GotomyRaptivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GS_Saved() As String
            Get
                Return ResourceManager.GetString("GS_Saved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Height_Restriction() As String
            Get
                Return ResourceManager.GetString("Height_Restriction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeightZero_Message() As String
            Get
                Return ResourceManager.GetString("HeightZero_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTML() As String
            Get
                Return ResourceManager.GetString("HTML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTML5Publish() As String
            Get
                Return ResourceManager.GetString("HTML5Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTML5PublishCompleted() As String
            Get
                Return ResourceManager.GetString("HTML5PublishCompleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Html5PublishError() As String
            Get
                Return ResourceManager.GetString("Html5PublishError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTML5PublishFolder() As String
            Get
                Return ResourceManager.GetString("HTML5PublishFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IDXExtension() As String
            Get
                Return ResourceManager.GetString("IDXExtension", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property INI_File_Path() As String
            Get
                Return ResourceManager.GetString("INI_File_Path", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstallConverter() As String
            Get
                Return ResourceManager.GetString("InstallConverter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InteractionModelDescText() As String
            Get
                Return ResourceManager.GetString("InteractionModelDescText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InteractivityDoesNotSupport() As String
            Get
                Return ResourceManager.GetString("InteractivityDoesNotSupport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InteractivityReplace_Message() As String
            Get
                Return ResourceManager.GetString("InteractivityReplace_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InteractivityRestriction_Message() As String
            Get
                Return ResourceManager.GetString("InteractivityRestriction_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InteractivityViewer_Message() As String
            Get
                Return ResourceManager.GetString("InteractivityViewer_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InteractivityViewerText() As String
            Get
                Return ResourceManager.GetString("InteractivityViewerText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalid_FileName() As String
            Get
                Return ResourceManager.GetString("Invalid_FileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidCIMFile_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("InvalidCIMFile_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidFile_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("InvalidFile_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidLicense_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("InvalidLicense_ErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JavaScript_Tracking() As String
            Get
                Return ResourceManager.GetString("JavaScript_Tracking", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JavaScriptUrl() As String
            Get
                Return ResourceManager.GetString("JavaScriptUrl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Left_Restriction() As String
            Get
                Return ResourceManager.GetString("Left_Restriction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LMS_Link() As String
            Get
                Return ResourceManager.GetString("LMS_Link", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LMS_Publish() As String
            Get
                Return ResourceManager.GetString("LMS_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LMS_SETTINGS_MSG() As String
            Get
                Return ResourceManager.GetString("LMS_SETTINGS_MSG", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LMS_TabName() As String
            Get
                Return ResourceManager.GetString("LMS_TabName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MFO_Publish() As String
            Get
                Return ResourceManager.GetString("MFO_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MFO_Publish_Msg() As String
            Get
                Return ResourceManager.GetString("MFO_Publish_Msg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Min_Height() As String
            Get
                Return ResourceManager.GetString("Min_Height", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Min_Height_Restriction() As String
            Get
                Return ResourceManager.GetString("Min_Height_Restriction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Min_Width() As String
            Get
                Return ResourceManager.GetString("Min_Width", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Min_Width_Restriction() As String
            Get
                Return ResourceManager.GetString("Min_Width_Restriction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MissingResources() As String
            Get
                Return ResourceManager.GetString("MissingResources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mobile_Publish() As String
            Get
                Return ResourceManager.GetString("Mobile_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mobile_Publish_Msg() As String
            Get
                Return ResourceManager.GetString("Mobile_Publish_Msg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MyRaptivityInteractionModel() As String
            Get
                Return ResourceManager.GetString("MyRaptivityInteractionModel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewInteractivity() As String
            Get
                Return ResourceManager.GetString("NewInteractivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewInteractivity1() As String
            Get
                Return ResourceManager.GetString("NewInteractivity1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewInteractivitymodel() As String
            Get
                Return ResourceManager.GetString("NewInteractivitymodel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewMyRaptivity() As String
            Get
                Return ResourceManager.GetString("NewMyRaptivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NFR_Publish() As String
            Get
                Return ResourceManager.GetString("NFR_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NFR_Publish_Onload() As String
            Get
                Return ResourceManager.GetString("NFR_Publish_Onload", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property No_LMS_Found_Notes() As String
            Get
                Return ResourceManager.GetString("No_LMS_Found_Notes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoInteractivity() As String
            Get
                Return ResourceManager.GetString("NoInteractivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotifyAlertIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NotifyAlertIcon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property NotifyClose() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NotifyClose", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property OpenedInteractivities() As String
            Get
                Return ResourceManager.GetString("OpenedInteractivities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OpenExistingInteractivity() As String
            Get
                Return ResourceManager.GetString("OpenExistingInteractivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property outputFormat() As String
            Get
                Return ResourceManager.GetString("outputFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OverWrite_Message_PartI() As String
            Get
                Return ResourceManager.GetString("OverWrite_Message_PartI", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OverWrite_Message_PartII() As String
            Get
                Return ResourceManager.GetString("OverWrite_Message_PartII", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PackVersionCheck() As String
            Get
                Return ResourceManager.GetString("PackVersionCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PackVersionCheck1() As String
            Get
                Return ResourceManager.GetString("PackVersionCheck1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PartnerCopyText() As String
            Get
                Return ResourceManager.GetString("PartnerCopyText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property powerpackname() As String
            Get
                Return ResourceManager.GetString("powerpackname", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProblemUpdateIPAddressText() As String
            Get
                Return ResourceManager.GetString("ProblemUpdateIPAddressText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Provide_Image() As String
            Get
                Return ResourceManager.GetString("Provide_Image", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Publish_complete_message() As String
            Get
                Return ResourceManager.GetString("Publish_complete_message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property publish_screen_topbar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("publish_screen_topbar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Publish_to_LMS_Notes() As String
            Get
                Return ResourceManager.GetString("Publish_to_LMS_Notes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Publish_with_tracking() As String
            Get
                Return ResourceManager.GetString("Publish_with_tracking", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublishAsSCO() As String
            Get
                Return ResourceManager.GetString("PublishAsSCO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublishAsSFO() As String
            Get
                Return ResourceManager.GetString("PublishAsSFO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublishButton_Text() As String
            Get
                Return ResourceManager.GetString("PublishButton_Text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PUBLISHED_SUCCESSFULLY() As String
            Get
                Return ResourceManager.GetString("PUBLISHED_SUCCESSFULLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PUBLISHED_TO_LMS() As String
            Get
                Return ResourceManager.GetString("PUBLISHED_TO_LMS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PUBLISHED_UNSUCCESSFULLY() As String
            Get
                Return ResourceManager.GetString("PUBLISHED_UNSUCCESSFULLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublishManifestFile() As String
            Get
                Return ResourceManager.GetString("PublishManifestFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublishNote() As String
            Get
                Return ResourceManager.GetString("PublishNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublishSave_Message() As String
            Get
                Return ResourceManager.GetString("PublishSave_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RAPTIVITY_CLOSING() As String
            Get
                Return ResourceManager.GetString("RAPTIVITY_CLOSING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RAPTIVITY_COREPACK() As String
            Get
                Return ResourceManager.GetString("RAPTIVITY_COREPACK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RAPTIVITY_PATH() As String
            Get
                Return ResourceManager.GetString("RAPTIVITY_PATH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RAPTIVITY_REGKEY() As String
            Get
                Return ResourceManager.GetString("RAPTIVITY_REGKEY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RaptivityUserRegistration() As String
            Get
                Return ResourceManager.GetString("RaptivityUserRegistration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RegistrationFailed() As String
            Get
                Return ResourceManager.GetString("RegistrationFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Resources_err() As String
            Get
                Return ResourceManager.GetString("Resources_err", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveInteractivity_Message() As String
            Get
                Return ResourceManager.GetString("SaveInteractivity_Message", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveInteractivityIfNo() As String
            Get
                Return ResourceManager.GetString("SaveInteractivityIfNo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveInteractivtyIfChanges() As String
            Get
                Return ResourceManager.GetString("SaveInteractivtyIfChanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Scorm_2004_Compliance() As String
            Get
                Return ResourceManager.GetString("Scorm_2004_Compliance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Scorm_Aicc_Publish() As String
            Get
                Return ResourceManager.GetString("Scorm_Aicc_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCORM_AICC_Tracking_Notes() As String
            Get
                Return ResourceManager.GetString("SCORM_AICC_Tracking_Notes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Scorm_Compliance() As String
            Get
                Return ResourceManager.GetString("Scorm_Compliance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCORM1_2_Publish() As String
            Get
                Return ResourceManager.GetString("SCORM1_2_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCORM1_2Publish() As String
            Get
                Return ResourceManager.GetString("SCORM1_2Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCORM2004_Publish() As String
            Get
                Return ResourceManager.GetString("SCORM2004_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCORM2004Publish() As String
            Get
                Return ResourceManager.GetString("SCORM2004Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCORMAICC_TabName() As String
            Get
                Return ResourceManager.GetString("SCORMAICC_TabName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScriptFlash_TabName() As String
            Get
                Return ResourceManager.GetString("ScriptFlash_TabName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelectAssetoption_label() As String
            Get
                Return ResourceManager.GetString("SelectAssetoption_label", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelectCountry() As String
            Get
                Return ResourceManager.GetString("SelectCountry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelectOutput() As String
            Get
                Return ResourceManager.GetString("SelectOutput", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelectPath() As String
            Get
                Return ResourceManager.GetString("SelectPath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sendto_label() As String
            Get
                Return ResourceManager.GetString("Sendto_label", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SendToPathEmpty() As String
            Get
                Return ResourceManager.GetString("SendToPathEmpty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERIAL_KEY() As String
            Get
                Return ResourceManager.GetString("SERIAL_KEY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERVER_MESSAGE() As String
            Get
                Return ResourceManager.GetString("SERVER_MESSAGE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERVER_PATH() As String
            Get
                Return ResourceManager.GetString("SERVER_PATH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERVER_SETTINGS() As String
            Get
                Return ResourceManager.GetString("SERVER_SETTINGS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERVER_SETTINGS_DONE() As String
            Get
                Return ResourceManager.GetString("SERVER_SETTINGS_DONE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERVER_SETTINGS_ERROR() As String
            Get
                Return ResourceManager.GetString("SERVER_SETTINGS_ERROR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SERVER_XML_FILENAME() As String
            Get
                Return ResourceManager.GetString("SERVER_XML_FILENAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SettingSavedText() As String
            Get
                Return ResourceManager.GetString("SettingSavedText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SFO_Publish() As String
            Get
                Return ResourceManager.GetString("SFO_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SFO_Publish_Msg() As String
            Get
                Return ResourceManager.GetString("SFO_Publish_Msg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SFOError() As String
            Get
                Return ResourceManager.GetString("SFOError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Shared_Object_Tracking() As String
            Get
                Return ResourceManager.GetString("Shared_Object_Tracking", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size_Text1_HTML5() As String
            Get
                Return ResourceManager.GetString("Size_Text1_HTML5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size_Text2_HTML5() As String
            Get
                Return ResourceManager.GetString("Size_Text2_HTML5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size_Text3_HTML5() As String
            Get
                Return ResourceManager.GetString("Size_Text3_HTML5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size_Text4_HTML5() As String
            Get
                Return ResourceManager.GetString("Size_Text4_HTML5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size_Title_HTML5_Tip() As String
            Get
                Return ResourceManager.GetString("Size_Title_HTML5_Tip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartUpText() As String
            Get
                Return ResourceManager.GetString("StartUpText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Stopfp_file() As String
            Get
                Return ResourceManager.GetString("Stopfp_file", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str217() As String
            Get
                Return ResourceManager.GetString("str217", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str218() As String
            Get
                Return ResourceManager.GetString("str218", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SuccessfulUserRegistration() As String
            Get
                Return ResourceManager.GetString("SuccessfulUserRegistration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThumbnailImagePath() As String
            Get
                Return ResourceManager.GetString("ThumbnailImagePath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tincan_Publish() As String
            Get
                Return ResourceManager.GetString("Tincan_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TinCanUrl() As String
            Get
                Return ResourceManager.GetString("TinCanUrl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Toolstriphelp() As String
            Get
                Return ResourceManager.GetString("Toolstriphelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripOpen() As String
            Get
                Return ResourceManager.GetString("ToolstripOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripPublish() As String
            Get
                Return ResourceManager.GetString("ToolstripPublish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripRedo() As String
            Get
                Return ResourceManager.GetString("ToolstripRedo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripSave() As String
            Get
                Return ResourceManager.GetString("ToolstripSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripSaveAs() As String
            Get
                Return ResourceManager.GetString("ToolstripSaveAs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripSaveExm() As String
            Get
                Return ResourceManager.GetString("ToolstripSaveExm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripSetting() As String
            Get
                Return ResourceManager.GetString("ToolstripSetting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripSpellcheck() As String
            Get
                Return ResourceManager.GetString("ToolstripSpellcheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripUndo() As String
            Get
                Return ResourceManager.GetString("ToolstripUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripUpgrade() As String
            Get
                Return ResourceManager.GetString("ToolstripUpgrade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripView() As String
            Get
                Return ResourceManager.GetString("ToolstripView", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToolstripWritetosupp() As String
            Get
                Return ResourceManager.GetString("ToolstripWritetosupp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Top_Restriction() As String
            Get
                Return ResourceManager.GetString("Top_Restriction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking() As String
            Get
                Return ResourceManager.GetString("Tracking", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Data_Aicc() As String
            Get
                Return ResourceManager.GetString("Tracking_Data_Aicc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Data_FlashShared() As String
            Get
                Return ResourceManager.GetString("Tracking_Data_FlashShared", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Data_Javascript() As String
            Get
                Return ResourceManager.GetString("Tracking_Data_Javascript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Data_Scorm2004() As String
            Get
                Return ResourceManager.GetString("Tracking_Data_Scorm2004", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Data_Scrom12() As String
            Get
                Return ResourceManager.GetString("Tracking_Data_Scrom12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Data_Tincan() As String
            Get
                Return ResourceManager.GetString("Tracking_Data_Tincan", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_HTML() As String
            Get
                Return ResourceManager.GetString("Tracking_HTML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_HTML_Publish() As String
            Get
                Return ResourceManager.GetString("Tracking_HTML_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Notes() As String
            Get
                Return ResourceManager.GetString("Tracking_Notes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Shared_Object() As String
            Get
                Return ResourceManager.GetString("Tracking_Shared_Object", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_SO_Publish() As String
            Get
                Return ResourceManager.GetString("Tracking_SO_Publish", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Title_tip_Aicc() As String
            Get
                Return ResourceManager.GetString("Tracking_Title_tip_Aicc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Title_tip_FlashShared() As String
            Get
                Return ResourceManager.GetString("Tracking_Title_tip_FlashShared", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Title_tip_Javascript() As String
            Get
                Return ResourceManager.GetString("Tracking_Title_tip_Javascript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Title_tip_Scorm12() As String
            Get
                Return ResourceManager.GetString("Tracking_Title_tip_Scorm12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Title_tip_Scorm2004() As String
            Get
                Return ResourceManager.GetString("Tracking_Title_tip_Scorm2004", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tracking_Title_tip_Tincan() As String
            Get
                Return ResourceManager.GetString("Tracking_Title_tip_Tincan", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpdateAd_XML() As String
            Get
                Return ResourceManager.GetString("UpdateAd_XML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Updated_Version() As String
            Get
                Return ResourceManager.GetString("Updated_Version", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpdateScreenColorCode() As String
            Get
                Return ResourceManager.GetString("UpdateScreenColorCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpgradeAlready() As String
            Get
                Return ResourceManager.GetString("UpgradeAlready", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpgradeConfirmation() As String
            Get
                Return ResourceManager.GetString("UpgradeConfirmation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserNameLengthCheck() As String
            Get
                Return ResourceManager.GetString("UserNameLengthCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VALID_IPADDRESS() As String
            Get
                Return ResourceManager.GetString("VALID_IPADDRESS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ValidEmailAddress() As String
            Get
                Return ResourceManager.GetString("ValidEmailAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ValidUserName() As String
            Get
                Return ResourceManager.GetString("ValidUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Version() As String
            Get
                Return ResourceManager.GetString("Version", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewAllBlogs() As String
            Get
                Return ResourceManager.GetString("ViewAllBlogs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewAllDiscussion() As String
            Get
                Return ResourceManager.GetString("ViewAllDiscussion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewAllVideo() As String
            Get
                Return ResourceManager.GetString("ViewAllVideo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Width_Restriction() As String
            Get
                Return ResourceManager.GetString("Width_Restriction", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
