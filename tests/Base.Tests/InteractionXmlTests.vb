Imports System.IO
Imports FusionCryptoLayer
Imports REnginePublisher
Imports Xunit

Public Class InteractionXmlTests
    ''' <summary>
    ''' Max Score sits in InputParameters, not on the root, and the compliance flags are given as
    ''' True, False and 1.
    ''' </summary>
    Private Const XML As String = "<Interaction name=""Quiz Question"" pack=""Essential Pack"" version=""2.5"" " &
        "ishtml5enabled=""true"" outputtype=""HTML5"" scormcompliance=""True"" sfocompliance=""False"" iscompliancerequired=""1"">" &
        "<InputParameters><Parameter name=""Max Score"" value=""7.5""/></InputParameters></Interaction>"

    <Fact>
    Public Sub ReadsTheHeaderOfAPlainAndOfAnEncryptedFile()
        Dim strPlain As String = Path.GetTempFileName()
        Dim strEncrypted As String = Path.GetTempFileName()
        File.WriteAllText(strPlain, XML)
        ' The same XML is written as an encrypted IDX file, so the loop checks that each getter
        ' reads both a plain file and an encrypted one.
        Call New FusionCryptography().EncryptIDX(XML, strEncrypted)
        For Each strFile As String In {strPlain, strEncrypted}
            Dim objManager As New Interaction_Manager()
            Assert.Equal("Essential Pack", objManager.GetPackName(strFile))
            ' lsInteractionVersion and isHTML5Enabled are fields, and they are checked here only
            ' after GetPackName has read this file.
            Assert.Equal(2.5, objManager.lsInteractionVersion)
            Assert.True(objManager.isHTML5Enabled)
            Assert.Equal("HTML5", objManager.GetOutputType(strFile))
            ' The value 7.5 is expected as 8, so the score comes back as a whole number and is not
            ' cut down to 7.
            Assert.Equal(8, objManager.GetMaxScore(strFile))
            Assert.True(objManager.GetSCOFlag(strFile))
            Assert.False(objManager.GetSFOFlag(strFile))
            ' iscompliancerequired is 1 in the XML, so a 1 must count as True here.
            Assert.True(objManager.GetComplianceFlag(strFile))
            Assert.Equal("Quiz Question", objManager.GetInteractionName(strFile))
        Next
        File.Delete(strPlain)
        File.Delete(strEncrypted)
    End Sub

    <Fact>
    Public Sub MissingAttributesGiveTheirDefaults()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "<Interaction><InputParameters/></Interaction>")
        Dim objManager As New Interaction_Manager()
        Assert.Equal("", objManager.GetOutputType(strFile))
        ' With no Max Score parameter the score is 0, and the missing version attribute reads as
        ' 0.0.
        Assert.Equal(0, objManager.GetMaxScore(strFile))
        Assert.False(objManager.GetSCOFlag(strFile))
        Assert.Equal(0.0, objManager.lsInteractionVersion)
        Assert.Equal("", objManager.GetSharedObjectName(strFile))
        File.Delete(strFile)
    End Sub
End Class
