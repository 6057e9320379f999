Imports System.IO

''' <summary>
''' Copies the data folder into a run folder. Each line of encrypt.lst names an encryption option
''' (Categories, IDX or Licence: FusionCryptography's; Trial: trial.dat's, by 018's FileManager) and a
''' path relative to the data folder; such a file is kept as plain text in the repo and written
''' encrypted. The text {RunFolder} in a file becomes the run folder's full path, with no separator at
''' its end.
''' </summary>
Public Module Layout
    Public Function Main(ByVal args() As String) As Integer
        LayOut(args(0), args(1))
        Return 0
    End Function

    Public Sub LayOut(ByVal strDataFolder As String, ByVal strRunFolder As String)
        Dim objCrypto As New FusionCryptoLayer.FusionCryptography()
        Dim dicEncrypt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim strList As String = Path.Combine(strDataFolder, "encrypt.lst")
        If File.Exists(strList) Then
            For Each strLine As String In File.ReadAllLines(strList)
                Dim intSpace As Integer = strLine.Trim().IndexOf(" "c)
                If intSpace > 0 AndAlso Not strLine.StartsWith("#") Then dicEncrypt(strLine.Trim().Substring(intSpace + 1).Replace("\", "/")) = strLine.Trim().Substring(0, intSpace)
            Next
        End If
        strRunFolder = Path.GetFullPath(strRunFolder).TrimEnd("/"c, "\"c)
        For Each strFile As String In Directory.GetFiles(strDataFolder, "*", SearchOption.AllDirectories)
            Dim strRelative As String = strFile.Substring(strDataFolder.TrimEnd("/"c).Length + 1)
            If strRelative = "encrypt.lst" Then Continue For
            Dim strTarget As String = Path.Combine(strRunFolder, strRelative)
            Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
            Dim strOption As String = Nothing
            If dicEncrypt.TryGetValue(strRelative, strOption) Then
                Dim strText As String = File.ReadAllText(strFile).Replace("{RunFolder}", strRunFolder)
                Select Case strOption
                    Case "Categories" : objCrypto.EncryptCategories(strText, strTarget)
                    Case "IDX" : objCrypto.EncryptIDX(strText, strTarget)
                    Case "Trial" : File.WriteAllText(strTarget, New SuiteActivation.FileManager().Encrypt(strText))
                    Case Else : objCrypto.EncryptLicense(strText, strTarget)
                End Select
            ElseIf {".xml", ".dat", ".txt", ".config", ".html", ".js", ".css"}.Contains(Path.GetExtension(strFile).ToLower()) Then
                File.WriteAllText(strTarget, File.ReadAllText(strFile).Replace("{RunFolder}", strRunFolder))
            Else
                File.Copy(strFile, strTarget, True)
            End If
        Next
    End Sub
End Module
