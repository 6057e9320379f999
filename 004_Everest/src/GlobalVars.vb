' Shared application state and string constants for the whole program. Public fields hold the
' controller, models, views and forms, so any code can reach them without passing references. Each
' field starts as Nothing and stays so until some code assigns it, so it must be set before use.
' The constants give the XML root, node and attribute names for the recent-file lists and the
' settings documents, the command names and the license type strings.
Imports REngineChabby
Imports REngineInteractionManager
Imports Everest.InteractivityModel
Imports Everest.InteractivityExplorerView
Imports Everest.ApplicationController
Imports Everest.EverestMain
Imports Everest.InteractivitySettingView
Imports Everest.PublishSettingsView
Imports Everest.StartupView
Imports Everest.InteractivityEditorView
Imports Everest.CorePanelView
Imports Everest.MyRaptivityExplorerView
Imports Everest.MyRaptivityIntegratorModule

''' <summary>
''' Module members are implicitly Shared and can be used by their bare names anywhere in the
''' project.
''' </summary>
Module GlobalVars
    Public ApplicationControllerInst As ApplicationController
    Public InteractivityManagerInst As InteractivityManagerModel
    Public InteractivityInst As InteractivityModel
    ''' <summary>
    ''' The type is namespace-qualified because the field has the same name as the type.
    ''' </summary>
    Public InteractionManager As REngineInteractionManager.InteractionManager
    Public EverestMainInst As EverestMain
    Public objfrmUserRegistration As frmUserRegistration
    Public StartupViewInst As StartupView
    Public MenuToolbarViewInst As MenuToolbarView
    Public InteractivityEditorViewInst As InteractivityEditorView
    Public InteractivityExplorerViewInst As InteractivityExplorerView
    Public InteractivitySettingViewInst As InteractivitySettingView
    Public PublishSettingsViewInst As PublishSettingsView
    Public CorePanelViewObject As CorePanelView
    Public MyRaptivityExplorerViewInst As MyRaptivityExplorerView
    Public MyRaptivityIntegratorInst As MyRaptivityIntegrator
    Public frmPublishInst As frmPublish
    ''' <summary>
    ''' Const values are copied into each place that uses them, so a change only takes effect in
    ''' code that is recompiled.
    ''' </summary>
    Public Const CONST_VERSION As String = "4.6.3006.2007"
    Public Const CONST_RECENTCOUNT As Integer = 4
    Public Const CONST_CIM_RECENTCOUNT As Integer = 12
    Public Const CONST_INTIALDIRECTORY As String = "C:\My Documents"
    ''' <summary>
    ''' Unlike its neighbours, this is a writable Object field rather than a Const, so any code can
    ''' replace its value at runtime.
    ''' </summary>
    Public CONST_RAPTIVITYONTHEWEB_URL As Object = "www.elearningtool.example"
    ''' <summary>
    ''' These attribute names are shared by the Interactivity and the CIM recent lists.
    ''' </summary>
    Public Const CONST_ATTR_NAME As String = "name"
    Public Const CONST_ATTR_PATH As String = "path"
    Public Const CONST_ATRR_DATE As String = "date"
    Public Const CONST_ATTR_IMPORTEXPORTFLAG As String = "importexportflag"

    'Recent Interactivity Node, root and attributes
    Public Const CONST_RECENT_ROOT As String = "RecentInteractivities"
    ''' <summary>
    ''' The value is the same string as CONST_INTERACTIVITY_ROOT but serves a different role, so a
    ''' change to one does not change the other.
    ''' </summary>
    Public Const CONST_RECENT_NODENAME As String = "Interactivity"

    'Common root and nodenames
    Public Const CONST_INTERACTIVITY_ROOT As String = "Interactivity"
    ''' <summary>
    ''' CONST_CIM_NODENAME has the same value, so both document kinds use a node with the same name.
    ''' </summary>
    Public Const CONST_INTERACTIVITY_NODENAME As String = "Settings"

    'Interactity settings Node, attributes
    Public Const CONST_INTERACTIVITY_ATTR_VERSION As String = "version"
    Public Const CONST_INTERACTIVITY_e_VERSION As String = "eVersion"
    Public Const CONST_INTERACTIVITY_ATTR_SWFNAME As String = "swfName"
    Public Const CONST_INTERACTIVITY_ATTR_DLLNAME As String = "dllName"
    Public Const CONST_INTERACTIVITY_ATTR_HEIGHT As String = "height"
    Public Const CONST_INTERACTIVITY_ATTR_WIDTH As String = "width"
    Public Const CONST_INTERACTIVITY_ATTR_LEFT As String = "left"
    Public Const CONST_INTERACTIVITY_ATTR_TOP As String = "top"
    Public Const CONST_INTERACTIVITY_ATTR_SWFWIDTH As String = "swfWidth"
    Public Const CONST_INTERACTIVITY_ATTR_SWFHEIGHT As String = "swfHeight"
    ''' <summary>
    ''' XML names are case-sensitive, so the mixed-case spelling must match what is already stored
    ''' in existing files.
    ''' </summary>
    Public Const CONST_INTERACTIVITY_ATTR_OUTPUTTYPE As String = "outPutType"

    'CIM root and nodenames
    Public Const CONST_CIM_ROOT As String = "CIM"
    Public Const CONST_CIM_NODENAME As String = "Settings"

    'CIM Node, attributes
    Public Const CONST_CIM_ATTR_VERSION As String = "version"
    Public Const CONST_CIM_ATTR_SWFNAME As String = "swfName"
    Public Const CONST_CIM_ATTR_DLLNAME As String = "dllName"
    Public Const CONST_CIM_ATTR_HEIGHT As String = "height"
    Public Const CONST_CIM_ATTR_WIDTH As String = "width"
    Public Const CONST_CIM_ATTR_LEFT As String = "left"
    Public Const CONST_CIM_ATTR_TOP As String = "top"
    Public Const CONST_CIM_ATTR_SWFWIDTH As String = "swfWidth"
    Public Const CONST_CIM_ATTR_SWFHEIGHT As String = "swfHeight"
    Public Const CONST_CIM_ATTR_OUTPUTTYPE As String = "outPutType"

    'Recent Custom Media Files
    Public Const CONST_CIMRECENT_ROOT As String = "RecentCIM"
    ''' <summary>
    ''' The value is the same string as CONST_CIM_ROOT.
    ''' </summary>
    Public Const CONST_CIMRECENT_NODENAME As String = "CIM"
    ''' <summary>
    ''' The values match VB's Boolean-to-Integer conversion: CInt(True) is -1 and CInt(False) is 0,
    ''' so the enum can be compared with converted Boolean flags.
    ''' </summary>
    Public Enum IsSaved As Integer
        Saved = -1
        unsaved = 0
    End Enum
    'Command Manager commands
    Public Const CMD_STARTAPP As String = "StartApp"
    Public Const CMD_LOADINTERACTIVITY As String = "LoadInteractivity"
    Public Const CMD_NEWINTERACTIVITY As String = "NewInteractivity"
    Public Const CMD_SAVEINTERACTIVITY As String = "SaveInteractivity"
    Public Const CMD_SAVEASINTERACTIVITY As String = "SaveAsInteractivity"
    Public Const CMD_DONOTSAVEUNTITELED As String = "DonotSaveUntiteld"
    Public Const CMD_DELTEINTERACTIVITY As String = "DeleteInteractivity"
    Public Const CMD_CLOSEINTERACTIVITY As String = "CloseInteractivity"
    Public Const CMD_DETAILEDCUSTOMIZATION As String = "DetailedCustomization"
    Public Const CMD_WIZARDCUSTOMIZATION As String = "ExpressCustomization"
    Public Const CMD_SHOWSTARTUP As String = "ShowStartup"
    Public Const CMD_INTERACTIVITYSETTINGSCHANGED As String = "InteractivitySettingChanged"
    Public Const CMD_ACCEPTPUBLISHSETTINGS As String = "AcceptPublishSettings"
    Public Const CMD_PUBLISH As String = "Publish"
    Public Const CMD_PREVIEW As String = "Preview"
    Public Const CMD_EXIT As String = "Exit"
    Public Const CMD_SHOWABOUTEVEREST As String = "ShowAboutEverest"
    Public Const CMD_SHOWHELP As String = "ShowHelp"
    Public Const CMD_SHOWTPI As String = "ThirdPartyIntegration"
    Public Const CMD_NEWUSINGCIM As String = "OpenNewUsingCIMFIle"
    Public Const CMD_OPENMYRAPTIVITYEXPLORER As String = "OpenMyRaptivityExplorer"
    Public Const CMD_GETHELPOFCIMFROMIB As String = "GetHelpFromCIMFromIB"

    'License Type
    Public Const LIC_CORPORATE As String = "Corporate"
    Public Const LIC_REGULAR As String = "Regular"
    ''' <summary>
    ''' The count defaults to 0 until some code assigns it.
    ''' </summary>
    Public AllowedInteractivityCount As Integer
    ''' <summary>
    ''' The name defaults to Nothing until some code assigns it.
    ''' </summary>
    Public OldSWFName As String
End Module
