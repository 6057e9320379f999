Imports System.IO
Imports FusionCryptoLayer
Imports REnginePathManager.REnginePathManager
Imports Xunit

''' <summary>
''' The tests read and write a settings file that is kept encrypted, and read it back through a
''' fresh INIFile each time, so each assertion shows what was actually written to disk.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub SaveThenParseKeepsTheChangesAndUnknownEntries()
        ' GetTempFileName creates an empty file. The encrypted settings overwrite it, and the test
        ' deletes it at the end.
        Dim strFile As String = Path.GetTempFileName()
        Dim strXml As String = "<Resources ApplicationName=""Everest"" Version=""1.0"">" &
            "<Resource name=""Essential Pack Name"" value=""Essential Pack""/>" &
            "<Resource name=""ShowMyExamples"" value=""true""/><Resource name=""Own Key"" value=""kept""/></Resources>"
        ' The file is written with EncryptLicense rather than as plain XML because parseINIFile
        ' reads it only in that form. The second test shows that a plain file is refused.
        Call New FusionCryptography().EncryptLicense(strXml, strFile)

        Dim objIni As New INIFile(strFile)
        Assert.True(objIni.parseINIFile())
        Assert.Equal("Essential Pack", objIni.EssentialPackName)
        Assert.True(objIni.ShowMyExamples)
        ' The XML has no FileExtension entry, so the property is Nothing until the test sets it.
        Assert.Null(objIni.FileExtension)
        objIni.FileExtension = ".rap"
        objIni.Version = "2.0"
        Assert.True(objIni.save())

        ' A second INIFile reads the saved file, so the asserts prove that save wrote both changes
        ' and kept the unknown "Own Key" entry.
        Dim objRead As New INIFile(strFile)
        Assert.True(objRead.parseINIFile())
        Assert.Equal(".rap", objRead.FileExtension)
        Assert.Equal("2.0", objRead.Version)
        Assert.Equal("kept", objRead.GetNodeValue("Own Key"))
        Assert.Null(objRead.GetNodeValue("No Such Key"))
        ' UpdateNode returns False for a key it did not find, yet the next reads show the key was
        ' added anyway; True means an existing node was changed.
        Assert.False(objRead.UpdateNode("No Such Key", "added"))
        Assert.True(objRead.UpdateNode("Own Key", "changed"))
        Assert.Equal("added", objRead.GetNodeValue("No Such Key"))
        Assert.Equal("changed", objRead.GetNodeValue("Own Key"))
        File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub AFileThatDoesNotDecryptIsRefused()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "<Resources/>")
        Assert.False(New INIFile(strFile).parseINIFile())
        ' For a path with no file, save reports False.
        Assert.False(New INIFile(strFile & ".missing").save())
        File.Delete(strFile)
    End Sub
End Class
