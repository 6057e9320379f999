Imports System.IO
Imports REnginePublisher
Imports Xunit

Public Class InteractionModelTests

    ''' <summary>
    ''' The licence rule the publish carries into the output: an interaction of a pack that is not
    ''' activated is marked trial, an activated one is not.
    ''' </summary>
    <Fact>
    Public Sub AnInteractionOfANonActivatedPackIsPublishedAsTrial()
        Using objSample As New SampleInteraction
            Dim objModel As New InteractionModel
            objModel.SetINIManager(SampleInteraction.Settings())
            objModel.InteractivityPath = objSample.IntPath
            Assert.True(objModel.GetDetails())

            objModel.isPackActivated = False
            objModel.ChangeTypeInSmallXml()
            Assert.Contains("type=""trial""", File.ReadAllText(objSample.FolderPath & "\Activities\Quiz.xml"))

            objModel.isPackActivated = True
            objModel.ChangeTypeInSmallXml()
            Assert.Contains("type=""Regular""", File.ReadAllText(objSample.FolderPath & "\Activities\Quiz.xml"))
        End Using
    End Sub

End Class
