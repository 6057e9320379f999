Imports System.IO
Imports Microsoft.Win32
Imports RaptivityObjects

''' <summary>
''' Lays out data/ once in a temporary run folder (encrypted as the build does), places the tile and
''' menu assemblies where the explorer loads them, points the settings and the pack metadata registry
''' value at it, hands the licence object its settings, and starts 014 as the explorer does. The
''' all-users folder (My Favorites, My Examples, My Theories) is the laid-out ProgramData's.
''' </summary>
Public Module ExplorerData
    Public RunFolder As String
    Public AllUsersIDX As String
    Private mblnStarted As Boolean

    Public Sub Start()
        If mblnStarted Then Exit Sub
        mblnStarted = True
        Dim strBin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim strRepo As String = strBin
        Do Until File.Exists(Path.Combine(strRepo, "data", "encrypt.lst"))
            strRepo = Path.GetDirectoryName(strRepo.TrimEnd("/"c, "\"c))
        Loop
        Dim strTemp As String = Path.Combine(Path.GetTempPath(), "explorer-tests-" & Guid.NewGuid().ToString("N"))
        RunFolder = Path.Combine(strTemp, "run")
        Layout.Layout.LayOut(Path.Combine(strRepo, "data"), RunFolder)
        Directory.CreateDirectory(Path.Combine(RunFolder, "Select", "Thumbnails"))
        File.Copy(Path.Combine(strBin, "FenroRex.dll"), Path.Combine(RunFolder, "Select", "Thumbnails", "FenroRex.dll"))
        For Each strMenu As String In {"LeftMediaPaneBasicMenu.dll", "MiscMenu.dll", "TheoriesMenu.dll"}
            File.Copy(Path.Combine(strBin, strMenu), Path.Combine(RunFolder, "Select", "MenuExtensions", strMenu))
        Next

        Dim objINI As New REnginePathManager.REnginePathManager.INIFile
        objINI.ApplicationName = "ExplorerTests"
        objINI.ApplicationInstallPath = RunFolder & "/"
        objINI.EssentialPackName = "Essential Pack"
        objINI.RegistryKey = "SOFTWARE\ExplorerTests"
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(objINI.RegistryKey)
            objKey.SetValue("IMPackMetaDataPath", RunFolder & "/IM_Packs\PackMetaData.xml")
        End Using
        REnginePermitManager.Utils.LicenseObject.INIManager = objINI

        ' As the explorer starts 014, with the all-users folder moved to the temporary folder.
        Common.LicObject = REnginePermitManager.Utils.LicenseObject
        Common.INIObject = objINI
        Common.SetPathVariables()
        AllUsersIDX = Path.Combine(RunFolder, "ProgramData", "Raptivity", "Interactivities", "IDX")
        Common.AllUsersIDXPath = AllUsersIDX
        Common.AllUsersMyFavoritesXmlPath = Path.Combine(AllUsersIDX, "MyFavorites.dll")
        Common.AllUsersMyExamplesXmlPath = Path.Combine(AllUsersIDX, "MyExamples.dll")
        Dim objFiller As New XmlDataObjectsFiller
        objFiller.LoadMediaExplorerXML()
    End Sub
End Module
