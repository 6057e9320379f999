Imports System.IO
Imports FusionCryptoLayer
Imports Xunit

Public Class CryptoTests
    <Fact>
    Public Sub EachOptionRoundTripsThroughAFile()
        Dim objCrypto As New FusionCryptography()
        Dim strFile As String = Path.GetTempFileName()
        ' The quotes and the é make each round trip cover XML markup and a non-ASCII character.
        Dim strText As String = "<Pack name=""Essential"">é</Pack>"
        Assert.True(objCrypto.EncryptCategories(strText, strFile))
        ' Only the categories format is checked for not writing plain text; the later options
        ' reuse the same file and check only the round trip.
        Assert.NotEqual(strText, File.ReadAllText(strFile))
        Assert.Equal(strText, objCrypto.DecryptCategories(strFile))
        Assert.True(objCrypto.EncryptIDX(strText, strFile))
        Assert.Equal(strText, objCrypto.DecryptIDX(strFile))
        Assert.True(objCrypto.EncryptLicense(strText, strFile))
        Assert.Equal(strText, objCrypto.DecryptLicense(strFile))
        File.Delete(strFile)
    End Sub
End Class
