Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml
Imports Xunit

Public Class PublishManifestTests

    ''' <summary>The publish form's handler, which it binds to each plug-in's evtOptionSelected by name.</summary>
    Private Sub SetPublishPath(ByVal sender As Object, ByVal publishFolderName As String)
    End Sub

    ''' <summary>
    ''' The laid-out, encrypted manifest names plug-ins that load from Publish\ as the publish form
    ''' loads them: each Instance is a control of its Filename, with the properties the form sets
    ''' and an option event the form can bind to.
    ''' </summary>
    <Fact>
    Public Sub TheManifestNamesPluginsThatLoadFromThePublishFolder()
        Dim strRepo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(strRepo, "data", "encrypt.lst"))
            strRepo = Path.GetDirectoryName(strRepo.TrimEnd("/"c, "\"c))
        Loop
        Dim strRun As String = Path.Combine(Path.GetTempPath(), "publish-run-" & Guid.NewGuid().ToString("N"))
        Try
            Layout.Layout.LayOut(Path.Combine(strRepo, "data"), strRun)
            Dim objManifest As New XmlDocument
            objManifest.LoadXml(New FusionCryptoLayer.FusionCryptography().DecryptCategories(Path.Combine(strRun, "Publish", "PublishManifest.xml")))
            Dim objOptions As XmlNodeList = objManifest.DocumentElement.SelectNodes("//Option")
            Assert.Equal(2, objOptions.Count)
            For Each objOption As XmlElement In objOptions
                Dim strPlugin As String = Path.Combine(strRun, "Publish", objOption.GetAttribute("Filename"))
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, objOption.GetAttribute("Filename")), strPlugin)
                Dim objAssembly As Assembly = Assembly.LoadFrom(strPlugin)
                Dim objPlugin As Control = DirectCast(objAssembly.CreateInstance(objOption.GetAttribute("Instance")), Control)
                Dim objType As Type = objAssembly.GetType(objOption.GetAttribute("Instance"))
                For Each strProperty In {"OptionSelected", "InteractivityPath", "IsMediaAssetsInPublishFolder", "AssetsFolderName", "PublishPath", "IsPublishAsAS3"}
                    Assert.True(objType.GetProperty(strProperty).CanWrite, strProperty)
                Next
                Dim objEvent As EventInfo = objType.GetEvent("evtOptionSelected")
                objEvent.AddEventHandler(objPlugin, [Delegate].CreateDelegate(objEvent.EventHandlerType, Me, "SetPublishPath"))
                Assert.NotNull(objType.GetEvent("ShowPublishPreview"))
            Next
        Finally
            Directory.Delete(strRun, True)
        End Try
    End Sub

End Class
