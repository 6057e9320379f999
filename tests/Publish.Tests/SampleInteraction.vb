Imports System.IO

''' <summary>
''' A saved interaction of the sample pack ("Quiz Question" of "Essential Pack") in a folder of
''' its own under the temp folder, laid out as the program saves one: Quiz.int, Activities\ with
''' the definition file, its XML and the movie, Pics\ and Html5\. Paths are handed to the code
''' in its own form, with backslashes.
''' </summary>
Public Class SampleInteraction
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "publish" & Guid.NewGuid().ToString("N"))
    Public ReadOnly FolderPath As String = Root & "\Quiz"
    Public ReadOnly IntPath As String = FolderPath & "\Quiz.int"

    Public Sub New()
        Directory.CreateDirectory(FolderPath & "\Activities")
        Directory.CreateDirectory(FolderPath & "\Pics")
        Directory.CreateDirectory(FolderPath & "\Html5")
        File.WriteAllText(IntPath, "<Project><Interactivity name=""Quiz"" path="""" date=""1/1/2024"" version=""7.5"">" &
            "<Settings swfName=""QuizQuestion.swf"" dllName=""Quiz.idx"" height=""400"" width=""600"" left=""0"" top=""0"" swfHeight=""400"" swfWidth=""600"" outPutType=""xml"" />" &
            "</Interactivity></Project>")
        File.WriteAllText(FolderPath & "\Activities\Quiz.idx", "<Interaction name=""Quiz Question"" pack=""Essential Pack"" version=""7.5"" ishtml5enabled=""True"" sfocompliance=""True"" scormcompliance=""True"" outputtype=""xml"">" &
            "<InputParameters><Parameter name=""Question"" type=""Text"" value=""Which one?"" />" &
            "<Parameter name=""Background Image"" type=""Image"" value=""bg.png"" />" &
            "<Parameter name=""Max Score"" type=""Number"" value=""10"" /></InputParameters></Interaction>")
        File.WriteAllText(FolderPath & "\Activities\Quiz.xml", "<Interaction name=""Quiz Question"" version=""7.5"" type=""Regular"" trackingThrough="""" SharedObjectName="""" />")
        File.WriteAllBytes(FolderPath & "\Activities\QuizQuestion.swf", New Byte() {70, 87, 83, 10})
        File.WriteAllBytes(FolderPath & "\Pics\bg.png", New Byte() {137, 80, 78, 71})
        File.WriteAllText(FolderPath & "\Html5\player.js", "function startPlayer() {}")
    End Sub

    ''' <summary>The output folder of a publish, as the plug-ins name it: Publish\&lt;folder&gt;.</summary>
    Public Function PublishFolder(ByVal pstrFolderName As String) As String
        Return FolderPath & "\Publish\" & pstrFolderName
    End Function

    ''' <summary>
    ''' The settings the program hands the publisher: the install folder is the test's, where
    ''' REngineStringsManager.dll and Publish\Template are.
    ''' </summary>
    Public Shared Function Settings() As REnginePathManager.REnginePathManager.INIFile
        Dim objSettings As New REnginePathManager.REnginePathManager.INIFile
        ' The test host's base folder has no trailing separator, so the publishers'
        ' BaseDirectory & "Publish\Template" names a folder beside it: the templates go there too.
        Dim strTemplates As String = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template"
        If Not Directory.Exists(strTemplates) Then
            Directory.CreateDirectory(strTemplates)
            For Each strFile As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Publish", "Template"))
                File.Copy(strFile, strTemplates & "\" & Path.GetFileName(strFile))
            Next
        End If
        objSettings.ApplicationName = "Everest"
        ' The install path ends in a separator: the publisher finds its strings beside it.
        objSettings.ApplicationInstallPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & "\"
        objSettings.InteractivitesFolder = AppDomain.CurrentDomain.BaseDirectory & "IM_Packs"
        Return objSettings
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Root, True)
    End Sub
End Class
