Imports System.IO
Imports REngineScriptAgent
Imports Xunit

''' <summary>
''' Each test publishes a ScriptWorker for the sample through PluginHost and checks the
''' JavaScript_Tracking output folders, whose suffix tells the HTML5 output from the movie's AS2
''' output.
''' </summary>
Public Class ScriptWorkerTests

    ''' <summary>
    ''' Sets only the interaction path and the publish option, and each test picks the tracking kind
    ''' itself.
    ''' </summary>
    Private Function NewWorker(ByVal pobjSample As SampleInteraction, ByVal pstrOption As String) As ScriptWorker
        Dim objWorker As New ScriptWorker
        objWorker.InteractivityPath = pobjSample.IntPath
        objWorker.OptionSelected = pstrOption
        Return objWorker
    End Function

    <Fact>
    Public Sub Html5WritesThePageWithTheTrackingScript()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "HTML5")
            objWorker.rbtJavascript.Checked = True
            Dim lstMessages = PluginHost.Publish(objWorker, Sub() objWorker.btnPublish_Click(Nothing, EventArgs.Empty))

            Dim strFolder As String = objSample.PublishFolder("JavaScript_Tracking_Html5")
            Dim strPage As String = File.ReadAllText(strFolder & "\Quiz.html")
            ' The tracking script is linked just before the closing head tag, and the body's
            ' onload starts the progress status at 'incomplete'.
            Assert.Contains("<script src=""./LMSTracking.js"" type=""text/javascript""></script></head>", strPage)
            Assert.Contains("<body onload=""javascript:IMProgressStatus='incomplete';"">", strPage)
            ' player.js comes from the sample's Html5 folder and is linked from the page's own
            ' folder.
            Assert.Contains("<script src=""player.js""", strPage)
            For Each strFile In {"LMSTracking.js", "player.js", "Quiz.xml", "bg.png"}
                Assert.True(File.Exists(strFolder & "\" & strFile), strFile)
            Next
            ' One of the answered message boxes names HTML5.
            Assert.Contains("HTML5", String.Join("|", lstMessages))
        End Using
    End Sub

    ''' <summary>
    ''' A Mobile publish with JavaScript tracking and an assets folder name writes the script its page
    ''' links, beside the movie.
    ''' </summary>
    <Fact>
    Public Sub MobileWithAnAssetsFolderWritesTheScriptItsPageLinks()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "Mobile")
            objWorker.rbtJavascript.Checked = True
            objWorker.IsMediaAssetsInPublishFolder = False
            objWorker.AssetsFolderName = "media"
            PluginHost.Publish(objWorker, Sub() objWorker.btnPublish_Click(Nothing, EventArgs.Empty))

            Dim strFolder As String = objSample.PublishFolder("JavaScript_Tracking_AS2")
            Dim strPage As String = File.ReadAllText(strFolder & "\Quiz.html")
            ' Even with an assets folder name, the Mobile page links the script and the movie with
            ' no folder prefix. The file checks below therefore find both beside the page.
            Assert.Contains("src=""Quiz.js""", strPage)
            Assert.Contains("src=""Quiz.swf""", strPage)
            Assert.True(File.Exists(strFolder & "\Quiz.js"))
            Assert.True(File.Exists(strFolder & "\Quiz.swf"))
        End Using
    End Sub

    <Fact>
    Public Sub AnInvalidSharedObjectNameIsRefused()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "MFO")
            ' As the publish form does when the shared-object option is chosen.
            Dim lstMessages = PluginHost.Publish(objWorker,
                Sub()
                    ' The load handler is called by hand, since the worker is never shown and it
                    ' would not run on its own.
                    objWorker.ScriptWorker_Load(Nothing, EventArgs.Empty)
                    objWorker.rbtSharedObject.Checked = True
                    ' The dot is what the worker refuses in a shared object name.
                    objWorker.txtSharedObjName.Text = "quiz.results"
                    objWorker.btnPublish_Click(Nothing, EventArgs.Empty)
                End Sub)

            ' Exactly one box, the refusal, is shown, so no publish message follows it.
            Assert.Equal(1, lstMessages.Count)
            Assert.Contains("cannot contain", lstMessages(0))
            ' The refused name is cleared from the text box.
            Assert.Equal("", objWorker.txtSharedObjName.Text)
            ' No Publish folder exists at all, so the name is checked before any output is
            ' written.
            Assert.False(Directory.Exists(objSample.FolderPath & "\Publish"))
        End Using
    End Sub

    ''' <summary>
    ''' An HTML5 publish that stops at a refused assets folder name leaves the dialog open; Multiple
    ''' files chosen then publishes into the movie's JavaScript tracking folder, not HTML5's.
    ''' </summary>
    <Fact>
    Public Sub MultipleFilesAfterAStoppedHtml5PublishWritesTheMovieFolder()
        Using objSample As New SampleInteraction
            Dim objWorker = NewWorker(objSample, "HTML5")
            objWorker.rbtJavascript.Checked = True
            PluginHost.Publish(objWorker, Sub()
                                              objWorker.AssetsFolderName = "CON"
                                              objWorker.btnPublish_Click(Nothing, EventArgs.Empty)
                                              ' After the refused first click, only the option
                                              ' changes and the same worker publishes again.
                                              objWorker.OptionSelected = "MFO"
                                              objWorker.btnPublish_Click(Nothing, EventArgs.Empty)
                                          End Sub)

            Assert.True(File.Exists(objSample.PublishFolder("JavaScript_Tracking_AS2") & "\Quiz.html"))
            ' The HTML5 folder must not exist, so the movie publish did not take the folder of the
            ' stopped HTML5 attempt.
            Assert.False(Directory.Exists(objSample.PublishFolder("JavaScript_Tracking_Html5")))
        End Using
    End Sub

End Class
