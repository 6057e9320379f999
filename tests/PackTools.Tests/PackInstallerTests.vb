Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports Pack_Installer
Imports Xunit

''' <summary>
''' 012 as the pack setup calls it: the command-line parts in Utils.PackInfo, a new Installer, then
''' InstallIMPack, UninstallIMPack or UpdatePackMetaDataXML on the pack metadata file that the
''' settings (resources.xml beside the running program) name.
''' </summary>
Public Class PackInstallerTests
    Implements IDisposable

    ''' <summary>
    ''' The subkey is named in the settings below, so the installer and ProgramPacks use this key
    ''' alone. Dispose deletes the whole tree, and passing False lets the delete pass when the key
    ''' was never made.
    ''' </summary>
    Private Const REGISTRY_KEY As String = "SOFTWARE\PackToolsTests"
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "packtools-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _packsFolder As String = Path.Combine(_folder, "IM_Packs")
    Private ReadOnly _metaData As String = Path.Combine(_packsFolder, "PackMetaData.xml")
    Private ReadOnly _source As String = Path.Combine(_folder, "Source")
    ''' <summary>
    ''' The installer reads resources.xml beside the running program. So the settings are written
    ''' next to the test binaries, and Dispose deletes them.
    ''' </summary>
    Private ReadOnly _settings As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "resources.xml")

    Public Sub New()
        Directory.CreateDirectory(_packsFolder)
        Directory.CreateDirectory(_source)
        ' The settings are encrypted in the form the program reads them, naming this run's install
        ' folder, packs folder and registry key.
        Call New FusionCryptoLayer.FusionCryptography().EncryptLicense("<Resources ApplicationName=""Raptivity"" Version=""7.0.0"">" &
            "<Resource name=""Application Install Path"" value=""" & _folder & """/>" &
            "<Resource name=""Interactivites Folder"" value=""" & _packsFolder & """/>" &
            "<Resource name=""Registry Key"" value=""" & REGISTRY_KEY & """/></Resources>", _settings)
        ' The pack's config starts at version 1.0, and its source folder holds a metadata file
        ' with no packs.
        WriteConfig("1", "0")
        File.WriteAllText(Path.Combine(_source, "PackMetaData.xml"), "<Packs/>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.LocalMachine.DeleteSubKeyTree(REGISTRY_KEY, False)
        File.Delete(_settings)
        Directory.Delete(_folder, True)
    End Sub

    ' The pack's own i_Config.xml in its source folder.
    Private Sub WriteConfig(ByVal strMajor As String, ByVal strMinor As String)
        File.WriteAllText(Path.Combine(_source, "i_Config.xml"),
            "<MainConfig Name=""Test Pack"" Image=""TestPack.png"" Description=""A pack for the tests"">" &
            "<Version Major=""" & strMajor & """ Minor=""" & strMinor & """/></MainConfig>")
    End Sub

    ' The metadata as the program ships it: the Essential Pack alone.
    Private Sub WriteEssentialMetaData()
        ' The Path attribute is the packs folder, so ProgramPacks reports that folder as each
        ' pack's root directory.
        File.WriteAllText(_metaData, "<Packs><Pack Name=""Essential Pack"" Path=""" & _packsFolder & """ Image=""EssentialPack.png"" Description=""Core"" /></Packs>")
    End Sub

    Private Function CommandLine(ByVal strPack As String, ByVal strAction As String) As String
        ' The parts are joined with $$. For "Test Pack" and install this gives setup$$Test
        ' Pack$$<source>$$install$$<packs folder>, which Split turns back into five parts with the
        ' spaces in names kept.
        Return "setup$$" & strPack & "$$" & _source & "$$" & strAction & "$$" & _packsFolder
    End Function

    Private Sub Install()
        Dim strCommand As String = CommandLine("Test Pack", "install")
        Utils.PackInfo = Split(strCommand, "$$")
        Dim objInstaller As New Installer()
        Installer.InstallIMPack(strCommand)
    End Sub

    Private Sub Uninstall(ByVal strPack As String)
        Dim strCommand As String = CommandLine(strPack, "uninstall")
        Utils.PackInfo = Split(strCommand, "$$")
        Dim objInstaller As New Installer()
        Installer.UninstallIMPack(strCommand)
    End Sub

    Private Function PackNames() As String()
        Dim objDoc As New XmlDocument()
        objDoc.Load(_metaData)
        ' Names come back in document order, so the tests also check where a pack was inserted.
        Return objDoc.SelectNodes("//Packs/Pack").Cast(Of XmlElement)().Select(Function(e) e.GetAttribute("Name")).ToArray()
    End Function

    ' The packs as the program's explorer reads them (014, from the metadata path under the settings' registry key).
    Private Function ProgramPacks() As String()
        Dim objINI As New REnginePathManager.REnginePathManager.INIFile
        objINI.RegistryKey = REGISTRY_KEY
        objINI.ApplicationInstallPath = _folder
        objINI.EssentialPackName = "Essential Pack"
        ' Common.INIObject and the path variables are set before LoadAllPacks, so the packs are
        ' found through this run's registry key and install folder.
        RaptivityObjects.Common.INIObject = objINI
        RaptivityObjects.Common.SetPathVariables()
        Call New RaptivityObjects.XmlDataObjectsFiller().LoadAllPacks()
        ' Each pack is reported as name|root directory|description, so one string checks all
        ' three.
        Return RaptivityObjects.Common.AllPacks.Select(Function(p) p.Name & "|" & p.RootDirectory & "|" & p.Description).ToArray()
    End Function

    Private Function PackNode(ByVal strName As String) As XmlElement
        Dim objDoc As New XmlDocument()
        objDoc.Load(_metaData)
        ' The result is Nothing when no Pack has that Name.
        Return CType(objDoc.SelectSingleNode("//Packs/Pack[@Name='" & strName & "']"), XmlElement)
    End Function

    <Fact>
    Public Sub InstallAddsThePackFirstAndRecordsTheFileForTheProgram()
        WriteEssentialMetaData()
        Install()

        ' The new pack is inserted before the Essential Pack, not after it.
        Assert.Equal({"Test Pack", "Essential Pack"}, PackNames())
        Dim objPack As XmlElement = PackNode("Test Pack")
        Assert.Equal(_packsFolder, objPack.GetAttribute("Path"))
        Assert.Equal("TestPack.png", objPack.GetAttribute("Image"))
        Assert.Equal("A pack for the tests", objPack.GetAttribute("Description"))
        ' InstallDate is compared with today's date as CStr writes it in the current culture.
        Assert.Equal(CStr(Date.Today), objPack.GetAttribute("InstallDate"))
        Assert.Equal("1", objPack("Version").GetAttribute("Major"))
        Assert.Equal("0", objPack("Version").GetAttribute("Minor"))
        Assert.Equal({"Test Pack|" & _packsFolder & "|A pack for the tests", "Essential Pack|" & _packsFolder & "|Core"}, ProgramPacks())

        ' Installing it again changes nothing.
        Dim strBefore As String = File.ReadAllText(_metaData)
        ' A config now at version 3.5 still leaves the file byte for byte the same. A second
        ' install of a pack already listed does not update its entry.
        WriteConfig("3", "5")
        Install()
        Assert.Equal(strBefore, File.ReadAllText(_metaData))
    End Sub

    <Fact>
    Public Sub WithNoMetaDataInstallStartsFromThePacksOwnFile()
        ' No PackMetaData.xml exists in the packs folder. The result lists only the new pack,
        ' taken from the source folder's empty file.
        Install()
        Assert.Equal({"Test Pack"}, PackNames())
    End Sub

    <Fact>
    Public Sub UpdateChangesTheVersionAndModifiedDateOfAnInstalledPack()
        WriteEssentialMetaData()
        Install()
        WriteConfig("2", "1")
        ' The update gets the same command parts, but UpdatePackMetaDataXML takes no command
        ' string. It works from Utils.PackInfo alone.
        Utils.PackInfo = Split(CommandLine("Test Pack", "Update"), "$$")
        Dim objInstaller As New Installer()
        Installer.UpdatePackMetaDataXML()

        Dim objPack As XmlElement = PackNode("Test Pack")
        Assert.Equal("2", objPack("Version").GetAttribute("Major"))
        Assert.Equal("1", objPack("Version").GetAttribute("Minor"))
        ' ModifiedDate is today's date, and the order of the packs stays as it was.
        Assert.Equal(CStr(Date.Today), objPack.GetAttribute("ModifiedDate"))
        Assert.Equal({"Test Pack", "Essential Pack"}, PackNames())

        ' An update of a pack that is not installed adds nothing.
        Utils.PackInfo = Split(CommandLine("Other Pack", "Update"), "$$")
        Installer.UpdatePackMetaDataXML()
        Assert.Equal({"Test Pack", "Essential Pack"}, PackNames())
    End Sub

    <Fact>
    Public Sub UninstallRemovesThePackAndWithTheLastPackTheFile()
        WriteEssentialMetaData()
        Install()
        ' Only the named pack's entry is removed. The file stays while the Essential Pack remains
        ' in it.
        Uninstall("Test Pack")
        Assert.Equal({"Essential Pack"}, PackNames())

        ' A pack that is not installed leaves the file as it is...
        Uninstall("Other Pack")
        Assert.Equal({"Essential Pack"}, PackNames())

        ' ...but the two main packs stand in for each other.
        Uninstall("Zest Pack")
        Assert.False(File.Exists(_metaData))
        ' With the file gone, the program's loader finds no packs at all.
        Assert.Empty(ProgramPacks())
    End Sub

End Class
