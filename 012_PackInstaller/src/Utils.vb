Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports REnginePathManager.REnginePathManager

''' <summary>
''' Shared state and helpers of the pack installer: the command-line parts of the pack being
''' installed, the pack's config file (i_Config.xml in the pack source folder), the program's
''' settings (resources.xml beside the running program) and the pack metadata file they name.
''' </summary>
Public Class Utils

#Region "VARIABLE DECLARATIONS"
    Const CLASSNAME As String = "Utils"

    ''' <summary>
    ''' command-line parts split on "$$": 1 pack name, 2 pack source folder, 3 action
    ''' (INSTALL, UPDATE or UNINSTALL), 4 destination path
    ''' </summary>
    Public Shared PackInfo() As String

    ''' <summary>
    ''' whether the pack was found in the pack metadata by the last IsIMPackExists
    ''' </summary>
    Public Shared IsPackPresent As Boolean

    ''' <summary>
    ''' the pack config file loaded by LoadConfigFile
    ''' </summary>
    Public Shared XmlConfigDocument As XmlDocument

    ''' <summary>
    ''' the program's install folder, as the settings name it
    ''' </summary>
    Public Shared BelrivoApplicationPath As String

    ''' <summary>
    ''' full path of the pack metadata file (PackMetaData.xml) that the program reads
    ''' </summary>
    Public Shared PackXMLPath As String

    'the program's settings
    Private Shared _iniManager As INIFile

    Private Shared _resourceManager As New System.Resources.ResourceManager("Pack_Installer.Resource", _
                                            System.Reflection.Assembly.GetExecutingAssembly())
#End Region

    ''' Function Name       :   GetString
    ''' Method              :   Public
    ''' Parameters IN       :   String, resource id
    ''' Return              :   String from the resource file
    Public Shared Function GetString(ByVal prmsId As String) As String
        Try
            Return _resourceManager.GetString(prmsId)
        Catch ex As Exception
            LogException(CLASSNAME & ".GetString, " & ex.Source, ex.Message)
            Return ""
        End Try
    End Function

    ''' Function Name       :   LogException
    ''' Method              :   Public
    ''' Purpose             :   appends the error to Setup_ErrorLog.txt in the common application
    '''                         data folder, beside the pack registry manager's log
    Public Shared Sub LogException(ByVal pstrErrorSource As String, ByVal pstrErrorDescription As String)
        Dim lstrFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo"
        Dim lobjWriter As StreamWriter = Nothing
        Try
            If Not Directory.Exists(lstrFolder) Then Directory.CreateDirectory(lstrFolder)
            lobjWriter = File.AppendText(lstrFolder & "\Setup_ErrorLog.txt")
            lobjWriter.WriteLine("Error occured on : " & DateTime.Now.ToString())
            lobjWriter.WriteLine("Source : " & pstrErrorSource)
            lobjWriter.WriteLine("Error Description : " & pstrErrorDescription & Environment.NewLine)
        Catch ex As Exception
        Finally
            If Not lobjWriter Is Nothing Then lobjWriter.Close()
        End Try
    End Sub

    ''' Function Name       :   GetBelrivoApplicationPath
    ''' Method              :   Public
    ''' Return              :   String, the program's install folder
    ''' Purpose             :   reads the program's settings (resources.xml beside the running
    '''                         program) and sets BelrivoApplicationPath from them
    Public Shared Function GetBelrivoApplicationPath() As String
        Try
            _iniManager = New INIFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "resources.xml"))
            If _iniManager.parseINIFile() Then
                BelrivoApplicationPath = _iniManager.ApplicationInstallPath
            End If
        Catch ex As Exception
            LogException(CLASSNAME & ".GetBelrivoApplicationPath, " & ex.Source, ex.Message)
        End Try
        Return BelrivoApplicationPath
    End Function

    ''' Function Name       :   GetIMPackMetaDataPath
    ''' Method              :   Public
    ''' Return              :   String, the pack metadata file path
    ''' Purpose             :   sets PackXMLPath to the pack metadata file in the interactivities
    '''                         folder that the settings name
    Public Shared Function GetIMPackMetaDataPath() As String
        Try
            PackXMLPath = _iniManager.InteractivitesFolder & "\" & GetString("PACKXML_FILENAME")
        Catch ex As Exception
            LogException(CLASSNAME & ".GetIMPackMetaDataPath, " & ex.Source, ex.Message)
        End Try
        Return PackXMLPath
    End Function

    ''' Function Name       :   SetPathVariables
    ''' Method              :   Public
    ''' Purpose             :   records the application path and the pack metadata path under the
    '''                         program's registry key (the settings name it), where the program
    '''                         looks for the installed packs
    Public Shared Sub SetPathVariables()
        Dim lobjKey As RegistryKey = Nothing
        Try
            lobjKey = Registry.LocalMachine.CreateSubKey(_iniManager.RegistryKey)
            lobjKey.SetValue("ApplicationPath", BelrivoApplicationPath)
            lobjKey.SetValue("IMPackMetaDataPath", PackXMLPath)
        Catch ex As Exception
            LogException(CLASSNAME & ".SetPathVariables, " & ex.Source, ex.Message)
        Finally
            If Not lobjKey Is Nothing Then lobjKey.Close()
        End Try
    End Sub

    ''' Function Name       :   UpdatePackMetaDataStatus
    ''' Method              :   Public
    ''' Purpose             :   once the last pack is removed and the metadata file deleted, the
    '''                         recorded metadata path is removed so that no pack is looked for
    Public Shared Sub UpdatePackMetaDataStatus()
        Dim lobjKey As RegistryKey = Nothing
        Try
            IsPackPresent = False
            lobjKey = Registry.LocalMachine.OpenSubKey(_iniManager.RegistryKey, True)
            If Not lobjKey Is Nothing Then
                lobjKey.DeleteValue("IMPackMetaDataPath", False)
            End If
        Catch ex As Exception
            LogException(CLASSNAME & ".UpdatePackMetaDataStatus, " & ex.Source, ex.Message)
        Finally
            If Not lobjKey Is Nothing Then lobjKey.Close()
        End Try
    End Sub

    ''' Function Name       :   LoadXML
    ''' Method              :   Public
    ''' Parameters IN       :   String, file path
    ''' Return              :   XmlDocument, Nothing when the file is missing or not XML
    Public Shared Function LoadXML(ByVal prmsFilePath As String) As XmlDocument
        Dim lobjXmlDoc As XmlDocument
        Try
            If File.Exists(prmsFilePath) = False Then Return Nothing
            lobjXmlDoc = New XmlDocument()
            lobjXmlDoc.Load(prmsFilePath)
            Return lobjXmlDoc
        Catch ex As Exception
            LogException(CLASSNAME & ".LoadXML, " & ex.Source, ex.Message)
            Return Nothing
        End Try
    End Function

    ''' Function Name       :   LoadConfigFile
    ''' Method              :   Public
    ''' Purpose             :   loads the pack config file (i_Config.xml) from the pack source
    '''                         folder, PackInfo(2), into XmlConfigDocument
    Public Shared Sub LoadConfigFile()
        Try
            XmlConfigDocument = LoadXML(PackInfo(2) & "\" & GetString("CONFIG_FILENAME"))
        Catch ex As Exception
            XmlConfigDocument = Nothing
            LogException(CLASSNAME & ".LoadConfigFile, " & ex.Source, ex.Message)
        End Try
    End Sub

    ''' Function Name       :   IsPackNamePresent
    ''' Method              :   Public
    ''' Parameters IN       :   XmlDocument, pack metadata; String, pack name
    ''' Return              :   Boolean, whether a pack node of that name is in the metadata
    Public Shared Function IsPackNamePresent(ByVal prmXmlDoc As XmlDocument, ByVal prmsPackName As String) As Boolean
        Try
            If IsNothing(prmXmlDoc) Then Return False
            Return Not IsNothing(prmXmlDoc.DocumentElement.SelectSingleNode("//" & GetString("PACK_XMLNODE") & _
                                                        "[@" & GetString("ATTR_NAME") & "='" & prmsPackName & "']"))
        Catch ex As Exception
            LogException(CLASSNAME & ".IsPackNamePresent, " & ex.Source, ex.Message)
            Return False
        End Try
    End Function

End Class
