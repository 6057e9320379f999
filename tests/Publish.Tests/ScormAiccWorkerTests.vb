Imports System.IO
Imports System.Xml
Imports REngineScoAgent
Imports Xunit

''' <summary>
''' Each test builds its own sample interaction and sets up a ScormAiccWorker as the publish form
''' would. It then publishes through PluginHost, which answers every message box with Yes unless
''' told otherwise, and checks files under the sample's Publish folder. Output folder names pair the
''' standard with the output kind, e.g. SCORM2004_AS2, AICC_AS2 or TinCan_Html5.
''' </summary>
Public Class ScormAiccWorkerTests

    ''' <summary>
    ''' Sets only the interaction path and the publish option ("SFO", "MFO", "HTML5" or "Mobile"
    ''' here), and each test sets the standard and the assets folder itself. The republish test
    ''' takes a fresh worker for each publish, so nothing chosen on one worker carries into the
    ''' next.
    ''' </summary>
    Private Function NewWorker(ByVal pobjSample As SampleInteraction, ByVal pstrOption As String) As ScormAiccWorker
        Dim objWorker As New ScormAiccWorker
        objWorker.InteractivityPath = pobjSample.IntPath
        objWorker.OptionSelected = pstrOption
        Return objWorker
    End Function

    ''' <summary>
    ''' XmlDocument.Load throws when the file is absent, so a publish that wrote no manifest fails
    ''' the test here rather than at a later assertion.
    ''' </summary>
    Private Function LoadManifest(ByVal pstrFolder As String) As XmlDocument
        Dim objManifest As New XmlDocument
        objManifest.Load(pstrFolder & "\imsmanifest.xml")
        Return objManifest
    End Function

    ''' <summary>
    ''' A SCORM 2004 multiple-files publish with its assets in a "media" subfolder keeps the launch
    ''' page at the package root and lists every other file under media/.
    ''' </summary>
    <Fact>
    Public Sub Scorm2004MultiFileWritesAManifestListingTheAssetsFolder()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "MFO")
            objWorker.rbtScorm2004.Checked = True
            ' False together with a folder name puts the assets in that subfolder, which is why
            ' every expected href but the page starts with "media/".
            objWorker.IsMediaAssetsInPublishFolder = False
            objWorker.AssetsFolderName = "media"
            ' The click handler is called directly, with no sender, while PluginHost keeps the
            ' worker on a form and answers its message boxes.
            PluginHost.Publish(objWorker, Sub() objWorker.cmdPublish_Click(Nothing, EventArgs.Empty))

            Dim strFolder As String = objSample.PublishFolder("SCORM2004_AS2")
            Dim objManifest = LoadManifest(strFolder)
            ' The root element must be in the IMS content packaging 1.1 namespace.
            Assert.Equal("http://www.imsglobal.org/xsd/imscp_v1p1", objManifest.DocumentElement.NamespaceURI)
            ' Only the first resource is checked, and its href is the page the LMS launches.
            Dim objResource As XmlElement = objManifest.GetElementsByTagName("resource")(0)
            Assert.Equal("Quiz.html", objResource.GetAttribute("href"))
            Dim lstFiles As New List(Of String)
            For Each objFile As XmlElement In objManifest.GetElementsByTagName("file")
                lstFiles.Add(objFile.GetAttribute("href"))
            Next
            ' Each name must both be listed in the manifest and exist on disk at that path under
            ' the output folder, so a listed file that was never copied fails.
            For Each strFile In {"Quiz.html", "media/Quiz.js", "media/QuizQuestion.swf", "media/Quiz.xml", "media/bg.png", "media/APIWrapper2004.js", "media/SCOFunctions2004.js"}
                Assert.Contains(strFile, lstFiles)
                Assert.True(File.Exists(strFolder & "\" & strFile), strFile)
            Next
            ' The page itself must point at the script in the assets subfolder, not at the package
            ' root.
            Assert.Contains("media/Quiz.js", File.ReadAllText(strFolder & "\Quiz.html"))
        End Using
    End Sub

    ''' <summary>
    ''' An AICC single-file publish writes the course description files, named Quiz after the
    ''' sample, together with the script and the frameset pages that launch the unit.
    ''' </summary>
    <Fact>
    Public Sub AiccWritesTheCourseFilesAndTheLaunchFrameset()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "SFO")
            objWorker.rbtAicc.Checked = True
            PluginHost.Publish(objWorker, Sub() objWorker.cmdPublish_Click(Nothing, EventArgs.Empty))

            Dim strFolder As String = objSample.PublishFolder("AICC_AS2")
            For Each strFile In {"Quiz.crs", "Quiz.des", "Quiz.cst", "Aicc.js", "Top.html", "Track.htm", "Loading.html"}
                Assert.True(File.Exists(strFolder & "\" & strFile), strFile)
            Next
            ' The unit is launched by the frameset, and its maximum is the interaction's Max Score.
            Assert.Contains("""AiccIndex.html"",""10""", File.ReadAllText(strFolder & "\Quiz.au"))
            ' Both the AICC index page and the plain index page carry the interaction name as
            ' their title.
            Assert.Contains("<Title>Quiz</Title>", File.ReadAllText(strFolder & "\AiccIndex.html"))
            Assert.Contains("<Title>Quiz</Title>", File.ReadAllText(strFolder & "\Index.html"))
            ' The movie's script refers to the hidden AICC score field.
            Assert.Contains("hidAiccScore", File.ReadAllText(strFolder & "\Quiz.js"))
        End Using
    End Sub

    ''' <summary>
    ''' With an assets folder name, every script and movie the page links is found where it points.
    ''' </summary>
    <Theory>
    <InlineData("HTML5", "SCORM1_2_Html5")>
    <InlineData("HTML5", "TinCan_Html5")>
    <InlineData("MFO", "TinCan_AS2")>
    Public Sub APublishWithAnAssetsFolderFindsEveryFileItsPageLinks(ByVal pstrOption As String, ByVal pstrFolder As String)
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, pstrOption)
            ' The standard is read from the expected folder: a SCORM folder checks SCORM 1.2.
            ' Otherwise no standard is checked, and the TinCan cases rely on Tin Can being what
            ' the worker then publishes.
            objWorker.rbtScorm12.Checked = pstrFolder.StartsWith("SCORM")
            objWorker.IsMediaAssetsInPublishFolder = False
            objWorker.AssetsFolderName = "media"
            PluginHost.Publish(objWorker, Sub() objWorker.cmdPublish_Click(Nothing, EventArgs.Empty))

            Dim strFolder As String = objSample.PublishFolder(pstrFolder)
            ' Captures each src value and drops a leading "./", e.g. src="./media/Quiz.js" yields
            ' media/Quiz.js, which is then looked for under the output folder.
            Dim colLinks = Text.RegularExpressions.Regex.Matches(File.ReadAllText(strFolder & "\Quiz.html"), "src=""(?:\./)?([^""]+)""")
            ' At least three links are required, so a page that links nothing cannot pass the loop
            ' below.
            Assert.True(colLinks.Count >= 3)
            For Each objLink As Text.RegularExpressions.Match In colLinks
                Assert.True(File.Exists(strFolder & "\" & objLink.Groups(1).Value), objLink.Groups(1).Value)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A Tin Can publish that stops at a refused assets folder name leaves the dialog open; SCORM
    ''' 1.2 chosen then publishes a SCORM package, with no Tin Can script in it.
    ''' </summary>
    <Fact>
    Public Sub Scorm12AfterAStoppedTinCanPublishWritesNoTinCanScript()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "SFO")
            objWorker.IsMediaAssetsInPublishFolder = False
            ' Both clicks run inside one Publish call, so the answerer closes the box the refused
            ' first click shows before the second click runs on the same worker.
            PluginHost.Publish(objWorker, Sub()
                                              ' CON is a reserved device name on Windows and
                                              ' serves here as the assets folder name the worker
                                              ' refuses.
                                              objWorker.AssetsFolderName = "CON"
                                              objWorker.cmdPublish_Click(Nothing, EventArgs.Empty)
                                              ' Only the standard and the folder name change
                                              ' between the two clicks, so anything left from the
                                              ' stopped Tin Can attempt would reach the SCORM
                                              ' output.
                                              objWorker.rbtScorm12.Checked = True
                                              objWorker.AssetsFolderName = "media"
                                              objWorker.cmdPublish_Click(Nothing, EventArgs.Empty)
                                          End Sub)

            Dim strFolder As String = objSample.PublishFolder("SCORM1_2_AS2")
            Assert.True(File.Exists(strFolder & "\imsmanifest.xml"))
            Assert.True(File.Exists(strFolder & "\media\Quiz.js"))
            Assert.False(File.Exists(strFolder & "\media\TincanFunctions.js"))
            ' Lower-cased, so any casing of "tincan" in the page fails the test.
            Assert.DoesNotContain("tincan", File.ReadAllText(strFolder & "\Quiz.html").ToLower)
        End Using
    End Sub

    ''' <summary>
    ''' An HTML5 publish that stops at a refused assets folder name leaves the dialog open; Single
    ''' file chosen then publishes the movie into the Single file output folder.
    ''' </summary>
    <Fact>
    Public Sub SingleFileAfterAStoppedHtml5PublishWritesTheSingleFileFolder()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "HTML5")
            PluginHost.Publish(objWorker, Sub()
                                              ' The refused folder name goes with assets outside
                                              ' the publish folder. The retry then puts the assets
                                              ' in the publish folder itself with an empty name,
                                              ' which places Quiz.swf at the output root.
                                              objWorker.IsMediaAssetsInPublishFolder = False
                                              objWorker.AssetsFolderName = "CON"
                                              objWorker.cmdPublish_Click(Nothing, EventArgs.Empty)
                                              objWorker.OptionSelected = "SFO"
                                              objWorker.IsMediaAssetsInPublishFolder = True
                                              objWorker.AssetsFolderName = ""
                                              objWorker.cmdPublish_Click(Nothing, EventArgs.Empty)
                                          End Sub)

            Assert.True(File.Exists(objSample.PublishFolder("TinCan_AS2") & "\Quiz.swf"))
            ' No HTML5 folder may exist, so the stopped attempt wrote nothing and the retry did
            ' not reuse its folder.
            Assert.False(Directory.Exists(objSample.PublishFolder("TinCan_Html5")))
        End Using
    End Sub

    ''' <summary>
    ''' A Mobile publish that stops at a refused assets folder name leaves the dialog open; Single
    ''' file chosen then writes its page without the mobile viewport.
    ''' </summary>
    <Fact>
    Public Sub SingleFileAfterAStoppedMobilePublishWritesNoViewport()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "Mobile")
            PluginHost.Publish(objWorker, Sub()
                                              objWorker.AssetsFolderName = "CON"
                                              objWorker.cmdPublish_Click(Nothing, EventArgs.Empty)
                                              objWorker.OptionSelected = "SFO"
                                              objWorker.cmdPublish_Click(Nothing, EventArgs.Empty)
                                          End Sub)

            ' The page of the single-file retry must not keep the viewport a Mobile page would
            ' carry.
            Assert.DoesNotContain("viewport", File.ReadAllText(objSample.PublishFolder("TinCan_AS2") & "\Quiz.html"))
        End Using
    End Sub

    ''' <summary>
    ''' Publishing again into an existing output asks first: No leaves the output as it was, Yes
    ''' publishes it anew.
    ''' </summary>
    <Fact>
    Public Sub ARepublishOverwritesTheOutputOnlyWhenTheUserAgrees()
        Using objSample As New SampleInteraction
            Dim strFolder As String = objSample.PublishFolder("TinCan_AS2")
            Dim objWorker = NewWorker(objSample, "SFO")
            PluginHost.Publish(objWorker, Sub() objWorker.cmdPublish_Click(Nothing, EventArgs.Empty))
            ' A marker file shows below whether a later publish kept or replaced this output.
            File.WriteAllText(strFolder & "\stale.txt", "from before")

            objWorker = NewWorker(objSample, "SFO")
            ' No is given to the overwrite question, and the texts are joined so one Contains
            ' check searches every box the publish showed.
            Dim lstMessages = PluginHost.Publish(objWorker, Sub() objWorker.cmdPublish_Click(Nothing, EventArgs.Empty), Windows.Forms.DialogResult.No)
            Assert.Contains("already exists", String.Join("|", lstMessages))
            Assert.True(File.Exists(strFolder & "\stale.txt"))

            objWorker = NewWorker(objSample, "SFO")
            PluginHost.Publish(objWorker, Sub() objWorker.cmdPublish_Click(Nothing, EventArgs.Empty), Windows.Forms.DialogResult.Yes)
            ' After Yes the marker is gone, so the old output folder is cleared, not only written
            ' over.
            Assert.False(File.Exists(strFolder & "\stale.txt"))
            Assert.True(File.Exists(strFolder & "\tincan.xml"))
            Assert.True(File.Exists(strFolder & "\Quiz.swf"))
        End Using
    End Sub

End Class
